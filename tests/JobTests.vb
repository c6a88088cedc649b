Imports System.Drawing.Imaging

''' <summary>
''' Checks that the device list mirrors the subfolders of the scanners folder and that the status
''' line counts them.
''' </summary>
Public Class ScannerListTests
    <Fact>
    Sub ListsEachScannerAndRefreshFindsANewOne()
        Dim folder As String = Scanners("Alpha", "Beta")
        Using form As Form1 = Open(folder)
            Assert.Equal({"Alpha", "Beta"}, form.Cmb_Devices.Items.Cast(Of String)())
            Assert.Equal("Status: Found 2 scanner(s)", form.Lbl_Status.Text)
            ' Gamma is created after the window is open, so it can only appear if Refresh reads
            ' the folder again; the count in the status goes from 2 to 3 with it.
            Directory.CreateDirectory(Path.Combine(folder, "Gamma"))
            Click(form.Btn_RefreshDevices)
            Assert.Equal({"Alpha", "Beta", "Gamma"}, form.Cmb_Devices.Items.Cast(Of String)())
            Assert.Equal("Status: Found 3 scanner(s)", form.Lbl_Status.Text)
        End Using
    End Sub

    <Fact>
    Sub NoScannersOrNoServiceIsReportedAndNothingScans()
        ' Open fills this by reference with the texts of any message boxes shown while the main
        ' form is built.
        Dim texts As List(Of String) = Nothing
        Using form As Form1 = Open(Scanners())
            Assert.Equal("Status: No scanners found. Connect scanner and click Refresh.", form.Lbl_Status.Text)
            ' With an empty list, Scan shows one box asking for a scanner and leaves the status as
            ' it was.
            Assert.Equal({"Please select a scanner."}, Click(form.Btn_Scan))
            Assert.Equal("Status: No scanners found. Connect scanner and click Refresh.", form.Lbl_Status.Text)
        End Using
        ' A scanners path that does not exist makes loading fail while the form is built; the
        ' failure comes back as a single message box and the status reports the load error.
        Using form As Form1 = Open(Path.Combine(Scanners(), "missing"), texts)
            Assert.StartsWith("Error: Failed reading DeviceInfos: ", texts.Single())
            Assert.Equal("Status: Error loading scanners", form.Lbl_Status.Text)
        End Using
    End Sub
End Class

Public Class ScanTests
    <Fact>
    Sub FlatbedScanFollowsResolutionColourModeAndBrightness()
        Dim folder As String = Scanners("Flatbed")
        ' The page is 192 x 96 and reads as 96 DPI, so at 75 DPI it scales by 75/96: 192 becomes
        ' 150 and 96 becomes 75, the preview size that scan expects.
        Page(Path.Combine(folder, "Flatbed", "page.png"), 192, 96, Color.FromArgb(200, 40, 40))
        Using form As Form1 = Open(folder)
            form.Chk_ShowPreview.Checked = True
            form.Cmb_Resolution.SelectedItem = "75 DPI"
            ' Each call clicks Scan, requires no message box, checks the 150 x 75 preview and
            ' returns the centre pixel (75, 37), so every mode is measured on the same spot.
            Dim scan As Func(Of Color) =
                Function()
                    Assert.Empty(Click(form.Btn_Scan))
                    Assert.Equal(New Size(150, 75), form.picPreview.Image.Size)
                    Return CType(form.picPreview.Image, Bitmap).GetPixel(75, 37)
                End Function
            Dim colour As Color = scan()
            Assert.StartsWith("Status: Scan complete! 1 page(s)", form.Lbl_Status.Text)
            ' In Color mode the 200, 40, 40 page must stay clearly red.
            Assert.True(colour.R > 150 AndAlso colour.G < 80, colour.ToString())
            form.Cmb_ColorMode.SelectedItem = "Grayscale"
            Dim grey As Color = scan()
            ' Grayscale must give equal channels, and this dark red page must come out below mid
            ' grey.
            Assert.True(grey.R = grey.G AndAlso grey.G = grey.B AndAlso grey.R < 128, grey.ToString())
            form.Num_Brightness.Value = 20
            ' With Grayscale still selected, brightness 20 must lift the grey value by at least 40
            ' levels over the reading taken at brightness 0.
            Assert.True(scan().R >= grey.R + 40)
            ' Brightness goes back to 0 so that Black & White judges the dark grey as it is; it
            ' must come out pure black.
            form.Num_Brightness.Value = 0
            form.Cmb_ColorMode.SelectedItem = "Black & White"
            Assert.Equal(Color.Black.ToArgb(), scan().ToArgb())
        End Using
    End Sub

    <Fact>
    Sub FeederScanTakesEveryPageAndAnEmptyFeederFails()
        ' "Empty/feeder" gives scanner Empty a feeder with no pages. "Feeder/feeder" gets the
        ' three page files written next.
        Dim folder As String = Scanners("Empty/feeder", "Feeder/feeder")
        For i As Integer = 1 To 3
            Page(Path.Combine(folder, "Feeder", "feeder", "p" & i & ".png"), 60, 40, Color.White)
        Next
        Using form As Form1 = Open(folder)
            ' Selecting Feeder makes one Scan take all three page files, reported as 3 pages.
            form.Cmb_Devices.SelectedItem = "Feeder"
            Assert.Empty(Click(form.Btn_Scan))
            Assert.StartsWith("Status: Scan complete! 3 page(s)", form.Lbl_Status.Text)
            form.Cmb_Devices.SelectedItem = "Empty"
            ' An empty feeder yields no pages, which shows as one scan error box and a failed
            ' status.
            Assert.Equal({"Scan error: No pages were scanned."}, Click(form.Btn_Scan))
            Assert.Equal("Status: Scan failed", form.Lbl_Status.Text)
        End Using
    End Sub
