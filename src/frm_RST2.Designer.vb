<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_RST2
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
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.tbox_Statistics = New System.Windows.Forms.TextBox()
        Me.tbox_Info = New System.Windows.Forms.TextBox()
        Me.btn_UnselectAll = New System.Windows.Forms.Button()
        Me.btn_SelectAll = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(12, 22)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(288, 29)
        Me.lbl_Heading.TabIndex = 20
        Me.lbl_Heading.Text = "Specify what to Restore"
        '
        'tbox_Statistics
        '
        Me.tbox_Statistics.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_Statistics.Location = New System.Drawing.Point(12, 134)
        Me.tbox_Statistics.Name = "tbox_Statistics"
        Me.tbox_Statistics.Size = New System.Drawing.Size(526, 23)
        Me.tbox_Statistics.TabIndex = 19
        '
        'tbox_Info
        '
        Me.tbox_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_Info.Location = New System.Drawing.Point(12, 65)
        Me.tbox_Info.Multiline = True
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.Size = New System.Drawing.Size(526, 63)
        Me.tbox_Info.TabIndex = 18
        Me.tbox_Info.Text = "Mark the files that you intend to restore. Then click OK."
        '
        'btn_UnselectAll
        '
        Me.btn_UnselectAll.Location = New System.Drawing.Point(655, 52)
        Me.btn_UnselectAll.Name = "btn_UnselectAll"
        Me.btn_UnselectAll.Size = New System.Drawing.Size(78, 25)
        Me.btn_UnselectAll.TabIndex = 17
        Me.btn_UnselectAll.Text = "Unselect All"
        Me.btn_UnselectAll.UseVisualStyleBackColor = True
        '
        'btn_SelectAll
        '
        Me.btn_SelectAll.Location = New System.Drawing.Point(655, 21)
        Me.btn_SelectAll.Name = "btn_SelectAll"
        Me.btn_SelectAll.Size = New System.Drawing.Size(78, 25)
        Me.btn_SelectAll.TabIndex = 16
        Me.btn_SelectAll.Text = "Select All"
        Me.btn_SelectAll.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(569, 21)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(67, 24)
        Me.btn_OK.TabIndex = 15
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(569, 51)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(67, 25)
        Me.btn_Cancel.TabIndex = 14
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_RST2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(773, 617)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.tbox_Statistics)
        Me.Controls.Add(Me.tbox_Info)
        Me.Controls.Add(Me.btn_UnselectAll)
        Me.Controls.Add(Me.btn_SelectAll)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Name = "frm_RST2"
        Me.Text = "frm_RST2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents tbox_Statistics As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_UnselectAll As System.Windows.Forms.Button
    Friend WithEvents btn_SelectAll As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
