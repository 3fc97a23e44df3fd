<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainForm))
        Me.imgPreview = New System.Windows.Forms.PictureBox()
        Me.OpenFileFirmware = New System.Windows.Forms.OpenFileDialog()
        Me.hashList = New System.Windows.Forms.ListView()
        Me.hashType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.hashValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.firmware_src_lbl = New System.Windows.Forms.Label()
        Me.srcLogoDialog = New System.Windows.Forms.OpenFileDialog()
        Me.mainTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBtn = New System.Windows.Forms.Button()
        Me.srcFirwareText = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.logTxt = New System.Windows.Forms.TextBox()
        Me.ChangeLogoBtn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.srcLogoTxt = New System.Windows.Forms.TextBox()
        Me.SettingTab = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UpdateSettingBtn = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.offsetSignTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.headerSignTxt = New System.Windows.Forms.TextBox()
        Me.SaveFileFirmwareDialog = New System.Windows.Forms.SaveFileDialog()
        CType(Me.imgPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SettingTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgPreview
        '
        Me.imgPreview.BackColor = System.Drawing.Color.Silver
        Me.imgPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPreview.ErrorImage = Nothing
        Me.imgPreview.Location = New System.Drawing.Point(20, 244)
        Me.imgPreview.Name = "imgPreview"
        Me.imgPreview.Size = New System.Drawing.Size(480, 247)
        Me.imgPreview.TabIndex = 2
        Me.imgPreview.TabStop = False
        '
        'OpenFileFirmware
        '
        Me.OpenFileFirmware.Filter = "Firmware Files|*.bin"
        '
        'hashList
        '
        Me.hashList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.hashType, Me.hashValue})
        Me.hashList.FullRowSelect = True
        Me.hashList.GridLines = True
        Me.hashList.HoverSelection = True
        Me.hashList.Location = New System.Drawing.Point(20, 70)
        Me.hashList.Name = "hashList"
        Me.hashList.Size = New System.Drawing.Size(479, 168)
        Me.hashList.TabIndex = 6
        Me.hashList.UseCompatibleStateImageBehavior = False
        Me.hashList.View = System.Windows.Forms.View.Details
        '
        'hashType
        '
        Me.hashType.Text = "Type"
        Me.hashType.Width = 49
        '
        'hashValue
        '
        Me.hashValue.Text = "Value"
        Me.hashValue.Width = 424
        '
        'firmware_src_lbl
        '
        Me.firmware_src_lbl.AutoSize = True
        Me.firmware_src_lbl.Location = New System.Drawing.Point(17, 15)
        Me.firmware_src_lbl.Name = "firmware_src_lbl"
        Me.firmware_src_lbl.Size = New System.Drawing.Size(68, 13)
        Me.firmware_src_lbl.TabIndex = 8
        Me.firmware_src_lbl.Text = "File Firmware"
        '
        'srcLogoDialog
        '
        Me.srcLogoDialog.Filter = "JPEG Files|*.jpg"
        '
        'mainTab
        '
        Me.mainTab.Controls.Add(Me.TabPage1)
        Me.mainTab.Controls.Add(Me.TabPage2)
        Me.mainTab.Controls.Add(Me.SettingTab)
        Me.mainTab.Location = New System.Drawing.Point(12, 18)
        Me.mainTab.Name = "mainTab"
        Me.mainTab.SelectedIndex = 0
        Me.mainTab.Size = New System.Drawing.Size(530, 535)
        Me.mainTab.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CheckBtn)
        Me.TabPage1.Controls.Add(Me.imgPreview)
        Me.TabPage1.Controls.Add(Me.srcFirwareText)
        Me.TabPage1.Controls.Add(Me.firmware_src_lbl)
        Me.TabPage1.Controls.Add(Me.hashList)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(522, 509)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Check"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CheckBtn
        '
        Me.CheckBtn.Location = New System.Drawing.Point(422, 25)
        Me.CheckBtn.Name = "CheckBtn"
        Me.CheckBtn.Size = New System.Drawing.Size(77, 35)
        Me.CheckBtn.TabIndex = 9
        Me.CheckBtn.Text = "Check"
        Me.CheckBtn.UseVisualStyleBackColor = True
        '
        'srcFirwareText
        '
        Me.srcFirwareText.Location = New System.Drawing.Point(18, 33)
        Me.srcFirwareText.Name = "srcFirwareText"
        Me.srcFirwareText.Size = New System.Drawing.Size(396, 20)
        Me.srcFirwareText.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.logTxt)
        Me.TabPage2.Controls.Add(Me.ChangeLogoBtn)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.srcLogoTxt)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(522, 509)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Logo"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'logTxt
        '
        Me.logTxt.Location = New System.Drawing.Point(20, 75)
        Me.logTxt.Multiline = True
        Me.logTxt.Name = "logTxt"
        Me.logTxt.Size = New System.Drawing.Size(479, 419)
        Me.logTxt.TabIndex = 12
        '
        'ChangeLogoBtn
        '
        Me.ChangeLogoBtn.Location = New System.Drawing.Point(422, 25)
        Me.ChangeLogoBtn.Name = "ChangeLogoBtn"
        Me.ChangeLogoBtn.Size = New System.Drawing.Size(77, 35)
        Me.ChangeLogoBtn.TabIndex = 11
        Me.ChangeLogoBtn.Text = "Ganti Logo"
        Me.ChangeLogoBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "File Logo 1920x1080px"
        '
        'srcLogoTxt
        '
        Me.srcLogoTxt.Location = New System.Drawing.Point(18, 33)
        Me.srcLogoTxt.Name = "srcLogoTxt"
        Me.srcLogoTxt.Size = New System.Drawing.Size(396, 20)
        Me.srcLogoTxt.TabIndex = 8
        '
        'SettingTab
        '
        Me.SettingTab.Controls.Add(Me.GroupBox1)
        Me.SettingTab.Location = New System.Drawing.Point(4, 22)
        Me.SettingTab.Name = "SettingTab"
        Me.SettingTab.Size = New System.Drawing.Size(522, 509)
        Me.SettingTab.TabIndex = 2
        Me.SettingTab.Text = "Setting"
        Me.SettingTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UpdateSettingBtn)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.offsetSignTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.headerSignTxt)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(266, 154)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "JPG Signature"
        '
        'UpdateSettingBtn
        '
        Me.UpdateSettingBtn.Location = New System.Drawing.Point(170, 107)
        Me.UpdateSettingBtn.Name = "UpdateSettingBtn"
        Me.UpdateSettingBtn.Size = New System.Drawing.Size(75, 23)
        Me.UpdateSettingBtn.TabIndex = 6
        Me.UpdateSettingBtn.Text = "Update"
        Me.UpdateSettingBtn.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Offset"
        '
        'offsetSignTxt
        '
        Me.offsetSignTxt.Location = New System.Drawing.Point(87, 69)
        Me.offsetSignTxt.Name = "offsetSignTxt"
        Me.offsetSignTxt.Size = New System.Drawing.Size(158, 20)
        Me.offsetSignTxt.TabIndex = 4
        Me.offsetSignTxt.Text = "000001B3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Header"
        '
        'headerSignTxt
        '
        Me.headerSignTxt.Location = New System.Drawing.Point(87, 32)
        Me.headerSignTxt.Name = "headerSignTxt"
        Me.headerSignTxt.Size = New System.Drawing.Size(158, 20)
        Me.headerSignTxt.TabIndex = 2
        Me.headerSignTxt.Text = "FFD8FFE0"
        '
        'mainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(552, 572)
        Me.Controls.Add(Me.mainTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "mainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DVB Firmware Tools"
        CType(Me.imgPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.SettingTab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgPreview As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileFirmware As System.Windows.Forms.OpenFileDialog
    Friend WithEvents hashList As System.Windows.Forms.ListView
    Friend WithEvents hashType As System.Windows.Forms.ColumnHeader
    Friend WithEvents hashValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents firmware_src_lbl As System.Windows.Forms.Label
    Friend WithEvents srcLogoDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mainTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents srcFirwareText As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents srcLogoTxt As System.Windows.Forms.TextBox
    Friend WithEvents CheckBtn As System.Windows.Forms.Button
    Friend WithEvents ChangeLogoBtn As System.Windows.Forms.Button
    Friend WithEvents logTxt As System.Windows.Forms.TextBox
    Friend WithEvents SettingTab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents headerSignTxt As System.Windows.Forms.TextBox
    Friend WithEvents offsetSignTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UpdateSettingBtn As System.Windows.Forms.Button
    Friend WithEvents SaveFileFirmwareDialog As System.Windows.Forms.SaveFileDialog

End Class
