Partial Class frm_Label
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
        Me.components = New System.ComponentModel.Container()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.btn_Ctrl = New System.Windows.Forms.Button()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.rbtn_T1 = New System.Windows.Forms.RadioButton()
        Me.btn_T1_PrintAll = New System.Windows.Forms.Button()
        Me.gbox_T1 = New System.Windows.Forms.GroupBox()
        Me.chbox_T1_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_PonyNames = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_TrainerName = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_RiderNames = New System.Windows.Forms.CheckBox()
        Me.rbtn_T1_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_T1_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_T1_TrainerPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_RiderPhones = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_T1_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_T1_PrintExample = New System.Windows.Forms.Button()
        Me.rbtn_T2 = New System.Windows.Forms.RadioButton()
        Me.btn_T2_PrintAll = New System.Windows.Forms.Button()
        Me.gbox_T2 = New System.Windows.Forms.GroupBox()
        Me.chbox_T2_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_TeamName = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_TrainerName = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_RiderName = New System.Windows.Forms.CheckBox()
        Me.rbtn_T2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_T2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_T2_TrainerPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_T2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_T2_PrintExample = New System.Windows.Forms.Button()
        Me.rbtn_P1 = New System.Windows.Forms.RadioButton()
        Me.btn_P1_PrintAll = New System.Windows.Forms.Button()
        Me.gbox_P1 = New System.Windows.Forms.GroupBox()
        Me.chbox_P1_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_PonyNames = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_RiderNames = New System.Windows.Forms.CheckBox()
        Me.rbtn_P1_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_P1_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_P1_RiderPhones = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_P1_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_P1_PrintExample = New System.Windows.Forms.Button()
        Me.rbtn_P2 = New System.Windows.Forms.RadioButton()
        Me.btn_P2_PrintAll = New System.Windows.Forms.Button()
        Me.gbox_P2 = New System.Windows.Forms.GroupBox()
        Me.chbox_P2_Heading = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_PairName = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_RiderName = New System.Windows.Forms.CheckBox()
        Me.rbtn_P2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_P2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_P2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_P2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_P2_PrintExample = New System.Windows.Forms.Button()
        Me.lbl_I2 = New System.Windows.Forms.Label()
        Me.btn_I2_PrintAll = New System.Windows.Forms.Button()
        Me.gbox_I2 = New System.Windows.Forms.GroupBox()
        Me.chbox_I2_Heading = New System.Windows.Forms.CheckBox()
        Me.rbtn_I2_StdHeading = New System.Windows.Forms.RadioButton()
        Me.rbtn_I2_CustHeading = New System.Windows.Forms.RadioButton()
        Me.chbox_I2_RiderName = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_RiderPhone = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_AddText1 = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_AddText2 = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_Header = New System.Windows.Forms.CheckBox()
        Me.chbox_I2_Footer = New System.Windows.Forms.CheckBox()
        Me.btn_I2_PrintExample = New System.Windows.Forms.Button()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.lbl_HeadingText = New System.Windows.Forms.Label()
        Me.tbox_HeadingText = New System.Windows.Forms.TextBox()
        Me.lbl_AddText1 = New System.Windows.Forms.Label()
        Me.tbox_AddText1 = New System.Windows.Forms.TextBox()
        Me.lbl_AddText2 = New System.Windows.Forms.Label()
        Me.tbox_AddText2 = New System.Windows.Forms.TextBox()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_T1.SuspendLayout()
        Me.gbox_T2.SuspendLayout()
        Me.gbox_P1.SuspendLayout()
        Me.gbox_P2.SuspendLayout()
        Me.gbox_I2.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_Ctrl)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 10)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1170, 97)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'btn_Ctrl
        '
        Me.btn_Ctrl.Location = New System.Drawing.Point(1060, 43)
        Me.btn_Ctrl.Name = "btn_Ctrl"
        Me.btn_Ctrl.Size = New System.Drawing.Size(70, 23)
        Me.btn_Ctrl.TabIndex = 1
        Me.btn_Ctrl.Text = "Ctrl"
        Me.btn_Ctrl.UseVisualStyleBackColor = True
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompPlaceDate.Location = New System.Drawing.Point(24, 43)
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompPlaceDate.TabIndex = 2
        Me.lbl_CompPlaceDate.Text = "Label2"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompName.Location = New System.Drawing.Point(24, 12)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompName.TabIndex = 3
        Me.lbl_CompName.Text = "Label1"
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_Heading)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_T1)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_T1_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_T1)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_T2)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_T2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_T2)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_P1)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_P1_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_P1)
        Me.pnl_FormCtrl.Controls.Add(Me.rbtn_P2)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_P2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_P2)
        Me.pnl_FormCtrl.Controls.Add(Me.lbl_I2)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_I2_PrintAll)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_I2)
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 115)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1170, 250)
        Me.pnl_FormCtrl.TabIndex = 4
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Arial", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(282, 32)
        Me.lbl_Heading.TabIndex = 5
        Me.lbl_Heading.Text = "Paddock/Stable Signs"
        '
        'rbtn_T1
        '
        Me.rbtn_T1.AutoSize = True
        Me.rbtn_T1.Location = New System.Drawing.Point(20, 72)
        Me.rbtn_T1.Name = "rbtn_T1"
        Me.rbtn_T1.Size = New System.Drawing.Size(268, 17)
        Me.rbtn_T1.TabIndex = 6
        Me.rbtn_T1.TabStop = True
        Me.rbtn_T1.Text = "Print one Name Label for each Team including...."
        Me.rbtn_T1.UseVisualStyleBackColor = True
        Me.rbtn_T1.Visible = False
        '
        'btn_T1_PrintAll
        '
        Me.btn_T1_PrintAll.Location = New System.Drawing.Point(515, 67)
        Me.btn_T1_PrintAll.Name = "btn_T1_PrintAll"
        Me.btn_T1_PrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btn_T1_PrintAll.TabIndex = 7
        Me.btn_T1_PrintAll.Text = "Print All"
        Me.btn_T1_PrintAll.UseVisualStyleBackColor = True
        '
        'gbox_T1
        '
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Heading)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_PonyNames)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_TrainerName)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_RiderNames)
        Me.gbox_T1.Controls.Add(Me.rbtn_T1_StdHeading)
        Me.gbox_T1.Controls.Add(Me.rbtn_T1_CustHeading)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_TrainerPhone)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_RiderPhones)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_AddText1)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_AddText2)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Header)
        Me.gbox_T1.Controls.Add(Me.chbox_T1_Footer)
        Me.gbox_T1.Controls.Add(Me.btn_T1_PrintExample)
        Me.gbox_T1.Location = New System.Drawing.Point(20, 89)
        Me.gbox_T1.Name = "gbox_T1"
        Me.gbox_T1.Size = New System.Drawing.Size(575, 140)
        Me.gbox_T1.TabIndex = 8
        '
        'chbox_T1_Heading
        '
        Me.chbox_T1_Heading.AutoSize = True
        Me.chbox_T1_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_T1_Heading.Name = "chbox_T1_Heading"
        Me.chbox_T1_Heading.Size = New System.Drawing.Size(88, 17)
        Me.chbox_T1_Heading.TabIndex = 9
        Me.chbox_T1_Heading.Text = "Heading text"
        Me.chbox_T1_Heading.UseVisualStyleBackColor = True
        '
        'chbox_T1_PonyNames
        '
        Me.chbox_T1_PonyNames.AutoSize = True
        Me.chbox_T1_PonyNames.Location = New System.Drawing.Point(20, 50)
        Me.chbox_T1_PonyNames.Name = "chbox_T1_PonyNames"
        Me.chbox_T1_PonyNames.Size = New System.Drawing.Size(73, 17)
        Me.chbox_T1_PonyNames.TabIndex = 10
        Me.chbox_T1_PonyNames.Text = "All Ponies"
        Me.chbox_T1_PonyNames.UseVisualStyleBackColor = True
        '
        'chbox_T1_TrainerName
        '
        Me.chbox_T1_TrainerName.AutoSize = True
        Me.chbox_T1_TrainerName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_T1_TrainerName.Name = "chbox_T1_TrainerName"
        Me.chbox_T1_TrainerName.Size = New System.Drawing.Size(96, 17)
        Me.chbox_T1_TrainerName.TabIndex = 11
        Me.chbox_T1_TrainerName.Text = "Trainer's Name"
        Me.chbox_T1_TrainerName.UseVisualStyleBackColor = True
        '
        'chbox_T1_RiderNames
        '
        Me.chbox_T1_RiderNames.AutoSize = True
        Me.chbox_T1_RiderNames.Location = New System.Drawing.Point(20, 110)
        Me.chbox_T1_RiderNames.Name = "chbox_T1_RiderNames"
        Me.chbox_T1_RiderNames.Size = New System.Drawing.Size(106, 17)
        Me.chbox_T1_RiderNames.TabIndex = 12
        Me.chbox_T1_RiderNames.Text = "All Riders Names"
        Me.chbox_T1_RiderNames.UseVisualStyleBackColor = True
        '
        'rbtn_T1_StdHeading
        '
        Me.rbtn_T1_StdHeading.AutoSize = True
        Me.rbtn_T1_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_T1_StdHeading.Name = "rbtn_T1_StdHeading"
        Me.rbtn_T1_StdHeading.Size = New System.Drawing.Size(68, 17)
        Me.rbtn_T1_StdHeading.TabIndex = 13
        Me.rbtn_T1_StdHeading.TabStop = True
        Me.rbtn_T1_StdHeading.Text = "Standard"
        Me.rbtn_T1_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_T1_CustHeading
        '
        Me.rbtn_T1_CustHeading.AutoSize = True
        Me.rbtn_T1_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_T1_CustHeading.Name = "rbtn_T1_CustHeading"
        Me.rbtn_T1_CustHeading.Size = New System.Drawing.Size(77, 17)
        Me.rbtn_T1_CustHeading.TabIndex = 14
        Me.rbtn_T1_CustHeading.TabStop = True
        Me.rbtn_T1_CustHeading.Text = "Customized"
        Me.rbtn_T1_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_T1_TrainerPhone
        '
        Me.chbox_T1_TrainerPhone.AutoSize = True
        Me.chbox_T1_TrainerPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_T1_TrainerPhone.Name = "chbox_T1_TrainerPhone"
        Me.chbox_T1_TrainerPhone.Size = New System.Drawing.Size(98, 17)
        Me.chbox_T1_TrainerPhone.TabIndex = 15
        Me.chbox_T1_TrainerPhone.Text = "Trainer's Phone"
        Me.chbox_T1_TrainerPhone.UseVisualStyleBackColor = True
        '
        'chbox_T1_RiderPhones
        '
        Me.chbox_T1_RiderPhones.AutoSize = True
        Me.chbox_T1_RiderPhones.Location = New System.Drawing.Point(200, 110)
        Me.chbox_T1_RiderPhones.Name = "chbox_T1_RiderPhones"
        Me.chbox_T1_RiderPhones.Size = New System.Drawing.Size(108, 17)
        Me.chbox_T1_RiderPhones.TabIndex = 16
        Me.chbox_T1_RiderPhones.Text = "All Riders Phones"
        Me.chbox_T1_RiderPhones.UseVisualStyleBackColor = True
        '
        'chbox_T1_AddText1
        '
        Me.chbox_T1_AddText1.AutoSize = True
        Me.chbox_T1_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_T1_AddText1.Name = "chbox_T1_AddText1"
        Me.chbox_T1_AddText1.Size = New System.Drawing.Size(107, 17)
        Me.chbox_T1_AddText1.TabIndex = 17
        Me.chbox_T1_AddText1.Text = "Additional Text 1"
        Me.chbox_T1_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_T1_AddText2
        '
        Me.chbox_T1_AddText2.AutoSize = True
        Me.chbox_T1_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_T1_AddText2.Name = "chbox_T1_AddText2"
        Me.chbox_T1_AddText2.Size = New System.Drawing.Size(107, 17)
        Me.chbox_T1_AddText2.TabIndex = 18
        Me.chbox_T1_AddText2.Text = "Additional Text 2"
        Me.chbox_T1_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_T1_Header
        '
        Me.chbox_T1_Header.AutoSize = True
        Me.chbox_T1_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_T1_Header.Name = "chbox_T1_Header"
        Me.chbox_T1_Header.Size = New System.Drawing.Size(61, 17)
        Me.chbox_T1_Header.TabIndex = 19
        Me.chbox_T1_Header.Text = "Header"
        Me.chbox_T1_Header.UseVisualStyleBackColor = True
        '
        'chbox_T1_Footer
        '
        Me.chbox_T1_Footer.AutoSize = True
        Me.chbox_T1_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_T1_Footer.Name = "chbox_T1_Footer"
        Me.chbox_T1_Footer.Size = New System.Drawing.Size(56, 17)
        Me.chbox_T1_Footer.TabIndex = 20
        Me.chbox_T1_Footer.Text = "Footer"
        Me.chbox_T1_Footer.UseVisualStyleBackColor = True
        '
        'btn_T1_PrintExample
        '
        Me.btn_T1_PrintExample.Location = New System.Drawing.Point(488, 20)
        Me.btn_T1_PrintExample.Name = "btn_T1_PrintExample"
        Me.btn_T1_PrintExample.Size = New System.Drawing.Size(82, 23)
        Me.btn_T1_PrintExample.TabIndex = 21
        Me.btn_T1_PrintExample.Text = "Print Example"
        Me.btn_T1_PrintExample.UseVisualStyleBackColor = True
        '
        'rbtn_T2
        '
        Me.rbtn_T2.AutoSize = True
        Me.rbtn_T2.Location = New System.Drawing.Point(600, 72)
        Me.rbtn_T2.Name = "rbtn_T2"
        Me.rbtn_T2.Size = New System.Drawing.Size(268, 17)
        Me.rbtn_T2.TabIndex = 22
        Me.rbtn_T2.TabStop = True
        Me.rbtn_T2.Text = "Print one Name Label for each Pony including...."
        Me.rbtn_T2.UseVisualStyleBackColor = True
        Me.rbtn_T2.Visible = False
        '
        'btn_T2_PrintAll
        '
        Me.btn_T2_PrintAll.Location = New System.Drawing.Point(1095, 67)
        Me.btn_T2_PrintAll.Name = "btn_T2_PrintAll"
        Me.btn_T2_PrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btn_T2_PrintAll.TabIndex = 23
        Me.btn_T2_PrintAll.Text = "Print All"
        Me.btn_T2_PrintAll.UseVisualStyleBackColor = True
        '
        'gbox_T2
        '
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Heading)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TeamName)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TrainerName)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_RiderName)
        Me.gbox_T2.Controls.Add(Me.rbtn_T2_StdHeading)
        Me.gbox_T2.Controls.Add(Me.rbtn_T2_CustHeading)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_TrainerPhone)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_RiderPhone)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_AddText1)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_AddText2)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Header)
        Me.gbox_T2.Controls.Add(Me.chbox_T2_Footer)
        Me.gbox_T2.Controls.Add(Me.btn_T2_PrintExample)
        Me.gbox_T2.Location = New System.Drawing.Point(600, 89)
        Me.gbox_T2.Name = "gbox_T2"
        Me.gbox_T2.Size = New System.Drawing.Size(575, 140)
        Me.gbox_T2.TabIndex = 24
        '
        'chbox_T2_Heading
        '
        Me.chbox_T2_Heading.AutoSize = True
        Me.chbox_T2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_T2_Heading.Name = "chbox_T2_Heading"
        Me.chbox_T2_Heading.Size = New System.Drawing.Size(88, 17)
        Me.chbox_T2_Heading.TabIndex = 25
        Me.chbox_T2_Heading.Text = "Heading text"
        Me.chbox_T2_Heading.UseVisualStyleBackColor = True
        '
        'chbox_T2_TeamName
        '
        Me.chbox_T2_TeamName.AutoSize = True
        Me.chbox_T2_TeamName.Location = New System.Drawing.Point(20, 50)
        Me.chbox_T2_TeamName.Name = "chbox_T2_TeamName"
        Me.chbox_T2_TeamName.Size = New System.Drawing.Size(80, 17)
        Me.chbox_T2_TeamName.TabIndex = 26
        Me.chbox_T2_TeamName.Text = "Team Name"
        Me.chbox_T2_TeamName.UseVisualStyleBackColor = True
        '
        'chbox_T2_TrainerName
        '
        Me.chbox_T2_TrainerName.AutoSize = True
        Me.chbox_T2_TrainerName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_T2_TrainerName.Name = "chbox_T2_TrainerName"
        Me.chbox_T2_TrainerName.Size = New System.Drawing.Size(96, 17)
        Me.chbox_T2_TrainerName.TabIndex = 27
        Me.chbox_T2_TrainerName.Text = "Trainer's Name"
        Me.chbox_T2_TrainerName.UseVisualStyleBackColor = True
        '
        'chbox_T2_RiderName
        '
        Me.chbox_T2_RiderName.AutoSize = True
        Me.chbox_T2_RiderName.Location = New System.Drawing.Point(20, 110)
        Me.chbox_T2_RiderName.Name = "chbox_T2_RiderName"
        Me.chbox_T2_RiderName.Size = New System.Drawing.Size(85, 17)
        Me.chbox_T2_RiderName.TabIndex = 28
        Me.chbox_T2_RiderName.Text = "Riders Name"
        Me.chbox_T2_RiderName.UseVisualStyleBackColor = True
        '
        'rbtn_T2_StdHeading
        '
        Me.rbtn_T2_StdHeading.AutoSize = True
        Me.rbtn_T2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_T2_StdHeading.Name = "rbtn_T2_StdHeading"
        Me.rbtn_T2_StdHeading.Size = New System.Drawing.Size(68, 17)
        Me.rbtn_T2_StdHeading.TabIndex = 29
        Me.rbtn_T2_StdHeading.TabStop = True
        Me.rbtn_T2_StdHeading.Text = "Standard"
        Me.rbtn_T2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_T2_CustHeading
        '
        Me.rbtn_T2_CustHeading.AutoSize = True
        Me.rbtn_T2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_T2_CustHeading.Name = "rbtn_T2_CustHeading"
        Me.rbtn_T2_CustHeading.Size = New System.Drawing.Size(77, 17)
        Me.rbtn_T2_CustHeading.TabIndex = 30
        Me.rbtn_T2_CustHeading.TabStop = True
        Me.rbtn_T2_CustHeading.Text = "Customized"
        Me.rbtn_T2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_T2_TrainerPhone
        '
        Me.chbox_T2_TrainerPhone.AutoSize = True
        Me.chbox_T2_TrainerPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_T2_TrainerPhone.Name = "chbox_T2_TrainerPhone"
        Me.chbox_T2_TrainerPhone.Size = New System.Drawing.Size(98, 17)
        Me.chbox_T2_TrainerPhone.TabIndex = 31
        Me.chbox_T2_TrainerPhone.Text = "Trainer's Phone"
        Me.chbox_T2_TrainerPhone.UseVisualStyleBackColor = True
        '
        'chbox_T2_RiderPhone
        '
        Me.chbox_T2_RiderPhone.AutoSize = True
        Me.chbox_T2_RiderPhone.Location = New System.Drawing.Point(200, 110)
        Me.chbox_T2_RiderPhone.Name = "chbox_T2_RiderPhone"
        Me.chbox_T2_RiderPhone.Size = New System.Drawing.Size(87, 17)
        Me.chbox_T2_RiderPhone.TabIndex = 32
        Me.chbox_T2_RiderPhone.Text = "Riders Phone"
        Me.chbox_T2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_T2_AddText1
        '
        Me.chbox_T2_AddText1.AutoSize = True
        Me.chbox_T2_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_T2_AddText1.Name = "chbox_T2_AddText1"
        Me.chbox_T2_AddText1.Size = New System.Drawing.Size(107, 17)
        Me.chbox_T2_AddText1.TabIndex = 33
        Me.chbox_T2_AddText1.Text = "Additional Text 1"
        Me.chbox_T2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_T2_AddText2
        '
        Me.chbox_T2_AddText2.AutoSize = True
        Me.chbox_T2_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_T2_AddText2.Name = "chbox_T2_AddText2"
        Me.chbox_T2_AddText2.Size = New System.Drawing.Size(107, 17)
        Me.chbox_T2_AddText2.TabIndex = 34
        Me.chbox_T2_AddText2.Text = "Additional Text 2"
        Me.chbox_T2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_T2_Header
        '
        Me.chbox_T2_Header.AutoSize = True
        Me.chbox_T2_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_T2_Header.Name = "chbox_T2_Header"
        Me.chbox_T2_Header.Size = New System.Drawing.Size(61, 17)
        Me.chbox_T2_Header.TabIndex = 35
        Me.chbox_T2_Header.Text = "Header"
        Me.chbox_T2_Header.UseVisualStyleBackColor = True
        '
        'chbox_T2_Footer
        '
        Me.chbox_T2_Footer.AutoSize = True
        Me.chbox_T2_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_T2_Footer.Name = "chbox_T2_Footer"
        Me.chbox_T2_Footer.Size = New System.Drawing.Size(56, 17)
        Me.chbox_T2_Footer.TabIndex = 36
        Me.chbox_T2_Footer.Text = "Footer"
        Me.chbox_T2_Footer.UseVisualStyleBackColor = True
        '
        'btn_T2_PrintExample
        '
        Me.btn_T2_PrintExample.Location = New System.Drawing.Point(488, 20)
        Me.btn_T2_PrintExample.Name = "btn_T2_PrintExample"
        Me.btn_T2_PrintExample.Size = New System.Drawing.Size(82, 23)
        Me.btn_T2_PrintExample.TabIndex = 37
        Me.btn_T2_PrintExample.Text = "Print Example"
        Me.btn_T2_PrintExample.UseVisualStyleBackColor = True
        '
        'rbtn_P1
        '
        Me.rbtn_P1.AutoSize = True
        Me.rbtn_P1.Location = New System.Drawing.Point(20, 72)
        Me.rbtn_P1.Name = "rbtn_P1"
        Me.rbtn_P1.Size = New System.Drawing.Size(268, 17)
        Me.rbtn_P1.TabIndex = 38
        Me.rbtn_P1.TabStop = True
        Me.rbtn_P1.Text = "Print one Name Label for each Pair including...."
        Me.rbtn_P1.UseVisualStyleBackColor = True
        Me.rbtn_P1.Visible = False
        '
        'btn_P1_PrintAll
        '
        Me.btn_P1_PrintAll.Location = New System.Drawing.Point(515, 67)
        Me.btn_P1_PrintAll.Name = "btn_P1_PrintAll"
        Me.btn_P1_PrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btn_P1_PrintAll.TabIndex = 39
        Me.btn_P1_PrintAll.Text = "Print All"
        Me.btn_P1_PrintAll.UseVisualStyleBackColor = True
        '
        'gbox_P1
        '
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Heading)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_PonyNames)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_RiderNames)
        Me.gbox_P1.Controls.Add(Me.rbtn_P1_StdHeading)
        Me.gbox_P1.Controls.Add(Me.rbtn_P1_CustHeading)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_RiderPhones)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_AddText1)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_AddText2)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Header)
        Me.gbox_P1.Controls.Add(Me.chbox_P1_Footer)
        Me.gbox_P1.Controls.Add(Me.btn_P1_PrintExample)
        Me.gbox_P1.Location = New System.Drawing.Point(20, 89)
        Me.gbox_P1.Name = "gbox_P1"
        Me.gbox_P1.Size = New System.Drawing.Size(575, 140)
        Me.gbox_P1.TabIndex = 40
        '
        'chbox_P1_Heading
        '
        Me.chbox_P1_Heading.AutoSize = True
        Me.chbox_P1_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_P1_Heading.Name = "chbox_P1_Heading"
        Me.chbox_P1_Heading.Size = New System.Drawing.Size(88, 17)
        Me.chbox_P1_Heading.TabIndex = 41
        Me.chbox_P1_Heading.Text = "Heading text"
        Me.chbox_P1_Heading.UseVisualStyleBackColor = True
        '
        'chbox_P1_PonyNames
        '
        Me.chbox_P1_PonyNames.AutoSize = True
        Me.chbox_P1_PonyNames.Location = New System.Drawing.Point(20, 50)
        Me.chbox_P1_PonyNames.Name = "chbox_P1_PonyNames"
        Me.chbox_P1_PonyNames.Size = New System.Drawing.Size(80, 17)
        Me.chbox_P1_PonyNames.TabIndex = 42
        Me.chbox_P1_PonyNames.Text = "Both Ponies"
        Me.chbox_P1_PonyNames.UseVisualStyleBackColor = True
        '
        'chbox_P1_RiderNames
        '
        Me.chbox_P1_RiderNames.AutoSize = True
        Me.chbox_P1_RiderNames.Location = New System.Drawing.Point(20, 80)
        Me.chbox_P1_RiderNames.Name = "chbox_P1_RiderNames"
        Me.chbox_P1_RiderNames.Size = New System.Drawing.Size(113, 17)
        Me.chbox_P1_RiderNames.TabIndex = 43
        Me.chbox_P1_RiderNames.Text = "Both Riders Names"
        Me.chbox_P1_RiderNames.UseVisualStyleBackColor = True
        '
        'rbtn_P1_StdHeading
        '
        Me.rbtn_P1_StdHeading.AutoSize = True
        Me.rbtn_P1_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_P1_StdHeading.Name = "rbtn_P1_StdHeading"
        Me.rbtn_P1_StdHeading.Size = New System.Drawing.Size(68, 17)
        Me.rbtn_P1_StdHeading.TabIndex = 44
        Me.rbtn_P1_StdHeading.TabStop = True
        Me.rbtn_P1_StdHeading.Text = "Standard"
        Me.rbtn_P1_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_P1_CustHeading
        '
        Me.rbtn_P1_CustHeading.AutoSize = True
        Me.rbtn_P1_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_P1_CustHeading.Name = "rbtn_P1_CustHeading"
        Me.rbtn_P1_CustHeading.Size = New System.Drawing.Size(77, 17)
        Me.rbtn_P1_CustHeading.TabIndex = 45
        Me.rbtn_P1_CustHeading.TabStop = True
        Me.rbtn_P1_CustHeading.Text = "Customized"
        Me.rbtn_P1_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_P1_RiderPhones
        '
        Me.chbox_P1_RiderPhones.AutoSize = True
        Me.chbox_P1_RiderPhones.Location = New System.Drawing.Point(200, 80)
        Me.chbox_P1_RiderPhones.Name = "chbox_P1_RiderPhones"
        Me.chbox_P1_RiderPhones.Size = New System.Drawing.Size(115, 17)
        Me.chbox_P1_RiderPhones.TabIndex = 46
        Me.chbox_P1_RiderPhones.Text = "Both Riders Phones"
        Me.chbox_P1_RiderPhones.UseVisualStyleBackColor = True
        '
        'chbox_P1_AddText1
        '
        Me.chbox_P1_AddText1.AutoSize = True
        Me.chbox_P1_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_P1_AddText1.Name = "chbox_P1_AddText1"
        Me.chbox_P1_AddText1.Size = New System.Drawing.Size(107, 17)
        Me.chbox_P1_AddText1.TabIndex = 47
        Me.chbox_P1_AddText1.Text = "Additional Text 1"
        Me.chbox_P1_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_P1_AddText2
        '
        Me.chbox_P1_AddText2.AutoSize = True
        Me.chbox_P1_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_P1_AddText2.Name = "chbox_P1_AddText2"
        Me.chbox_P1_AddText2.Size = New System.Drawing.Size(107, 17)
        Me.chbox_P1_AddText2.TabIndex = 48
        Me.chbox_P1_AddText2.Text = "Additional Text 2"
        Me.chbox_P1_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_P1_Header
        '
        Me.chbox_P1_Header.AutoSize = True
        Me.chbox_P1_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_P1_Header.Name = "chbox_P1_Header"
        Me.chbox_P1_Header.Size = New System.Drawing.Size(61, 17)
        Me.chbox_P1_Header.TabIndex = 49
        Me.chbox_P1_Header.Text = "Header"
        Me.chbox_P1_Header.UseVisualStyleBackColor = True
        '
        'chbox_P1_Footer
        '
        Me.chbox_P1_Footer.AutoSize = True
        Me.chbox_P1_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_P1_Footer.Name = "chbox_P1_Footer"
        Me.chbox_P1_Footer.Size = New System.Drawing.Size(56, 17)
        Me.chbox_P1_Footer.TabIndex = 50
        Me.chbox_P1_Footer.Text = "Footer"
        Me.chbox_P1_Footer.UseVisualStyleBackColor = True
        '
        'btn_P1_PrintExample
        '
        Me.btn_P1_PrintExample.Location = New System.Drawing.Point(488, 20)
        Me.btn_P1_PrintExample.Name = "btn_P1_PrintExample"
        Me.btn_P1_PrintExample.Size = New System.Drawing.Size(82, 23)
        Me.btn_P1_PrintExample.TabIndex = 51
        Me.btn_P1_PrintExample.Text = "Print Example"
        Me.btn_P1_PrintExample.UseVisualStyleBackColor = True
        '
        'rbtn_P2
        '
        Me.rbtn_P2.AutoSize = True
        Me.rbtn_P2.Location = New System.Drawing.Point(600, 72)
        Me.rbtn_P2.Name = "rbtn_P2"
        Me.rbtn_P2.Size = New System.Drawing.Size(268, 17)
        Me.rbtn_P2.TabIndex = 52
        Me.rbtn_P2.TabStop = True
        Me.rbtn_P2.Text = "Print one Name Label for each Pony including...."
        Me.rbtn_P2.UseVisualStyleBackColor = True
        Me.rbtn_P2.Visible = False
        '
        'btn_P2_PrintAll
        '
        Me.btn_P2_PrintAll.Location = New System.Drawing.Point(1095, 67)
        Me.btn_P2_PrintAll.Name = "btn_P2_PrintAll"
        Me.btn_P2_PrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btn_P2_PrintAll.TabIndex = 53
        Me.btn_P2_PrintAll.Text = "Print All"
        Me.btn_P2_PrintAll.UseVisualStyleBackColor = True
        '
        'gbox_P2
        '
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Heading)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_PairName)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_RiderName)
        Me.gbox_P2.Controls.Add(Me.rbtn_P2_StdHeading)
        Me.gbox_P2.Controls.Add(Me.rbtn_P2_CustHeading)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_RiderPhone)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_AddText1)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_AddText2)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Header)
        Me.gbox_P2.Controls.Add(Me.chbox_P2_Footer)
        Me.gbox_P2.Controls.Add(Me.btn_P2_PrintExample)
        Me.gbox_P2.Location = New System.Drawing.Point(600, 89)
        Me.gbox_P2.Name = "gbox_P2"
        Me.gbox_P2.Size = New System.Drawing.Size(575, 140)
        Me.gbox_P2.TabIndex = 54
        '
        'chbox_P2_Heading
        '
        Me.chbox_P2_Heading.AutoSize = True
        Me.chbox_P2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_P2_Heading.Name = "chbox_P2_Heading"
        Me.chbox_P2_Heading.Size = New System.Drawing.Size(88, 17)
        Me.chbox_P2_Heading.TabIndex = 55
        Me.chbox_P2_Heading.Text = "Heading text"
        Me.chbox_P2_Heading.UseVisualStyleBackColor = True
        '
        'chbox_P2_PairName
        '
        Me.chbox_P2_PairName.AutoSize = True
        Me.chbox_P2_PairName.Location = New System.Drawing.Point(20, 50)
        Me.chbox_P2_PairName.Name = "chbox_P2_PairName"
        Me.chbox_P2_PairName.Size = New System.Drawing.Size(74, 17)
        Me.chbox_P2_PairName.TabIndex = 56
        Me.chbox_P2_PairName.Text = "Pair Name"
        Me.chbox_P2_PairName.UseVisualStyleBackColor = True
        '
        'chbox_P2_RiderName
        '
        Me.chbox_P2_RiderName.AutoSize = True
        Me.chbox_P2_RiderName.Location = New System.Drawing.Point(20, 80)
        Me.chbox_P2_RiderName.Name = "chbox_P2_RiderName"
        Me.chbox_P2_RiderName.Size = New System.Drawing.Size(85, 17)
        Me.chbox_P2_RiderName.TabIndex = 57
        Me.chbox_P2_RiderName.Text = "Riders Name"
        Me.chbox_P2_RiderName.UseVisualStyleBackColor = True
        '
        'rbtn_P2_StdHeading
        '
        Me.rbtn_P2_StdHeading.AutoSize = True
        Me.rbtn_P2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_P2_StdHeading.Name = "rbtn_P2_StdHeading"
        Me.rbtn_P2_StdHeading.Size = New System.Drawing.Size(68, 17)
        Me.rbtn_P2_StdHeading.TabIndex = 58
        Me.rbtn_P2_StdHeading.TabStop = True
        Me.rbtn_P2_StdHeading.Text = "Standard"
        Me.rbtn_P2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_P2_CustHeading
        '
        Me.rbtn_P2_CustHeading.AutoSize = True
        Me.rbtn_P2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_P2_CustHeading.Name = "rbtn_P2_CustHeading"
        Me.rbtn_P2_CustHeading.Size = New System.Drawing.Size(77, 17)
        Me.rbtn_P2_CustHeading.TabIndex = 59
        Me.rbtn_P2_CustHeading.TabStop = True
        Me.rbtn_P2_CustHeading.Text = "Customized"
        Me.rbtn_P2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_P2_RiderPhone
        '
        Me.chbox_P2_RiderPhone.AutoSize = True
        Me.chbox_P2_RiderPhone.Location = New System.Drawing.Point(200, 80)
        Me.chbox_P2_RiderPhone.Name = "chbox_P2_RiderPhone"
        Me.chbox_P2_RiderPhone.Size = New System.Drawing.Size(87, 17)
        Me.chbox_P2_RiderPhone.TabIndex = 60
        Me.chbox_P2_RiderPhone.Text = "Riders Phone"
        Me.chbox_P2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_P2_AddText1
        '
        Me.chbox_P2_AddText1.AutoSize = True
        Me.chbox_P2_AddText1.Location = New System.Drawing.Point(380, 20)
        Me.chbox_P2_AddText1.Name = "chbox_P2_AddText1"
        Me.chbox_P2_AddText1.Size = New System.Drawing.Size(107, 17)
        Me.chbox_P2_AddText1.TabIndex = 61
        Me.chbox_P2_AddText1.Text = "Additional Text 1"
        Me.chbox_P2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_P2_AddText2
        '
        Me.chbox_P2_AddText2.AutoSize = True
        Me.chbox_P2_AddText2.Location = New System.Drawing.Point(380, 50)
        Me.chbox_P2_AddText2.Name = "chbox_P2_AddText2"
        Me.chbox_P2_AddText2.Size = New System.Drawing.Size(107, 17)
        Me.chbox_P2_AddText2.TabIndex = 62
        Me.chbox_P2_AddText2.Text = "Additional Text 2"
        Me.chbox_P2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_P2_Header
        '
        Me.chbox_P2_Header.AutoSize = True
        Me.chbox_P2_Header.Location = New System.Drawing.Point(380, 80)
        Me.chbox_P2_Header.Name = "chbox_P2_Header"
        Me.chbox_P2_Header.Size = New System.Drawing.Size(61, 17)
        Me.chbox_P2_Header.TabIndex = 63
        Me.chbox_P2_Header.Text = "Header"
        Me.chbox_P2_Header.UseVisualStyleBackColor = True
        '
        'chbox_P2_Footer
        '
        Me.chbox_P2_Footer.AutoSize = True
        Me.chbox_P2_Footer.Location = New System.Drawing.Point(380, 110)
        Me.chbox_P2_Footer.Name = "chbox_P2_Footer"
        Me.chbox_P2_Footer.Size = New System.Drawing.Size(56, 17)
        Me.chbox_P2_Footer.TabIndex = 64
        Me.chbox_P2_Footer.Text = "Footer"
        Me.chbox_P2_Footer.UseVisualStyleBackColor = True
        '
        'btn_P2_PrintExample
        '
        Me.btn_P2_PrintExample.Location = New System.Drawing.Point(488, 20)
        Me.btn_P2_PrintExample.Name = "btn_P2_PrintExample"
        Me.btn_P2_PrintExample.Size = New System.Drawing.Size(82, 23)
        Me.btn_P2_PrintExample.TabIndex = 65
        Me.btn_P2_PrintExample.Text = "Print Example"
        Me.btn_P2_PrintExample.UseVisualStyleBackColor = True
        '
        'lbl_I2
        '
        Me.lbl_I2.AutoSize = True
        Me.lbl_I2.Location = New System.Drawing.Point(20, 72)
        Me.lbl_I2.Name = "lbl_I2"
        Me.lbl_I2.Size = New System.Drawing.Size(250, 13)
        Me.lbl_I2.TabIndex = 66
        Me.lbl_I2.Text = "Print one Name Label for each Pony including...."
        Me.lbl_I2.Visible = False
        '
        'btn_I2_PrintAll
        '
        Me.btn_I2_PrintAll.Location = New System.Drawing.Point(940, 67)
        Me.btn_I2_PrintAll.Name = "btn_I2_PrintAll"
        Me.btn_I2_PrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btn_I2_PrintAll.TabIndex = 67
        Me.btn_I2_PrintAll.Text = "Print All"
        Me.btn_I2_PrintAll.UseVisualStyleBackColor = True
        '
        'gbox_I2
        '
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Heading)
        Me.gbox_I2.Controls.Add(Me.rbtn_I2_StdHeading)
        Me.gbox_I2.Controls.Add(Me.rbtn_I2_CustHeading)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_RiderName)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_RiderPhone)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_AddText1)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_AddText2)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Header)
        Me.gbox_I2.Controls.Add(Me.chbox_I2_Footer)
        Me.gbox_I2.Controls.Add(Me.btn_I2_PrintExample)
        Me.gbox_I2.Location = New System.Drawing.Point(20, 89)
        Me.gbox_I2.Name = "gbox_I2"
        Me.gbox_I2.Size = New System.Drawing.Size(1000, 84)
        Me.gbox_I2.TabIndex = 68
        '
        'chbox_I2_Heading
        '
        Me.chbox_I2_Heading.AutoSize = True
        Me.chbox_I2_Heading.Location = New System.Drawing.Point(20, 20)
        Me.chbox_I2_Heading.Name = "chbox_I2_Heading"
        Me.chbox_I2_Heading.Size = New System.Drawing.Size(88, 17)
        Me.chbox_I2_Heading.TabIndex = 69
        Me.chbox_I2_Heading.Text = "Heading text"
        Me.chbox_I2_Heading.UseVisualStyleBackColor = True
        '
        'rbtn_I2_StdHeading
        '
        Me.rbtn_I2_StdHeading.AutoSize = True
        Me.rbtn_I2_StdHeading.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_I2_StdHeading.Name = "rbtn_I2_StdHeading"
        Me.rbtn_I2_StdHeading.Size = New System.Drawing.Size(68, 17)
        Me.rbtn_I2_StdHeading.TabIndex = 70
        Me.rbtn_I2_StdHeading.TabStop = True
        Me.rbtn_I2_StdHeading.Text = "Standard"
        Me.rbtn_I2_StdHeading.UseVisualStyleBackColor = True
        '
        'rbtn_I2_CustHeading
        '
        Me.rbtn_I2_CustHeading.AutoSize = True
        Me.rbtn_I2_CustHeading.Location = New System.Drawing.Point(200, 50)
        Me.rbtn_I2_CustHeading.Name = "rbtn_I2_CustHeading"
        Me.rbtn_I2_CustHeading.Size = New System.Drawing.Size(77, 17)
        Me.rbtn_I2_CustHeading.TabIndex = 71
        Me.rbtn_I2_CustHeading.TabStop = True
        Me.rbtn_I2_CustHeading.Text = "Customized"
        Me.rbtn_I2_CustHeading.UseVisualStyleBackColor = True
        '
        'chbox_I2_RiderName
        '
        Me.chbox_I2_RiderName.AutoSize = True
        Me.chbox_I2_RiderName.Location = New System.Drawing.Point(380, 20)
        Me.chbox_I2_RiderName.Name = "chbox_I2_RiderName"
        Me.chbox_I2_RiderName.Size = New System.Drawing.Size(85, 17)
        Me.chbox_I2_RiderName.TabIndex = 72
        Me.chbox_I2_RiderName.Text = "Riders Name"
        Me.chbox_I2_RiderName.UseVisualStyleBackColor = True
        '
        'chbox_I2_RiderPhone
        '
        Me.chbox_I2_RiderPhone.AutoSize = True
        Me.chbox_I2_RiderPhone.Location = New System.Drawing.Point(380, 50)
        Me.chbox_I2_RiderPhone.Name = "chbox_I2_RiderPhone"
        Me.chbox_I2_RiderPhone.Size = New System.Drawing.Size(87, 17)
        Me.chbox_I2_RiderPhone.TabIndex = 73
        Me.chbox_I2_RiderPhone.Text = "Riders Phone"
        Me.chbox_I2_RiderPhone.UseVisualStyleBackColor = True
        '
        'chbox_I2_AddText1
        '
        Me.chbox_I2_AddText1.AutoSize = True
        Me.chbox_I2_AddText1.Location = New System.Drawing.Point(560, 20)
        Me.chbox_I2_AddText1.Name = "chbox_I2_AddText1"
        Me.chbox_I2_AddText1.Size = New System.Drawing.Size(107, 17)
        Me.chbox_I2_AddText1.TabIndex = 74
        Me.chbox_I2_AddText1.Text = "Additional Text 1"
        Me.chbox_I2_AddText1.UseVisualStyleBackColor = True
        '
        'chbox_I2_AddText2
        '
        Me.chbox_I2_AddText2.AutoSize = True
        Me.chbox_I2_AddText2.Location = New System.Drawing.Point(560, 50)
        Me.chbox_I2_AddText2.Name = "chbox_I2_AddText2"
        Me.chbox_I2_AddText2.Size = New System.Drawing.Size(107, 17)
        Me.chbox_I2_AddText2.TabIndex = 75
        Me.chbox_I2_AddText2.Text = "Additional Text 2"
        Me.chbox_I2_AddText2.UseVisualStyleBackColor = True
        '
        'chbox_I2_Header
        '
        Me.chbox_I2_Header.AutoSize = True
        Me.chbox_I2_Header.Location = New System.Drawing.Point(740, 20)
        Me.chbox_I2_Header.Name = "chbox_I2_Header"
        Me.chbox_I2_Header.Size = New System.Drawing.Size(61, 17)
        Me.chbox_I2_Header.TabIndex = 76
        Me.chbox_I2_Header.Text = "Header"
        Me.chbox_I2_Header.UseVisualStyleBackColor = True
        '
        'chbox_I2_Footer
        '
        Me.chbox_I2_Footer.AutoSize = True
        Me.chbox_I2_Footer.Location = New System.Drawing.Point(740, 50)
        Me.chbox_I2_Footer.Name = "chbox_I2_Footer"
        Me.chbox_I2_Footer.Size = New System.Drawing.Size(56, 17)
        Me.chbox_I2_Footer.TabIndex = 77
        Me.chbox_I2_Footer.Text = "Footer"
        Me.chbox_I2_Footer.UseVisualStyleBackColor = True
        '
        'btn_I2_PrintExample
        '
        Me.btn_I2_PrintExample.Location = New System.Drawing.Point(900, 20)
        Me.btn_I2_PrintExample.Name = "btn_I2_PrintExample"
        Me.btn_I2_PrintExample.Size = New System.Drawing.Size(82, 23)
        Me.btn_I2_PrintExample.TabIndex = 78
        Me.btn_I2_PrintExample.Text = "Print Example"
        Me.btn_I2_PrintExample.UseVisualStyleBackColor = True
        '
        'pnl_FormData
        '
        Me.pnl_FormData.Controls.Add(Me.lbl_HeadingText)
        Me.pnl_FormData.Controls.Add(Me.tbox_HeadingText)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddText1)
        Me.pnl_FormData.Controls.Add(Me.tbox_AddText1)
        Me.pnl_FormData.Controls.Add(Me.lbl_AddText2)
        Me.pnl_FormData.Controls.Add(Me.tbox_AddText2)
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 375)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1170, 365)
        Me.pnl_FormData.TabIndex = 79
        '
        'lbl_HeadingText
        '
        Me.lbl_HeadingText.AutoSize = True
        Me.lbl_HeadingText.Location = New System.Drawing.Point(20, 20)
        Me.lbl_HeadingText.Name = "lbl_HeadingText"
        Me.lbl_HeadingText.Size = New System.Drawing.Size(125, 13)
        Me.lbl_HeadingText.TabIndex = 80
        Me.lbl_HeadingText.Text = "Customized Heading Text"
        '
        'tbox_HeadingText
        '
        Me.tbox_HeadingText.Font = New System.Drawing.Font("Arial", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_HeadingText.Location = New System.Drawing.Point(20, 38)
        Me.tbox_HeadingText.Name = "tbox_HeadingText"
        Me.tbox_HeadingText.Size = New System.Drawing.Size(600, 29)
        Me.tbox_HeadingText.TabIndex = 81
        Me.tbox_HeadingText.Text = "Welcome to the Competition"
        '
        'lbl_AddText1
        '
        Me.lbl_AddText1.AutoSize = True
        Me.lbl_AddText1.Location = New System.Drawing.Point(20, 87)
        Me.lbl_AddText1.Name = "lbl_AddText1"
        Me.lbl_AddText1.Size = New System.Drawing.Size(94, 13)
        Me.lbl_AddText1.TabIndex = 82
        Me.lbl_AddText1.Text = "Additional text 1"
        '
        'tbox_AddText1
        '
        Me.tbox_AddText1.Multiline = True
        Me.tbox_AddText1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_AddText1.Location = New System.Drawing.Point(20, 105)
        Me.tbox_AddText1.Name = "tbox_AddText1"
        Me.tbox_AddText1.Size = New System.Drawing.Size(300, 250)
        Me.tbox_AddText1.TabIndex = 83
        '
        'lbl_AddText2
        '
        Me.lbl_AddText2.AutoSize = True
        Me.lbl_AddText2.Location = New System.Drawing.Point(340, 87)
        Me.lbl_AddText2.Name = "lbl_AddText2"
        Me.lbl_AddText2.Size = New System.Drawing.Size(94, 13)
        Me.lbl_AddText2.TabIndex = 84
        Me.lbl_AddText2.Text = "Additional text 2"
        '
        'tbox_AddText2
        '
        Me.tbox_AddText2.Multiline = True
        Me.tbox_AddText2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_AddText2.Location = New System.Drawing.Point(340, 105)
        Me.tbox_AddText2.Name = "tbox_AddText2"
        Me.tbox_AddText2.Size = New System.Drawing.Size(800, 250)
        Me.tbox_AddText2.TabIndex = 85
        Me.tbox_AddText2.Text = "Please remember to clean out your stable before you leave the showground."
        '
        'frm_Label
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 752)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Label"
        Me.Text = "frm_Label"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.gbox_T1.ResumeLayout(False)
        Me.gbox_T1.PerformLayout()
        Me.gbox_T2.ResumeLayout(False)
        Me.gbox_T2.PerformLayout()
        Me.gbox_P1.ResumeLayout(False)
        Me.gbox_P1.PerformLayout()
        Me.gbox_P2.ResumeLayout(False)
        Me.gbox_P2.PerformLayout()
        Me.gbox_I2.ResumeLayout(False)
        Me.gbox_I2.PerformLayout()
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Friend WithEvents chbox_P1_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_T1_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P1_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_P1_Header As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P1_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_P1_PonyNames As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_P1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_P1_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents btn_P1_PrintAll As System.Windows.Forms.Button
    Friend WithEvents btn_P1_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_P1_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_RiderPhones As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P1_RiderNames As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_P2_Header As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_P2_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_P2_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_I2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_I2_StdHeading As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_I2_CustHeading As System.Windows.Forms.RadioButton
    Friend WithEvents chbox_I2_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_Header As System.Windows.Forms.CheckBox
    Friend WithEvents btn_I2_PrintAll As System.Windows.Forms.Button
    Friend WithEvents btn_I2_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_I2_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_RiderName As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_AddText2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_AddText1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_I2_RiderPhone As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_I2 As System.Windows.Forms.Label
    Friend WithEvents rbtn_P2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_P1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_T1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents chbox_P2_Footer As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T2_PrintExample As System.Windows.Forms.Button
    Friend WithEvents chbox_T2_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents btn_T2_PrintAll As System.Windows.Forms.Button
    Friend WithEvents gbox_P2 As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_P2_PairName As System.Windows.Forms.CheckBox
End Class
