<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOssMsg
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
        Me.lbl_HeadInfo1 = New System.Windows.Forms.Label()
        Me.lbl_HeadInfo2 = New System.Windows.Forms.Label()
        Me.lbl_HeadInfo3 = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_OverallRules = New System.Windows.Forms.Label()
        Me.lbl_SpecificRules = New System.Windows.Forms.Label()
        Me.lbl_OverallRule1 = New System.Windows.Forms.Label()
        Me.lbl_OverallRule2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_HeadInfo1
        '
        Me.lbl_HeadInfo1.AutoSize = True
        Me.lbl_HeadInfo1.Location = New System.Drawing.Point(49, 25)
        Me.lbl_HeadInfo1.Name = "lbl_HeadInfo1"
        Me.lbl_HeadInfo1.Size = New System.Drawing.Size(443, 13)
        Me.lbl_HeadInfo1.TabIndex = 0
        Me.lbl_HeadInfo1.Text = "The function you tried to use has been disabled or is not yet enabled for this Se" & _
            "ssion / Heat. "
        '
        'lbl_HeadInfo2
        '
        Me.lbl_HeadInfo2.AutoSize = True
        Me.lbl_HeadInfo2.Location = New System.Drawing.Point(49, 50)
        Me.lbl_HeadInfo2.Name = "lbl_HeadInfo2"
        Me.lbl_HeadInfo2.Size = New System.Drawing.Size(350, 13)
        Me.lbl_HeadInfo2.TabIndex = 1
        Me.lbl_HeadInfo2.Text = "There are several reason for why a specific function may not be enabled."
        '
        'lbl_HeadInfo3
        '
        Me.lbl_HeadInfo3.AutoSize = True
        Me.lbl_HeadInfo3.Location = New System.Drawing.Point(49, 76)
        Me.lbl_HeadInfo3.Name = "lbl_HeadInfo3"
        Me.lbl_HeadInfo3.Size = New System.Drawing.Size(350, 13)
        Me.lbl_HeadInfo3.TabIndex = 2
        Me.lbl_HeadInfo3.Text = "There are several reason for why a specific function may not be enabled."
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(33, 384)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(886, 59)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_OverallRules
        '
        Me.lbl_OverallRules.AutoSize = True
        Me.lbl_OverallRules.Location = New System.Drawing.Point(49, 121)
        Me.lbl_OverallRules.Name = "lbl_OverallRules"
        Me.lbl_OverallRules.Size = New System.Drawing.Size(113, 13)
        Me.lbl_OverallRules.TabIndex = 4
        Me.lbl_OverallRules.Text = "The Overall Rules are:"
        '
        'lbl_SpecificRules
        '
        Me.lbl_SpecificRules.AutoSize = True
        Me.lbl_SpecificRules.Location = New System.Drawing.Point(49, 222)
        Me.lbl_SpecificRules.Name = "lbl_SpecificRules"
        Me.lbl_SpecificRules.Size = New System.Drawing.Size(102, 13)
        Me.lbl_SpecificRules.TabIndex = 5
        Me.lbl_SpecificRules.Text = "Specific Rule(s) are:"
        '
        'lbl_OverallRule1
        '
        Me.lbl_OverallRule1.AutoSize = True
        Me.lbl_OverallRule1.Location = New System.Drawing.Point(49, 143)
        Me.lbl_OverallRule1.Name = "lbl_OverallRule1"
        Me.lbl_OverallRule1.Size = New System.Drawing.Size(425, 13)
        Me.lbl_OverallRule1.TabIndex = 6
        Me.lbl_OverallRule1.Text = "- No updates to the sessions can be done if the finals (or semi-finals if used) h" & _
            "ave started."
        '
        'lbl_OverallRule2
        '
        Me.lbl_OverallRule2.AutoSize = True
        Me.lbl_OverallRule2.Location = New System.Drawing.Point(49, 168)
        Me.lbl_OverallRule2.Name = "lbl_OverallRule2"
        Me.lbl_OverallRule2.Size = New System.Drawing.Size(370, 13)
        Me.lbl_OverallRule2.TabIndex = 7
        Me.lbl_OverallRule2.Text = "- No updates to the semi-finals (if used) can be done if the finals have started." & _
            ""
        '
        'frm_ChOssMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(955, 479)
        Me.Controls.Add(Me.lbl_OverallRule2)
        Me.Controls.Add(Me.lbl_OverallRule1)
        Me.Controls.Add(Me.lbl_SpecificRules)
        Me.Controls.Add(Me.lbl_OverallRules)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_HeadInfo3)
        Me.Controls.Add(Me.lbl_HeadInfo2)
        Me.Controls.Add(Me.lbl_HeadInfo1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ChOssMsg"
        Me.Text = "ChOssMsg"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_HeadInfo1 As System.Windows.Forms.Label
    Friend WithEvents lbl_HeadInfo2 As System.Windows.Forms.Label
    Friend WithEvents lbl_HeadInfo3 As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_OverallRules As System.Windows.Forms.Label
    Friend WithEvents lbl_SpecificRules As System.Windows.Forms.Label
    Friend WithEvents lbl_OverallRule1 As System.Windows.Forms.Label
    Friend WithEvents lbl_OverallRule2 As System.Windows.Forms.Label
End Class
