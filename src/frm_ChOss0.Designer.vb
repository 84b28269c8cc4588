<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss0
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ChOss0))
        Me.btn_ChangeTPI = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_ChangePoints = New System.Windows.Forms.Button()
        Me.btn_ChangeRaces = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.rtbox_Heading = New System.Windows.Forms.RichTextBox()
        Me.rtbox_Warning = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ChangeTPI
        '
        Me.btn_ChangeTPI.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ChangeTPI.Location = New System.Drawing.Point(6, 30)
        Me.btn_ChangeTPI.Name = "btn_ChangeTPI"
        Me.btn_ChangeTPI.Size = New System.Drawing.Size(200, 45)
        Me.btn_ChangeTPI.TabIndex = 2
        Me.btn_ChangeTPI.Text = "Teams/Pairs/Riders"
        Me.btn_ChangeTPI.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_ChangeTPI)
        Me.GroupBox1.Controls.Add(Me.btn_ChangePoints)
        Me.GroupBox1.Controls.Add(Me.btn_ChangeRaces)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(57, 444)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(720, 81)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Make changes to ....."
        '
        'btn_ChangePoints
        '
        Me.btn_ChangePoints.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ChangePoints.Location = New System.Drawing.Point(514, 30)
        Me.btn_ChangePoints.Name = "btn_ChangePoints"
        Me.btn_ChangePoints.Size = New System.Drawing.Size(200, 45)
        Me.btn_ChangePoints.TabIndex = 4
        Me.btn_ChangePoints.Text = "Points"
        Me.btn_ChangePoints.UseVisualStyleBackColor = True
        '
        'btn_ChangeRaces
        '
        Me.btn_ChangeRaces.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ChangeRaces.Location = New System.Drawing.Point(261, 30)
        Me.btn_ChangeRaces.Name = "btn_ChangeRaces"
        Me.btn_ChangeRaces.Size = New System.Drawing.Size(200, 45)
        Me.btn_ChangeRaces.TabIndex = 3
        Me.btn_ChangeRaces.Text = "Races"
        Me.btn_ChangeRaces.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.Location = New System.Drawing.Point(63, 540)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(708, 45)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'rtbox_Heading
        '
        Me.rtbox_Heading.BackColor = System.Drawing.SystemColors.Control
        Me.rtbox_Heading.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbox_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Heading.Location = New System.Drawing.Point(303, 3)
        Me.rtbox_Heading.Name = "rtbox_Heading"
        Me.rtbox_Heading.ReadOnly = True
        Me.rtbox_Heading.Size = New System.Drawing.Size(221, 49)
        Me.rtbox_Heading.TabIndex = 0
        Me.rtbox_Heading.TabStop = False
        Me.rtbox_Heading.Text = "Warning!"
        '
        'rtbox_Warning
        '
        Me.rtbox_Warning.BackColor = System.Drawing.SystemColors.Control
        Me.rtbox_Warning.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbox_Warning.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbox_Warning.Location = New System.Drawing.Point(63, 71)
        Me.rtbox_Warning.Name = "rtbox_Warning"
        Me.rtbox_Warning.ReadOnly = True
        Me.rtbox_Warning.Size = New System.Drawing.Size(720, 342)
        Me.rtbox_Warning.TabIndex = 0
        Me.rtbox_Warning.TabStop = False
        Me.rtbox_Warning.Text = resources.GetString("rtbox_Warning.Text")
        '
        'frm_ChOss0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.ClientSize = New System.Drawing.Size(847, 611)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.rtbox_Heading)
        Me.Controls.Add(Me.rtbox_Warning)
        Me.Name = "frm_ChOss0"
        Me.Text = "frm_ChOss0"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ChangeTPI As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_ChangePoints As System.Windows.Forms.Button
    Friend WithEvents btn_ChangeRaces As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents rtbox_Heading As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbox_Warning As System.Windows.Forms.RichTextBox
End Class
