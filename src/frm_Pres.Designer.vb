<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pres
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
        Me.lbl_LastRace = New System.Windows.Forms.Label
        Me.lbl_Total = New System.Windows.Forms.Label
        Me.lbl_CloseInfo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(180, 24)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Preliminary Results"
        '
        'lbl_LastRace
        '
        Me.lbl_LastRace.AutoSize = True
        Me.lbl_LastRace.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_LastRace.Location = New System.Drawing.Point(300, 60)
        Me.lbl_LastRace.Name = "lbl_LastRace"
        Me.lbl_LastRace.Size = New System.Drawing.Size(110, 17)
        Me.lbl_LastRace.TabIndex = 1
        Me.lbl_LastRace.Text = "Last Race only"
        '
        'lbl_Total
        '
        Me.lbl_Total.AutoSize = True
        Me.lbl_Total.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_Total.Location = New System.Drawing.Point(450, 60)
        Me.lbl_Total.Name = "lbl_Total"
        Me.lbl_Total.Size = New System.Drawing.Size(140, 17)
        Me.lbl_Total.TabIndex = 2
        Me.lbl_Total.Text = "Including last Race"
        '
        'lbl_CloseInfo
        '
        Me.lbl_CloseInfo.AutoSize = True
        Me.lbl_CloseInfo.Location = New System.Drawing.Point(20, 400)
        Me.lbl_CloseInfo.Name = "lbl_CloseInfo"
        Me.lbl_CloseInfo.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CloseInfo.TabIndex = 3
        Me.lbl_CloseInfo.Text = "Press any key or the mouse to close this window."
        '
        'frm_Pres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 430)
        Me.Controls.Add(Me.lbl_CloseInfo)
        Me.Controls.Add(Me.lbl_Total)
        Me.Controls.Add(Me.lbl_LastRace)
        Me.Controls.Add(Me.lbl_Heading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Pres"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preliminary Results"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_LastRace As System.Windows.Forms.Label
    Friend WithEvents lbl_Total As System.Windows.Forms.Label
    Friend WithEvents lbl_CloseInfo As System.Windows.Forms.Label
End Class
