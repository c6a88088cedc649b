Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Opens the main window as the start does, on scanners folders that the tests make, and answers
' the message boxes that a job shows.
Module Ui
    Friend Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ' Runs a job, closing each message box that it shows; gives their texts.
    Function Answer(ByVal job As Action) As List(Of String)
        Dim texts As New List(Of String)()
        Using timer As New Timer() With {.Interval = 20}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", Hidden).GetValue(box)))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            job()
        End Using
        Return texts
    End Function

    ' The main window that My.MyApplication makes, on the scanners of that folder (Nothing: the
    ' stand-in's own).
    Function Open(ByVal scanners As String, Optional ByRef texts As List(Of String) = Nothing) As Form1
        Environment.SetEnvironmentVariable("WIA_SCANNERS", scanners)
        Dim app As New Global.Scannerexe.My.MyApplication()
        texts = Answer(Sub() app.GetType().GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing))
        Dim form As Form1 = CType(app.GetType().GetProperty("MainForm", Hidden).GetValue(app), Form1)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' A new scanners folder with these scanner folders ("name/feeder" gives the scanner a feeder).
    Function Scanners(ByVal ParamArray names As String()) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For Each name As String In names
            Directory.CreateDirectory(Path.Combine(folder, name))
        Next
        Return folder
    End Function

    ' Writes a page image of one colour; libgdiplus stores no resolution in it, so it reads as 96 DPI.
    Sub Page(ByVal file As String, ByVal width As Integer, ByVal height As Integer, ByVal colour As Color)
        Using bmp As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(colour)
            End Using
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    Function Click(ByVal button As Button) As List(Of String)
        Return Answer(AddressOf button.PerformClick)
    End Function
End Module
