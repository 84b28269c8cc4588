<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIBulkRead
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tc_SpreadSheetConfig = New System.Windows.Forms.TabControl()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.gbox_SpecifyRows = New System.Windows.Forms.GroupBox()
        Me.lbl_From = New System.Windows.Forms.Label()
        Me.lbl_To = New System.Windows.Forms.Label()
        Me.tbox_RowTo = New System.Windows.Forms.TextBox()
        Me.tbox_RowFrom = New System.Windows.Forms.TextBox()
        Me.chbox_UseHeader = New System.Windows.Forms.CheckBox()
        Me.rbtn_ReadUntilEmpty = New System.Windows.Forms.RadioButton()
        Me.rbtn_ReadTheseLines = New System.Windows.Forms.RadioButton()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.rtbox_UserInfo = New System.Windows.Forms.RichTextBox()
        Me.gbox_SpecifyRows.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(80, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Label1"
        '
        'tc_SpreadSheetConfig
        '
        Me.tc_SpreadSheetConfig.Location = New System.Drawing.Point(27, 254)
        Me.tc_SpreadSheetConfig.Name = "tc_SpreadSheetConfig"
        Me.tc_SpreadSheetConfig.SelectedIndex = 0
        Me.tc_SpreadSheetConfig.Size = New System.Drawing.Size(1158, 342)
        Me.tc_SpreadSheetConfig.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tc_SpreadSheetConfig.TabIndex = 1
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(1076, 29)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(109, 53)
        Me.btn_CancelClose.TabIndex = 5
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(941, 29)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(109, 53)
        Me.btn_SaveClose.TabIndex = 4
        Me.btn_SaveClose.Text = "OK && Save"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'gbox_SpecifyRows
        '
        Me.gbox_SpecifyRows.Controls.Add(Me.lbl_From)
        Me.gbox_SpecifyRows.Controls.Add(Me.lbl_To)
        Me.gbox_SpecifyRows.Controls.Add(Me.tbox_RowTo)
        Me.gbox_SpecifyRows.Controls.Add(Me.tbox_RowFrom)
        Me.gbox_SpecifyRows.Controls.Add(Me.chbox_UseHeader)
        Me.gbox_SpecifyRows.Controls.Add(Me.rbtn_ReadUntilEmpty)
        Me.gbox_SpecifyRows.Controls.Add(Me.rbtn_ReadTheseLines)
        Me.gbox_SpecifyRows.Location = New System.Drawing.Point(645, 160)
        Me.gbox_SpecifyRows.Name = "gbox_SpecifyRows"
        Me.gbox_SpecifyRows.Size = New System.Drawing.Size(540, 79)
        Me.gbox_SpecifyRows.TabIndex = 7
        Me.gbox_SpecifyRows.TabStop = False
        Me.gbox_SpecifyRows.Text = "What Rows to read"
        '
        'lbl_From
        '
        Me.lbl_From.AutoSize = True
        Me.lbl_From.Location = New System.Drawing.Point(364, 45)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(27, 13)
        Me.lbl_From.TabIndex = 6
        Me.lbl_From.Text = "from"
        '
        'lbl_To
        '
        Me.lbl_To.AutoSize = True
        Me.lbl_To.Location = New System.Drawing.Point(452, 45)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(16, 13)
        Me.lbl_To.TabIndex = 5
        Me.lbl_To.Text = "to"
        '
        'tbox_RowTo
        '
        Me.tbox_RowTo.Location = New System.Drawing.Point(474, 42)
        Me.tbox_RowTo.Name = "tbox_RowTo"
        Me.tbox_RowTo.Size = New System.Drawing.Size(39, 20)
        Me.tbox_RowTo.TabIndex = 4
        '
        'tbox_RowFrom
        '
        Me.tbox_RowFrom.Location = New System.Drawing.Point(406, 42)
        Me.tbox_RowFrom.Name = "tbox_RowFrom"
        Me.tbox_RowFrom.Size = New System.Drawing.Size(39, 20)
        Me.tbox_RowFrom.TabIndex = 3
        '
        'chbox_UseHeader
        '
        Me.chbox_UseHeader.AutoSize = True
        Me.chbox_UseHeader.Location = New System.Drawing.Point(76, 42)
        Me.chbox_UseHeader.Name = "chbox_UseHeader"
        Me.chbox_UseHeader.Size = New System.Drawing.Size(195, 17)
        Me.chbox_UseHeader.TabIndex = 2
        Me.chbox_UseHeader.Text = "Use Header (start reading in Row 2)"
        Me.chbox_UseHeader.UseVisualStyleBackColor = True
        '
        'rbtn_ReadUntilEmpty
        '
        Me.rbtn_ReadUntilEmpty.AutoSize = True
        Me.rbtn_ReadUntilEmpty.Location = New System.Drawing.Point(30, 19)
        Me.rbtn_ReadUntilEmpty.Name = "rbtn_ReadUntilEmpty"
        Me.rbtn_ReadUntilEmpty.Size = New System.Drawing.Size(124, 17)
        Me.rbtn_ReadUntilEmpty.TabIndex = 1
        Me.rbtn_ReadUntilEmpty.Text = "Read until empty row"
        Me.rbtn_ReadUntilEmpty.UseVisualStyleBackColor = True
        '
        'rbtn_ReadTheseLines
        '
        Me.rbtn_ReadTheseLines.AutoSize = True
        Me.rbtn_ReadTheseLines.Location = New System.Drawing.Point(321, 19)
        Me.rbtn_ReadTheseLines.Name = "rbtn_ReadTheseLines"
        Me.rbtn_ReadTheseLines.Size = New System.Drawing.Size(143, 17)
        Me.rbtn_ReadTheseLines.TabIndex = 0
        Me.rbtn_ReadTheseLines.Text = "Read the following Rows"
        Me.rbtn_ReadTheseLines.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(33, 29)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(666, 31)
        Me.lbl_Heading.TabIndex = 61
        Me.lbl_Heading.Text = "Configure what info to read from the Spread Sheet"
        '
        'rtbox_UserInfo
        '
        Me.rtbox_UserInfo.Location = New System.Drawing.Point(27, 76)
        Me.rtbox_UserInfo.Name = "rtbox_UserInfo"
        Me.rtbox_UserInfo.Size = New System.Drawing.Size(602, 127)
        Me.rtbox_UserInfo.TabIndex = 62
        Me.rtbox_UserInfo.Text = ""
        '
        'frm_03TPIBulkRead
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1227, 624)
        Me.Controls.Add(Me.rtbox_UserInfo)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.gbox_SpecifyRows)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Controls.Add(Me.tc_SpreadSheetConfig)
        Me.Name = "frm_03TPIBulkRead"
        Me.Text = "Read from SpreadSheet"
        Me.gbox_SpecifyRows.ResumeLayout(False)
        Me.gbox_SpecifyRows.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tc_SpreadSheetConfig As System.Windows.Forms.TabControl
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents gbox_SpecifyRows As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents tbox_RowTo As System.Windows.Forms.TextBox
    Friend WithEvents tbox_RowFrom As System.Windows.Forms.TextBox
    Friend WithEvents chbox_UseHeader As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_ReadUntilEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_ReadTheseLines As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents rtbox_UserInfo As System.Windows.Forms.RichTextBox
End Class
