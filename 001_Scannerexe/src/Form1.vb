''' <summary>
''' Startup form set by OnCreateMainForm; its controls are declared in Form1.Designer.vb.
''' </summary>
Public Class Form1

End Class
