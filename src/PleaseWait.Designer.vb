<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PleaseWait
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
        Me.lbl_Dummy = New System.Windows.Forms.Label()
        Me.tbox_Msg2 = New System.Windows.Forms.TextBox()
        Me.tbox_Msg1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lbl_Dummy
        '
        Me.lbl_Dummy.AutoSize = True
        Me.lbl_Dummy.Location = New System.Drawing.Point(468, 42)
        Me.lbl_Dummy.Name = "lbl_Dummy"
        Me.lbl_Dummy.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Dummy.TabIndex = 5
        '
        'tbox_Msg2
        '
        Me.tbox_Msg2.BackColor = System.Drawing.SystemColors.Control
        Me.tbox_Msg2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbox_Msg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_Msg2.Location = New System.Drawing.Point(254, 85)
        Me.tbox_Msg2.Name = "tbox_Msg2"
        Me.tbox_Msg2.ReadOnly = True
        Me.tbox_Msg2.Size = New System.Drawing.Size(112, 17)
        Me.tbox_Msg2.TabIndex = 4
        Me.tbox_Msg2.Text = "Please wait"
        '
        'tbox_Msg1
        '
        Me.tbox_Msg1.BackColor = System.Drawing.SystemColors.Control
        Me.tbox_Msg1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbox_Msg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_Msg1.Location = New System.Drawing.Point(155, 37)
        Me.tbox_Msg1.Name = "tbox_Msg1"
        Me.tbox_Msg1.ReadOnly = True
        Me.tbox_Msg1.Size = New System.Drawing.Size(269, 17)
        Me.tbox_Msg1.TabIndex = 3
        Me.tbox_Msg1.Text = "Operation in progress ......"
        '
        'PleaseWait
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 139)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Dummy)
        Me.Controls.Add(Me.tbox_Msg2)
        Me.Controls.Add(Me.tbox_Msg1)
        Me.Name = "PleaseWait"
        Me.Text = "PleaseWait"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Dummy As System.Windows.Forms.Label
    Friend WithEvents tbox_Msg2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Msg1 As System.Windows.Forms.TextBox
End Class
