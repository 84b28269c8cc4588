<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CrashDialogue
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
        Me.rtbox_Error = New System.Windows.Forms.RichTextBox()
        Me.btn_Copy = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rtbox_Error
        '
        Me.rtbox_Error.Location = New System.Drawing.Point(21, 12)
        Me.rtbox_Error.Name = "rtbox_Error"
        Me.rtbox_Error.Size = New System.Drawing.Size(792, 492)
        Me.rtbox_Error.TabIndex = 0
        Me.rtbox_Error.Text = ""
        '
        'btn_Copy
        '
        Me.btn_Copy.Location = New System.Drawing.Point(453, 581)
        Me.btn_Copy.Name = "btn_Copy"
        Me.btn_Copy.Size = New System.Drawing.Size(75, 23)
        Me.btn_Copy.TabIndex = 1
        Me.btn_Copy.Text = "Button1"
        Me.btn_Copy.UseVisualStyleBackColor = True
        '
        'frm_CrashDialogue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 616)
        Me.Controls.Add(Me.btn_Copy)
        Me.Controls.Add(Me.rtbox_Error)
        Me.Name = "frm_CrashDialogue"
        Me.Text = "frm_Debug"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbox_Error As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_Copy As System.Windows.Forms.Button
End Class
