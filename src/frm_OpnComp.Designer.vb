<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OpnComp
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
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.gbox_SortOn = New System.Windows.Forms.GroupBox
        Me.rbtn_SortName = New System.Windows.Forms.RadioButton
        Me.rbtn_SortPlace = New System.Windows.Forms.RadioButton
        Me.rbtn_SortDate = New System.Windows.Forms.RadioButton
        Me.lbox_Comps = New System.Windows.Forms.ListBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.gbox_SortOn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(190, 24)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Open a Competition"
        '
        'gbox_SortOn
        '
        Me.gbox_SortOn.Controls.Add(Me.rbtn_SortDate)
        Me.gbox_SortOn.Controls.Add(Me.rbtn_SortPlace)
        Me.gbox_SortOn.Controls.Add(Me.rbtn_SortName)
        Me.gbox_SortOn.Location = New System.Drawing.Point(24, 60)
        Me.gbox_SortOn.Name = "gbox_SortOn"
        Me.gbox_SortOn.Size = New System.Drawing.Size(600, 50)
        Me.gbox_SortOn.TabIndex = 1
        Me.gbox_SortOn.TabStop = False
        Me.gbox_SortOn.Text = "Sort on..."
        '
        'rbtn_SortName
        '
        Me.rbtn_SortName.AutoSize = True
        Me.rbtn_SortName.Checked = True
        Me.rbtn_SortName.Location = New System.Drawing.Point(15, 20)
        Me.rbtn_SortName.Name = "rbtn_SortName"
        Me.rbtn_SortName.Size = New System.Drawing.Size(120, 17)
        Me.rbtn_SortName.TabIndex = 0
        Me.rbtn_SortName.TabStop = True
        Me.rbtn_SortName.Text = "Competition Name"
        Me.rbtn_SortName.UseVisualStyleBackColor = True
        '
        'rbtn_SortPlace
        '
        Me.rbtn_SortPlace.AutoSize = True
        Me.rbtn_SortPlace.Location = New System.Drawing.Point(200, 20)
        Me.rbtn_SortPlace.Name = "rbtn_SortPlace"
        Me.rbtn_SortPlace.Size = New System.Drawing.Size(135, 17)
        Me.rbtn_SortPlace.TabIndex = 1
        Me.rbtn_SortPlace.Text = "Competition Location"
        Me.rbtn_SortPlace.UseVisualStyleBackColor = True
        '
        'rbtn_SortDate
        '
        Me.rbtn_SortDate.AutoSize = True
        Me.rbtn_SortDate.Location = New System.Drawing.Point(400, 20)
        Me.rbtn_SortDate.Name = "rbtn_SortDate"
        Me.rbtn_SortDate.Size = New System.Drawing.Size(115, 17)
        Me.rbtn_SortDate.TabIndex = 2
        Me.rbtn_SortDate.Text = "Competition Date"
        Me.rbtn_SortDate.UseVisualStyleBackColor = True
        '
        'lbox_Comps
        '
        Me.lbox_Comps.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lbox_Comps.IntegralHeight = False
        Me.lbox_Comps.Location = New System.Drawing.Point(24, 125)
        Me.lbox_Comps.Name = "lbox_Comps"
        Me.lbox_Comps.Size = New System.Drawing.Size(800, 400)
        Me.lbox_Comps.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(640, 540)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(87, 32)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(737, 540)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(87, 32)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_OpnComp
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(850, 590)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbox_Comps)
        Me.Controls.Add(Me.gbox_SortOn)
        Me.Controls.Add(Me.lbl_Heading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OpnComp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Competition"
        Me.gbox_SortOn.ResumeLayout(False)
        Me.gbox_SortOn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents gbox_SortOn As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_SortName As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_SortPlace As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_SortDate As System.Windows.Forms.RadioButton
    Friend WithEvents lbox_Comps As System.Windows.Forms.ListBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
