<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Pnl_Header As Panel
    Friend WithEvents Lbl_sub As Label
    Friend WithEvents Lbl_header As Label
    Friend WithEvents Pnl_Progress As Panel
    Friend WithEvents Lbl_Status As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Prgbr_1 As ProgressBar
    Friend WithEvents Grp_Settings As GroupBox
    Friend WithEvents Cmb_Devices As ComboBox
    Friend WithEvents Lbl_Device As Label
    Friend WithEvents Lbl_clrmode As Label
    Friend WithEvents Cmb_Resolution As ComboBox
    Friend WithEvents Lbl_brightness As Label
    Friend WithEvents Cmb_ColorMode As ComboBox
    Friend WithEvents Lbl_Dpi As Label
    Friend WithEvents Cmb_Format As ComboBox
    Friend WithEvents Lbl_Format As Label
    Friend WithEvents Lbl_Contrast As Label
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Chk_ShowPreview As CheckBox
    Friend WithEvents Num_Contrast As NumericUpDown
    Friend WithEvents Num_Brightness As NumericUpDown
    Friend WithEvents Btn_Browse As Button
    Friend WithEvents Txt_SavePath As TextBox
    Friend WithEvents Lbl_Loc As Label
    Friend WithEvents Grp_Actions As GroupBox
    Friend WithEvents Btn_Save As Button
    Friend WithEvents Btn_ScanToClipboard As Button
    Friend WithEvents Btn_Scan As Button
    Friend WithEvents Btn_RefreshDevices As Button
    Friend WithEvents Btn_CopyToClipboard As Button
    Friend WithEvents Btn_Clear As Button
    Friend WithEvents grpPreview As GroupBox
    Friend WithEvents picPreview As PictureBox
    Friend WithEvents Chk_AutoSave As CheckBox
    Friend WithEvents pnl_view As Panel
End Class
