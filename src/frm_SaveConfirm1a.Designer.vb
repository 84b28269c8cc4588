<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SaveConfirm1a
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SaveConfirm1a))
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.lbl_RaceList = New System.Windows.Forms.Label()
        Me.lbl_TPIs = New System.Windows.Forms.Label()
        Me.lbl_Draw = New System.Windows.Forms.Label()
        Me.lbl_OSS = New System.Windows.Forms.Label()
        Me.tbox_Info = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_RaceListDeleteReason = New System.Windows.Forms.Label()
        Me.lbl_TPIsDeleteReason = New System.Windows.Forms.Label()
        Me.lbl_DrawDeleteReason = New System.Windows.Forms.Label()
        Me.lbl_OSSDeleteReason = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(32, 28)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(255, 13)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Please confirm that you intend to delete the following"
        '
        'lbl_RaceList
        '
        Me.lbl_RaceList.AutoSize = True
        Me.lbl_RaceList.Location = New System.Drawing.Point(32, 58)
        Me.lbl_RaceList.Name = "lbl_RaceList"
        Me.lbl_RaceList.Size = New System.Drawing.Size(76, 13)
        Me.lbl_RaceList.TabIndex = 1
        Me.lbl_RaceList.Text = "- the Race List"
        Me.lbl_RaceList.Visible = False
        '
        'lbl_TPIs
        '
        Me.lbl_TPIs.AutoSize = True
        Me.lbl_TPIs.Location = New System.Drawing.Point(32, 105)
        Me.lbl_TPIs.Name = "lbl_TPIs"
        Me.lbl_TPIs.Size = New System.Drawing.Size(85, 13)
        Me.lbl_TPIs.TabIndex = 2
        Me.lbl_TPIs.Text = "- the Partisipants"
        Me.lbl_TPIs.Visible = False
        '
        'lbl_Draw
        '
        Me.lbl_Draw.AutoSize = True
        Me.lbl_Draw.Location = New System.Drawing.Point(32, 148)
        Me.lbl_Draw.Name = "lbl_Draw"
        Me.lbl_Draw.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Draw.TabIndex = 3
        Me.lbl_Draw.Text = "- the Draw"
        Me.lbl_Draw.Visible = False
        '
        'lbl_OSS
        '
        Me.lbl_OSS.AutoSize = True
        Me.lbl_OSS.Location = New System.Drawing.Point(32, 192)
        Me.lbl_OSS.Name = "lbl_OSS"
        Me.lbl_OSS.Size = New System.Drawing.Size(128, 13)
        Me.lbl_OSS.TabIndex = 4
        Me.lbl_OSS.Text = "- the Online Score Sheets"
        Me.lbl_OSS.Visible = False
        '
        'tbox_Info
        '
        Me.tbox_Info.Location = New System.Drawing.Point(35, 244)
        Me.tbox_Info.Multiline = True
        Me.tbox_Info.Name = "tbox_Info"
        Me.tbox_Info.Size = New System.Drawing.Size(791, 99)
        Me.tbox_Info.TabIndex = 5
        Me.tbox_Info.Text = resources.GetString("tbox_Info.Text")
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(85, 363)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 6
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(626, 363)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_RaceListDeleteReason
        '
        Me.lbl_RaceListDeleteReason.AutoSize = True
        Me.lbl_RaceListDeleteReason.Location = New System.Drawing.Point(185, 74)
        Me.lbl_RaceListDeleteReason.Name = "lbl_RaceListDeleteReason"
        Me.lbl_RaceListDeleteReason.Size = New System.Drawing.Size(126, 13)
        Me.lbl_RaceListDeleteReason.TabIndex = 8
        Me.lbl_RaceListDeleteReason.Text = "Race List Delete Reason"
        Me.lbl_RaceListDeleteReason.Visible = False
        '
        'lbl_TPIsDeleteReason
        '
        Me.lbl_TPIsDeleteReason.AutoSize = True
        Me.lbl_TPIsDeleteReason.Location = New System.Drawing.Point(185, 121)
        Me.lbl_TPIsDeleteReason.Name = "lbl_TPIsDeleteReason"
        Me.lbl_TPIsDeleteReason.Size = New System.Drawing.Size(98, 13)
        Me.lbl_TPIsDeleteReason.TabIndex = 9
        Me.lbl_TPIsDeleteReason.Text = "TPI Delete Reason"
        Me.lbl_TPIsDeleteReason.Visible = False
        '
        'lbl_DrawDeleteReason
        '
        Me.lbl_DrawDeleteReason.AutoSize = True
        Me.lbl_DrawDeleteReason.Location = New System.Drawing.Point(185, 164)
        Me.lbl_DrawDeleteReason.Name = "lbl_DrawDeleteReason"
        Me.lbl_DrawDeleteReason.Size = New System.Drawing.Size(106, 13)
        Me.lbl_DrawDeleteReason.TabIndex = 10
        Me.lbl_DrawDeleteReason.Text = "Draw Delete Reason"
        Me.lbl_DrawDeleteReason.Visible = False
        '
        'lbl_OSSDeleteReason
        '
        Me.lbl_OSSDeleteReason.AutoSize = True
        Me.lbl_OSSDeleteReason.Location = New System.Drawing.Point(185, 216)
        Me.lbl_OSSDeleteReason.Name = "lbl_OSSDeleteReason"
        Me.lbl_OSSDeleteReason.Size = New System.Drawing.Size(103, 13)
        Me.lbl_OSSDeleteReason.TabIndex = 11
        Me.lbl_OSSDeleteReason.Text = "OSS Delete Reason"
        Me.lbl_OSSDeleteReason.Visible = False
        '
        'frm_SaveConfirm1a
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 398)
        Me.Controls.Add(Me.lbl_OSSDeleteReason)
        Me.Controls.Add(Me.lbl_DrawDeleteReason)
        Me.Controls.Add(Me.lbl_TPIsDeleteReason)
        Me.Controls.Add(Me.lbl_RaceListDeleteReason)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.tbox_Info)
        Me.Controls.Add(Me.lbl_OSS)
        Me.Controls.Add(Me.lbl_Draw)
        Me.Controls.Add(Me.lbl_TPIs)
        Me.Controls.Add(Me.lbl_RaceList)
        Me.Controls.Add(Me.lbl_Heading)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SaveConfirm1a"
        Me.Text = "SaveConfirm1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents lbl_RaceList As System.Windows.Forms.Label
    Friend WithEvents lbl_TPIs As System.Windows.Forms.Label
    Friend WithEvents lbl_Draw As System.Windows.Forms.Label
    Friend WithEvents lbl_OSS As System.Windows.Forms.Label
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_RaceListDeleteReason As System.Windows.Forms.Label
    Friend WithEvents lbl_TPIsDeleteReason As System.Windows.Forms.Label
    Friend WithEvents lbl_DrawDeleteReason As System.Windows.Forms.Label
    Friend WithEvents lbl_OSSDeleteReason As System.Windows.Forms.Label
End Class
