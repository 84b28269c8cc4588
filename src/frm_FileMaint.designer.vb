<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FileMaint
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
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_NoFilesToDisplay = New System.Windows.Forms.Label()
        Me.lbl_TotNumFiles = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(244, 30)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Delete Competitions"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(1002, 25)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(91, 43)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_NoFilesToDisplay
        '
        Me.lbl_NoFilesToDisplay.AutoSize = True
        Me.lbl_NoFilesToDisplay.Location = New System.Drawing.Point(259, 185)
        Me.lbl_NoFilesToDisplay.Name = "lbl_NoFilesToDisplay"
        Me.lbl_NoFilesToDisplay.Size = New System.Drawing.Size(94, 13)
        Me.lbl_NoFilesToDisplay.TabIndex = 2
        Me.lbl_NoFilesToDisplay.Text = "No Files to Display"
        '
        'lbl_TotNumFiles
        '
        Me.lbl_TotNumFiles.AutoSize = True
        Me.lbl_TotNumFiles.Location = New System.Drawing.Point(77, 65)
        Me.lbl_TotNumFiles.Name = "lbl_TotNumFiles"
        Me.lbl_TotNumFiles.Size = New System.Drawing.Size(114, 13)
        Me.lbl_TotNumFiles.TabIndex = 3
        Me.lbl_TotNumFiles.Text = "Total number of files = "
        '
        'frm_FileMaint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.ClientSize = New System.Drawing.Size(1128, 697)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_TotNumFiles)
        Me.Controls.Add(Me.lbl_NoFilesToDisplay)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_FileMaint"
        Me.Text = "FileMaint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_NoFilesToDisplay As System.Windows.Forms.Label
    Friend WithEvents lbl_TotNumFiles As System.Windows.Forms.Label
End Class