End Class

Public Class ClipboardTests
    <Fact>
    Sub ScanToClipboardAndCopyHoldThePageUntilClear()
        Dim folder As String = Scanners("Flatbed")
        Page(Path.Combine(folder, "Flatbed", "page.png"), 60, 40, Color.Blue)
        Using form As Form1 = Open(folder)
            form.Chk_ShowPreview.Checked = True
            ' The clipboard is emptied before each step, so ContainsImage proves that the button
            ' just clicked put the image there.
            Clipboard.Clear()
            Assert.Equal({"Image copied to clipboard!"}, Click(form.Btn_ScanToClipboard))
            Assert.True(Clipboard.ContainsImage())
            Clipboard.Clear()
            ' Copy puts the current scan on the clipboard again after it was emptied.
            Assert.Equal({"Copied!"}, Click(form.Btn_CopyToClipboard))
            Assert.True(Clipboard.ContainsImage())
            Click(form.Btn_Clear)
            Assert.Null(form.picPreview.Image)
            Assert.Equal("Status: Cleared", form.Lbl_Status.Text)
            Clipboard.Clear()
            ' After Clear there is no scan, so Copy shows no box and leaves the clipboard empty.
            Assert.Empty(Click(form.Btn_CopyToClipboard))
            Assert.False(Clipboard.ContainsImage())
        End Using
    End Sub
End Class

