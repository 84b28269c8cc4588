<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OSSswitches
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
        Me.chbox_TotalsOnly = New System.Windows.Forms.CheckBox
        Me.chbox_PosMode = New System.Windows.Forms.CheckBox
        Me.chbox_CountBack = New System.Windows.Forms.CheckBox
        Me.chbox_AutoUploadCurHeat = New System.Windows.Forms.CheckBox
        Me.chbox_AssistLiveStream = New System.Windows.Forms.CheckBox
        Me.chbox_OSSTestMode = New System.Windows.Forms.CheckBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chbox_TotalsOnly
        '
        Me.chbox_TotalsOnly.AutoSize = True
        Me.chbox_TotalsOnly.Location = New System.Drawing.Point(25, 20)
        Me.chbox_TotalsOnly.Name = "chbox_TotalsOnly"
        Me.chbox_TotalsOnly.Size = New System.Drawing.Size(85, 17)
        Me.chbox_TotalsOnly.TabIndex = 0
        Me.chbox_TotalsOnly.Text = "Totals Only"
        Me.chbox_TotalsOnly.UseVisualStyleBackColor = True
        '
        'chbox_PosMode
        '
        Me.chbox_PosMode.AutoSize = True
        Me.chbox_PosMode.Location = New System.Drawing.Point(25, 50)
        Me.chbox_PosMode.Name = "chbox_PosMode"
        Me.chbox_PosMode.Size = New System.Drawing.Size(95, 17)
        Me.chbox_PosMode.TabIndex = 1
        Me.chbox_PosMode.Text = "Position Mode"
        Me.chbox_PosMode.UseVisualStyleBackColor = True
        '
        'chbox_CountBack
        '
        Me.chbox_CountBack.AutoSize = True
        Me.chbox_CountBack.Location = New System.Drawing.Point(25, 80)
        Me.chbox_CountBack.Name = "chbox_CountBack"
        Me.chbox_CountBack.Size = New System.Drawing.Size(80, 17)
        Me.chbox_CountBack.TabIndex = 2
        Me.chbox_CountBack.Text = "Count Back"
        Me.chbox_CountBack.UseVisualStyleBackColor = True
        '
        'chbox_AutoUploadCurHeat
        '
        Me.chbox_AutoUploadCurHeat.AutoSize = True
        Me.chbox_AutoUploadCurHeat.Location = New System.Drawing.Point(25, 110)
        Me.chbox_AutoUploadCurHeat.Name = "chbox_AutoUploadCurHeat"
        Me.chbox_AutoUploadCurHeat.Size = New System.Drawing.Size(85, 17)
        Me.chbox_AutoUploadCurHeat.TabIndex = 3
        Me.chbox_AutoUploadCurHeat.Text = "Auto Upload"
        Me.chbox_AutoUploadCurHeat.UseVisualStyleBackColor = True
        '
        'chbox_AssistLiveStream
        '
        Me.chbox_AssistLiveStream.AutoSize = True
        Me.chbox_AssistLiveStream.Location = New System.Drawing.Point(25, 140)
        Me.chbox_AssistLiveStream.Name = "chbox_AssistLiveStream"
        Me.chbox_AssistLiveStream.Size = New System.Drawing.Size(115, 17)
        Me.chbox_AssistLiveStream.TabIndex = 4
        Me.chbox_AssistLiveStream.Text = "Assist Live Stream"
        Me.chbox_AssistLiveStream.UseVisualStyleBackColor = True
        '
        'chbox_OSSTestMode
        '
        Me.chbox_OSSTestMode.AutoSize = True
        Me.chbox_OSSTestMode.Location = New System.Drawing.Point(25, 170)
        Me.chbox_OSSTestMode.Name = "chbox_OSSTestMode"
        Me.chbox_OSSTestMode.Size = New System.Drawing.Size(95, 17)
        Me.chbox_OSSTestMode.TabIndex = 5
        Me.chbox_OSSTestMode.Text = "Tutorial Mode"
        Me.chbox_OSSTestMode.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(25, 210)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(87, 32)
        Me.btn_OK.TabIndex = 6
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(130, 210)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(87, 32)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_OSSswitches
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(250, 260)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.chbox_OSSTestMode)
        Me.Controls.Add(Me.chbox_AssistLiveStream)
        Me.Controls.Add(Me.chbox_AutoUploadCurHeat)
        Me.Controls.Add(Me.chbox_CountBack)
        Me.Controls.Add(Me.chbox_PosMode)
        Me.Controls.Add(Me.chbox_TotalsOnly)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OSSswitches"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Score Sheet Switches"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbox_TotalsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_PosMode As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_CountBack As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoUploadCurHeat As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AssistLiveStream As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_OSSTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
