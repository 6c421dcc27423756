Namespace SOLMETIX_3._0
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.btnRemoveIDBuffer = New System.Windows.Forms.Button()
        Me.btnRegisterTempBuffer = New System.Windows.Forms.Button()
        Me.txtUserIDBuffer = New System.Windows.Forms.TextBox()
        Me.txtUsernameBuffer = New System.Windows.Forms.TextBox()
        Me.lbluseridbuffer = New System.Windows.Forms.Label()
        Me.lblusernamebuffer = New System.Windows.Forms.Label()
        Me.btnIdentificationBuffer = New System.Windows.Forms.Button()
        Me.btnAddTempBuffer = New System.Windows.Forms.Button()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblFingerIndex = New System.Windows.Forms.Label()
        Me.lblFingerIndexResult = New System.Windows.Forms.Label()
        Me.lblFPVer = New System.Windows.Forms.Label()
        Me.rdbnine = New System.Windows.Forms.RadioButton()
        Me.rdbten = New System.Windows.Forms.RadioButton()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.btnSetLanguage = New System.Windows.Forms.Button()
        Me.cboSetLanguage = New System.Windows.Forms.ComboBox()
        Me.btnInit = New System.Windows.Forms.Button()
        Me.btnSaveJPG = New System.Windows.Forms.Button()
        Me.btnSaveBMP = New System.Windows.Forms.Button()
        Me.btnRegTplFromFile = New System.Windows.Forms.Button()
        Me.btnVerTplFromFile = New System.Windows.Forms.Button()
        Me.txtDPI1 = New System.Windows.Forms.TextBox()
        Me.lblDPI1 = New System.Windows.Forms.Label()
        Me.txtDPI = New System.Windows.Forms.TextBox()
        Me.lblDPI = New System.Windows.Forms.Label()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.btnSet1to1 = New System.Windows.Forms.Button()
        Me.btnGet1to1 = New System.Windows.Forms.Button()
        Me.txt1to1Threshold = New System.Windows.Forms.TextBox()
        Me.lbl1to1Threshold = New System.Windows.Forms.Label()
        Me.txtStrDec = New System.Windows.Forms.TextBox()
        Me.lblStringDec = New System.Windows.Forms.Label()
        Me.btnDecrypt = New System.Windows.Forms.Button()
        Me.btnEncrypt = New System.Windows.Forms.Button()
        Me.txtStrEnc = New System.Windows.Forms.TextBox()
        Me.lblStringEnc = New System.Windows.Forms.Label()
        Me.btnPlayRed = New System.Windows.Forms.Button()
        Me.btnPlayGreen = New System.Windows.Forms.Button()
        Me.btnPlayBeep = New System.Windows.Forms.Button()
        Me.listBox1 = New System.Windows.Forms.ListBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Dim Panel1 As System.Windows.Forms.Panel
        Panel1 = New System.Windows.Forms.Panel()
        Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.btnRemoveIDBuffer)
        Panel1.Controls.Add(Me.btnRegisterTempBuffer)
        Panel1.Controls.Add(Me.txtUserIDBuffer)
        Panel1.Controls.Add(Me.txtUsernameBuffer)
        Panel1.Controls.Add(Me.lbluseridbuffer)
        Panel1.Controls.Add(Me.lblusernamebuffer)
        Panel1.Controls.Add(Me.btnIdentificationBuffer)
        Panel1.Controls.Add(Me.btnAddTempBuffer)
        Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Panel1.Location = New System.Drawing.Point(12, 277)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(500, 90)
        Panel1.TabIndex = 68
        '
        'btnRemoveIDBuffer
        '
        Me.btnRemoveIDBuffer.Location = New System.Drawing.Point(174, 61)
        Me.btnRemoveIDBuffer.Name = "btnRemoveIDBuffer"
        Me.btnRemoveIDBuffer.Size = New System.Drawing.Size(169, 23)
        Me.btnRemoveIDBuffer.TabIndex = 7
        Me.btnRemoveIDBuffer.Text = "Remove ID from Buffer"
        Me.btnRemoveIDBuffer.UseVisualStyleBackColor = True
        '
        'btnRegisterTempBuffer
        '
        Me.btnRegisterTempBuffer.Location = New System.Drawing.Point(174, 33)
        Me.btnRegisterTempBuffer.Name = "btnRegisterTempBuffer"
        Me.btnRegisterTempBuffer.Size = New System.Drawing.Size(169, 23)
        Me.btnRegisterTempBuffer.TabIndex = 6
        Me.btnRegisterTempBuffer.Text = "Register Templates into Buffer"
        Me.btnRegisterTempBuffer.UseVisualStyleBackColor = True
        '
        'txtUserIDBuffer
        '
        Me.txtUserIDBuffer.Location = New System.Drawing.Point(72, 63)
        Me.txtUserIDBuffer.Name = "txtUserIDBuffer"
        Me.txtUserIDBuffer.Size = New System.Drawing.Size(100, 20)
        Me.txtUserIDBuffer.TabIndex = 5
        '
        'txtUsernameBuffer
        '
        Me.txtUsernameBuffer.Location = New System.Drawing.Point(72, 35)
        Me.txtUsernameBuffer.Name = "txtUsernameBuffer"
        Me.txtUsernameBuffer.Size = New System.Drawing.Size(100, 20)
        Me.txtUsernameBuffer.TabIndex = 4
        '
        'lbluseridbuffer
        '
        Me.lbluseridbuffer.AutoSize = True
        Me.lbluseridbuffer.Location = New System.Drawing.Point(1, 66)
        Me.lbluseridbuffer.Name = "lbluseridbuffer"
        Me.lbluseridbuffer.Size = New System.Drawing.Size(64, 13)
        Me.lbluseridbuffer.TabIndex = 3
        Me.lbluseridbuffer.Text = "User ID      :"
        '
        'lblusernamebuffer
        '
        Me.lblusernamebuffer.AutoSize = True
        Me.lblusernamebuffer.Location = New System.Drawing.Point(0, 38)
        Me.lblusernamebuffer.Name = "lblusernamebuffer"
        Me.lblusernamebuffer.Size = New System.Drawing.Size(66, 13)
        Me.lblusernamebuffer.TabIndex = 2
        Me.lblusernamebuffer.Text = "User Name :"
        '
        'btnIdentificationBuffer
        '
        Me.btnIdentificationBuffer.Location = New System.Drawing.Point(174, 4)
        Me.btnIdentificationBuffer.Name = "btnIdentificationBuffer"
        Me.btnIdentificationBuffer.Size = New System.Drawing.Size(169, 23)
        Me.btnIdentificationBuffer.TabIndex = 1
        Me.btnIdentificationBuffer.Text = "Identification from buffer"
        Me.btnIdentificationBuffer.UseVisualStyleBackColor = True
        '
        'btnAddTempBuffer
        '
        Me.btnAddTempBuffer.Location = New System.Drawing.Point(1, 4)
        Me.btnAddTempBuffer.Name = "btnAddTempBuffer"
        Me.btnAddTempBuffer.Size = New System.Drawing.Size(171, 23)
        Me.btnAddTempBuffer.TabIndex = 0
        Me.btnAddTempBuffer.Text = "Add all templates into buffer"
        Me.btnAddTempBuffer.UseVisualStyleBackColor = True
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(12, 23)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(63, 13)
        Me.lblUsername.TabIndex = 1
        Me.lblUsername.Text = "User Name:"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(81, 20)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(100, 20)
        Me.txtUsername.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(187, 18)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblFingerIndex
        '
        Me.lblFingerIndex.AutoSize = True
        Me.lblFingerIndex.Location = New System.Drawing.Point(287, 23)
        Me.lblFingerIndex.Name = "lblFingerIndex"
        Me.lblFingerIndex.Size = New System.Drawing.Size(68, 13)
        Me.lblFingerIndex.TabIndex = 4
        Me.lblFingerIndex.Text = "Finger Index:"
        '
        'lblFingerIndexResult
        '
        Me.lblFingerIndexResult.AutoSize = True
        Me.lblFingerIndexResult.ForeColor = System.Drawing.Color.Blue
        Me.lblFingerIndexResult.Location = New System.Drawing.Point(361, 23)
        Me.lblFingerIndexResult.Name = "lblFingerIndexResult"
        Me.lblFingerIndexResult.Size = New System.Drawing.Size(13, 13)
        Me.lblFingerIndexResult.TabIndex = 5
        Me.lblFingerIndexResult.Text = "0"
        '
        'lblFPVer
        '
        Me.lblFPVer.AutoSize = True
        Me.lblFPVer.Location = New System.Drawing.Point(380, 23)
        Me.lblFPVer.Name = "lblFPVer"
        Me.lblFPVer.Size = New System.Drawing.Size(58, 13)
        Me.lblFPVer.TabIndex = 6
        Me.lblFPVer.Text = "FPVersion:"
        '
        'rdbnine
        '
        Me.rdbnine.AutoSize = True
        Me.rdbnine.Checked = True
        Me.rdbnine.Location = New System.Drawing.Point(444, 21)
        Me.rdbnine.Name = "rdbnine"
        Me.rdbnine.Size = New System.Drawing.Size(31, 17)
        Me.rdbnine.TabIndex = 37
        Me.rdbnine.TabStop = True
        Me.rdbnine.Text = "9"
        Me.rdbnine.UseVisualStyleBackColor = True
        '
        'rdbten
        '
        Me.rdbten.AutoSize = True
        Me.rdbten.Location = New System.Drawing.Point(480, 21)
        Me.rdbten.Name = "rdbten"
        Me.rdbten.Size = New System.Drawing.Size(37, 17)
        Me.rdbten.TabIndex = 38
        Me.rdbten.Text = "10"
        Me.rdbten.UseVisualStyleBackColor = True
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(15, 53)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 39
        Me.btnRegister.Text = "Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(96, 53)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(75, 23)
        Me.btnVerify.TabIndex = 40
        Me.btnVerify.Text = "Verify"
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'btnSetLanguage
        '
        Me.btnSetLanguage.Location = New System.Drawing.Point(177, 53)
        Me.btnSetLanguage.Name = "btnSetLanguage"
        Me.btnSetLanguage.Size = New System.Drawing.Size(88, 23)
        Me.btnSetLanguage.TabIndex = 41
        Me.btnSetLanguage.Text = "Set Language"
        Me.btnSetLanguage.UseVisualStyleBackColor = True
        '
        'cboSetLanguage
        '
        Me.cboSetLanguage.ForeColor = System.Drawing.Color.Blue
        Me.cboSetLanguage.FormattingEnabled = True
        Me.cboSetLanguage.Location = New System.Drawing.Point(271, 55)
        Me.cboSetLanguage.Name = "cboSetLanguage"
        Me.cboSetLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cboSetLanguage.TabIndex = 42
        Me.cboSetLanguage.Text = "ENGLISH"
        '
        'btnInit
        '
        Me.btnInit.Location = New System.Drawing.Point(398, 53)
        Me.btnInit.Name = "btnInit"
        Me.btnInit.Size = New System.Drawing.Size(121, 23)
        Me.btnInit.TabIndex = 43
        Me.btnInit.Text = "Init SOLMETIX Sensor"
        Me.btnInit.UseVisualStyleBackColor = True
        '
        'btnSaveJPG
        '
        Me.btnSaveJPG.Location = New System.Drawing.Point(15, 82)
        Me.btnSaveJPG.Name = "btnSaveJPG"
        Me.btnSaveJPG.Size = New System.Drawing.Size(120, 23)
        Me.btnSaveJPG.TabIndex = 44
        Me.btnSaveJPG.Text = "Save Tpl As JPG"
        Me.btnSaveJPG.UseVisualStyleBackColor = True
        '
        'btnSaveBMP
        '
        Me.btnSaveBMP.Location = New System.Drawing.Point(141, 82)
        Me.btnSaveBMP.Name = "btnSaveBMP"
        Me.btnSaveBMP.Size = New System.Drawing.Size(124, 23)
        Me.btnSaveBMP.TabIndex = 45
        Me.btnSaveBMP.Text = "Save Tpl As BMP"
        Me.btnSaveBMP.UseVisualStyleBackColor = True
        '
        'btnRegTplFromFile
        '
        Me.btnRegTplFromFile.Location = New System.Drawing.Point(271, 82)
        Me.btnRegTplFromFile.Name = "btnRegTplFromFile"
        Me.btnRegTplFromFile.Size = New System.Drawing.Size(121, 23)
        Me.btnRegTplFromFile.TabIndex = 46
        Me.btnRegTplFromFile.Text = "RegTemplateFromFile"
        Me.btnRegTplFromFile.UseVisualStyleBackColor = True
        '
        'btnVerTplFromFile
        '
        Me.btnVerTplFromFile.Location = New System.Drawing.Point(397, 82)
        Me.btnVerTplFromFile.Name = "btnVerTplFromFile"
        Me.btnVerTplFromFile.Size = New System.Drawing.Size(121, 23)
        Me.btnVerTplFromFile.TabIndex = 47
        Me.btnVerTplFromFile.Text = "VerTemplateFromFile"
        Me.btnVerTplFromFile.UseVisualStyleBackColor = True
        '
        'txtDPI1
        '
        Me.txtDPI1.Location = New System.Drawing.Point(432, 111)
        Me.txtDPI1.Name = "txtDPI1"
        Me.txtDPI1.Size = New System.Drawing.Size(83, 20)
        Me.txtDPI1.TabIndex = 53
        Me.txtDPI1.Text = "500"
        '
        'lblDPI1
        '
        Me.lblDPI1.AutoSize = True
        Me.lblDPI1.Location = New System.Drawing.Point(398, 114)
        Me.lblDPI1.Name = "lblDPI1"
        Me.lblDPI1.Size = New System.Drawing.Size(28, 13)
        Me.lblDPI1.TabIndex = 52
        Me.lblDPI1.Text = "DPI:"
        '
        'txtDPI
        '
        Me.txtDPI.Location = New System.Drawing.Point(302, 111)
        Me.txtDPI.Name = "txtDPI"
        Me.txtDPI.Size = New System.Drawing.Size(90, 20)
        Me.txtDPI.TabIndex = 51
        Me.txtDPI.Text = "600"
        '
        'lblDPI
        '
        Me.lblDPI.AutoSize = True
        Me.lblDPI.Location = New System.Drawing.Point(268, 114)
        Me.lblDPI.Name = "lblDPI"
        Me.lblDPI.Size = New System.Drawing.Size(28, 13)
        Me.lblDPI.TabIndex = 50
        Me.lblDPI.Text = "DPI:"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(57, 111)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(135, 20)
        Me.txtKey.TabIndex = 49
        '
        'lblKey
        '
        Me.lblKey.AutoSize = True
        Me.lblKey.Location = New System.Drawing.Point(17, 114)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(28, 13)
        Me.lblKey.TabIndex = 48
        Me.lblKey.Text = "Key:"
        '
        'btnSet1to1
        '
        Me.btnSet1to1.Location = New System.Drawing.Point(397, 218)
        Me.btnSet1to1.Name = "btnSet1to1"
        Me.btnSet1to1.Size = New System.Drawing.Size(121, 23)
        Me.btnSet1to1.TabIndex = 63
        Me.btnSet1to1.Text = "Set 1 to 1 Threshold"
        Me.btnSet1to1.UseVisualStyleBackColor = True
        '
        'btnGet1to1
        '
        Me.btnGet1to1.Location = New System.Drawing.Point(270, 218)
        Me.btnGet1to1.Name = "btnGet1to1"
        Me.btnGet1to1.Size = New System.Drawing.Size(121, 23)
        Me.btnGet1to1.TabIndex = 62
        Me.btnGet1to1.Text = "Get 1 to 1 Threshold"
        Me.btnGet1to1.UseVisualStyleBackColor = True
        '
        'txt1to1Threshold
        '
        Me.txt1to1Threshold.Location = New System.Drawing.Point(107, 221)
        Me.txt1to1Threshold.Name = "txt1to1Threshold"
        Me.txt1to1Threshold.Size = New System.Drawing.Size(47, 20)
        Me.txt1to1Threshold.TabIndex = 61
        Me.txt1to1Threshold.Text = "10"
        '
        'lbl1to1Threshold
        '
        Me.lbl1to1Threshold.AutoSize = True
        Me.lbl1to1Threshold.Location = New System.Drawing.Point(14, 224)
        Me.lbl1to1Threshold.Name = "lbl1to1Threshold"
        Me.lbl1to1Threshold.Size = New System.Drawing.Size(87, 13)
        Me.lbl1to1Threshold.TabIndex = 60
        Me.lbl1to1Threshold.Text = "1 to 1 Threshold:"
        '
        'txtStrDec
        '
        Me.txtStrDec.Location = New System.Drawing.Point(57, 192)
        Me.txtStrDec.Name = "txtStrDec"
        Me.txtStrDec.Size = New System.Drawing.Size(460, 20)
        Me.txtStrDec.TabIndex = 59
        '
        'lblStringDec
        '
        Me.lblStringDec.AutoSize = True
        Me.lblStringDec.Location = New System.Drawing.Point(17, 195)
        Me.lblStringDec.Name = "lblStringDec"
        Me.lblStringDec.Size = New System.Drawing.Size(34, 13)
        Me.lblStringDec.TabIndex = 58
        Me.lblStringDec.Text = "String"
        '
        'btnDecrypt
        '
        Me.btnDecrypt.Location = New System.Drawing.Point(138, 163)
        Me.btnDecrypt.Name = "btnDecrypt"
        Me.btnDecrypt.Size = New System.Drawing.Size(75, 23)
        Me.btnDecrypt.TabIndex = 57
        Me.btnDecrypt.Text = "Decrypt ↑"
        Me.btnDecrypt.UseVisualStyleBackColor = True
        '
        'btnEncrypt
        '
        Me.btnEncrypt.Location = New System.Drawing.Point(57, 163)
        Me.btnEncrypt.Name = "btnEncrypt"
        Me.btnEncrypt.Size = New System.Drawing.Size(75, 23)
        Me.btnEncrypt.TabIndex = 56
        Me.btnEncrypt.Text = "Encrypt ↓"
        Me.btnEncrypt.UseVisualStyleBackColor = True
        '
        'txtStrEnc
        '
        Me.txtStrEnc.Location = New System.Drawing.Point(57, 137)
        Me.txtStrEnc.Name = "txtStrEnc"
        Me.txtStrEnc.Size = New System.Drawing.Size(460, 20)
        Me.txtStrEnc.TabIndex = 55
        '
        'lblStringEnc
        '
        Me.lblStringEnc.AutoSize = True
        Me.lblStringEnc.Location = New System.Drawing.Point(17, 140)
        Me.lblStringEnc.Name = "lblStringEnc"
        Me.lblStringEnc.Size = New System.Drawing.Size(34, 13)
        Me.lblStringEnc.TabIndex = 54
        Me.lblStringEnc.Text = "String"
        '
        'btnPlayRed
        '
        Me.btnPlayRed.Location = New System.Drawing.Point(174, 247)
        Me.btnPlayRed.Name = "btnPlayRed"
        Me.btnPlayRed.Size = New System.Drawing.Size(75, 23)
        Me.btnPlayRed.TabIndex = 67
        Me.btnPlayRed.Text = "Play Red"
        Me.btnPlayRed.UseVisualStyleBackColor = True
        '
        'btnPlayGreen
        '
        Me.btnPlayGreen.Location = New System.Drawing.Point(93, 247)
        Me.btnPlayGreen.Name = "btnPlayGreen"
        Me.btnPlayGreen.Size = New System.Drawing.Size(75, 23)
        Me.btnPlayGreen.TabIndex = 66
        Me.btnPlayGreen.Text = "Play Green"
        Me.btnPlayGreen.UseVisualStyleBackColor = True
        '
        'btnPlayBeep
        '
        Me.btnPlayBeep.Location = New System.Drawing.Point(12, 247)
        Me.btnPlayBeep.Name = "btnPlayBeep"
        Me.btnPlayBeep.Size = New System.Drawing.Size(75, 23)
        Me.btnPlayBeep.TabIndex = 65
        Me.btnPlayBeep.Text = "Play Beep"
        Me.btnPlayBeep.UseVisualStyleBackColor = True
        '
        'listBox1
        '
        Me.listBox1.FormattingEnabled = True
        Me.listBox1.Location = New System.Drawing.Point(12, 369)
        Me.listBox1.Name = "listBox1"
        Me.listBox1.Size = New System.Drawing.Size(500, 147)
        Me.listBox1.TabIndex = 64
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(524, 525)
        Me.ShapeContainer1.TabIndex = 69
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.SystemColors.ScrollBar
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 12
        Me.LineShape1.X2 = 512
        Me.LineShape1.Y1 = 275
        Me.LineShape1.Y2 = 275
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(524, 525)
        Me.Controls.Add(Panel1)
        Me.Controls.Add(Me.btnPlayRed)
        Me.Controls.Add(Me.btnPlayGreen)
        Me.Controls.Add(Me.btnPlayBeep)
        Me.Controls.Add(Me.listBox1)
        Me.Controls.Add(Me.btnSet1to1)
        Me.Controls.Add(Me.btnGet1to1)
        Me.Controls.Add(Me.txt1to1Threshold)
        Me.Controls.Add(Me.lbl1to1Threshold)
        Me.Controls.Add(Me.txtStrDec)
        Me.Controls.Add(Me.lblStringDec)
        Me.Controls.Add(Me.btnDecrypt)
        Me.Controls.Add(Me.btnEncrypt)
        Me.Controls.Add(Me.txtStrEnc)
        Me.Controls.Add(Me.lblStringEnc)
        Me.Controls.Add(Me.txtDPI1)
        Me.Controls.Add(Me.lblDPI1)
        Me.Controls.Add(Me.txtDPI)
        Me.Controls.Add(Me.lblDPI)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.btnVerTplFromFile)
        Me.Controls.Add(Me.btnRegTplFromFile)
        Me.Controls.Add(Me.btnSaveBMP)
        Me.Controls.Add(Me.btnSaveJPG)
        Me.Controls.Add(Me.btnInit)
        Me.Controls.Add(Me.cboSetLanguage)
        Me.Controls.Add(Me.btnSetLanguage)
        Me.Controls.Add(Me.btnVerify)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.rdbten)
        Me.Controls.Add(Me.rdbnine)
        Me.Controls.Add(Me.lblFPVer)
        Me.Controls.Add(Me.lblFingerIndexResult)
        Me.Controls.Add(Me.lblFingerIndex)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RensaBex SOLMETIX Client Demo 3.0.0"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblUsername As System.Windows.Forms.Label
    Private WithEvents txtUsername As System.Windows.Forms.TextBox
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents lblFingerIndex As System.Windows.Forms.Label
    Private WithEvents lblFingerIndexResult As System.Windows.Forms.Label
    Private WithEvents lblFPVer As System.Windows.Forms.Label
    Private WithEvents rdbnine As System.Windows.Forms.RadioButton
    Private WithEvents rdbten As System.Windows.Forms.RadioButton
    Private WithEvents btnRegister As System.Windows.Forms.Button
    Private WithEvents btnVerify As System.Windows.Forms.Button
    Private WithEvents btnSetLanguage As System.Windows.Forms.Button
    Private WithEvents cboSetLanguage As System.Windows.Forms.ComboBox
    Private WithEvents btnInit As System.Windows.Forms.Button
    Private WithEvents btnSaveJPG As System.Windows.Forms.Button
    Private WithEvents btnSaveBMP As System.Windows.Forms.Button
    Private WithEvents btnRegTplFromFile As System.Windows.Forms.Button
    Private WithEvents btnVerTplFromFile As System.Windows.Forms.Button
    Private WithEvents txtDPI1 As System.Windows.Forms.TextBox
    Private WithEvents lblDPI1 As System.Windows.Forms.Label
    Private WithEvents txtDPI As System.Windows.Forms.TextBox
    Private WithEvents lblDPI As System.Windows.Forms.Label
    Private WithEvents txtKey As System.Windows.Forms.TextBox
    Private WithEvents lblKey As System.Windows.Forms.Label
    Private WithEvents btnSet1to1 As System.Windows.Forms.Button
    Private WithEvents btnGet1to1 As System.Windows.Forms.Button
    Private WithEvents txt1to1Threshold As System.Windows.Forms.TextBox
    Private WithEvents lbl1to1Threshold As System.Windows.Forms.Label
    Private WithEvents txtStrDec As System.Windows.Forms.TextBox
    Private WithEvents lblStringDec As System.Windows.Forms.Label
    Private WithEvents btnDecrypt As System.Windows.Forms.Button
    Private WithEvents btnEncrypt As System.Windows.Forms.Button
    Private WithEvents txtStrEnc As System.Windows.Forms.TextBox
    Private WithEvents lblStringEnc As System.Windows.Forms.Label
    Private WithEvents btnPlayRed As System.Windows.Forms.Button
    Private WithEvents btnPlayGreen As System.Windows.Forms.Button
    Private WithEvents btnPlayBeep As System.Windows.Forms.Button
    Private WithEvents listBox1 As System.Windows.Forms.ListBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblusernamebuffer As System.Windows.Forms.Label
    Friend WithEvents btnIdentificationBuffer As System.Windows.Forms.Button
    Friend WithEvents btnAddTempBuffer As System.Windows.Forms.Button
    Friend WithEvents txtUserIDBuffer As System.Windows.Forms.TextBox
    Friend WithEvents txtUsernameBuffer As System.Windows.Forms.TextBox
    Friend WithEvents lbluseridbuffer As System.Windows.Forms.Label
    Friend WithEvents btnRegisterTempBuffer As System.Windows.Forms.Button
    Friend WithEvents btnRemoveIDBuffer As System.Windows.Forms.Button
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape

End Class
End Namespace