Public Class SaveTests
    <Fact>
    Sub SavesOnePageAsJpgAndEachFeederPageAsPngButNothingAfterClear()
        Dim folder As String = Scanners("Feeder/feeder", "Flatbed")
        Page(Path.Combine(folder, "Flatbed", "page.png"), 60, 40, Color.Green)
        For i As Integer = 1 To 3
            Page(Path.Combine(folder, "Feeder", "feeder", "p" & i & ".png"), 60, 40, Color.White)
        Next
        Dim saved As String = Directory.CreateDirectory(Path.Combine(folder, "saved")).FullName
        Using form As Form1 = Open(folder)
            form.Txt_SavePath.Text = saved
            ' Save before any scan writes no file and shows no message.
            Assert.Empty(Click(form.Btn_Save))
            Assert.Empty(Directory.GetFiles(saved))

            ' The folder holds two scanners, so Flatbed is chosen explicitly.
            form.Cmb_Devices.SelectedItem = "Flatbed"
            Click(form.Btn_Scan)
            Dim texts As List(Of String) = Click(form.Btn_Save)
            Dim jpg As String = Directory.GetFiles(saved).Single()
            ' With the default JPG format, a single page is named Scan_ with an 8-digit date and
            ' 6-digit time stamp, and the message gives its full path.
            Assert.Matches("Scan_\d{8}_\d{6}\.jpg$", jpg)
            Assert.Equal({"Saved to: " & jpg}, texts)
            Using img As Image = Image.FromFile(jpg)
                ' The content must be JPEG by its format GUID, not just by its extension.
                Assert.Equal(ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            End Using
            ' Removed so that the folder holds only the feeder pages for the next count.
            File.Delete(jpg)

            form.Cmb_Devices.SelectedItem = "Feeder"
            form.Cmb_Format.SelectedItem = "PNG - Portable Network Graphics"
            Click(form.Btn_Scan)
            Click(form.Btn_Save)
            ' Sorted by name so that _page1 to _page3 line up with indexes 0 to 2; each feeder
            ' page is written as its own PNG file.
            Dim pages As String() = Directory.GetFiles(saved).OrderBy(Function(f) f).ToArray()
            Assert.Equal(3, pages.Length)
            For i As Integer = 1 To 3
                Assert.EndsWith("_page" & i & ".png", pages(i - 1))
            Next

            ' Clear drops the scanned pages, so a later Save shows no box and the three files stay
            ' the only ones.
            Click(form.Btn_Clear)
            Assert.Empty(Click(form.Btn_Save))
            Assert.Equal(3, Directory.GetFiles(saved).Length)
        End Using
    End Sub

    <Fact>
    Sub AutoSaveWritesTheScanWithoutSave()
        Dim folder As String = Scanners("Flatbed")
        Page(Path.Combine(folder, "Flatbed", "page.png"), 60, 40, Color.Green)
        Dim saved As String = Directory.CreateDirectory(Path.Combine(folder, "saved")).FullName
        Using form As Form1 = Open(folder)
            form.Txt_SavePath.Text = saved
            form.Chk_AutoSave.Checked = True
            ' With auto-save on, Scan alone writes exactly one file, and its only message names
            ' that file.
            Dim texts As List(Of String) = Click(form.Btn_Scan)
            Assert.Equal({"Saved to: " & Directory.GetFiles(saved).Single()}, texts)
        End Using
    End Sub
End Class

Public Class PreviewTests
    <Fact>
    Sub PictureFitsTheResizedPreviewCentredAndNeverEnlarged()
        Dim folder As String = Scanners("Tall", "Small")
        ' At the default 300 DPI, Tall becomes 1250 x 2500, taller than the panel, while Small
        ' becomes 48 * 300 / 96 = 150 by 24 * 300 / 96 = 75.
        Page(Path.Combine(folder, "Tall", "page.png"), 400, 800, Color.White)
        Page(Path.Combine(folder, "Small", "page.png"), 48, 24, Color.White)
        Using form As Form1 = Open(folder)
            form.Chk_ShowPreview.Checked = True
            form.Cmb_Devices.SelectedItem = "Tall"
            Click(form.Btn_Scan)
            ' At each window size the tall page must fill the panel height, keep its 1:2 shape
            ' within one pixel of rounding, and sit centred horizontally at the top.
            For Each size As Size In {New Size(1000, 700), New Size(1200, 900)}
                form.Size = size
                Application.DoEvents()
                Dim view As Size = form.pnl_view.ClientSize
                Dim picture As Rectangle = form.picPreview.Bounds
                Assert.Equal(view.Height, picture.Height)
                Assert.InRange(picture.Width, picture.Height \ 2 - 1, picture.Height \ 2 + 1)
                Assert.Equal((view.Width - picture.Width) \ 2, picture.X)
                Assert.Equal(0, picture.Y)
            Next
            form.Cmb_Devices.SelectedItem = "Small"
            Click(form.Btn_Scan)
            Dim small As Rectangle = form.picPreview.Bounds
            Dim around As Size = form.pnl_view.ClientSize
            ' The small page is smaller than the panel, so it keeps its 150 x 75 size and is
            ' centred both ways.
            Assert.Equal(New Rectangle((around.Width - 150) \ 2, (around.Height - 75) \ 2, 150, 75), small)
        End Using
    End Sub
End Class

Public Class BrowseTests
    <Fact>
    Sub OkInTheFolderDialogPutsItsFolderIntoSaveLocation()
        Dim folder As String = Scanners("picked")
        Dim picked As String = Path.Combine(folder, "picked")
        ' ShowDialog blocks until the folder dialog closes, so a timer polling every 50 ms finds
        ' the dialog and answers it.
        Using form As Form1 = Open(folder), timer As New Timer() With {.Interval = 50}
            form.Txt_SavePath.Text = folder
            AddHandler timer.Tick,
                Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm")
                    If dialog Is Nothing Then Return
                    timer.Stop()
                    ' Mono's tree offers only folders under the Desktop: the folder is chosen on the dialog itself.
                    Dim browser As Object = dialog.GetType().GetField("owner", Hidden).GetValue(dialog)
                    ' The dialog form's private owner field holds the FolderBrowserDialog; setting
                    ' its SelectedPath before pressing OK makes that path the dialog's result.
                    CType(browser, FolderBrowserDialog).SelectedPath = picked
                    dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                End Sub
            timer.Start()
            form.Btn_Browse.PerformClick()
            ' After OK, Browse puts the chosen folder into the save location box.
            Assert.Equal(picked, form.Txt_SavePath.Text)
        End Using
    End Sub
End Class
