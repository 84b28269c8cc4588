''' <summary>
''' Lets the user pick one non-system named colour, excluding Transparent, from a grid of read-only
''' text boxes. Each colour gets a swatch box and a name box. The caller passes two arrays to the
''' constructor. Clicking a colour writes its name and value into element 0 of those arrays and
''' closes the form with OK. Cancel closes the form without writing anything. Load builds the
''' controls once. ResiseColorPanel recomputes the column and row counts from the form width on
''' every resize. RepositionControls lays the boxes out column by column, but only once
''' FinishedLoaded is set, because the control arrays are filled only then.
''' </summary>
Public Class frm_NamedColors
    ''' <summary>
    ''' Number of colours shown. The colour and control arrays are used from index 1 to
    ''' TotNumColors, and index 0 is left empty.
    ''' </summary>
    Dim TotNumColors As Integer
    Dim tbox_ColName() As TextBox
    Dim tbox_ColColor() As TextBox

    ''' <summary>
    ''' These are the caller's own arrays, not copies, so writing element 0 here is how the chosen
    ''' colour reaches the caller. Each array needs at least one element.
    ''' </summary>
    Dim wrk_SelectedColName() As String
    Dim wrk_SelectedColColor() As Color
    Dim Xstart As Integer = 0
    Dim Ystart As Integer = 0
    Dim XColColorWidth As Integer = 50
    ''' <summary>
    ''' Stays 0 until Load sets it to XColNameWidthMax. Until then, any resize computes columns from
    ''' a narrower pitch.
    ''' </summary>
    Dim XColNameWidth As Integer
    Dim XColNameWidthMax As Integer = 200
    Dim Xspace As Integer = 50

    Dim NumRows As Integer
    Dim NumColumns As Integer
    Dim MaxColorPanelWidth As Integer
    ''' <summary>
    ''' Stops ResiseColorPanel from repositioning text boxes that have not been created yet.
    ''' </summary>
    Dim FinishedLoaded As Boolean = False

    Public Sub New(ByVal new_SelectedColName() As String, ByVal new_SelectedColColor() As Color)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        wrk_SelectedColName = new_SelectedColName
        wrk_SelectedColColor = new_SelectedColColor

    End Sub

    Private Sub NamedColors_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DisplayColors() As Color
        Dim DisplayNames() As String
        Dim DisplayNamesList As New List(Of String)
        Dim thisColor As Color

        Dim iCol_Col As Integer
        Dim iRow As Integer

        Dim Txt_Heading As String = ""
        Dim Txt_c1 As String = ""
        Dim Txt_c2 As String = ""


        iCol_Col = 0
        ' Oversized buffers that are trimmed to the real count after the loop below.
        ReDim DisplayNames(999)
        ReDim DisplayColors(999)

        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.TabStop = False


        Txt_Heading = "The Named Colours shown below are those you can choose as your Predefined Colours in the previous screen." & vbCrLf & vbCrLf
        Txt_c1 = "You add a new Named Colour as a Predefined Colour by clicking on the colour itself or the colours name." & vbCrLf & vbCrLf
        Txt_c2 = "Then the chosen colour will replace the Predefined Colour you clicked on in the first place."

        rtbox_UserInfo.Text = Txt_Heading & Txt_c1 & Txt_c2

        For Each thisKnowColour As KnownColor In [Enum].GetValues(GetType(KnownColor))
            thisColor = Color.FromKnownColor(thisKnowColour)
            ' System colours and Transparent are left out, so only the remaining known colours are
            ' listed.
            If Not thisColor.IsSystemColor Then
                If Not (thisKnowColour.ToString = "Transparent") Then
                    iCol_Col = iCol_Col + 1
                    DisplayNames(iCol_Col) = thisKnowColour.ToString
                    DisplayColors(iCol_Col) = thisColor
                End If
            End If
        Next
        TotNumColors = iCol_Col

        ' Trims both buffers so index TotNumColors is the last valid entry.
        ReDim Preserve DisplayNames(TotNumColors)
        ReDim Preserve DisplayColors(TotNumColors)

        ReDim tbox_ColName(TotNumColors)
        ReDim tbox_ColColor(TotNumColors)

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        Me.Location = New System.Drawing.Point(10, 10)
        ' Changing the size raises Resize, which runs ResiseColorPanel during Load. FinishedLoaded
        ' is still False at this point, so only the panel and button are placed.
        Me.Width = F0.ClientRectangle.Width - 20
        Me.Height = F0.ClientRectangle.Height - 20



        XColNameWidth = XColNameWidthMax

        ResiseColorPanel()


        pnl_Colors.BorderStyle = BorderStyle.None


        iRow = 1
        Dim Column As Integer = 1
        For iCol_Col = 1 To TotNumColors
            tbox_ColColor(iCol_Col) = New TextBox
            tbox_ColColor(iCol_Col).Width = XColColorWidth
            tbox_ColColor(iCol_Col).ReadOnly = True
            ' The name holds the list index as text. The swatch and the name box in a row share
            ' the same name, so the click handler can find both.
            tbox_ColColor(iCol_Col).Name = CStr(iCol_Col)
            tbox_ColColor(iCol_Col).BackColor = DisplayColors(iCol_Col)

            AddHandler tbox_ColColor(iCol_Col).MouseMove, AddressOf Handler_SetMouse
            AddHandler tbox_ColColor(iCol_Col).Click, AddressOf Handler_ChoseHatColor_Click


            pnl_Colors.Controls.Add(tbox_ColColor(iCol_Col))

            tbox_ColName(iCol_Col) = New TextBox
            tbox_ColName(iCol_Col).Width = XColNameWidth
            tbox_ColName(iCol_Col).ReadOnly = True
            tbox_ColName(iCol_Col).Name = CStr(iCol_Col)
            tbox_ColName(iCol_Col).Text = DisplayNames(iCol_Col)

            tbox_ColName(iCol_Col).BackColor = System.Drawing.Color.White

            AddHandler tbox_ColName(iCol_Col).MouseMove, AddressOf Handler_SetMouse
            AddHandler tbox_ColName(iCol_Col).Click, AddressOf Handler_ChoseHatColor_Click

            pnl_Colors.Controls.Add(tbox_ColName(iCol_Col))

            If iRow = NumRows Then
                Column = Column + 1
                iRow = 1
            Else
                iRow = iRow + 1
            End If

        Next iCol_Col

        ' Places every box now, because the Resize events raised during Load skipped this step.
        RepositionControls()

        FinishedLoaded = True

    End Sub
    Private Sub frm_NamedColors_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ResiseColorPanel()

    End Sub
    Private Sub NamedColors_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        pnl_Colors.Focus()

    End Sub
    Private Sub ResiseColorPanel()

        MaxColorPanelWidth = Me.Width - 20

        ' Each column is one pitch wide (swatch + name + space), and the last column needs no
        ' trailing space. For example, Width 1000 gives a panel width of 980, and 1030/300 gives 3
        ' columns.
        NumColumns = Math.Floor((MaxColorPanelWidth + Xspace) / (XColColorWidth + XColNameWidth + Xspace))
        If NumColumns = 0 Then
            NumColumns = 1
        End If

        ' For example, 140 colours in 3 columns gives 47 rows.
        NumRows = Math.Ceiling(TotNumColors / NumColumns)
        ' The extra 35 pixels leave room for the scroll bar. With 3 columns the panel is
        ' 3*300-50+35=885 pixels wide.
        pnl_Colors.Width = NumColumns * (XColColorWidth + XColNameWidth + Xspace) - Xspace + 35

        ' Sets the panel 30% of the way into the spare width, directly below the info box.
        pnl_Colors.Location = New Point(0.3 * (Me.Width - pnl_Colors.Width), rtbox_UserInfo.Location.Y + rtbox_UserInfo.Height)
        pnl_Colors.Height = Me.Height - 200
        btn_Cancel.Location = New Point(Me.Width - btn_Cancel.Width - 30, btn_Cancel.Location.Y)

        If FinishedLoaded = True Then
            RepositionControls()
        End If

    End Sub
    Private Sub RepositionControls()
        Dim Row, Col, iCol_Col As Integer


        ' Scrolls back to the top so the computed locations are measured from the unscrolled
        ' origin rather than the current scroll offset.
        pnl_Colors.AutoScrollPosition = New Point(0, 0)

        Row = 1
        Col = 1
        For iCol_Col = 1 To TotNumColors
            ' X works out to Xstart plus pitch*(Col-1), and Y to Ystart plus 30*(Row-1). For
            ' example, Col 2, Row 3 gives (300, 60), and the name box sits 50 pixels to its right
            ' at 350.
            tbox_ColColor(iCol_Col).Location = New Point( _
                Xstart + (XColColorWidth + XColNameWidth + Xspace) * Col - (XColColorWidth + XColNameWidth + Xspace), _
                Ystart + (Row * 30) - 30)

            tbox_ColName(iCol_Col).Location = New Point( _
                Xstart + XColColorWidth + (XColColorWidth + XColNameWidth + Xspace) * Col - (XColColorWidth + XColNameWidth + Xspace), _
                Ystart + (Row * 30) - 30)


            ' Fills down a column until NumRows is reached, then wraps to row 1 of the next
            ' column.
            If Row = NumRows Then
                Col = Col + 1
                Row = 1
            Else
                Row = Row + 1
            End If
        Next iCol_Col
    End Sub
    Private Sub Handler_ChoseHatColor_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim intRow As Integer

        ' Converts the control's numeric name back into the shared row index, whether the swatch
        ' or the name box was clicked.
        intRow = CType(Sender, TextBox).Name

        wrk_SelectedColName(0) = tbox_ColName(intRow).Text
        wrk_SelectedColColor(0) = tbox_ColColor(intRow).BackColor

        ' Setting DialogResult to OK tells the caller that element 0 now holds a fresh choice.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Handler_SetMouse(ByVal Sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub pnl_Colors_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_Colors.MouseMove

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Moves focus off the read-only info text and onto the colour panel.
    ''' </summary>
    Private Sub rtbox_UserInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbox_UserInfo.Click
        pnl_Colors.Focus()

    End Sub
End Class
