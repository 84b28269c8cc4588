<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelectDraw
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
        Me.pnl_Draws = New System.Windows.Forms.Panel()
        Me.btn_Exit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(62, 28)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(134, 13)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Select a High Quality Draw"
        '
        'pnl_Draws
        '
        Me.pnl_Draws.Location = New System.Drawing.Point(65, 108)
        Me.pnl_Draws.Name = "pnl_Draws"
        Me.pnl_Draws.Size = New System.Drawing.Size(1101, 521)
        Me.pnl_Draws.TabIndex = 1
        '
        'btn_Exit
        '
        Me.btn_Exit.Location = New System.Drawing.Point(991, 28)
        Me.btn_Exit.Name = "btn_Exit"
        Me.btn_Exit.Size = New System.Drawing.Size(201, 60)
        Me.btn_Exit.TabIndex = 2
        Me.btn_Exit.Text = "Cancel"
        Me.btn_Exit.UseVisualStyleBackColor = True
        '
        'frm_SelectDraw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1222, 679)
        Me.Controls.Add(Me.btn_Exit)
        Me.Controls.Add(Me.pnl_Draws)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_SelectDraw"
        Me.Text = "SelectDraw"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents pnl_Draws As System.Windows.Forms.Panel
    Friend WithEvents btn_Exit As System.Windows.Forms.Button
End Class
