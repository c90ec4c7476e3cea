<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class m_RegisterUser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlBackground = New VbPowerPack.BlendPanel
        Me.pnlUserInformation = New System.Windows.Forms.Panel
        Me.GrpCompleteDemo = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnCompleteDemo = New System.Windows.Forms.Button
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.GrpActivationOption = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.BtnGrpActivationOptionBack = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkDemo = New ValvoNor.DralaNor_CheckBoxThm
        Me.chkSupport = New ValvoNor.DralaNor_CheckBoxThm
        Me.chkWeb = New ValvoNor.DralaNor_CheckBoxThm
        Me.chkOnline = New ValvoNor.DralaNor_CheckBoxThm
        Me.lblSelection = New System.Windows.Forms.Label
        Me.btnActivationNext = New System.Windows.Forms.Button
        Me.GrpConfirmation = New System.Windows.Forms.GroupBox
        Me.txtProductKey = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.BtnGrpConfirmationBack = New System.Windows.Forms.Button
        Me.BtnCheckKey = New System.Windows.Forms.Button
        Me.BtnSimulateKey = New System.Windows.Forms.Button
        Me.txtKey2 = New System.Windows.Forms.TextBox
        Me.txtKey1 = New System.Windows.Forms.TextBox
        Me.txtKey4 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKey3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtnConfirmFinish = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GrpUserInfo = New System.Windows.Forms.GroupBox
        Me.txtEntityAllow = New ValvoNor.DralaNor_TextboxThm
        Me.btnUserback = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnUserNext = New System.Windows.Forms.Button
        Me.txtUniqueKey = New ValvoNor.DralaNor_TextboxThm
        Me.txtUserEmail = New ValvoNor.DralaNor_TextboxThm
        Me.txtUserName = New ValvoNor.DralaNor_TextboxThm
        Me.txtCompanyRegister = New ValvoNor.DralaNor_TextboxThm
        Me.txtCompanyName = New ValvoNor.DralaNor_TextboxThm
        Me.PictureSide = New System.Windows.Forms.PictureBox
        Me.GrpComplete = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.BtnCompleteFinish = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GrpWebService = New System.Windows.Forms.GroupBox
        Me.BtnWebPrevious = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnWebNext = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureTop = New System.Windows.Forms.PictureBox
        Me.pnlBackground.SuspendLayout()
        Me.pnlUserInformation.SuspendLayout()
        Me.GrpCompleteDemo.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpActivationOption.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConfirmation.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpUserInfo.SuspendLayout()
        CType(Me.PictureSide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpComplete.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpWebService.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBackground
        '
        Me.pnlBackground.Controls.Add(Me.pnlUserInformation)
        Me.pnlBackground.Controls.Add(Me.PictureTop)
        Me.pnlBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackground.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Size = New System.Drawing.Size(718, 473)
        Me.pnlBackground.TabIndex = 0
        '
        'pnlUserInformation
        '
        Me.pnlUserInformation.BackColor = System.Drawing.Color.White
        Me.pnlUserInformation.Controls.Add(Me.GrpCompleteDemo)
        Me.pnlUserInformation.Controls.Add(Me.GrpActivationOption)
        Me.pnlUserInformation.Controls.Add(Me.GrpConfirmation)
        Me.pnlUserInformation.Controls.Add(Me.GrpUserInfo)
        Me.pnlUserInformation.Controls.Add(Me.GrpComplete)
        Me.pnlUserInformation.Controls.Add(Me.GrpWebService)
        Me.pnlUserInformation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUserInformation.Location = New System.Drawing.Point(0, 93)
        Me.pnlUserInformation.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlUserInformation.Name = "pnlUserInformation"
        Me.pnlUserInformation.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlUserInformation.Size = New System.Drawing.Size(718, 380)
        Me.pnlUserInformation.TabIndex = 3
        '
        'GrpCompleteDemo
        '
        Me.GrpCompleteDemo.BackColor = System.Drawing.Color.Red
        Me.GrpCompleteDemo.Controls.Add(Me.Label9)
        Me.GrpCompleteDemo.Controls.Add(Me.btnCompleteDemo)
        Me.GrpCompleteDemo.Controls.Add(Me.PictureBox5)
        Me.GrpCompleteDemo.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpCompleteDemo.Location = New System.Drawing.Point(686, 2)
        Me.GrpCompleteDemo.Name = "GrpCompleteDemo"
        Me.GrpCompleteDemo.Size = New System.Drawing.Size(16, 376)
        Me.GrpCompleteDemo.TabIndex = 5
        Me.GrpCompleteDemo.TabStop = False
        Me.GrpCompleteDemo.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(152, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(488, 90)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "After 30 days(s), you must activate FinIntegrate before you can continue to use i" & _
            "t, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please click the ""Finish"" button" & _
            " to close this wizard and to restart the application to continue your trial." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnCompleteDemo
        '
        Me.btnCompleteDemo.Location = New System.Drawing.Point(553, 323)
        Me.btnCompleteDemo.Name = "btnCompleteDemo"
        Me.btnCompleteDemo.Size = New System.Drawing.Size(93, 23)
        Me.btnCompleteDemo.TabIndex = 1
        Me.btnCompleteDemo.Text = "Finish"
        Me.btnCompleteDemo.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.fotolia_385542
        Me.PictureBox5.Location = New System.Drawing.Point(7, 12)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(139, 343)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 14
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.WaitOnLoad = True
        '
        'GrpActivationOption
        '
        Me.GrpActivationOption.BackColor = System.Drawing.Color.RosyBrown
        Me.GrpActivationOption.Controls.Add(Me.Label8)
        Me.GrpActivationOption.Controls.Add(Me.BtnGrpActivationOptionBack)
        Me.GrpActivationOption.Controls.Add(Me.PictureBox1)
        Me.GrpActivationOption.Controls.Add(Me.chkDemo)
        Me.GrpActivationOption.Controls.Add(Me.chkSupport)
        Me.GrpActivationOption.Controls.Add(Me.chkWeb)
        Me.GrpActivationOption.Controls.Add(Me.chkOnline)
        Me.GrpActivationOption.Controls.Add(Me.lblSelection)
        Me.GrpActivationOption.Controls.Add(Me.btnActivationNext)
        Me.GrpActivationOption.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpActivationOption.Location = New System.Drawing.Point(676, 2)
        Me.GrpActivationOption.Name = "GrpActivationOption"
        Me.GrpActivationOption.Size = New System.Drawing.Size(10, 376)
        Me.GrpActivationOption.TabIndex = 1
        Me.GrpActivationOption.TabStop = False
        Me.GrpActivationOption.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(155, 177)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(372, 108)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "If you wait to activate, youcan still use FinIntegrate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "After 7 days(s) " & _
            ", you must activate FinIntegrate before" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you can continue to use" & _
            " it" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To" & _
            " continue, click next" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label8.Visible = False
        '
        'BtnGrpActivationOptionBack
        '
        Me.BtnGrpActivationOptionBack.Location = New System.Drawing.Point(462, 324)
        Me.BtnGrpActivationOptionBack.Name = "BtnGrpActivationOptionBack"
        Me.BtnGrpActivationOptionBack.Size = New System.Drawing.Size(10, 23)
        Me.BtnGrpActivationOptionBack.TabIndex = 5
        Me.BtnGrpActivationOptionBack.Text = "Back"
        Me.BtnGrpActivationOptionBack.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.fotolia_2560617
        Me.PictureBox1.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(146, 345)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.WaitOnLoad = True
        '
        'chkDemo
        '
        Me.chkDemo.BackColor = System.Drawing.Color.Empty
        Me.chkDemo.BackColor2 = System.Drawing.Color.Empty
        Me.chkDemo.CheckAlign = ValvoNor.DralaNor_CheckBoxThm.Align.MiddleLeft
        Me.chkDemo.Checked = False
        Me.chkDemo.LabelText = "No I don't want to activate the product"
        Me.chkDemo.Location = New System.Drawing.Point(158, 84)
        Me.chkDemo.Name = "chkDemo"
        Me.chkDemo.Size = New System.Drawing.Size(354, 27)
        Me.chkDemo.TabIndex = 2
        Me.chkDemo.UseVisualStyleBackColor = False
        '
        'chkSupport
        '
        Me.chkSupport.BackColor = System.Drawing.Color.Empty
        Me.chkSupport.BackColor2 = System.Drawing.Color.Empty
        Me.chkSupport.CheckAlign = ValvoNor.DralaNor_CheckBoxThm.Align.MiddleLeft
        Me.chkSupport.Checked = False
        Me.chkSupport.LabelText = "Yes, I want to telephone a customer service  (555-0100)"
        Me.chkSupport.Location = New System.Drawing.Point(158, 51)
        Me.chkSupport.Name = "chkSupport"
        Me.chkSupport.Size = New System.Drawing.Size(354, 27)
        Me.chkSupport.TabIndex = 1
        Me.chkSupport.UseVisualStyleBackColor = False
        '
        'chkWeb
        '
        Me.chkWeb.BackColor = System.Drawing.Color.Empty
        Me.chkWeb.BackColor2 = System.Drawing.Color.Empty
        Me.chkWeb.CheckAlign = ValvoNor.DralaNor_CheckBoxThm.Align.MiddleLeft
        Me.chkWeb.Checked = False
        Me.chkWeb.LabelText = "Web register (Internet connection must be available)"
        Me.chkWeb.Location = New System.Drawing.Point(158, 146)
        Me.chkWeb.Name = "chkWeb"
        Me.chkWeb.Size = New System.Drawing.Size(354, 27)
        Me.chkWeb.TabIndex = 4
        Me.chkWeb.UseVisualStyleBackColor = False
        Me.chkWeb.Visible = False
        '
        'chkOnline
        '
        Me.chkOnline.BackColor = System.Drawing.Color.Empty
        Me.chkOnline.BackColor2 = System.Drawing.Color.Empty
        Me.chkOnline.CheckAlign = ValvoNor.DralaNor_CheckBoxThm.Align.MiddleLeft
        Me.chkOnline.Checked = False
        Me.chkOnline.LabelText = "Online Activation (Internet connection must be available)"
        Me.chkOnline.Location = New System.Drawing.Point(158, 113)
        Me.chkOnline.Name = "chkOnline"
        Me.chkOnline.Size = New System.Drawing.Size(354, 27)
        Me.chkOnline.TabIndex = 3
        Me.chkOnline.UseVisualStyleBackColor = False
        '
        'lblSelection
        '
        Me.lblSelection.AutoSize = True
        Me.lblSelection.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSelection.Location = New System.Drawing.Point(152, 16)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(318, 36)
        Me.lblSelection.TabIndex = 21
        Me.lblSelection.Text = "Do you want to activate the FinIntegrate now ?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnActivationNext
        '
        Me.btnActivationNext.Location = New System.Drawing.Point(557, 324)
        Me.btnActivationNext.Name = "btnActivationNext"
        Me.btnActivationNext.Size = New System.Drawing.Size(10, 23)
        Me.btnActivationNext.TabIndex = 6
        Me.btnActivationNext.Text = "Next"
        Me.btnActivationNext.UseVisualStyleBackColor = True
        '
        'GrpConfirmation
        '
        Me.GrpConfirmation.BackColor = System.Drawing.Color.MistyRose
        Me.GrpConfirmation.Controls.Add(Me.txtProductKey)
        Me.GrpConfirmation.Controls.Add(Me.Label10)
        Me.GrpConfirmation.Controls.Add(Me.BtnGrpConfirmationBack)
        Me.GrpConfirmation.Controls.Add(Me.BtnCheckKey)
        Me.GrpConfirmation.Controls.Add(Me.BtnSimulateKey)
        Me.GrpConfirmation.Controls.Add(Me.txtKey2)
        Me.GrpConfirmation.Controls.Add(Me.txtKey1)
        Me.GrpConfirmation.Controls.Add(Me.txtKey4)
        Me.GrpConfirmation.Controls.Add(Me.Label6)
        Me.GrpConfirmation.Controls.Add(Me.Label5)
        Me.GrpConfirmation.Controls.Add(Me.Label4)
        Me.GrpConfirmation.Controls.Add(Me.txtKey3)
        Me.GrpConfirmation.Controls.Add(Me.Label3)
        Me.GrpConfirmation.Controls.Add(Me.Label2)
        Me.GrpConfirmation.Controls.Add(Me.BtnConfirmFinish)
        Me.GrpConfirmation.Controls.Add(Me.PictureBox2)
        Me.GrpConfirmation.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpConfirmation.Location = New System.Drawing.Point(666, 2)
        Me.GrpConfirmation.Name = "GrpConfirmation"
        Me.GrpConfirmation.Size = New System.Drawing.Size(10, 376)
        Me.GrpConfirmation.TabIndex = 2
        Me.GrpConfirmation.TabStop = False
        Me.GrpConfirmation.Visible = False
        '
        'txtProductKey
        '
        Me.txtProductKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtProductKey.Location = New System.Drawing.Point(215, 108)
        Me.txtProductKey.Name = "txtProductKey"
        Me.txtProductKey.Size = New System.Drawing.Size(357, 20)
        Me.txtProductKey.TabIndex = 1
        Me.txtProductKey.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(162, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 14)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Your Product Key"
        '
        'BtnGrpConfirmationBack
        '
        Me.BtnGrpConfirmationBack.Location = New System.Drawing.Point(444, 323)
        Me.BtnGrpConfirmationBack.Name = "BtnGrpConfirmationBack"
        Me.BtnGrpConfirmationBack.Size = New System.Drawing.Size(93, 23)
        Me.BtnGrpConfirmationBack.TabIndex = 8
        Me.BtnGrpConfirmationBack.Text = "Back"
        Me.BtnGrpConfirmationBack.UseVisualStyleBackColor = True
        '
        'BtnCheckKey
        '
        Me.BtnCheckKey.Location = New System.Drawing.Point(497, 230)
        Me.BtnCheckKey.Name = "BtnCheckKey"
        Me.BtnCheckKey.Size = New System.Drawing.Size(76, 23)
        Me.BtnCheckKey.TabIndex = 7
        Me.BtnCheckKey.Text = "Check Key"
        Me.BtnCheckKey.UseVisualStyleBackColor = True
        Me.BtnCheckKey.Visible = False
        '
        'BtnSimulateKey
        '
        Me.BtnSimulateKey.Location = New System.Drawing.Point(497, 201)
        Me.BtnSimulateKey.Name = "BtnSimulateKey"
        Me.BtnSimulateKey.Size = New System.Drawing.Size(76, 23)
        Me.BtnSimulateKey.TabIndex = 6
        Me.BtnSimulateKey.Text = "Get Key"
        Me.BtnSimulateKey.UseVisualStyleBackColor = True
        Me.BtnSimulateKey.Visible = False
        '
        'txtKey2
        '
        Me.txtKey2.Location = New System.Drawing.Point(308, 175)
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.Size = New System.Drawing.Size(76, 20)
        Me.txtKey2.TabIndex = 3
        '
        'txtKey1
        '
        Me.txtKey1.Location = New System.Drawing.Point(215, 175)
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.Size = New System.Drawing.Size(76, 20)
        Me.txtKey1.TabIndex = 2
        '
        'txtKey4
        '
        Me.txtKey4.Location = New System.Drawing.Point(497, 175)
        Me.txtKey4.Name = "txtKey4"
        Me.txtKey4.Size = New System.Drawing.Size(76, 20)
        Me.txtKey4.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label6.Location = New System.Drawing.Point(478, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 19)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label5.Location = New System.Drawing.Point(385, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 19)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "-"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label4.Location = New System.Drawing.Point(292, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 19)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "-"
        '
        'txtKey3
        '
        Me.txtKey3.Location = New System.Drawing.Point(401, 175)
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.Size = New System.Drawing.Size(76, 20)
        Me.txtKey3.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(162, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 14)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Your Serial Number"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(152, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(473, 64)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Please key in the 32 character into the registration key box , You can obtain to " & _
            "complete the product activation process." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnConfirmFinish
        '
        Me.BtnConfirmFinish.Location = New System.Drawing.Point(538, 323)
        Me.BtnConfirmFinish.Name = "BtnConfirmFinish"
        Me.BtnConfirmFinish.Size = New System.Drawing.Size(93, 23)
        Me.BtnConfirmFinish.TabIndex = 9
        Me.BtnConfirmFinish.Text = "Next"
        Me.BtnConfirmFinish.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.fotolia_24779
        Me.PictureBox2.Location = New System.Drawing.Point(7, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(139, 335)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.WaitOnLoad = True
        '
        'GrpUserInfo
        '
        Me.GrpUserInfo.BackColor = System.Drawing.Color.Maroon
        Me.GrpUserInfo.Controls.Add(Me.txtEntityAllow)
        Me.GrpUserInfo.Controls.Add(Me.btnUserback)
        Me.GrpUserInfo.Controls.Add(Me.Label1)
        Me.GrpUserInfo.Controls.Add(Me.btnUserNext)
        Me.GrpUserInfo.Controls.Add(Me.txtUniqueKey)
        Me.GrpUserInfo.Controls.Add(Me.txtUserEmail)
        Me.GrpUserInfo.Controls.Add(Me.txtUserName)
        Me.GrpUserInfo.Controls.Add(Me.txtCompanyRegister)
        Me.GrpUserInfo.Controls.Add(Me.txtCompanyName)
        Me.GrpUserInfo.Controls.Add(Me.PictureSide)
        Me.GrpUserInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpUserInfo.Location = New System.Drawing.Point(656, 2)
        Me.GrpUserInfo.Name = "GrpUserInfo"
        Me.GrpUserInfo.Size = New System.Drawing.Size(10, 376)
        Me.GrpUserInfo.TabIndex = 0
        Me.GrpUserInfo.TabStop = False
        Me.GrpUserInfo.Visible = False
        '
        'txtEntityAllow
        '
        Me.txtEntityAllow.BackColor = System.Drawing.Color.Empty
        Me.txtEntityAllow.BackColor2 = System.Drawing.Color.Empty
        Me.txtEntityAllow.DataType = Nothing
        Me.txtEntityAllow.DecimalPoint = CType(0, Short)
        Me.txtEntityAllow.LabelText = "Entity Allow                       "
        Me.txtEntityAllow.Location = New System.Drawing.Point(160, 266)
        Me.txtEntityAllow.MaxLength = 32767
        Me.txtEntityAllow.Multiline = False
        Me.txtEntityAllow.Name = "txtEntityAllow"
        Me.txtEntityAllow.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEntityAllow.Size = New System.Drawing.Size(391, 27)
        Me.txtEntityAllow.TabIndex = 6
        '
        'btnUserback
        '
        Me.btnUserback.Location = New System.Drawing.Point(488, 322)
        Me.btnUserback.Name = "btnUserback"
        Me.btnUserback.Size = New System.Drawing.Size(93, 23)
        Me.btnUserback.TabIndex = 7
        Me.btnUserback.Text = "Ignore"
        Me.btnUserback.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(157, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(247, 36)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Please fill up the following information" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for your record purposed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnUserNext
        '
        Me.btnUserNext.Location = New System.Drawing.Point(582, 323)
        Me.btnUserNext.Name = "btnUserNext"
        Me.btnUserNext.Size = New System.Drawing.Size(93, 23)
        Me.btnUserNext.TabIndex = 8
        Me.btnUserNext.Text = "Next"
        Me.btnUserNext.UseVisualStyleBackColor = True
        '
        'txtUniqueKey
        '
        Me.txtUniqueKey.BackColor = System.Drawing.Color.Empty
        Me.txtUniqueKey.BackColor2 = System.Drawing.Color.Empty
        Me.txtUniqueKey.DataType = Nothing
        Me.txtUniqueKey.DecimalPoint = CType(0, Short)
        Me.txtUniqueKey.LabelText = "Serial ID                            "
        Me.txtUniqueKey.Location = New System.Drawing.Point(160, 233)
        Me.txtUniqueKey.MaxLength = 32767
        Me.txtUniqueKey.Multiline = False
        Me.txtUniqueKey.Name = "txtUniqueKey"
        Me.txtUniqueKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUniqueKey.Size = New System.Drawing.Size(391, 27)
        Me.txtUniqueKey.TabIndex = 5
        '
        'txtUserEmail
        '
        Me.txtUserEmail.BackColor = System.Drawing.Color.Empty
        Me.txtUserEmail.BackColor2 = System.Drawing.Color.Empty
        Me.txtUserEmail.DataType = Nothing
        Me.txtUserEmail.DecimalPoint = CType(0, Short)
        Me.txtUserEmail.LabelText = "Email Address                   "
        Me.txtUserEmail.Location = New System.Drawing.Point(160, 200)
        Me.txtUserEmail.MaxLength = 32767
        Me.txtUserEmail.Multiline = False
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUserEmail.Size = New System.Drawing.Size(433, 27)
        Me.txtUserEmail.TabIndex = 4
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.Empty
        Me.txtUserName.BackColor2 = System.Drawing.Color.Empty
        Me.txtUserName.DataType = Nothing
        Me.txtUserName.DecimalPoint = CType(0, Short)
        Me.txtUserName.LabelText = "Person In Charge              "
        Me.txtUserName.Location = New System.Drawing.Point(160, 167)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.Multiline = False
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUserName.Size = New System.Drawing.Size(433, 27)
        Me.txtUserName.TabIndex = 3
        '
        'txtCompanyRegister
        '
        Me.txtCompanyRegister.BackColor = System.Drawing.Color.Empty
        Me.txtCompanyRegister.BackColor2 = System.Drawing.Color.Empty
        Me.txtCompanyRegister.DataType = Nothing
        Me.txtCompanyRegister.DecimalPoint = CType(0, Short)
        Me.txtCompanyRegister.LabelText = "Company No                     "
        Me.txtCompanyRegister.Location = New System.Drawing.Point(160, 134)
        Me.txtCompanyRegister.MaxLength = 32767
        Me.txtCompanyRegister.Multiline = False
        Me.txtCompanyRegister.Name = "txtCompanyRegister"
        Me.txtCompanyRegister.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCompanyRegister.Size = New System.Drawing.Size(277, 27)
        Me.txtCompanyRegister.TabIndex = 2
        '
        'txtCompanyName
        '
        Me.txtCompanyName.BackColor = System.Drawing.Color.Empty
        Me.txtCompanyName.BackColor2 = System.Drawing.Color.Empty
        Me.txtCompanyName.DataType = Nothing
        Me.txtCompanyName.DecimalPoint = CType(0, Short)
        Me.txtCompanyName.LabelText = "Company Name                "
        Me.txtCompanyName.Location = New System.Drawing.Point(160, 61)
        Me.txtCompanyName.MaxLength = 32767
        Me.txtCompanyName.Multiline = True
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCompanyName.Size = New System.Drawing.Size(433, 67)
        Me.txtCompanyName.TabIndex = 1
        '
        'PictureSide
        '
        Me.PictureSide.Image = My.Resources.Resources.fotolia_126939
        Me.PictureSide.Location = New System.Drawing.Point(3, 8)
        Me.PictureSide.Name = "PictureSide"
        Me.PictureSide.Size = New System.Drawing.Size(139, 347)
        Me.PictureSide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureSide.TabIndex = 14
        Me.PictureSide.TabStop = False
        Me.PictureSide.WaitOnLoad = True
        '
        'GrpComplete
        '
        Me.GrpComplete.BackColor = System.Drawing.Color.Gainsboro
        Me.GrpComplete.Controls.Add(Me.Label11)
        Me.GrpComplete.Controls.Add(Me.BtnCompleteFinish)
        Me.GrpComplete.Controls.Add(Me.PictureBox3)
        Me.GrpComplete.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpComplete.Location = New System.Drawing.Point(643, 2)
        Me.GrpComplete.Name = "GrpComplete"
        Me.GrpComplete.Size = New System.Drawing.Size(13, 376)
        Me.GrpComplete.TabIndex = 3
        Me.GrpComplete.TabStop = False
        Me.GrpComplete.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(152, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(512, 65)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "The product activation process have been completed,Please click the ""Finish"" butt" & _
            "on to close this wizard and to restart the applicaiton" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnCompleteFinish
        '
        Me.BtnCompleteFinish.Location = New System.Drawing.Point(571, 324)
        Me.BtnCompleteFinish.Name = "BtnCompleteFinish"
        Me.BtnCompleteFinish.Size = New System.Drawing.Size(93, 23)
        Me.BtnCompleteFinish.TabIndex = 1
        Me.BtnCompleteFinish.Text = "Finish"
        Me.BtnCompleteFinish.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.fotolia_385542
        Me.PictureBox3.Location = New System.Drawing.Point(6, 10)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(139, 335)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 14
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.WaitOnLoad = True
        '
        'GrpWebService
        '
        Me.GrpWebService.BackColor = System.Drawing.Color.Cornsilk
        Me.GrpWebService.Controls.Add(Me.BtnWebPrevious)
        Me.GrpWebService.Controls.Add(Me.Label7)
        Me.GrpWebService.Controls.Add(Me.BtnWebNext)
        Me.GrpWebService.Controls.Add(Me.PictureBox4)
        Me.GrpWebService.Dock = System.Windows.Forms.DockStyle.Left
        Me.GrpWebService.Location = New System.Drawing.Point(2, 2)
        Me.GrpWebService.Name = "GrpWebService"
        Me.GrpWebService.Size = New System.Drawing.Size(641, 376)
        Me.GrpWebService.TabIndex = 4
        Me.GrpWebService.TabStop = False
        Me.GrpWebService.Visible = False
        '
        'BtnWebPrevious
        '
        Me.BtnWebPrevious.Enabled = False
        Me.BtnWebPrevious.Location = New System.Drawing.Point(415, 324)
        Me.BtnWebPrevious.Name = "BtnWebPrevious"
        Me.BtnWebPrevious.Size = New System.Drawing.Size(93, 23)
        Me.BtnWebPrevious.TabIndex = 1
        Me.BtnWebPrevious.Text = "Back"
        Me.BtnWebPrevious.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(152, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(298, 108)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Checking online web service to retrieve your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "activation key code" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnWebNext
        '
        Me.BtnWebNext.Enabled = False
        Me.BtnWebNext.Location = New System.Drawing.Point(514, 324)
        Me.BtnWebNext.Name = "BtnWebNext"
        Me.BtnWebNext.Size = New System.Drawing.Size(93, 23)
        Me.BtnWebNext.TabIndex = 2
        Me.BtnWebNext.Text = "Next"
        Me.BtnWebNext.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.fotolia_1957311
        Me.PictureBox4.Location = New System.Drawing.Point(3, 7)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(139, 345)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 14
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.WaitOnLoad = True
        '
        'PictureTop
        '
        Me.PictureTop.BackColor = System.Drawing.Color.Transparent
        Me.PictureTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureTop.Location = New System.Drawing.Point(0, 0)
        Me.PictureTop.Name = "PictureTop"
        Me.PictureTop.Size = New System.Drawing.Size(718, 93)
        Me.PictureTop.TabIndex = 2
        Me.PictureTop.TabStop = False
        Me.PictureTop.WaitOnLoad = True
        '
        'm_RegisterUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 473)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "m_RegisterUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        Me.pnlBackground.ResumeLayout(False)
        Me.pnlUserInformation.ResumeLayout(False)
        Me.GrpCompleteDemo.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpActivationOption.ResumeLayout(False)
        Me.GrpActivationOption.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConfirmation.ResumeLayout(False)
        Me.GrpConfirmation.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpUserInfo.ResumeLayout(False)
        Me.GrpUserInfo.PerformLayout()
        CType(Me.PictureSide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpComplete.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpWebService.ResumeLayout(False)
        Me.GrpWebService.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBackground As VbPowerPack.BlendPanel
    Friend WithEvents pnlUserInformation As System.Windows.Forms.Panel
    Friend WithEvents GrpCompleteDemo As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCompleteDemo As System.Windows.Forms.Button
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents GrpActivationOption As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtnGrpActivationOptionBack As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkDemo As ValvoNor.DralaNor_CheckBoxThm
    Friend WithEvents chkSupport As ValvoNor.DralaNor_CheckBoxThm
    Friend WithEvents chkWeb As ValvoNor.DralaNor_CheckBoxThm
    Friend WithEvents chkOnline As ValvoNor.DralaNor_CheckBoxThm
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents btnActivationNext As System.Windows.Forms.Button
    Friend WithEvents GrpConfirmation As System.Windows.Forms.GroupBox
    Friend WithEvents txtProductKey As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BtnGrpConfirmationBack As System.Windows.Forms.Button
    Friend WithEvents BtnCheckKey As System.Windows.Forms.Button
    Friend WithEvents BtnSimulateKey As System.Windows.Forms.Button
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnConfirmFinish As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GrpUserInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btnUserback As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUserNext As System.Windows.Forms.Button
    Friend WithEvents txtUniqueKey As ValvoNor.DralaNor_TextboxThm
    Friend WithEvents txtUserEmail As ValvoNor.DralaNor_TextboxThm
    Friend WithEvents txtUserName As ValvoNor.DralaNor_TextboxThm
    Friend WithEvents txtCompanyRegister As ValvoNor.DralaNor_TextboxThm
    Friend WithEvents txtCompanyName As ValvoNor.DralaNor_TextboxThm
    Friend WithEvents PictureSide As System.Windows.Forms.PictureBox
    Friend WithEvents GrpComplete As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnCompleteFinish As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GrpWebService As System.Windows.Forms.GroupBox
    Friend WithEvents BtnWebPrevious As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnWebNext As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureTop As System.Windows.Forms.PictureBox
    Friend WithEvents txtEntityAllow As ValvoNor.DralaNor_TextboxThm
End Class
