''' <summary>
''' Modal view of one race: per line its name, the result of the last race and the total including
''' that race. The arrays are 1-based up to wrkNumLines. Any key or mouse click closes it.
''' </summary>
Public Class frm_Pres
    ''' <summary>
    ''' The arrays are the caller's own; only indexes 1 to wrkNumLines are read.
    ''' </summary>
    Private wrkTitle As String
    Private wrkLineName() As String
    Private wrkLastRace() As Double
    Private wrkTotal() As Double
    Private wrkNumLines As Integer

    Private lbl_LineName() As Label
    Private lbl_LineLastRace() As Label
    Private lbl_LineTotal() As Label

    Public Sub New(ByVal newTitle As String, ByVal newLineName() As String, ByVal newLastRace() As Double,
                   ByVal newTotal() As Double, ByVal newNumLines As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        wrkTitle = newTitle
        wrkLineName = newLineName
        wrkLastRace = newLastRace
        wrkTotal = newTotal
        wrkNumLines = newNumLines
    End Sub

    Private Sub frm_Pres_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim L As Integer
        ' Line rows start at Y 90, below the heading and the column labels, and each row is 30
        ' lower than the one before.
        Dim Y As Integer = 90

        Me.Text = txtF51T101 & " - " & wrkTitle
        lbl_Heading.Text = wrkTitle
        lbl_LastRace.Text = txtF51T111
        lbl_Total.Text = txtF51T112
        lbl_CloseInfo.Text = txtF51T121

        ' Index 0 of the label arrays stays unused, matching the 1-based data.
        ReDim lbl_LineName(wrkNumLines), lbl_LineLastRace(wrkNumLines), lbl_LineTotal(wrkNumLines)
        For L = 1 To wrkNumLines
            lbl_LineName(L) = New Label
            lbl_LineName(L).AutoSize = True
            lbl_LineName(L).Font = New Font("Arial", 12, FontStyle.Bold)
            lbl_LineName(L).Text = wrkLineName(L)
            lbl_LineName(L).Location = New Point(20, Y)
            Me.Controls.Add(lbl_LineName(L))

            lbl_LineLastRace(L) = New Label
            lbl_LineLastRace(L).AutoSize = True
            lbl_LineLastRace(L).Font = New Font("Arial", 12, FontStyle.Regular)
            ' CStr formats the Double with the current culture's decimal separator.
            lbl_LineLastRace(L).Text = CStr(wrkLastRace(L))
            ' Values use the X of their column heading labels so they line up under them.
            lbl_LineLastRace(L).Location = New Point(lbl_LastRace.Location.X, Y)
            Me.Controls.Add(lbl_LineLastRace(L))

            lbl_LineTotal(L) = New Label
            lbl_LineTotal(L).AutoSize = True
            lbl_LineTotal(L).Font = New Font("Arial", 12, FontStyle.Bold)
            lbl_LineTotal(L).Text = CStr(wrkTotal(L))
            lbl_LineTotal(L).Location = New Point(lbl_Total.Location.X, Y)
            Me.Controls.Add(lbl_LineTotal(L))

            ' The row labels close the form too, so a click anywhere on it closes it.
            AddHandler lbl_LineName(L).Click, AddressOf Handler_CloseForm
            AddHandler lbl_LineLastRace(L).Click, AddressOf Handler_CloseForm
            AddHandler lbl_LineTotal(L).Click, AddressOf Handler_CloseForm
            Y = Y + 30
        Next L

        ' The close hint goes 20 below the last row, and the height fits it plus 20. Example: 3
        ' lines end at Y 180, so the hint sits at 200.
        lbl_CloseInfo.Location = New Point(20, Y + 20)
        Me.ClientSize = New Size(Me.ClientSize.Width, lbl_CloseInfo.Location.Y + lbl_CloseInfo.Height + 20)
    End Sub

    Private Sub Handler_CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, lbl_Heading.Click, lbl_LastRace.Click, lbl_Total.Click, lbl_CloseInfo.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any key at all closes the form; the key is not checked.
    ''' </summary>
    Private Sub frm_Pres_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.Close()
    End Sub
End Class
