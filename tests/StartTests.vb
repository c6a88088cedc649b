''' <summary>
''' Opens the main window with the scanners folder variable cleared. It checks that no message box
''' appears, that format, colour mode and resolution start on their first choices, and that both
''' sample scanners are listed and counted in the status.
''' </summary>
Public Class StartTests
    <Fact>
    Sub MainWindowOpensWithItsListsFilledAndTheSampleScanners()
        Dim texts As List(Of String) = Nothing
        Using form As Form1 = Open(Nothing, texts)
            Assert.Empty(texts)
            Assert.Equal("JPG - JPEG", form.Cmb_Format.Text)
            Assert.Equal("Color", form.Cmb_ColorMode.Text)
            Assert.Equal("300 DPI", form.Cmb_Resolution.Text)
            Assert.Equal({"Feeder Scanner", "Flatbed Scanner"}, form.Cmb_Devices.Items.Cast(Of String)())
            Assert.Equal("Status: Found 2 scanner(s)", form.Lbl_Status.Text)
        End Using
    End Sub
End Class
