<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Dlg01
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
        Me.lbl_Close = New System.Windows.Forms.Label()
        Me.lbl_5 = New System.Windows.Forms.Label()
        Me.lbl_4 = New System.Windows.Forms.Label()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.llbl_ViewNewVersionInfo = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lbl_Close
        '
        Me.lbl_Close.AutoSize = True
        Me.lbl_Close.Location = New System.Drawing.Point(151, 429)
        Me.lbl_Close.Name = "lbl_Close"
        Me.lbl_Close.Size = New System.Drawing.Size(230, 13)
        Me.lbl_Close.TabIndex = 15
        Me.lbl_Close.Text = "Click anywhere inside this window to close it....."
        '
        'lbl_5
        '
        Me.lbl_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_5.Location = New System.Drawing.Point(24, 234)
        Me.lbl_5.Name = "lbl_5"
        Me.lbl_5.Size = New System.Drawing.Size(550, 20)
        Me.lbl_5.TabIndex = 14
        Me.lbl_5.Text = "Label5"
        '
        'lbl_4
        '
        Me.lbl_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_4.Location = New System.Drawing.Point(24, 190)
        Me.lbl_4.Name = "lbl_4"
        Me.lbl_4.Size = New System.Drawing.Size(550, 20)
        Me.lbl_4.TabIndex = 13
        Me.lbl_4.Text = "Label4"
        '
        'lbl_3
        '
        Me.lbl_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_3.Location = New System.Drawing.Point(24, 109)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(550, 62)
        Me.lbl_3.TabIndex = 12
        Me.lbl_3.Text = "Label3"
        '
        'lbl_2
        '
        Me.lbl_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_2.Location = New System.Drawing.Point(24, 71)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(550, 20)
        Me.lbl_2.TabIndex = 11
        Me.lbl_2.Text = "Label2"
        '
        'lbl_1
        '
        Me.lbl_1.AutoSize = True
        Me.lbl_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_1.Location = New System.Drawing.Point(23, 18)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(72, 24)
        Me.lbl_1.TabIndex = 10
        Me.lbl_1.Text = "Label1"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(457, 405)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(122, 37)
        Me.btn_OK.TabIndex = 9
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'llbl_ViewNewVersionInfo
        '
        Me.llbl_ViewNewVersionInfo.AutoSize = True
        Me.llbl_ViewNewVersionInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbl_ViewNewVersionInfo.Location = New System.Drawing.Point(86, 295)
        Me.llbl_ViewNewVersionInfo.Name = "llbl_ViewNewVersionInfo"
        Me.llbl_ViewNewVersionInfo.Size = New System.Drawing.Size(186, 16)
        Me.llbl_ViewNewVersionInfo.TabIndex = 8
        Me.llbl_ViewNewVersionInfo.TabStop = True
        Me.llbl_ViewNewVersionInfo.Text = "www.download-site.example/download"
        '
        'frm_Dlg01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 470)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Close)
        Me.Controls.Add(Me.lbl_5)
        Me.Controls.Add(Me.lbl_4)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.lbl_2)
        Me.Controls.Add(Me.lbl_1)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.llbl_ViewNewVersionInfo)
        Me.Name = "frm_Dlg01"
        Me.Text = "frm_Dlg01"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Close As System.Windows.Forms.Label
    Friend WithEvents lbl_5 As System.Windows.Forms.Label
    Friend WithEvents lbl_4 As System.Windows.Forms.Label
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents llbl_ViewNewVersionInfo As System.Windows.Forms.LinkLabel
End Class
