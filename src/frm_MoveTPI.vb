''' <summary>
''' Dialog that asks for a new position for one TPI entry, offering every position from 1 to
''' wrk_NumTPIs except the current one. The constructor must run first, since Load and ApplyLanguage
''' read the fields it sets. On OK the chosen position is written into element 1 of the caller's
''' array, which the caller can read after DialogResult.OK.
''' </summary>
Public Class frm_MoveTPI

    ''' <summary>
    ''' After construction this refers to the caller's array; only index 1 is written.
    ''' </summary>
    Private wrk_SelectedValue(1) As Integer
    Private wrk_TPI As String
    Private wrk_CurrentPos As Integer
    Private wrk_NumTPIs As Integer


    Public Sub New(ByRef new_SelectedValue() As Integer,
                   ByVal new_TPI As String,
                   ByVal new_CurrentPos As Integer,
                   ByVal new_NumTPIs As Integer)

        InitializeComponent()

        ' Array assignment copies the reference, so the write on OK reaches the caller without a
        ' return value.
        wrk_SelectedValue = new_SelectedValue
        wrk_TPI = new_TPI
        wrk_CurrentPos = new_CurrentPos
        wrk_NumTPIs = new_NumTPIs

    End Sub

    Private Sub frm_MoveTPI_Shown(sender As Object,
                                   e As EventArgs) Handles Me.Shown
        cbox_TheNewPos.Focus()
    End Sub

    Private Sub frm_MoveTPI_Load(sender As Object,
                                 e As EventArgs) Handles Me.Load

        If tpAutoTest Then
            rtbox_Info.Visible = False
        End If

        ApplyLanguage()

        ' Fill the ComboBox with all possible new slots
        '
        ' Used only when .frm_TPI correections
        '
        cbox_TheNewPos.Items.Clear()
        Dim NewPos As Integer
        ' Example: with wrk_NumTPIs = 5 and wrk_CurrentPos = 3 the list holds 1, 2, 4, 5.
        For NewPos = 1 To wrk_NumTPIs
            If NewPos <> wrk_CurrentPos Then
                cbox_TheNewPos.Items.Add(NewPos)
            End If
        Next


    End Sub


    ''' <summary>
    ''' Builds the three-paragraph prompt around wrk_TPI.
    ''' </summary>
    Private Sub ApplyLanguage()

        Dim msg1 As String
        Dim msg2 As String
        Dim msg3 As String

        ' #22......You have chosen to move '' to a new position.
        ' #23......Please specify the new Heat and Line for ''.

        ' "Press OK to move 'John Doe' or Cancel to NOT move 'John Doe'.

        msg1 = "You have chosen to move '" & wrk_TPI & "' to a new position." & vbCrLf & vbCrLf
        msg2 = "Please specify the new Heat and Line for '" & wrk_TPI & "'." & vbCrLf & vbCrLf
        msg3 = "Press OK to move '" & wrk_TPI & "' or Cancel to NOT move '" & wrk_TPI & "'."

        rtbox_Info.Text = msg1 & msg2 & msg3

    End Sub

    Private Sub btn_OK_Click(sender As System.Object,
                              e As System.EventArgs) Handles btn_OK.Click

        Dim LegalEntry As Boolean = True
        ' Empty text keeps the dialog open with a message; other text must convert with CInt
        ' before OK is returned.
        If cbox_TheNewPos.Text <> "" Then
            wrk_SelectedValue(1) = CInt(cbox_TheNewPos.Text)
        Else
            LegalEntry = False
        End If


        If LegalEntry Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("empty fileds",
                            "Invalied Values",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object,
                                 e As System.EventArgs) Handles btn_Cancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
