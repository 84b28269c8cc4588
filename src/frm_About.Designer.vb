<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_About))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lbl_TestDataInput = New System.Windows.Forms.Label()
        Me.lbl_DevelopmentPhase = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_Copywrite = New System.Windows.Forms.Label()
        Me.lbl_MeEmail = New System.Windows.Forms.Label()
        Me.lbl_Me = New System.Windows.Forms.Label()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.lbl_SyveVel = New System.Windows.Forms.Label()
        Me.lbl_Build = New System.Windows.Forms.Label()
        Me.btn_Licence = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(17, 14)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(595, 35)
        Me.TextBox1.TabIndex = 21
        Me.TextBox1.Text = "This is a Development Version, - DO NOT USE!!"
        Me.TextBox1.Visible = False
        '
        'lbl_TestDataInput
        '
        Me.lbl_TestDataInput.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TestDataInput.Location = New System.Drawing.Point(161, 267)
        Me.lbl_TestDataInput.Name = "lbl_TestDataInput"
        Me.lbl_TestDataInput.Size = New System.Drawing.Size(33, 19)
        Me.lbl_TestDataInput.TabIndex = 20
        '
        'lbl_DevelopmentPhase
        '
        Me.lbl_DevelopmentPhase.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DevelopmentPhase.Location = New System.Drawing.Point(219, 164)
        Me.lbl_DevelopmentPhase.Name = "lbl_DevelopmentPhase"
        Me.lbl_DevelopmentPhase.Size = New System.Drawing.Size(33, 33)
        Me.lbl_DevelopmentPhase.TabIndex = 19
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(494, 369)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(114, 43)
        Me.btn_Close.TabIndex = 18
        Me.btn_Close.Text = "Close About"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_Copywrite
        '
        Me.lbl_Copywrite.AutoSize = True
        Me.lbl_Copywrite.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Copywrite.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Copywrite.ForeColor = System.Drawing.Color.Black
        Me.lbl_Copywrite.Location = New System.Drawing.Point(26, 433)
        Me.lbl_Copywrite.Name = "lbl_Copywrite"
        Me.lbl_Copywrite.Size = New System.Drawing.Size(582, 16)
        Me.lbl_Copywrite.TabIndex = 17
        Me.lbl_Copywrite.Text = "SyveVel is deliverd AS IS with no warranty of any kind. Please read the Licence " & _
            "document."
        '
        'lbl_MeEmail
        '
        Me.lbl_MeEmail.AutoSize = True
        Me.lbl_MeEmail.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MeEmail.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_MeEmail.Location = New System.Drawing.Point(141, 242)
        Me.lbl_MeEmail.Name = "lbl_MeEmail"
        Me.lbl_MeEmail.Size = New System.Drawing.Size(198, 16)
        Me.lbl_MeEmail.TabIndex = 15
        Me.lbl_MeEmail.Text = "support@mail.example"
        '
        'lbl_Me
        '
        Me.lbl_Me.AutoSize = True
        Me.lbl_Me.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Me.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Me.Location = New System.Drawing.Point(26, 217)
        Me.lbl_Me.Name = "lbl_Me"
        Me.lbl_Me.Size = New System.Drawing.Size(260, 16)
        Me.lbl_Me.TabIndex = 14
        Me.lbl_Me.Text = "Please direct comments and questions to"
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Version.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Version.Location = New System.Drawing.Point(428, 118)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(42, 18)
        Me.lbl_Version.TabIndex = 13
        Me.lbl_Version.Text = "vX.Y"
        '
        'lbl_SyveVel
        '
        Me.lbl_SyveVel.AutoSize = True
        Me.lbl_SyveVel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SyveVel.Font = New System.Drawing.Font("Arial", 26.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SyveVel.Location = New System.Drawing.Point(22, 118)
        Me.lbl_SyveVel.Name = "lbl_SyveVel"
        Me.lbl_SyveVel.Size = New System.Drawing.Size(190, 40)
        Me.lbl_SyveVel.TabIndex = 12
        Me.lbl_SyveVel.Text = "SyveVel"
        '
        'lbl_Build
        '
        Me.lbl_Build.AutoSize = True
        Me.lbl_Build.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Build.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Build.Location = New System.Drawing.Point(462, 150)
        Me.lbl_Build.Name = "lbl_Build"
        Me.lbl_Build.Size = New System.Drawing.Size(45, 18)
        Me.lbl_Build.TabIndex = 22
        Me.lbl_Build.Text = "build"
        '
        'btn_Licence
        '
        Me.btn_Licence.Location = New System.Drawing.Point(323, 369)
        Me.btn_Licence.Name = "btn_Licence"
        Me.btn_Licence.Size = New System.Drawing.Size(125, 43)
        Me.btn_Licence.TabIndex = 23
        Me.btn_Licence.Text = "Licence"
        Me.btn_Licence.UseVisualStyleBackColor = True
        '
        'frm_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(634, 458)
        Me.Controls.Add(Me.btn_Licence)
        Me.Controls.Add(Me.lbl_Build)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lbl_TestDataInput)
        Me.Controls.Add(Me.lbl_DevelopmentPhase)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lbl_Copywrite)
        Me.Controls.Add(Me.lbl_MeEmail)
        Me.Controls.Add(Me.lbl_Me)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.lbl_SyveVel)
        Me.Name = "frm_About"
        Me.Text = "About SyveVel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TestDataInput As System.Windows.Forms.Label
    Friend WithEvents lbl_DevelopmentPhase As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_Copywrite As System.Windows.Forms.Label
    Friend WithEvents lbl_MeEmail As System.Windows.Forms.Label
    Friend WithEvents lbl_Me As System.Windows.Forms.Label
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents lbl_SyveVel As System.Windows.Forms.Label
    Friend WithEvents lbl_Build As System.Windows.Forms.Label
    Friend WithEvents btn_Licence As System.Windows.Forms.Button
End Class
