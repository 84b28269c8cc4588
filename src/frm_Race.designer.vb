Partial Class frm_Race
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
        Me.gbox_NumRaces = New System.Windows.Forms.GroupBox()
        Me.lbl_NumRaceSes = New System.Windows.Forms.Label()
        Me.cbox_NumRaceSes = New System.Windows.Forms.ComboBox()
        Me.lbl_NumRaceSemiFin = New System.Windows.Forms.Label()
        Me.cbox_NumRaceSemiFin = New System.Windows.Forms.ComboBox()
        Me.lbl_NumRaceFin = New System.Windows.Forms.Label()
        Me.cbox_NumRaceFin = New System.Windows.Forms.ComboBox()
        Me.chbox_SpecifyIndividualy = New System.Windows.Forms.CheckBox()
        Me.pnl_NumRaces = New System.Windows.Forms.Panel()
        Me.gbox_RaceType = New System.Windows.Forms.GroupBox()
        Me.rbtn_RaceType_Int = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Dom = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Pony = New System.Windows.Forms.RadioButton()
        Me.rbtn_RaceType_Cust = New System.Windows.Forms.RadioButton()
        Me.gbox_NumTBRaces = New System.Windows.Forms.GroupBox()
        Me.rbtn_NumTBRaces0 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces1 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces2 = New System.Windows.Forms.RadioButton()
        Me.rbtn_NumTBRaces3 = New System.Windows.Forms.RadioButton()
        Me.gbox_RaceSwaping = New System.Windows.Forms.GroupBox()
        Me.chbox_UseSwapRacesInEvenHeats = New System.Windows.Forms.CheckBox()
        Me.rbtn_Swap = New System.Windows.Forms.RadioButton()
        Me.rbtn_ReverseOrder = New System.Windows.Forms.RadioButton()
        Me.btn_PrintRaces = New System.Windows.Forms.Button()
        Me.btn_PrintEquipment = New System.Windows.Forms.Button()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_UploadRaceList = New System.Windows.Forms.Button()
        Me.gbox_RaceListStore = New System.Windows.Forms.GroupBox()
        Me.lbl_ChooseRaceList = New System.Windows.Forms.Label()
        Me.cbox_ChooseRaceList = New System.Windows.Forms.ComboBox()
        Me.btn_SaveRaceList = New System.Windows.Forms.Button()
        Me.btn_RenameRaceList = New System.Windows.Forms.Button()
        Me.btn_DeleteRaceList = New System.Windows.Forms.Button()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.pnl_SaveCloseCtrl = New System.Windows.Forms.Panel()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ttip_ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_NumRaces.SuspendLayout()
        Me.gbox_RaceType.SuspendLayout()
        Me.gbox_NumTBRaces.SuspendLayout()
        Me.gbox_RaceSwaping.SuspendLayout()
        Me.gbox_RaceListStore.SuspendLayout()
        Me.pnl_SaveCloseCtrl.SuspendLayout()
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
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_NumRaces)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceType)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_NumTBRaces)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceSwaping)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintRaces)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_PrintEquipment)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_UploadRaceList)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_RaceListStore)
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 115)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1170, 300)
        Me.pnl_FormCtrl.TabIndex = 4
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 10)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(86, 31)
        Me.lbl_Heading.TabIndex = 5
        Me.lbl_Heading.Text = "Races"
        '
        'gbox_NumRaces
        '
        Me.gbox_NumRaces.Controls.Add(Me.lbl_NumRaceSes)
        Me.gbox_NumRaces.Controls.Add(Me.cbox_NumRaceSes)
        Me.gbox_NumRaces.Controls.Add(Me.lbl_NumRaceSemiFin)
        Me.gbox_NumRaces.Controls.Add(Me.cbox_NumRaceSemiFin)
        Me.gbox_NumRaces.Controls.Add(Me.lbl_NumRaceFin)
        Me.gbox_NumRaces.Controls.Add(Me.cbox_NumRaceFin)
        Me.gbox_NumRaces.Controls.Add(Me.chbox_SpecifyIndividualy)
        Me.gbox_NumRaces.Controls.Add(Me.pnl_NumRaces)
        Me.gbox_NumRaces.Location = New System.Drawing.Point(20, 50)
        Me.gbox_NumRaces.Name = "gbox_NumRaces"
        Me.gbox_NumRaces.Size = New System.Drawing.Size(160, 170)
        Me.gbox_NumRaces.TabIndex = 6
        Me.gbox_NumRaces.Text = "No. of Races"
        '
        'lbl_NumRaceSes
        '
        Me.lbl_NumRaceSes.AutoSize = True
        Me.lbl_NumRaceSes.Location = New System.Drawing.Point(10, 35)
        Me.lbl_NumRaceSes.Name = "lbl_NumRaceSes"
        Me.lbl_NumRaceSes.Size = New System.Drawing.Size(52, 13)
        Me.lbl_NumRaceSes.TabIndex = 7
        Me.lbl_NumRaceSes.Text = "Sessions:"
        '
        'cbox_NumRaceSes
        '
        Me.cbox_NumRaceSes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceSes.FormattingEnabled = True
        Me.cbox_NumRaceSes.Location = New System.Drawing.Point(90, 30)
        Me.cbox_NumRaceSes.Name = "cbox_NumRaceSes"
        Me.cbox_NumRaceSes.Size = New System.Drawing.Size(40, 21)
        Me.cbox_NumRaceSes.TabIndex = 8
        '
        'lbl_NumRaceSemiFin
        '
        Me.lbl_NumRaceSemiFin.AutoSize = True
        Me.lbl_NumRaceSemiFin.Location = New System.Drawing.Point(10, 70)
        Me.lbl_NumRaceSemiFin.Name = "lbl_NumRaceSemiFin"
        Me.lbl_NumRaceSemiFin.Size = New System.Drawing.Size(56, 13)
        Me.lbl_NumRaceSemiFin.TabIndex = 9
        Me.lbl_NumRaceSemiFin.Text = "Semifinal:"
        '
        'cbox_NumRaceSemiFin
        '
        Me.cbox_NumRaceSemiFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceSemiFin.FormattingEnabled = True
        Me.cbox_NumRaceSemiFin.Location = New System.Drawing.Point(90, 65)
        Me.cbox_NumRaceSemiFin.Name = "cbox_NumRaceSemiFin"
        Me.cbox_NumRaceSemiFin.Size = New System.Drawing.Size(40, 21)
        Me.cbox_NumRaceSemiFin.TabIndex = 10
        '
        'lbl_NumRaceFin
        '
        Me.lbl_NumRaceFin.AutoSize = True
        Me.lbl_NumRaceFin.Location = New System.Drawing.Point(10, 105)
        Me.lbl_NumRaceFin.Name = "lbl_NumRaceFin"
        Me.lbl_NumRaceFin.Size = New System.Drawing.Size(40, 13)
        Me.lbl_NumRaceFin.TabIndex = 11
        Me.lbl_NumRaceFin.Text = "Finals:"
        '
        'cbox_NumRaceFin
        '
        Me.cbox_NumRaceFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_NumRaceFin.FormattingEnabled = True
        Me.cbox_NumRaceFin.Location = New System.Drawing.Point(90, 100)
        Me.cbox_NumRaceFin.Name = "cbox_NumRaceFin"
        Me.cbox_NumRaceFin.Size = New System.Drawing.Size(40, 21)
        Me.cbox_NumRaceFin.TabIndex = 12
        '
        'chbox_SpecifyIndividualy
        '
        Me.chbox_SpecifyIndividualy.AutoSize = True
        Me.chbox_SpecifyIndividualy.Location = New System.Drawing.Point(10, 140)
        Me.chbox_SpecifyIndividualy.Name = "chbox_SpecifyIndividualy"
        Me.chbox_SpecifyIndividualy.Size = New System.Drawing.Size(116, 17)
        Me.chbox_SpecifyIndividualy.TabIndex = 13
        Me.chbox_SpecifyIndividualy.Text = "Specify individualy"
        Me.chbox_SpecifyIndividualy.UseVisualStyleBackColor = True
        '
        'pnl_NumRaces
        '
        Me.pnl_NumRaces.Location = New System.Drawing.Point(140, 140)
        Me.pnl_NumRaces.Name = "pnl_NumRaces"
        Me.pnl_NumRaces.Size = New System.Drawing.Size(10, 10)
        Me.pnl_NumRaces.TabIndex = 14
        Me.pnl_NumRaces.Visible = False
        '
        'gbox_RaceType
        '
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Int)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Dom)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Pony)
        Me.gbox_RaceType.Controls.Add(Me.rbtn_RaceType_Cust)
        Me.gbox_RaceType.Location = New System.Drawing.Point(200, 50)
        Me.gbox_RaceType.Name = "gbox_RaceType"
        Me.gbox_RaceType.Size = New System.Drawing.Size(130, 135)
        Me.gbox_RaceType.TabIndex = 15
        Me.gbox_RaceType.Text = "Race Types"
        '
        'rbtn_RaceType_Int
        '
        Me.rbtn_RaceType_Int.AutoSize = True
        Me.rbtn_RaceType_Int.Location = New System.Drawing.Point(10, 30)
        Me.rbtn_RaceType_Int.Name = "rbtn_RaceType_Int"
        Me.rbtn_RaceType_Int.Size = New System.Drawing.Size(83, 17)
        Me.rbtn_RaceType_Int.TabIndex = 16
        Me.rbtn_RaceType_Int.TabStop = True
        Me.rbtn_RaceType_Int.Text = "International"
        Me.rbtn_RaceType_Int.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Dom
        '
        Me.rbtn_RaceType_Dom.AutoSize = True
        Me.rbtn_RaceType_Dom.Location = New System.Drawing.Point(10, 55)
        Me.rbtn_RaceType_Dom.Name = "rbtn_RaceType_Dom"
        Me.rbtn_RaceType_Dom.Size = New System.Drawing.Size(67, 17)
        Me.rbtn_RaceType_Dom.TabIndex = 17
        Me.rbtn_RaceType_Dom.TabStop = True
        Me.rbtn_RaceType_Dom.Text = "Domestic"
        Me.rbtn_RaceType_Dom.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Pony
        '
        Me.rbtn_RaceType_Pony.AutoSize = True
        Me.rbtn_RaceType_Pony.Location = New System.Drawing.Point(10, 80)
        Me.rbtn_RaceType_Pony.Name = "rbtn_RaceType_Pony"
        Me.rbtn_RaceType_Pony.Size = New System.Drawing.Size(71, 17)
        Me.rbtn_RaceType_Pony.TabIndex = 18
        Me.rbtn_RaceType_Pony.TabStop = True
        Me.rbtn_RaceType_Pony.Text = "Pony Club"
        Me.rbtn_RaceType_Pony.UseVisualStyleBackColor = True
        '
        'rbtn_RaceType_Cust
        '
        Me.rbtn_RaceType_Cust.AutoSize = True
        Me.rbtn_RaceType_Cust.Location = New System.Drawing.Point(10, 105)
        Me.rbtn_RaceType_Cust.Name = "rbtn_RaceType_Cust"
        Me.rbtn_RaceType_Cust.Size = New System.Drawing.Size(60, 17)
        Me.rbtn_RaceType_Cust.TabIndex = 19
        Me.rbtn_RaceType_Cust.TabStop = True
        Me.rbtn_RaceType_Cust.Text = "Custom"
        Me.rbtn_RaceType_Cust.UseVisualStyleBackColor = True
        '
        'gbox_NumTBRaces
        '
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces0)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces1)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces2)
        Me.gbox_NumTBRaces.Controls.Add(Me.rbtn_NumTBRaces3)
        Me.gbox_NumTBRaces.Location = New System.Drawing.Point(350, 50)
        Me.gbox_NumTBRaces.Name = "gbox_NumTBRaces"
        Me.gbox_NumTBRaces.Size = New System.Drawing.Size(110, 135)
        Me.gbox_NumTBRaces.TabIndex = 20
        Me.gbox_NumTBRaces.Text = "TB Races"
        '
        'rbtn_NumTBRaces0
        '
        Me.rbtn_NumTBRaces0.AutoSize = True
        Me.rbtn_NumTBRaces0.Location = New System.Drawing.Point(10, 30)
        Me.rbtn_NumTBRaces0.Name = "rbtn_NumTBRaces0"
        Me.rbtn_NumTBRaces0.Size = New System.Drawing.Size(51, 17)
        Me.rbtn_NumTBRaces0.TabIndex = 21
        Me.rbtn_NumTBRaces0.TabStop = True
        Me.rbtn_NumTBRaces0.Text = "None"
        Me.rbtn_NumTBRaces0.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces1
        '
        Me.rbtn_NumTBRaces1.AutoSize = True
        Me.rbtn_NumTBRaces1.Location = New System.Drawing.Point(10, 55)
        Me.rbtn_NumTBRaces1.Name = "rbtn_NumTBRaces1"
        Me.rbtn_NumTBRaces1.Size = New System.Drawing.Size(45, 17)
        Me.rbtn_NumTBRaces1.TabIndex = 22
        Me.rbtn_NumTBRaces1.TabStop = True
        Me.rbtn_NumTBRaces1.Text = "One"
        Me.rbtn_NumTBRaces1.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces2
        '
        Me.rbtn_NumTBRaces2.AutoSize = True
        Me.rbtn_NumTBRaces2.Location = New System.Drawing.Point(10, 80)
        Me.rbtn_NumTBRaces2.Name = "rbtn_NumTBRaces2"
        Me.rbtn_NumTBRaces2.Size = New System.Drawing.Size(46, 17)
        Me.rbtn_NumTBRaces2.TabIndex = 23
        Me.rbtn_NumTBRaces2.TabStop = True
        Me.rbtn_NumTBRaces2.Text = "Two"
        Me.rbtn_NumTBRaces2.UseVisualStyleBackColor = True
        '
        'rbtn_NumTBRaces3
        '
        Me.rbtn_NumTBRaces3.AutoSize = True
        Me.rbtn_NumTBRaces3.Location = New System.Drawing.Point(10, 105)
        Me.rbtn_NumTBRaces3.Name = "rbtn_NumTBRaces3"
        Me.rbtn_NumTBRaces3.Size = New System.Drawing.Size(53, 17)
        Me.rbtn_NumTBRaces3.TabIndex = 24
        Me.rbtn_NumTBRaces3.TabStop = True
        Me.rbtn_NumTBRaces3.Text = "Three"
        Me.rbtn_NumTBRaces3.UseVisualStyleBackColor = True
        '
        'gbox_RaceSwaping
        '
        Me.gbox_RaceSwaping.Controls.Add(Me.chbox_UseSwapRacesInEvenHeats)
        Me.gbox_RaceSwaping.Controls.Add(Me.rbtn_Swap)
        Me.gbox_RaceSwaping.Controls.Add(Me.rbtn_ReverseOrder)
        Me.gbox_RaceSwaping.Location = New System.Drawing.Point(480, 50)
        Me.gbox_RaceSwaping.Name = "gbox_RaceSwaping"
        Me.gbox_RaceSwaping.Size = New System.Drawing.Size(130, 135)
        Me.gbox_RaceSwaping.TabIndex = 25
        Me.gbox_RaceSwaping.Text = "Race Swaping"
        '
        'chbox_UseSwapRacesInEvenHeats
        '
        Me.chbox_UseSwapRacesInEvenHeats.AutoSize = True
        Me.chbox_UseSwapRacesInEvenHeats.Location = New System.Drawing.Point(10, 30)
        Me.chbox_UseSwapRacesInEvenHeats.Name = "chbox_UseSwapRacesInEvenHeats"
        Me.chbox_UseSwapRacesInEvenHeats.Size = New System.Drawing.Size(86, 17)
        Me.chbox_UseSwapRacesInEvenHeats.TabIndex = 26
        Me.chbox_UseSwapRacesInEvenHeats.Text = "Swap Races"
        Me.chbox_UseSwapRacesInEvenHeats.UseVisualStyleBackColor = True
        '
        'rbtn_Swap
        '
        Me.rbtn_Swap.AutoSize = True
        Me.rbtn_Swap.Location = New System.Drawing.Point(10, 70)
        Me.rbtn_Swap.Name = "rbtn_Swap"
        Me.rbtn_Swap.Size = New System.Drawing.Size(52, 17)
        Me.rbtn_Swap.TabIndex = 27
        Me.rbtn_Swap.TabStop = True
        Me.rbtn_Swap.Text = "Swap"
        Me.rbtn_Swap.UseVisualStyleBackColor = True
        '
        'rbtn_ReverseOrder
        '
        Me.rbtn_ReverseOrder.AutoSize = True
        Me.rbtn_ReverseOrder.Location = New System.Drawing.Point(10, 95)
        Me.rbtn_ReverseOrder.Name = "rbtn_ReverseOrder"
        Me.rbtn_ReverseOrder.Size = New System.Drawing.Size(95, 17)
        Me.rbtn_ReverseOrder.TabIndex = 28
        Me.rbtn_ReverseOrder.TabStop = True
        Me.rbtn_ReverseOrder.Text = "Reverse Order"
        Me.rbtn_ReverseOrder.UseVisualStyleBackColor = True
        '
        'btn_PrintRaces
        '
        Me.btn_PrintRaces.Location = New System.Drawing.Point(200, 192)
        Me.btn_PrintRaces.Name = "btn_PrintRaces"
        Me.btn_PrintRaces.Size = New System.Drawing.Size(100, 25)
        Me.btn_PrintRaces.TabIndex = 29
        Me.btn_PrintRaces.Text = "Print RaceList"
        Me.btn_PrintRaces.UseVisualStyleBackColor = True
        '
        'btn_PrintEquipment
        '
        Me.btn_PrintEquipment.Location = New System.Drawing.Point(320, 192)
        Me.btn_PrintEquipment.Name = "btn_PrintEquipment"
        Me.btn_PrintEquipment.Size = New System.Drawing.Size(105, 25)
        Me.btn_PrintEquipment.TabIndex = 30
        Me.btn_PrintEquipment.Text = "Print Equipment"
        Me.btn_PrintEquipment.UseVisualStyleBackColor = True
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Location = New System.Drawing.Point(445, 192)
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.Size = New System.Drawing.Size(100, 25)
        Me.btn_DeleteAll.TabIndex = 31
        Me.btn_DeleteAll.Text = "Erase All Races"
        Me.btn_DeleteAll.UseVisualStyleBackColor = True
        '
        'btn_UploadRaceList
        '
        Me.btn_UploadRaceList.Location = New System.Drawing.Point(565, 192)
        Me.btn_UploadRaceList.Name = "btn_UploadRaceList"
        Me.btn_UploadRaceList.Size = New System.Drawing.Size(105, 25)
        Me.btn_UploadRaceList.TabIndex = 32
        Me.btn_UploadRaceList.Text = "Upload RaceList"
        Me.btn_UploadRaceList.UseVisualStyleBackColor = True
        '
        'gbox_RaceListStore
        '
        Me.gbox_RaceListStore.Controls.Add(Me.lbl_ChooseRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.cbox_ChooseRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.btn_SaveRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.btn_RenameRaceList)
        Me.gbox_RaceListStore.Controls.Add(Me.btn_DeleteRaceList)
        Me.gbox_RaceListStore.Location = New System.Drawing.Point(700, 50)
        Me.gbox_RaceListStore.Name = "gbox_RaceListStore"
        Me.gbox_RaceListStore.Size = New System.Drawing.Size(320, 135)
        Me.gbox_RaceListStore.TabIndex = 33
        Me.gbox_RaceListStore.Text = "The Race List Store"
        '
        'lbl_ChooseRaceList
        '
        Me.lbl_ChooseRaceList.AutoSize = True
        Me.lbl_ChooseRaceList.Location = New System.Drawing.Point(10, 25)
        Me.lbl_ChooseRaceList.Name = "lbl_ChooseRaceList"
        Me.lbl_ChooseRaceList.Size = New System.Drawing.Size(183, 13)
        Me.lbl_ChooseRaceList.TabIndex = 34
        Me.lbl_ChooseRaceList.Text = "Choose a previously saved Race List"
        '
        'cbox_ChooseRaceList
        '
        Me.cbox_ChooseRaceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_ChooseRaceList.FormattingEnabled = True
        Me.cbox_ChooseRaceList.Location = New System.Drawing.Point(10, 45)
        Me.cbox_ChooseRaceList.Name = "cbox_ChooseRaceList"
        Me.cbox_ChooseRaceList.Size = New System.Drawing.Size(300, 21)
        Me.cbox_ChooseRaceList.TabIndex = 35
        '
        'btn_SaveRaceList
        '
        Me.btn_SaveRaceList.Location = New System.Drawing.Point(10, 85)
        Me.btn_SaveRaceList.Name = "btn_SaveRaceList"
        Me.btn_SaveRaceList.Size = New System.Drawing.Size(90, 25)
        Me.btn_SaveRaceList.TabIndex = 36
        Me.btn_SaveRaceList.Text = "Save"
        Me.btn_SaveRaceList.UseVisualStyleBackColor = True
        '
        'btn_RenameRaceList
        '
        Me.btn_RenameRaceList.Location = New System.Drawing.Point(115, 85)
        Me.btn_RenameRaceList.Name = "btn_RenameRaceList"
        Me.btn_RenameRaceList.Size = New System.Drawing.Size(90, 25)
        Me.btn_RenameRaceList.TabIndex = 37
        Me.btn_RenameRaceList.Text = "Rename"
        Me.btn_RenameRaceList.UseVisualStyleBackColor = True
        '
        'btn_DeleteRaceList
        '
        Me.btn_DeleteRaceList.Location = New System.Drawing.Point(220, 85)
        Me.btn_DeleteRaceList.Name = "btn_DeleteRaceList"
        Me.btn_DeleteRaceList.Size = New System.Drawing.Size(90, 25)
        Me.btn_DeleteRaceList.TabIndex = 38
        Me.btn_DeleteRaceList.Text = "Delete"
        Me.btn_DeleteRaceList.UseVisualStyleBackColor = True
        '
        'pnl_FormData
        '
        Me.pnl_FormData.AutoScroll = True
        Me.pnl_FormData.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 425)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1170, 315)
        Me.pnl_FormData.TabIndex = 39
        '
        'pnl_SaveCloseCtrl
        '
        Me.pnl_SaveCloseCtrl.Controls.Add(Me.btn_Save)
        Me.pnl_SaveCloseCtrl.Controls.Add(Me.btn_Close)
        Me.pnl_SaveCloseCtrl.Location = New System.Drawing.Point(1080, 14)
        Me.pnl_SaveCloseCtrl.Name = "pnl_SaveCloseCtrl"
        Me.pnl_SaveCloseCtrl.Size = New System.Drawing.Size(105, 93)
        Me.pnl_SaveCloseCtrl.TabIndex = 40
        Me.pnl_SaveCloseCtrl.Visible = False
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(26, 3)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(70, 23)
        Me.btn_Save.TabIndex = 41
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(26, 36)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(70, 23)
        Me.btn_Close.TabIndex = 42
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        Me.btn_Close.Visible = False
        '
        'frm_Race
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 752)
        Me.Controls.Add(Me.pnl_SaveCloseCtrl)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_Race"
        Me.Text = "frm_Race"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.gbox_NumRaces.ResumeLayout(False)
        Me.gbox_NumRaces.PerformLayout()
        Me.gbox_RaceType.ResumeLayout(False)
        Me.gbox_RaceType.PerformLayout()
        Me.gbox_NumTBRaces.ResumeLayout(False)
        Me.gbox_NumTBRaces.PerformLayout()
        Me.gbox_RaceSwaping.ResumeLayout(False)
        Me.gbox_RaceSwaping.PerformLayout()
        Me.gbox_RaceListStore.ResumeLayout(False)
        Me.gbox_RaceListStore.PerformLayout()
        Me.pnl_SaveCloseCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents gbox_RaceType As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_RaceType_Pony As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Cust As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Dom As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_RaceType_Int As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents gbox_NumRaces As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_NumRaces As System.Windows.Forms.Panel
    Friend WithEvents cbox_NumRaceSemiFin As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumRaceSemiFin As System.Windows.Forms.Label
    Friend WithEvents cbox_NumRaceFin As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NumRaceFin As System.Windows.Forms.Label
    Friend WithEvents lbl_NumRaceSes As System.Windows.Forms.Label
    Friend WithEvents cbox_NumRaceSes As System.Windows.Forms.ComboBox
    Friend WithEvents chbox_SpecifyIndividualy As System.Windows.Forms.CheckBox
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_UploadRaceList As System.Windows.Forms.Button
    Friend WithEvents btn_PrintEquipment As System.Windows.Forms.Button
    Friend WithEvents gbox_RaceListStore As System.Windows.Forms.GroupBox
    Friend WithEvents btn_RenameRaceList As System.Windows.Forms.Button
    Friend WithEvents btn_SaveRaceList As System.Windows.Forms.Button
    Friend WithEvents cbox_ChooseRaceList As System.Windows.Forms.ComboBox
    Friend WithEvents btn_DeleteRaceList As System.Windows.Forms.Button
    Friend WithEvents lbl_ChooseRaceList As System.Windows.Forms.Label
    Friend WithEvents btn_PrintRaces As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents pnl_SaveCloseCtrl As System.Windows.Forms.Panel
    Friend WithEvents btn_Ctrl As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents gbox_NumTBRaces As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_NumTBRaces3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NumTBRaces2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NumTBRaces1 As System.Windows.Forms.RadioButton
    Friend WithEvents ttip_ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents rbtn_NumTBRaces0 As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_RaceSwaping As System.Windows.Forms.GroupBox
    Friend WithEvents chbox_UseSwapRacesInEvenHeats As System.Windows.Forms.CheckBox

End Class
