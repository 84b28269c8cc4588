<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DrawNewLine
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
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.cbox_TheNewHeat = New System.Windows.Forms.ComboBox()
        Me.cbox_TheNewLine = New System.Windows.Forms.ComboBox()
        Me.lbl_TheNewHeat = New System.Windows.Forms.Label()
        Me.lbl_TheNewLine = New System.Windows.Forms.Label()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(57, 353)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(150, 43)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(427, 353)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(150, 43)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'cbox_TheNewHeat
        '
        Me.cbox_TheNewHeat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_TheNewHeat.FormattingEnabled = True
        Me.cbox_TheNewHeat.Location = New System.Drawing.Point(161, 281)
        Me.cbox_TheNewHeat.Name = "cbox_TheNewHeat"
        Me.cbox_TheNewHeat.Size = New System.Drawing.Size(95, 21)
        Me.cbox_TheNewHeat.TabIndex = 1
        '
        'cbox_TheNewLine
        '
        Me.cbox_TheNewLine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbox_TheNewLine.FormattingEnabled = True
        Me.cbox_TheNewLine.Location = New System.Drawing.Point(382, 281)
        Me.cbox_TheNewLine.Name = "cbox_TheNewLine"
        Me.cbox_TheNewLine.Size = New System.Drawing.Size(83, 21)
        Me.cbox_TheNewLine.TabIndex = 2
        '
        'lbl_TheNewHeat
        '
        Me.lbl_TheNewHeat.AutoSize = True
        Me.lbl_TheNewHeat.Location = New System.Drawing.Point(158, 257)
        Me.lbl_TheNewHeat.Name = "lbl_TheNewHeat"
        Me.lbl_TheNewHeat.Size = New System.Drawing.Size(77, 13)
        Me.lbl_TheNewHeat.TabIndex = 4
        Me.lbl_TheNewHeat.Text = "The New Heat"
        '
        'lbl_TheNewLine
        '
        Me.lbl_TheNewLine.AutoSize = True
        Me.lbl_TheNewLine.Location = New System.Drawing.Point(379, 257)
        Me.lbl_TheNewLine.Name = "lbl_TheNewLine"
        Me.lbl_TheNewLine.Size = New System.Drawing.Size(74, 13)
        Me.lbl_TheNewLine.TabIndex = 5
        Me.lbl_TheNewLine.Text = "The New Line"
        '
        'rtbox_Info
        '
        Me.rtbox_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Info.Location = New System.Drawing.Point(28, 78)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.ReadOnly = True
        Me.rtbox_Info.Size = New System.Drawing.Size(598, 138)
        Me.rtbox_Info.TabIndex = 0
        Me.rtbox_Info.TabStop = False
        Me.rtbox_Info.Text = ""
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(22, 19)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(296, 31)
        Me.lbl_Heading.TabIndex = 15
        Me.lbl_Heading.Text = "Move a Line in a Heat"
        '
        'frm_DrawNewLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.ClientSize = New System.Drawing.Size(671, 420)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_TheNewLine)
        Me.Controls.Add(Me.lbl_TheNewHeat)
        Me.Controls.Add(Me.cbox_TheNewLine)
        Me.Controls.Add(Me.cbox_TheNewHeat)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Name = "frm_DrawNewLine"
        Me.Text = "DrawNewLine"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents cbox_TheNewHeat As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_TheNewLine As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_TheNewHeat As System.Windows.Forms.Label
    Friend WithEvents lbl_TheNewLine As System.Windows.Forms.Label
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
End Class
