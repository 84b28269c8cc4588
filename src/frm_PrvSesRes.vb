''' <summary>
''' Shows one session's preliminary results as rows of name, points and GT, and lets the user
''' reorder adjacent rows whose points are tied. The constructor keeps the caller's three arrays and
''' the session index. Load reads the row count from M3b.Comp.OssNumTPI and builds one row of
''' controls per result. It then shows Up/Down buttons only where neighbouring point texts match.
''' Each swap is written straight into the shared arrays, so the caller sees reordered results
''' whichever closing button is used.
''' </summary>
Public Class frm_PrvSesRes
    ''' <summary>
    ''' Control arrays are indexed by row number from 1 to numTPIs, and element 0 is left unused.
    ''' </summary>
    Dim btn_Down() As Button
    Dim btn_Up() As Button
    ''' <summary>
    ''' The first index is the session number and the second is the row, so each form reads and
    ''' writes only the wrkSessionNumber slice.
    ''' </summary>
    Dim wrkSesPreResName(,) As String
    Dim wrkSesPreResPoint(,) As Double
    Dim wrkSesPreResGT(,) As Double
    Dim wrkSessionNumber As Integer
    Dim lbl_Name() As Label
    Dim lbl_Point() As Label
    Dim lbl_GT() As Label
    Dim numTPIs As Integer

    ''' <summary>
    ''' Arrays are reference types, so these fields refer to the caller's array objects, and writes
    ''' made by the click handlers change the caller's data.
    ''' </summary>
    Public Sub New(ByRef newSesPreResName(,) As String, ByRef newSesPreResPoint(,) As Double, ByRef newSesPreResGT(,) As Double, newSessionNumber As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkSesPreResName = newSesPreResName
        wrkSesPreResPoint = newSesPreResPoint
        wrkSesPreResGT = newSesPreResGT
        wrkSessionNumber = newSessionNumber
    End Sub
    Private Sub frm_PrvSesRes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.AutoScrollMargin = New Size(0, 20)
        numTPIs = M3b.Comp.OssNumTPI(wrkSessionNumber)
        CreateDynamicControls()
        ConfigureUpDownButtons()
    End Sub
    Private Sub CreateDynamicControls()
        ' ReDim with upper bound numTPIs gives indices 0..numTPIs, which matches the 1-based loop
        ' below.
        ReDim btn_Down(numTPIs)
        ReDim btn_Up(numTPIs)
        ReDim lbl_Name(numTPIs)
        ReDim lbl_Point(numTPIs)
        ReDim lbl_GT(numTPIs)
        For iRow = 1 To numTPIs
            btn_Down(iRow) = New Button
            btn_Down(iRow).Text = "Down"
            ' Rows are 40 pixels apart starting at y = 60 for row 1, so row 3 sits at y = 140.
            btn_Down(iRow).Location = New Point(20, 20 + iRow * 40)
            btn_Down(iRow).AutoSize = True
            ' The row number is stored as text in AccessibleName and converted back to Integer by
            ' the click handlers to find which row was clicked.
            btn_Down(iRow).AccessibleName = iRow
            AddHandler btn_Down(iRow).Click, AddressOf Handler_btn_Down_Click
            Me.Controls.Add(btn_Down(iRow))
            btn_Up(iRow) = New Button
            btn_Up(iRow).Text = "Up"
            btn_Up(iRow).Location = New Point(100, 20 + iRow * 40)
            btn_Up(iRow).AutoSize = True
            btn_Up(iRow).AccessibleName = iRow
            AddHandler btn_Up(iRow).Click, AddressOf Handler_btn_Up_Click
            Me.Controls.Add(btn_Up(iRow))
            lbl_Name(iRow) = New Label
            lbl_Name(iRow).Text = wrkSesPreResName(wrkSessionNumber, iRow)
            lbl_Name(iRow).Location = New Point(200, 20 + iRow * 40)
            lbl_Name(iRow).AutoSize = True
            Me.Controls.Add(lbl_Name(iRow))
            lbl_Point(iRow) = New Label
            ' The Double is converted implicitly to text, and ConfigureUpDownButtons compares
            ' these texts rather than the numbers.
            lbl_Point(iRow).Text = wrkSesPreResPoint(wrkSessionNumber, iRow)
            lbl_Point(iRow).Location = New Point(400, 20 + iRow * 40)
            lbl_Point(iRow).AutoSize = True
            Me.Controls.Add(lbl_Point(iRow))
            lbl_GT(iRow) = New Label
            lbl_GT(iRow).Text = wrkSesPreResGT(wrkSessionNumber, iRow)
            lbl_GT(iRow).Location = New Point(500, 20 + iRow * 40)
            lbl_GT(iRow).AutoSize = True
            Me.Controls.Add(lbl_GT(iRow))
        Next
    End Sub
    ''' <summary>
    ''' Down is shown only when the next row has the same point text, and Up only when the previous
    ''' one does. For points 10, 10, 8, row 1 shows Down, row 2 shows Up, and no other button is
    ''' visible.
    ''' </summary>
    Private Sub ConfigureUpDownButtons()
        For iRow = 1 To numTPIs
            ' The last row never gets Down and the first row never gets Up, because there is no
            ' neighbour to swap with.
            If iRow < numTPIs Then
                If lbl_Point(iRow).Text = lbl_Point(iRow + 1).Text Then
                    btn_Down(iRow).Visible = True
                Else
                    btn_Down(iRow).Visible = False
                End If
            Else
                btn_Down(numTPIs).Visible = False
            End If
            If iRow > 1 Then
                If lbl_Point(iRow - 1).Text = lbl_Point(iRow).Text Then
                    btn_Up(iRow).Visible = True
                Else
                    btn_Up(iRow).Visible = False
                End If
            Else
                btn_Up(1).Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Swaps this row with the one below in all three columns, updating both the labels and the
    ''' session's array entries. Buttons appear only between equal point texts, so the point column
    ''' looks the same after a swap and the visibility set at load still fits.
    ''' </summary>
    Private Sub Handler_btn_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iRow As Integer
        Dim wrkText As String
        iRow = CType(sender, Windows.Forms.Button).AccessibleName
        ' Guard for the last row, which has no row below to swap with.
        If iRow >= numTPIs Then Exit Sub
        wrkText = lbl_Name(iRow + 1).Text
        lbl_Name(iRow + 1).Text = lbl_Name(iRow).Text
        wrkSesPreResName(wrkSessionNumber, iRow + 1) = lbl_Name(iRow).Text
        lbl_Name(iRow).Text = wrkText
        wrkSesPreResName(wrkSessionNumber, iRow) = wrkText
        wrkText = lbl_Point(iRow + 1).Text
        lbl_Point(iRow + 1).Text = lbl_Point(iRow).Text
        ' The stored point is parsed back from the label text with GPC_StrToDbl instead of being
        ' copied from the array.
        wrkSesPreResPoint(wrkSessionNumber, iRow + 1) = GPC_StrToDbl(lbl_Point(iRow).Text)
        lbl_Point(iRow).Text = wrkText
        wrkSesPreResPoint(wrkSessionNumber, iRow) = GPC_StrToDbl(wrkText)
        wrkText = lbl_GT(iRow + 1).Text
        lbl_GT(iRow + 1).Text = lbl_GT(iRow).Text
        wrkSesPreResGT(wrkSessionNumber, iRow + 1) = GPC_StrToDbl(lbl_GT(iRow).Text)
        lbl_GT(iRow).Text = wrkText
        wrkSesPreResGT(wrkSessionNumber, iRow) = GPC_StrToDbl(wrkText)
    End Sub
    ''' <summary>
    ''' Mirror of the Down handler that swaps this row with the one above.
    ''' </summary>
    Private Sub Handler_btn_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iRow As Integer
        Dim wrkText As String
        iRow = CType(sender, Windows.Forms.Button).AccessibleName
        ' Guard for the first row, which has no row above to swap with.
        If iRow <= 1 Then Exit Sub
        wrkText = lbl_Name(iRow - 1).Text
        lbl_Name(iRow - 1).Text = lbl_Name(iRow).Text
        wrkSesPreResName(wrkSessionNumber, iRow - 1) = lbl_Name(iRow).Text
        lbl_Name(iRow).Text = wrkText
        wrkSesPreResName(wrkSessionNumber, iRow) = wrkText
        wrkText = lbl_Point(iRow - 1).Text
        lbl_Point(iRow - 1).Text = lbl_Point(iRow).Text
        wrkSesPreResPoint(wrkSessionNumber, iRow - 1) = GPC_StrToDbl(lbl_Point(iRow).Text)
        lbl_Point(iRow).Text = wrkText
        wrkSesPreResPoint(wrkSessionNumber, iRow) = GPC_StrToDbl(wrkText)
        wrkText = lbl_GT(iRow - 1).Text
        lbl_GT(iRow - 1).Text = lbl_GT(iRow).Text
        wrkSesPreResGT(wrkSessionNumber, iRow - 1) = GPC_StrToDbl(lbl_GT(iRow).Text)
        lbl_GT(iRow).Text = wrkText
        wrkSesPreResGT(wrkSessionNumber, iRow) = GPC_StrToDbl(wrkText)
    End Sub

    ''' <summary>
    ''' Swaps were already written into the shared arrays, so closing here only reports OK to the
    ''' caller.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancel does not undo swaps already made, because they were written straight into the shared
    ''' arrays.
    ''' </summary>
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
