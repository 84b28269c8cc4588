<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIb
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbtn_Both = New System.Windows.Forms.RadioButton()
        Me.rbtn_1stRider = New System.Windows.Forms.RadioButton()
        Me.rbtn_2ndRider = New System.Windows.Forms.RadioButton()
        Me.lbl_Question = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rbtn_Both
        '
        Me.rbtn_Both.AutoSize = True
        Me.rbtn_Both.Location = New System.Drawing.Point(118, 131)
        Me.rbtn_Both.Name = "rbtn_Both"
        Me.rbtn_Both.Size = New System.Drawing.Size(80, 17)
        Me.rbtn_Both.TabIndex = 0
        Me.rbtn_Both.TabStop = True
        Me.rbtn_Both.Text = "Both Riders"
        Me.rbtn_Both.UseVisualStyleBackColor = True
        '
        'rbtn_1stRider
        '
        Me.rbtn_1stRider.AutoSize = True
        Me.rbtn_1stRider.Location = New System.Drawing.Point(288, 131)
        Me.rbtn_1stRider.Name = "rbtn_1stRider"
        Me.rbtn_1stRider.Size = New System.Drawing.Size(89, 17)
        Me.rbtn_1stRider.TabIndex = 1
        Me.rbtn_1stRider.TabStop = True
        Me.rbtn_1stRider.Text = "1st Rider only"
        Me.rbtn_1stRider.UseVisualStyleBackColor = True
        '
        'rbtn_2ndRider
        '
        Me.rbtn_2ndRider.AutoSize = True
        Me.rbtn_2ndRider.Location = New System.Drawing.Point(482, 131)
        Me.rbtn_2ndRider.Name = "rbtn_2ndRider"
        Me.rbtn_2ndRider.Size = New System.Drawing.Size(93, 17)
        Me.rbtn_2ndRider.TabIndex = 2
        Me.rbtn_2ndRider.TabStop = True
        Me.rbtn_2ndRider.Text = "2nd Rider only"
        Me.rbtn_2ndRider.UseVisualStyleBackColor = True
        '
        'lbl_Question
        '
        Me.lbl_Question.AutoSize = True
        Me.lbl_Question.Location = New System.Drawing.Point(66, 84)
        Me.lbl_Question.Name = "lbl_Question"
        Me.lbl_Question.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Question.TabIndex = 3
        Me.lbl_Question.Text = "Which ridre(s) will have this Flag?"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(610, 23)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 63)
        Me.btn_OK.TabIndex = 4
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'frm_03TPIb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 237)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Question)
        Me.Controls.Add(Me.rbtn_2ndRider)
        Me.Controls.Add(Me.rbtn_1stRider)
        Me.Controls.Add(Me.rbtn_Both)
        Me.Name = "frm_03TPIb"
        Me.Text = "Assign Flags"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtn_Both As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_1stRider As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2ndRider As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Question As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
End Class
