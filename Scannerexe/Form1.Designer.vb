<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Pnl_Header = New System.Windows.Forms.Panel
        Me.Lbl_sub = New System.Windows.Forms.Label
        Me.Lbl_header = New System.Windows.Forms.Label
        Me.Pnl_Progress = New System.Windows.Forms.Panel
        Me.Prgbr_Scan = New System.Windows.Forms.ProgressBar
        Me.Lbl_Status = New System.Windows.Forms.Label
        Me.Pnl_Divider = New System.Windows.Forms.Panel
        Me.Grp_Settings = New System.Windows.Forms.GroupBox
        Me.Chk_AutoSave = New System.Windows.Forms.CheckBox
        Me.Btn_Browse = New System.Windows.Forms.Button
        Me.Txt_SavePath = New System.Windows.Forms.TextBox
        Me.Lbl_Loc = New System.Windows.Forms.Label
        Me.Chk_ShowPreview = New System.Windows.Forms.CheckBox
        Me.Num_Contrast = New System.Windows.Forms.NumericUpDown
        Me.Num_Brightness = New System.Windows.Forms.NumericUpDown
        Me.Lbl_Contrast = New System.Windows.Forms.Label
        Me.Lbl_clrmode = New System.Windows.Forms.Label
        Me.Cmb_Resolution = New System.Windows.Forms.ComboBox
        Me.Lbl_brightness = New System.Windows.Forms.Label
        Me.Cmb_ColorMode = New System.Windows.Forms.ComboBox
        Me.Lbl_Dpi = New System.Windows.Forms.Label
        Me.Cmb_Format = New System.Windows.Forms.ComboBox
        Me.Lbl_Format = New System.Windows.Forms.Label
        Me.Cmb_Devices = New System.Windows.Forms.ComboBox
        Me.Lbl_Device = New System.Windows.Forms.Label
        Me.Grp_Actions = New System.Windows.Forms.GroupBox
        Me.Btn_RefreshDevices = New System.Windows.Forms.Button
        Me.Btn_CopyToClipboard = New System.Windows.Forms.Button
        Me.Btn_Clear = New System.Windows.Forms.Button
        Me.Btn_Save = New System.Windows.Forms.Button
        Me.Btn_ScanToClipboard = New System.Windows.Forms.Button
        Me.Btn_Scan = New System.Windows.Forms.Button
        Me.grpPreview = New System.Windows.Forms.GroupBox
        Me.pnl_view = New System.Windows.Forms.Panel
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.Pnl_Header.SuspendLayout()
        Me.Pnl_Progress.SuspendLayout()
        Me.Grp_Settings.SuspendLayout()
        CType(Me.Num_Contrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Brightness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_Actions.SuspendLayout()
        Me.grpPreview.SuspendLayout()
        Me.pnl_view.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pnl_Header
        '
        Me.Pnl_Header.BackColor = System.Drawing.Color.Navy
        Me.Pnl_Header.Controls.Add(Me.Lbl_sub)
        Me.Pnl_Header.Controls.Add(Me.Lbl_header)
        Me.Pnl_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pnl_Header.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_Header.Name = "Pnl_Header"
        Me.Pnl_Header.Size = New System.Drawing.Size(1355, 74)
        Me.Pnl_Header.TabIndex = 0
        '
        'Lbl_sub
        '
        Me.Lbl_sub.AutoSize = True
        Me.Lbl_sub.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_sub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Lbl_sub.Location = New System.Drawing.Point(3, 41)
        Me.Lbl_sub.Name = "Lbl_sub"
        Me.Lbl_sub.Size = New System.Drawing.Size(404, 28)
        Me.Lbl_sub.TabIndex = 1
        Me.Lbl_sub.Text = "Scan, adjust, and save documents in one click"
        '
        'Lbl_header
        '
        Me.Lbl_header.AutoSize = True
        Me.Lbl_header.Font = New System.Drawing.Font("Segoe UI Semibold", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_header.ForeColor = System.Drawing.Color.White
        Me.Lbl_header.Location = New System.Drawing.Point(0, 0)
        Me.Lbl_header.Name = "Lbl_header"
        Me.Lbl_header.Size = New System.Drawing.Size(422, 41)
        Me.Lbl_header.TabIndex = 0
        Me.Lbl_header.Text = "Advanced Document Scanner"
        '
        'Pnl_Progress
        '
        Me.Pnl_Progress.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Pnl_Progress.Controls.Add(Me.Prgbr_Scan)
        Me.Pnl_Progress.Controls.Add(Me.Lbl_Status)
        Me.Pnl_Progress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pnl_Progress.Location = New System.Drawing.Point(0, 912)
        Me.Pnl_Progress.Name = "Pnl_Progress"
        Me.Pnl_Progress.Size = New System.Drawing.Size(1355, 72)
        Me.Pnl_Progress.TabIndex = 1
        '
        'Prgbr_Scan
        '
        Me.Prgbr_Scan.Location = New System.Drawing.Point(45, 48)
        Me.Prgbr_Scan.Name = "Prgbr_Scan"
        Me.Prgbr_Scan.Size = New System.Drawing.Size(937, 10)
        Me.Prgbr_Scan.TabIndex = 1
        '
        'Lbl_Status
        '
        Me.Lbl_Status.AutoSize = True
        Me.Lbl_Status.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Lbl_Status.Location = New System.Drawing.Point(45, 20)
        Me.Lbl_Status.Name = "Lbl_Status"
        Me.Lbl_Status.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_Status.TabIndex = 0
        Me.Lbl_Status.Text = "Ready"
        '
        'Pnl_Divider
        '
        Me.Pnl_Divider.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Pnl_Divider.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pnl_Divider.Location = New System.Drawing.Point(0, 911)
        Me.Pnl_Divider.Name = "Pnl_Divider"
        Me.Pnl_Divider.Size = New System.Drawing.Size(1355, 1)
        Me.Pnl_Divider.TabIndex = 2
        '
        'Grp_Settings
        '
        Me.Grp_Settings.BackColor = System.Drawing.Color.White
        Me.Grp_Settings.Controls.Add(Me.Chk_AutoSave)
        Me.Grp_Settings.Controls.Add(Me.Btn_Browse)
        Me.Grp_Settings.Controls.Add(Me.Txt_SavePath)
        Me.Grp_Settings.Controls.Add(Me.Lbl_Loc)
        Me.Grp_Settings.Controls.Add(Me.Chk_ShowPreview)
        Me.Grp_Settings.Controls.Add(Me.Num_Contrast)
        Me.Grp_Settings.Controls.Add(Me.Num_Brightness)
        Me.Grp_Settings.Controls.Add(Me.Lbl_Contrast)
        Me.Grp_Settings.Controls.Add(Me.Lbl_clrmode)
        Me.Grp_Settings.Controls.Add(Me.Cmb_Resolution)
        Me.Grp_Settings.Controls.Add(Me.Lbl_brightness)
        Me.Grp_Settings.Controls.Add(Me.Cmb_ColorMode)
        Me.Grp_Settings.Controls.Add(Me.Lbl_Dpi)
        Me.Grp_Settings.Controls.Add(Me.Cmb_Format)
        Me.Grp_Settings.Controls.Add(Me.Lbl_Format)
        Me.Grp_Settings.Controls.Add(Me.Cmb_Devices)
        Me.Grp_Settings.Controls.Add(Me.Lbl_Device)
        Me.Grp_Settings.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grp_Settings.Location = New System.Drawing.Point(24, 92)
        Me.Grp_Settings.Name = "Grp_Settings"
        Me.Grp_Settings.Size = New System.Drawing.Size(398, 560)
        Me.Grp_Settings.TabIndex = 3
        Me.Grp_Settings.TabStop = False
        Me.Grp_Settings.Text = "SCANNER SETTINGS"
        '
        'Chk_AutoSave
        '
        Me.Chk_AutoSave.AutoSize = True
        Me.Chk_AutoSave.Location = New System.Drawing.Point(29, 424)
        Me.Chk_AutoSave.Name = "Chk_AutoSave"
        Me.Chk_AutoSave.Size = New System.Drawing.Size(242, 34)
        Me.Chk_AutoSave.TabIndex = 20
        Me.Chk_AutoSave.Text = "Auto-save after scan"
        Me.Chk_AutoSave.UseVisualStyleBackColor = True
        '
        'Btn_Browse
        '
        Me.Btn_Browse.Location = New System.Drawing.Point(277, 522)
        Me.Btn_Browse.Name = "Btn_Browse"
        Me.Btn_Browse.Size = New System.Drawing.Size(106, 34)
        Me.Btn_Browse.TabIndex = 19
        Me.Btn_Browse.Text = "browse"
        Me.Btn_Browse.UseVisualStyleBackColor = True
        '
        'Txt_SavePath
        '
        Me.Txt_SavePath.Location = New System.Drawing.Point(30, 517)
        Me.Txt_SavePath.Name = "Txt_SavePath"
        Me.Txt_SavePath.Size = New System.Drawing.Size(241, 37)
        Me.Txt_SavePath.TabIndex = 18
        '
        'Lbl_Loc
        '
        Me.Lbl_Loc.AutoSize = True
        Me.Lbl_Loc.Location = New System.Drawing.Point(29, 473)
        Me.Lbl_Loc.Name = "Lbl_Loc"
        Me.Lbl_Loc.Size = New System.Drawing.Size(150, 30)
        Me.Lbl_Loc.TabIndex = 17
        Me.Lbl_Loc.Text = "Save Location"
        '
        'Chk_ShowPreview
        '
        Me.Chk_ShowPreview.AutoSize = True
        Me.Chk_ShowPreview.Location = New System.Drawing.Point(29, 372)
        Me.Chk_ShowPreview.Name = "Chk_ShowPreview"
        Me.Chk_ShowPreview.Size = New System.Drawing.Size(281, 34)
        Me.Chk_ShowPreview.TabIndex = 14
        Me.Chk_ShowPreview.Text = "Show preview after scan"
        Me.Chk_ShowPreview.UseVisualStyleBackColor = True
        '
        'Num_Contrast
        '
        Me.Num_Contrast.Location = New System.Drawing.Point(177, 294)
        Me.Num_Contrast.Name = "Num_Contrast"
        Me.Num_Contrast.Size = New System.Drawing.Size(180, 37)
        Me.Num_Contrast.TabIndex = 13
        '
        'Num_Brightness
        '
        Me.Num_Brightness.Location = New System.Drawing.Point(177, 243)
        Me.Num_Brightness.Name = "Num_Brightness"
        Me.Num_Brightness.Size = New System.Drawing.Size(180, 37)
        Me.Num_Brightness.TabIndex = 12
        '
        'Lbl_Contrast
        '
        Me.Lbl_Contrast.AutoSize = True
        Me.Lbl_Contrast.Location = New System.Drawing.Point(6, 296)
        Me.Lbl_Contrast.Name = "Lbl_Contrast"
        Me.Lbl_Contrast.Size = New System.Drawing.Size(97, 30)
        Me.Lbl_Contrast.TabIndex = 10
        Me.Lbl_Contrast.Text = "Contrast"
        '
        'Lbl_clrmode
        '
        Me.Lbl_clrmode.AutoSize = True
        Me.Lbl_clrmode.Location = New System.Drawing.Point(6, 144)
        Me.Lbl_clrmode.Name = "Lbl_clrmode"
        Me.Lbl_clrmode.Size = New System.Drawing.Size(131, 30)
        Me.Lbl_clrmode.TabIndex = 8
        Me.Lbl_clrmode.Text = "Color Mode"
        '
        'Cmb_Resolution
        '
        Me.Cmb_Resolution.FormattingEnabled = True
        Me.Cmb_Resolution.Location = New System.Drawing.Point(177, 188)
        Me.Cmb_Resolution.Name = "Cmb_Resolution"
        Me.Cmb_Resolution.Size = New System.Drawing.Size(182, 38)
        Me.Cmb_Resolution.TabIndex = 7
        '
        'Lbl_brightness
        '
        Me.Lbl_brightness.AutoSize = True
        Me.Lbl_brightness.Location = New System.Drawing.Point(6, 243)
        Me.Lbl_brightness.Name = "Lbl_brightness"
        Me.Lbl_brightness.Size = New System.Drawing.Size(117, 30)
        Me.Lbl_brightness.TabIndex = 6
        Me.Lbl_brightness.Text = "Brightness"
        '
        'Cmb_ColorMode
        '
        Me.Cmb_ColorMode.FormattingEnabled = True
        Me.Cmb_ColorMode.Location = New System.Drawing.Point(177, 141)
        Me.Cmb_ColorMode.Name = "Cmb_ColorMode"
        Me.Cmb_ColorMode.Size = New System.Drawing.Size(182, 38)
        Me.Cmb_ColorMode.TabIndex = 5
        '
        'Lbl_Dpi
        '
        Me.Lbl_Dpi.AutoSize = True
        Me.Lbl_Dpi.Location = New System.Drawing.Point(6, 191)
        Me.Lbl_Dpi.Name = "Lbl_Dpi"
        Me.Lbl_Dpi.Size = New System.Drawing.Size(174, 30)
        Me.Lbl_Dpi.TabIndex = 4
        Me.Lbl_Dpi.Text = "Resolution (DPI)"
        '
        'Cmb_Format
        '
        Me.Cmb_Format.FormattingEnabled = True
        Me.Cmb_Format.Location = New System.Drawing.Point(177, 93)
        Me.Cmb_Format.Name = "Cmb_Format"
        Me.Cmb_Format.Size = New System.Drawing.Size(182, 38)
        Me.Cmb_Format.TabIndex = 3
        '
        'Lbl_Format
        '
        Me.Lbl_Format.AutoSize = True
        Me.Lbl_Format.Location = New System.Drawing.Point(6, 96)
        Me.Lbl_Format.Name = "Lbl_Format"
        Me.Lbl_Format.Size = New System.Drawing.Size(161, 30)
        Me.Lbl_Format.TabIndex = 2
        Me.Lbl_Format.Text = "Output Format"
        '
        'Cmb_Devices
        '
        Me.Cmb_Devices.FormattingEnabled = True
        Me.Cmb_Devices.Location = New System.Drawing.Point(177, 46)
        Me.Cmb_Devices.Name = "Cmb_Devices"
        Me.Cmb_Devices.Size = New System.Drawing.Size(182, 38)
        Me.Cmb_Devices.TabIndex = 1
        '
        'Lbl_Device
        '
        Me.Lbl_Device.Location = New System.Drawing.Point(6, 46)
        Me.Lbl_Device.Name = "Lbl_Device"
        Me.Lbl_Device.Size = New System.Drawing.Size(165, 38)
        Me.Lbl_Device.TabIndex = 0
        Me.Lbl_Device.Text = "Scanner Device"
        '
        'Grp_Actions
        '
        Me.Grp_Actions.BackColor = System.Drawing.Color.White
        Me.Grp_Actions.Controls.Add(Me.Btn_RefreshDevices)
        Me.Grp_Actions.Controls.Add(Me.Btn_CopyToClipboard)
        Me.Grp_Actions.Controls.Add(Me.Btn_Clear)
        Me.Grp_Actions.Controls.Add(Me.Btn_Save)
        Me.Grp_Actions.Controls.Add(Me.Btn_ScanToClipboard)
        Me.Grp_Actions.Controls.Add(Me.Btn_Scan)
        Me.Grp_Actions.Location = New System.Drawing.Point(24, 671)
        Me.Grp_Actions.Name = "Grp_Actions"
        Me.Grp_Actions.Size = New System.Drawing.Size(398, 234)
        Me.Grp_Actions.TabIndex = 4
        Me.Grp_Actions.TabStop = False
        '
        'Btn_RefreshDevices
        '
        Me.Btn_RefreshDevices.Location = New System.Drawing.Point(277, 146)
        Me.Btn_RefreshDevices.Name = "Btn_RefreshDevices"
        Me.Btn_RefreshDevices.Size = New System.Drawing.Size(80, 34)
        Me.Btn_RefreshDevices.TabIndex = 5
        Me.Btn_RefreshDevices.Text = "Refresh"
        Me.Btn_RefreshDevices.UseVisualStyleBackColor = True
        '
        'Btn_CopyToClipboard
        '
        Me.Btn_CopyToClipboard.Location = New System.Drawing.Point(192, 146)
        Me.Btn_CopyToClipboard.Name = "Btn_CopyToClipboard"
        Me.Btn_CopyToClipboard.Size = New System.Drawing.Size(63, 34)
        Me.Btn_CopyToClipboard.TabIndex = 4
        Me.Btn_CopyToClipboard.Text = "Copy"
        Me.Btn_CopyToClipboard.UseVisualStyleBackColor = True
        '
        'Btn_Clear
        '
        Me.Btn_Clear.Location = New System.Drawing.Point(108, 146)
        Me.Btn_Clear.Name = "Btn_Clear"
        Me.Btn_Clear.Size = New System.Drawing.Size(63, 34)
        Me.Btn_Clear.TabIndex = 3
        Me.Btn_Clear.Text = "Clear"
        Me.Btn_Clear.UseVisualStyleBackColor = True
        '
        'Btn_Save
        '
        Me.Btn_Save.Location = New System.Drawing.Point(21, 146)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(63, 34)
        Me.Btn_Save.TabIndex = 2
        Me.Btn_Save.Text = "Save"
        Me.Btn_Save.UseVisualStyleBackColor = True
        '
        'Btn_ScanToClipboard
        '
        Me.Btn_ScanToClipboard.Location = New System.Drawing.Point(70, 96)
        Me.Btn_ScanToClipboard.Name = "Btn_ScanToClipboard"
        Me.Btn_ScanToClipboard.Size = New System.Drawing.Size(240, 34)
        Me.Btn_ScanToClipboard.TabIndex = 1
        Me.Btn_ScanToClipboard.Text = "Scan to Clipboard"
        Me.Btn_ScanToClipboard.UseVisualStyleBackColor = True
        '
        'Btn_Scan
        '
        Me.Btn_Scan.Location = New System.Drawing.Point(70, 46)
        Me.Btn_Scan.Name = "Btn_Scan"
        Me.Btn_Scan.Size = New System.Drawing.Size(240, 34)
        Me.Btn_Scan.TabIndex = 0
        Me.Btn_Scan.Text = "Scan Document"
        Me.Btn_Scan.UseVisualStyleBackColor = True
        '
        'grpPreview
        '
        Me.grpPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPreview.Controls.Add(Me.pnl_view)
        Me.grpPreview.Location = New System.Drawing.Point(445, 92)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(916, 814)
        Me.grpPreview.TabIndex = 5
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview"
        '
        'pnl_view
        '
        Me.pnl_view.AutoScroll = True
        Me.pnl_view.AutoSize = True
        Me.pnl_view.Controls.Add(Me.picPreview)
        Me.pnl_view.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_view.Location = New System.Drawing.Point(3, 27)
        Me.pnl_view.Name = "pnl_view"
        Me.pnl_view.Size = New System.Drawing.Size(910, 784)
        Me.pnl_view.TabIndex = 1
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(17, 19)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(846, 719)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1355, 984)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.Grp_Actions)
        Me.Controls.Add(Me.Grp_Settings)
        Me.Controls.Add(Me.Pnl_Divider)
        Me.Controls.Add(Me.Pnl_Progress)
        Me.Controls.Add(Me.Pnl_Header)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.Pnl_Header.ResumeLayout(False)
        Me.Pnl_Header.PerformLayout()
        Me.Pnl_Progress.ResumeLayout(False)
        Me.Pnl_Progress.PerformLayout()
        Me.Grp_Settings.ResumeLayout(False)
        Me.Grp_Settings.PerformLayout()
        CType(Me.Num_Contrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Brightness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_Actions.ResumeLayout(False)
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        Me.pnl_view.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pnl_Header As System.Windows.Forms.Panel
    Friend WithEvents Lbl_sub As System.Windows.Forms.Label
    Friend WithEvents Lbl_header As System.Windows.Forms.Label
    Friend WithEvents Pnl_Progress As System.Windows.Forms.Panel
    Friend WithEvents Lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Pnl_Divider As System.Windows.Forms.Panel
    Friend WithEvents Prgbr_Scan As System.Windows.Forms.ProgressBar
    Friend WithEvents Grp_Settings As System.Windows.Forms.GroupBox
    Friend WithEvents Cmb_Devices As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Device As System.Windows.Forms.Label
    Friend WithEvents Lbl_clrmode As System.Windows.Forms.Label
    Friend WithEvents Cmb_Resolution As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_brightness As System.Windows.Forms.Label
    Friend WithEvents Cmb_ColorMode As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Dpi As System.Windows.Forms.Label
    Friend WithEvents Cmb_Format As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Format As System.Windows.Forms.Label
    Friend WithEvents Lbl_Contrast As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_ShowPreview As System.Windows.Forms.CheckBox
    Friend WithEvents Num_Contrast As System.Windows.Forms.NumericUpDown
    Friend WithEvents Num_Brightness As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_Browse As System.Windows.Forms.Button
    Friend WithEvents Txt_SavePath As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Loc As System.Windows.Forms.Label
    Friend WithEvents Grp_Actions As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_Save As System.Windows.Forms.Button
    Friend WithEvents Btn_ScanToClipboard As System.Windows.Forms.Button
    Friend WithEvents Btn_Scan As System.Windows.Forms.Button
    Friend WithEvents Btn_RefreshDevices As System.Windows.Forms.Button
    Friend WithEvents Btn_CopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents Btn_Clear As System.Windows.Forms.Button
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents Chk_AutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_view As System.Windows.Forms.Panel

End Class
