' Lists the WIA scanners on the system, scans one or more pages through late-bound COM calls,
' adjusts them, and then previews, copies or saves them. LoadScannerDevices fills availableDevices
' and Cmb_Devices in step, so a combo index picks the matching device object. PerformScan connects
' to that device and tries feeder mode. It then loops over Transfer calls, turning each result
' into a Bitmap that passes through ApplyImageAdjustments and is appended to scannedPages.
' SaveScannedImage writes the pages either as one multi-page TIFF or as one file per page, using
' the format list whose index order PopulateComboBoxes sets up. UpdateStatus pumps messages so
' status text appears while the scan runs on the UI thread.
Imports System.Drawing.Imaging
Imports System.IO

Public Class Form1
    Inherits Form

    ''' <summary>
    ''' After a successful scan this points at the same object as scannedPages(0), so disposing the
    ''' pages in PerformScan or BtnClear_Click also disposes this image. It is Nothing again
    ''' whenever the pages are reset.
    ''' </summary>
    Private scannedImage As Image
    ''' <summary>
    ''' Holds every page of the latest scan in feed order. The form disposes these bitmaps before
    ''' each new scan and on Clear.
    ''' </summary>
    Private scannedPages As List(Of Image) = New List(Of Image)()
    ''' <summary>
    ''' Runs parallel to Cmb_Devices.Items: entry i is the WIA device info whose name is item i.
    ''' Both lists must be filled and cleared together so that PerformScan's index lookup picks the
    ''' right device.
    ''' </summary>
    Private availableDevices As List(Of Object) = New List(Of Object)()

    ''' <summary>
    ''' TrySelectFeeder writes this property ID and the feeder value below together on the connected
    ''' device.
    ''' </summary>
    Private Const WIA_DPS_DOCUMENT_HANDLING_SELECT As Integer = 3088
    Private Const WIA_DOCUMENT_HANDLING_SELECT_FEEDER As Integer = 1

    Public Sub New()
        InitializeComponent()
        ' The combo boxes are filled before the devices load. SetScanParameters and
        ' SaveScannedImage later read the format and resolution defaults set there.
        PopulateComboBoxes()
        LoadScannerDevices()
    End Sub

    Private Sub PopulateComboBoxes()
        ' The item order here is the index contract for GetSelectedImageFormat and
        ' GetFileExtension, running from index 0 (BMP) to index 4 (GIF). Inserting or reordering
        ' an entry means updating both Select Case blocks.
        Cmb_Format.Items.AddRange(New String() {
            "BMP - Bitmap",
            "JPG - JPEG",
            "PNG - Portable Network Graphics",
            "TIFF - Tagged Image File",
            "GIF - Graphics Interchange Format"
        })
        ' Index 1 makes JPEG the default save format.
        Cmb_Format.SelectedIndex = 1

        Cmb_ColorMode.Items.AddRange(New String() {"Color", "Grayscale", "Black & White"})
        Cmb_ColorMode.SelectedIndex = 0

        ' Each entry must start with the number followed by a space, because SetScanParameters
        ' parses the text before the first space as the DPI. Index 4 makes 300 DPI the default.
        Cmb_Resolution.Items.AddRange(New String() {"75 DPI", "100 DPI", "150 DPI", "200 DPI", "300 DPI", "400 DPI", "600 DPI"})
        Cmb_Resolution.SelectedIndex = 4
    End Sub

    ' --- WIA error-message helpers ---
    ' COM calls made through reflection come back as a TargetInvocationException whose own Message is
    ' generic ("Exception has been thrown by the target of an invocation."). The useful message lives
    ' on the innermost InnerException, so these helpers walk to the root for readable error reporting.

    Private Function RootException(ByVal ex As Exception) As Exception
        ' For example, a TargetInvocationException wrapping a COMException returns the
        ' COMException, and an exception with no inner exception returns itself.
        Dim e As Exception = ex
        While e.InnerException IsNot Nothing
            e = e.InnerException
        End While
        Return e
    End Function

    Private Function RootError(ByVal ex As Exception) As String
        Return RootException(ex).Message
    End Function

    Private Function IsPaperEmptyError(ByVal ex As Exception) As Boolean
        Dim root As Exception = RootException(ex)
        ' Only a COM error can carry the paper-empty code, so any other root type counts as a real
        ' failure for the caller.
        Dim com As System.Runtime.InteropServices.COMException = TryCast(root, System.Runtime.InteropServices.COMException)
        If com Is Nothing Then Return False

        ' WIA_ERROR_PAPER_EMPTY (0x80210003), used when the document feeder has no pages left.
        ' The hex literal is an Integer with these bits, as COMException.HResult is.
        Return com.HResult = &H80210003
    End Function

    ''' <summary>
    ''' Reads the name through late-bound calls on the device info's Properties collection, trying
    ''' the key "Name" first and then the key 3. A key that throws, or that yields Nothing or an
    ''' empty string, falls through to the next one. If neither gives text, the method returns
    ''' "Unnamed scanner".
    ''' </summary>
    Private Function GetDeviceName(ByVal devInfo As Object) As String
        Dim props As Object
        Try
            props = devInfo.GetType().InvokeMember("Properties", Reflection.BindingFlags.GetProperty, Nothing, devInfo, Nothing)
        Catch
            Return "Unnamed scanner"
        End Try
        For Each propName As Object In New Object() {"Name", 3}
            Try
                Dim prop As Object = props.GetType().InvokeMember("Item", Reflection.BindingFlags.InvokeMethod, Nothing, props, New Object() {propName})
                Dim val As Object = prop.GetType().InvokeMember("Value", Reflection.BindingFlags.GetProperty, Nothing, prop, Nothing)
                If val IsNot Nothing AndAlso val.ToString().Length > 0 Then
                    Return val.ToString()
                End If
            Catch
            End Try
        Next
        Return "Unnamed scanner"
    End Function

    Private Sub LoadScannerDevices()
        Try
            ' Both lists are emptied together so their indexes stay aligned. If an exception is
            ' thrown later in this method, the devices added before it stay in both lists, but no
            ' selection is made.
            availableDevices.Clear()
            Cmb_Devices.Items.Clear()

            Dim deviceManager As Object

            ' Create the WIA.DeviceManager COM object.
            Try
                ' Creating the object late-bound by ProgID means every later member access goes
                ' through reflection. COM errors therefore surface wrapped in
                ' TargetInvocationException.
                deviceManager = CreateObject("WIA.DeviceManager")
            Catch ex As Exception
                Throw New Exception("Failed creating WIA.DeviceManager: " & RootError(ex))
            End Try

            ' Read the device collection; the root exception holds the real detail on failure.
            Dim deviceInfos As Object
            Try
                deviceInfos = deviceManager.GetType().InvokeMember("DeviceInfos", Reflection.BindingFlags.GetProperty, Nothing, deviceManager, Nothing)
            Catch ex As Exception
                Throw New Exception("Failed reading DeviceInfos: " & RootError(ex))
            End Try

            ' The loop enumerates the COM collection through late binding. A failure reading any
            ' device's Type ends the whole load through the outer Catch, instead of skipping only
            ' that device.
            For Each deviceInfo In deviceInfos
                Dim typeValue As Object
                Try
                    typeValue = deviceInfo.GetType().InvokeMember("Type", Reflection.BindingFlags.GetProperty, Nothing, deviceInfo, Nothing)
                Catch ex As Exception
                    Throw New Exception("Failed reading device Type: " & RootError(ex))
                End Try
                If CInt(typeValue) = 1 Then ' WIA_DEVICE_TYPE_SCANNER
                    ' The name is resolved before either Add, so the device object and its label
                    ' land at the same position in both lists.
                    Dim deviceName As String = GetDeviceName(deviceInfo)
                    availableDevices.Add(deviceInfo)
                    Cmb_Devices.Items.Add(deviceName)
                End If
            Next

            ' Selecting index 0 lets PerformScan run right after a successful load without the
            ' user picking a device.
            If Cmb_Devices.Items.Count > 0 Then
                Cmb_Devices.SelectedIndex = 0
                UpdateStatus("Found " & Cmb_Devices.Items.Count & " scanner(s)")
            Else
                UpdateStatus("No scanners found. Connect scanner and click Refresh.")
            End If
        Catch ex As Exception
            ' Every load failure ends here, including the wrapped exceptions thrown above, whose
            ' messages already carry the root COM detail.
            MessageBox.Show("Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateStatus("Error loading scanners")
        End Try
    End Sub

    Private Sub BtnScan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Scan.Click
        ' Both scan buttons share one path; the flag only changes what happens after the pages are
        ' collected.
        PerformScan(False)
    End Sub

    Private Sub BtnScanToClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ScanToClipboard.Click
        PerformScan(True)
    End Sub

    ' Switches the scanner into document-feeder (ADF) mode so a multi-page document feeder gets used.
    ' Flatbed-only scanners reject this property, so the caller supports both by treating failure as "flatbed".
    Private Function TrySelectFeeder(ByVal device As Object) As Boolean
        ' Any of the three late-bound steps can throw, for example on an unknown property ID or a
        ' rejected value. Any such failure returns False, so the scan goes ahead as a single-page
        ' scan.
        Try
            Dim props As Object = device.GetType().InvokeMember("Properties", Reflection.BindingFlags.GetProperty, Nothing, device, Nothing)
            Dim prop As Object = props.GetType().InvokeMember("Item", Reflection.BindingFlags.InvokeMethod, Nothing, props, New Object() {WIA_DPS_DOCUMENT_HANDLING_SELECT})
            prop.GetType().InvokeMember("Value", Reflection.BindingFlags.SetProperty, Nothing, prop, New Object() {WIA_DOCUMENT_HANDLING_SELECT_FEEDER})
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole scan synchronously on the UI thread. On success, scannedPages holds every
    ''' page and scannedImage the first. Any exception thrown inside the Try is shown in a message
    ''' box and resets the progress bar.
    ''' </summary>
    Private Sub PerformScan(ByVal copyToClipboard As Boolean)
        If Cmb_Devices.SelectedIndex < 0 Then
            MessageBox.Show("Please select a scanner.", "No Device", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The preview is detached before the old pages are disposed, so the PictureBox never
        ' paints a disposed bitmap.
        picPreview.Image = Nothing
        For Each pg In scannedPages
            pg.Dispose()
        Next
        scannedPages.Clear()
        scannedImage = Nothing

        Try
            UpdateStatus("Scanning...")
            Prgbr_Scan.Value = 5

            ' Relies on availableDevices and Cmb_Devices having the same order, as
            ' LoadScannerDevices builds them.
            Dim deviceInfo As Object = availableDevices(Cmb_Devices.SelectedIndex)

            ' Connect to the device that Transfer() acts on.
            Dim dev As Object
            Try
                ' Connect returns the device object whose Items and Properties the rest of the
                ' scan uses; deviceInfo only describes the device.
                dev = deviceInfo.GetType().InvokeMember("Connect", Reflection.BindingFlags.InvokeMethod, Nothing, deviceInfo, Nothing)
            Catch ex As Exception
                Throw New Exception("Failed connecting to the device: " & RootError(ex))
            End Try

            ' Feeder/flatbed support — best-effort: if the scanner doesn't support it, it simply scans flat.
            Dim useFeeder As Boolean = TrySelectFeeder(dev)

            ' pageIndex counts the pages added so far. It drives both the first-page error rule
            ' and the progress bar.
            Dim pageIndex As Integer = 0
            Dim keepGoing As Boolean = True

            ' A failure on the first page aborts the scan with an error, while a failure on a
            ' later page just ends the loop and keeps the pages already collected. A feeder scan
            ' stops on the paper-empty error, and a flatbed scan stops after one page.
            While keepGoing
                Dim scanItem As Object
                Try
                    ' The Items collection is read again on every pass, and only its first item is
                    ' used. Whether repeated transfers pull new sheets depends on the feeder
                    ' setting made on dev.
                    Dim items As Object = dev.GetType().InvokeMember("Items", Reflection.BindingFlags.GetProperty, Nothing, dev, Nothing)
                    scanItem = Nothing
                    For Each it In items
                        scanItem = it
                        Exit For
                    Next
                    If scanItem Is Nothing Then
                        Throw New Exception("The device reported no scan items (Items collection was empty).")
                    End If
                Catch ex As Exception
                    If pageIndex = 0 Then Throw New Exception("Failed reading the device's scan item: " & RootError(ex))
                    Exit While
                End Try

                ' Parameters are applied to the item again before each transfer. SetScanParameters
                ' swallows its own errors, so an unsupported setting never stops the scan.
                SetScanParameters(scanItem)

                ' Transfer the scanned data using WIA's BMP format ID
                Dim imageData As Object
                Try
                    Dim formatID As String = "{B96B3CAB-0728-11D3-9D7B-0000F81EF32E}"
                    imageData = scanItem.GetType().InvokeMember("Transfer", Reflection.BindingFlags.InvokeMethod, Nothing, scanItem, New Object() {formatID})
                Catch ex As Exception
                    ' If the paper-empty error comes on the very first transfer, the loop exits
                    ' with no pages, and the count check after the loop reports "No pages were
                    ' scanned."
                    If IsPaperEmptyError(ex) Then
                        keepGoing = False ' Normal end of a multi-page scan.
                        Exit While
                    End If
                    If pageIndex = 0 Then Throw New Exception("Failed during Transfer (the actual scan): " & RootError(ex))
                    Exit While
                End Try

                Dim fileData As Object
                Dim binByte As Byte()
                Try
                    fileData = imageData.GetType().InvokeMember("FileData", Reflection.BindingFlags.GetProperty, Nothing, imageData, Nothing)
                    ' Unlike the item and transfer steps, a failure here is rethrown on any page,
                    ' so it ends the whole scan through the outer Catch.
                    binByte = CType(fileData.GetType().InvokeMember("BinaryData", Reflection.BindingFlags.GetProperty, Nothing, fileData, Nothing), Byte())
                Catch ex As Exception
                    Throw New Exception("Failed reading the scanned image bytes: " & RootError(ex))
                End Try

                Dim pageImg As Image
                ' The decoded image is copied into a new Bitmap because an image from
                ' Image.FromStream depends on its stream staying open. The copy lets both the
                ' MemoryStream and the decoded image be disposed here.
                Using ms As New MemoryStream(binByte)
                    Using img As Image = Image.FromStream(ms)
                        pageImg = New Bitmap(img)
                    End Using
                End Using

                ' ApplyImageAdjustments returns a new bitmap, so the unadjusted copy is disposed
                ' once the adjusted one exists, and only the adjusted page goes into the list.
                Using unadjusted As Image = pageImg
                    pageImg = ApplyImageAdjustments(unadjusted)
                End Using
                scannedPages.Add(pageImg)

                pageIndex += 1
                ' Progress starts at 10, grows by 15 per page and is capped at 90 until the scan
                ' finishes. Page 1 gives 25 and page 2 gives 40; page 6 would give 100 and is held
                ' at 90.
                Prgbr_Scan.Value = Math.Min(10 + pageIndex * 15, 90)
                UpdateStatus(String.Format("Scanned page {0}...", pageIndex))

                ' Without the feeder (flatbed), there is nothing more to pull after one page.
                If Not useFeeder Then
                    keepGoing = False
                End If
            End While

            ' This is reached when the first transfer hit the paper-empty error, since other
            ' first-page failures throw earlier.
            If scannedPages.Count = 0 Then Throw New Exception("No pages were scanned.")
            scannedImage = scannedPages(0)

            If Chk_ShowPreview.Checked Then
                ' The PictureBox shows the same bitmap object that scannedPages holds, not a
                ' separate copy.
                picPreview.Image = scannedImage
                ResizePreviewToFit()
            End If

            If copyToClipboard Then
                ' The clipboard holds a single image, so only the first page is copied.
                Clipboard.SetImage(scannedPages(0))
                UpdateStatus(String.Format("Copied page 1 of {0} to clipboard!", scannedPages.Count))
                If scannedPages.Count > 1 Then
                    MessageBox.Show(String.Format("Copied page 1 of {0} to the clipboard. The clipboard can only hold one image at a time - use Save to keep every page.", scannedPages.Count),
                                    "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Image copied to clipboard!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                UpdateStatus(String.Format("Scan complete! {0} page(s) — {1}x{2}px", scannedPages.Count, scannedImage.Width, scannedImage.Height))
                If Chk_AutoSave.Checked Then
                    ' Auto-save runs only for normal scans, not for scan-to-clipboard.
                    SaveScannedImage()
                End If
            End If

            ' This is set only after the pages, preview, clipboard and save steps have completed.
            ' A save error is caught inside SaveScannedImage and never reaches the Catch below.
            Prgbr_Scan.Value = 100
        Catch ex As Exception
            MessageBox.Show("Scan error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateStatus("Scan failed")
            Prgbr_Scan.Value = 0
        End Try
    End Sub

    Private Sub SetScanParameters(ByVal item As Object)
        Try
            Dim props As Object = item.GetType().InvokeMember("Properties", Reflection.BindingFlags.GetProperty, Nothing, item, Nothing)

            ' Maps the Color, Grayscale and Black & White indexes 0, 1 and 2 to the values 1, 2
            ' and 4. Any other index, including -1, also gives 4.
            Dim colorMode As Integer = If(Cmb_ColorMode.SelectedIndex = 0, 1, If(Cmb_ColorMode.SelectedIndex = 1, 2, 4))
            ' "300 DPI".Split(" "c)(0) is "300", which parses to 300. A Nothing SelectedItem or
            ' non-numeric text throws, and the outer Catch then skips all five settings for this
            ' item.
            Dim res As Integer = Integer.Parse(Cmb_Resolution.SelectedItem.ToString().Split(" "c)(0))

            SetWiaProperty(props, 6146, colorMode)
            ' The same parsed resolution is written to two property IDs.
            SetWiaProperty(props, 6147, res)
            SetWiaProperty(props, 6148, res)
            ' Convert.ToInt32 rounds the Decimal control values to the nearest integer, with
            ' halves going to the even number. ApplyImageAdjustments applies the same control
            ' values to the pixels afterwards.
            SetWiaProperty(props, 6154, Convert.ToInt32(Num_Brightness.Value))
            SetWiaProperty(props, 6155, Convert.ToInt32(Num_Contrast.Value))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each property is set independently and its errors are swallowed, so a device that rejects
    ''' one ID or value still receives the others.
    ''' </summary>
    Private Sub SetWiaProperty(ByVal props As Object, ByVal propertyId As Integer, ByVal value As Integer)
        Try
            Dim prop As Object = props.GetType().InvokeMember("Item", Reflection.BindingFlags.InvokeMethod, Nothing, props, New Object() {propertyId})
            prop.GetType().InvokeMember("Value", Reflection.BindingFlags.SetProperty, Nothing, prop, New Object() {value})
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new bitmap with brightness and contrast applied through a GDI+ color matrix. The
    ''' input is neither changed nor disposed here, so the caller owns both images.
    ''' </summary>
    Private Function ApplyImageAdjustments(ByVal img As Image) As Image
        ' Drawing works from this copy rather than from img itself, and the copy is disposed once
        ' drawing ends.
        Dim bmp As Bitmap = New Bitmap(img)

        Dim brightness As Single = Convert.ToSingle(Num_Brightness.Value) / 100.0!
        ' Contrast scales each RGB channel by 1 + value/100, and brightness adds value/100, on the
        ' 0-to-1 channel scale that ColorMatrix uses. For example, with brightness 20 and contrast
        ' 10, a channel at 0.5 becomes 0.5 * 1.1 + 0.2 = 0.75; with both at 0, the matrix is the
        ' identity.
        Dim contrast As Single = (Convert.ToSingle(Num_Contrast.Value) / 100.0!) + 1.0!

        ' The diagonal holds the RGB scale, the fourth row leaves alpha unchanged, and the last
        ' row is the translation row that adds the brightness offset to each color channel.
        Dim cm As ColorMatrix = New ColorMatrix(New Single()() {
            New Single() {contrast, 0, 0, 0, 0},
            New Single() {0, contrast, 0, 0, 0},
            New Single() {0, 0, contrast, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {brightness, brightness, brightness, 0, 1}
        })

        Dim attributes As ImageAttributes = New ImageAttributes()
        attributes.SetColorMatrix(cm)

        ' New Bitmap with only a size creates a 32-bit ARGB image, whatever the source's pixel
        ' format.
        Dim output As Bitmap = New Bitmap(bmp.Width, bmp.Height)
        Using g As Graphics = Graphics.FromImage(output)
            g.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, attributes)
        End Using
        bmp.Dispose()
        attributes.Dispose()

        Return output
    End Function

    Private Sub SaveScannedImage()
        If scannedPages Is Nothing OrElse scannedPages.Count = 0 Then Return

        Try
            ' The timestamp has one-second resolution, so two saves within the same second produce
            ' the same base name.
            Dim baseName As String = "Scan_" & System.DateTime.Now.ToString("yyyyMMdd_HHmmss")

            ' A multi-page document saved as TIFF becomes a real multi-page TIFF; other formats
            ' are inherently single-image, so each page is written to its own numbered file.
            If scannedPages.Count > 1 AndAlso GetSelectedImageFormat().Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
                ' A single-page TIFF does not take this branch; the loop below saves it as an
                ' ordinary .tiff file.
                Dim tiffPath As String = System.IO.Path.Combine(Txt_SavePath.Text, baseName & ".tiff")
                SaveMultiPageTiff(scannedPages, tiffPath)
                UpdateStatus("Saved " & scannedPages.Count & "-page TIFF: " & tiffPath)
                MessageBox.Show("Saved " & scannedPages.Count & " pages to:" & vbCrLf & tiffPath, "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ext As String = GetFileExtension()
                Dim format As System.Drawing.Imaging.ImageFormat = GetSelectedImageFormat()
                Dim savedCount As Integer = 0

                For i As Integer = 0 To scannedPages.Count - 1
                    ' For example, three pages as JPEG give Scan_<stamp>_page1.jpg,
                    ' Scan_<stamp>_page2.jpg and Scan_<stamp>_page3.jpg, while a single page gets
                    ' no suffix.
                    Dim pageSuffix As String = If(scannedPages.Count > 1, "_page" & (i + 1), "")
                    Dim fileName As String = System.IO.Path.Combine(Txt_SavePath.Text, baseName & pageSuffix & ext)
                    ' An exception on any page stops the loop; files already written stay on disk,
                    ' and the Catch reports the error.
                    scannedPages(i).Save(fileName, format)
                    savedCount += 1
                Next

                UpdateStatus("Saved " & savedCount & " file(s) to " & Txt_SavePath.Text)
                If savedCount > 1 Then
                    MessageBox.Show("Saved " & savedCount & " separate files (one per page) to:" & vbCrLf & Txt_SavePath.Text & vbCrLf & vbCrLf &
                                    "Tip: choose TIFF as the output format to save multiple pages into a single file instead.",
                                    "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The path is rebuilt here rather than kept from the loop. It matches the file
                    ' written because a one-page save has no suffix.
                    MessageBox.Show("Saved to: " & System.IO.Path.Combine(Txt_SavePath.Text, baseName & ext), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Save error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Builds one multi-page TIFF (page 1 saved as a multi-frame file, later pages appended as frames).
    Private Sub SaveMultiPageTiff(ByVal pages As List(Of Image), ByVal path As String)
        ' First throws InvalidOperationException when no installed encoder reports the TIFF format
        ' GUID, and the caller's Catch then reports it.
        Dim tiffCodec As System.Drawing.Imaging.ImageCodecInfo =
            System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders().First(
                Function(codec) codec.FormatID = System.Drawing.Imaging.ImageFormat.Tiff.Guid)

        ' Callers must pass at least one page. Each page is copied into a fresh Bitmap, so the
        ' encoder works on its own copies and the images in the list stay untouched.
        Using first As Bitmap = New Bitmap(pages(0))
            Dim saveParams As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
            ' GDI+ builds the multi-frame file in steps. Save with MultiFrame opens it, each
            ' SaveAdd with FrameDimensionPage appends one page, and the final SaveAdd with Flush
            ' finishes the file after the last frame.
            saveParams.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, CLng(System.Drawing.Imaging.EncoderValue.MultiFrame))
            first.Save(path, tiffCodec, saveParams)

            For i As Integer = 1 To pages.Count - 1
                Using frame As Bitmap = New Bitmap(pages(i))
                    Dim frameParams As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
                    frameParams.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, CLng(System.Drawing.Imaging.EncoderValue.FrameDimensionPage))
                    first.SaveAdd(frame, frameParams)
                End Using
            Next

            Dim flushParams As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
            flushParams.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.SaveFlag, CLng(System.Drawing.Imaging.EncoderValue.Flush))
            first.SaveAdd(flushParams)
        End Using
    End Sub

    Private Function GetSelectedImageFormat() As System.Drawing.Imaging.ImageFormat
        ' Any index outside 0 to 4, such as -1 when nothing is selected, falls back to JPEG. This
        ' matches GetFileExtension's fallback, so the encoder and the extension agree.
        Select Case Cmb_Format.SelectedIndex
            Case 0 : Return System.Drawing.Imaging.ImageFormat.Bmp
            Case 1 : Return System.Drawing.Imaging.ImageFormat.Jpeg
            Case 2 : Return System.Drawing.Imaging.ImageFormat.Png
            Case 3 : Return System.Drawing.Imaging.ImageFormat.Tiff
            Case 4 : Return System.Drawing.Imaging.ImageFormat.Gif
            Case Else : Return System.Drawing.Imaging.ImageFormat.Jpeg
        End Select
    End Function

    Private Function GetFileExtension() As String
        ' Must mirror GetSelectedImageFormat case by case, because SaveScannedImage calls both and
        ' pairs their results.
        Select Case Cmb_Format.SelectedIndex
            Case 0 : Return ".bmp"
            Case 1 : Return ".jpg"
            Case 2 : Return ".png"
            Case 3 : Return ".tiff"
            Case 4 : Return ".gif"
            Case Else : Return ".jpg"
        End Select
    End Function

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Save.Click
        SaveScannedImage()
    End Sub

    Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Clear.Click
        ' Same teardown as at the start of PerformScan: detach the preview first, then dispose
        ' every page, then drop the references.
        picPreview.Image = Nothing
        For Each pg In scannedPages
            pg.Dispose()
        Next
        scannedPages.Clear()
        scannedImage = Nothing
        Prgbr_Scan.Value = 0
        UpdateStatus("Cleared")
    End Sub

    Private Sub BtnCopyToClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_CopyToClipboard.Click
        ' Copies only the first page, since scannedImage is scannedPages(0). Before a scan
        ' completes, or after Clear, it does nothing.
        If scannedImage IsNot Nothing Then
            Clipboard.SetImage(scannedImage)
            UpdateStatus("Copied to clipboard")
            MessageBox.Show("Copied!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtnRefreshDevices_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_RefreshDevices.Click
        LoadScannerDevices()
    End Sub

    Private Sub BtnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Browse.Click
        Using dialog As FolderBrowserDialog = New FolderBrowserDialog()
            ' The dialog opens at the current path, and cancelling leaves the text unchanged.
            dialog.SelectedPath = Txt_SavePath.Text
            If dialog.ShowDialog() = DialogResult.OK Then
                Txt_SavePath.Text = dialog.SelectedPath
            End If
        End Using
    End Sub

    Private Sub UpdateStatus(ByVal message As String)
        Lbl_Status.Text = "Status: " & message
        ' DoEvents lets the label repaint during a long synchronous operation. It also dispatches
        ' any other queued input, so handlers for clicks made during a scan can run before the
        ' scan method returns.
        Application.DoEvents()
    End Sub

    ' --- Preview resizing ---
    ' The preview GroupBox is anchored to all sides of the form and the Panel fills it; whenever
    ' the form, the GroupBox or the Panel resizes, the PictureBox is scaled to fit and centred.

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Put the PictureBox in the Panel that owns the scroll bars.
        Me.pnl_view.Controls.Add(Me.picPreview)

        ' The GroupBox keeps a fixed layout and stretches with the form.
        Me.grpPreview.Dock = DockStyle.None
        Me.grpPreview.AutoSize = False
        Me.grpPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        ' The Panel fills the GroupBox and owns the scroll bars.
        Me.pnl_view.Dock = DockStyle.Fill
        Me.pnl_view.AutoScroll = True

        ' The PictureBox anchors to the Panel's top-left corner; its size is set in code by
        ' ResizePreviewToFit and the image is stretched to that size.
        Me.picPreview.Dock = DockStyle.None
        Me.picPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreview.Location = New Point(0, 0)

        ' These two handlers are attached in code, while the form's own Resize uses Handles; all
        ' three call ResizePreviewToFit.
        AddHandler Me.grpPreview.Resize, AddressOf GrpPreview_Resize
        AddHandler Me.pnl_view.Resize, AddressOf PnlView_Resize
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' The result depends only on the current sizes, so running several times in one layout
        ' pass gives the same outcome.
        ResizePreviewToFit()
    End Sub

    Private Sub GrpPreview_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ResizePreviewToFit()
    End Sub

    Private Sub PnlView_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ResizePreviewToFit()
    End Sub

    ''' <summary>
    ''' Shrinks the preview to fit the Panel's client area, keeping the aspect ratio, never
    ''' enlarging, and centring the picture.
    ''' </summary>
    Private Sub ResizePreviewToFit()
        If Me.picPreview.Image Is Nothing Then
            Return
        End If

        Dim vw As Integer = Me.pnl_view.ClientSize.Width
        Dim vh As Integer = Me.pnl_view.ClientSize.Height

        ' A minimized form or a collapsed panel gives a zero client size, which would make the
        ' scale 0.
        If vw <= 0 OrElse vh <= 0 Then
            Return
        End If

        Dim imgW As Integer = Me.picPreview.Image.Width
        Dim imgH As Integer = Me.picPreview.Image.Height
        ' For example, a 2550 x 3300 page in a 600 x 400 view gives scaleW of about 0.235 and
        ' scaleH of about 0.121. The scale is therefore 0.121, giving a 309 x 400 picture placed
        ' at x = (600 - 309) \ 2 = 145, y = 0.
        Dim scaleW As Single = CSng(vw) / imgW
        Dim scaleH As Single = CSng(vh) / imgH
        Dim scale As Single = Math.Min(scaleW, scaleH)
        ' Capping at 1 keeps smaller images at their native size instead of enlarging them.
        scale = Math.Min(scale, 1.0F)

        Dim newW As Integer = CInt(imgW * scale)
        Dim newH As Integer = CInt(imgH * scale)

        Me.picPreview.Size = New Size(newW, newH)

        ' Math.Max keeps the position non-negative, although after the fit above the picture is
        ' never larger than the view.
        Dim centeredX As Integer = Math.Max(0, (vw - newW) \ 2)
        Dim centeredY As Integer = Math.Max(0, (vh - newH) \ 2)
        Me.picPreview.Location = New Point(centeredX, centeredY)

        ' The scaled picture fits inside the view, so no scrollable area is needed.
        Me.pnl_view.AutoScrollMinSize = Size.Empty
    End Sub
End Class
