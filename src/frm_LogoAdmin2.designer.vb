<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogoAdmin2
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
        Me.pnl_Logos = New System.Windows.Forms.Panel()
        Me.lbl_ImportedLogos = New System.Windows.Forms.Label()
        Me.lbl_SecondaryOfficialLogos = New System.Windows.Forms.Label()
        Me.lbl_ImgaOfficialLogos = New System.Windows.Forms.Label()
        Me.lbl_InfoText = New System.Windows.Forms.Label()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_NoLogosFound = New System.Windows.Forms.Label()
        Me.pnl_Logos.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Logos
        '
        Me.pnl_Logos.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Logos.Controls.Add(Me.lbl_NoLogosFound)
        Me.pnl_Logos.Controls.Add(Me.lbl_ImportedLogos)
        Me.pnl_Logos.Controls.Add(Me.lbl_SecondaryOfficialLogos)
        Me.pnl_Logos.Controls.Add(Me.lbl_ImgaOfficialLogos)
        Me.pnl_Logos.Location = New System.Drawing.Point(6, 113)
        Me.pnl_Logos.Name = "pnl_Logos"
        Me.pnl_Logos.Size = New System.Drawing.Size(1176, 581)
        Me.pnl_Logos.TabIndex = 7
        '
        'lbl_ImportedLogos
        '
        Me.lbl_ImportedLogos.AutoSize = True
        Me.lbl_ImportedLogos.Location = New System.Drawing.Point(70, 358)
        Me.lbl_ImportedLogos.Name = "lbl_ImportedLogos"
        Me.lbl_ImportedLogos.Size = New System.Drawing.Size(80, 13)
        Me.lbl_ImportedLogos.TabIndex = 2
        Me.lbl_ImportedLogos.Text = "Imported Logos"
        Me.lbl_ImportedLogos.Visible = False
        '
        'lbl_SecondaryOfficialLogos
        '
        Me.lbl_SecondaryOfficialLogos.AutoSize = True
        Me.lbl_SecondaryOfficialLogos.Location = New System.Drawing.Point(70, 188)
        Me.lbl_SecondaryOfficialLogos.Name = "lbl_SecondaryOfficialLogos"
        Me.lbl_SecondaryOfficialLogos.Size = New System.Drawing.Size(125, 13)
        Me.lbl_SecondaryOfficialLogos.TabIndex = 1
        Me.lbl_SecondaryOfficialLogos.Text = "Secondary Official Logos"
        Me.lbl_SecondaryOfficialLogos.Visible = False
        '
        'lbl_ImgaOfficialLogos
        '
        Me.lbl_ImgaOfficialLogos.AutoSize = True
        Me.lbl_ImgaOfficialLogos.Location = New System.Drawing.Point(70, 50)
        Me.lbl_ImgaOfficialLogos.Name = "lbl_ImgaOfficialLogos"
        Me.lbl_ImgaOfficialLogos.Size = New System.Drawing.Size(101, 13)
        Me.lbl_ImgaOfficialLogos.TabIndex = 0
        Me.lbl_ImgaOfficialLogos.Text = "IMGA Official Logos"
        Me.lbl_ImgaOfficialLogos.Visible = False
        '
        'lbl_InfoText
        '
        Me.lbl_InfoText.AutoSize = True
        Me.lbl_InfoText.Location = New System.Drawing.Point(56, 75)
        Me.lbl_InfoText.Name = "lbl_InfoText"
        Me.lbl_InfoText.Size = New System.Drawing.Size(270, 13)
        Me.lbl_InfoText.TabIndex = 6
        Me.lbl_InfoText.Text = "Please select a Nationmal Føag belov by clikcking on it."
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(56, 36)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(74, 13)
        Me.lbl_Heading.TabIndex = 5
        Me.lbl_Heading.Text = "National Flags"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(988, 36)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(103, 71)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_NoLogosFound
        '
        Me.lbl_NoLogosFound.AutoSize = True
        Me.lbl_NoLogosFound.Location = New System.Drawing.Point(70, 399)
        Me.lbl_NoLogosFound.Name = "lbl_NoLogosFound"
        Me.lbl_NoLogosFound.Size = New System.Drawing.Size(236, 13)
        Me.lbl_NoLogosFound.TabIndex = 3
        Me.lbl_NoLogosFound.Text = "There are currently no imported Logos to display."
        Me.lbl_NoLogosFound.Visible = False
        '
        'frm_LogoAdmin2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1189, 731)
        Me.Controls.Add(Me.pnl_Logos)
        Me.Controls.Add(Me.lbl_InfoText)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Name = "frm_LogoAdmin2"
        Me.Text = "Logos"
        Me.pnl_Logos.ResumeLayout(False)
        Me.pnl_Logos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Logos As System.Windows.Forms.Panel
    Friend WithEvents lbl_SecondaryOfficialLogos As System.Windows.Forms.Label
    Friend WithEvents lbl_ImgaOfficialLogos As System.Windows.Forms.Label
    Friend WithEvents lbl_InfoText As System.Windows.Forms.Label
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_ImportedLogos As System.Windows.Forms.Label
    Friend WithEvents lbl_NoLogosFound As System.Windows.Forms.Label
End Class
