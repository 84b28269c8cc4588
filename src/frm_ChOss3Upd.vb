Public Class frm_ChOss3Upd
#Region "Variables"
    Dim wrk_Values(1) As String
    Dim stbox_NewPoint As M9.NumbersOnlyTextBox
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The caller's array is kept, not copied, so the value set on OK reaches the caller. It needs
    ''' at least one element.
    ''' </summary>
    Public Sub New(ByRef newValues() As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_Values = newValues
    End Sub
#End Region
#Region "Public Subs"
    Private Sub ChOss3Upd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Center horizontally on F0, 50 pixels from the top.
        Me.Location = New Point(F0.Left + (CInt(F0.Width / 2) - CInt(Me.Width / 2)), F0.Top + 50)      'Move this form to center
        ApplyLanguage()                                                     'Adapt language
        rtbox_Info.BackColor = BackColor                                    'Have the rtbox same background color as form

        Dim fnt_rtb As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
        'Create textbox for user to input 
        stbox_NewPoint = New M9.NumbersOnlyTextBox
        ' Place 10 pixels right of the label and 3 higher so the text lines up with it.
        stbox_NewPoint.Location = New Point((lbl_NewPoints.Location.X + lbl_NewPoints.Width + 10), (lbl_NewPoints.Location.Y - 3))
        stbox_NewPoint.Width = 60
        stbox_NewPoint.TabIndex = 1
        stbox_NewPoint.Font = fnt_rtb
        AddHandler stbox_NewPoint.Disposed, Sub() fnt_rtb.Dispose()
        Me.Controls.Add(stbox_NewPoint)
    End Sub
#End Region
#Region "Private Subs"
    Private Sub ApplyLanguage()
        Me.Text = "Enter new Points"
        btn_OK.Text = "OK"
        btn_Cancel.Text = "Cancel"
    End Sub
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        wrk_Values(0) = stbox_NewPoint.Text                             'First catch the text of the user input    
        ' The caller gets Yes, not OK, when input is accepted. The text may be empty.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes         'Set result of this dialog to Yes

    End Sub
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel      'Set result of this dialog to Cancel
    End Sub
#End Region
End Class
