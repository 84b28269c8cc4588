Imports System.IO
Imports ColorFiles
''' <summary>
''' The predefined colours, kept in the colour file PreDefCols.dat in spSystemFolder.
''' Mode "Config" edits and saves the list. Mode "Choose" is a picker: a click writes the colour's
''' name, short code and colour into element 0 of the three caller arrays and closes with OK.
''' </summary>
Public Class frm_PreDefCols
    ''' <summary>
    ''' The name is joined with spSystemFolder only for the existence check; the read and write
    ''' calls get the bare name.
    ''' </summary>
    Private Const PreDefColsFileName As String = "PreDefCols.dat"

    ''' <summary>
    ''' Only "Config" and "Choose" are handled. With any other value, Load stops before reading the
    ''' file or building rows.
    ''' </summary>
    Private lcMode As String
    Private wrk_ColName() As String
    Private wrk_ColShortCode() As String
    Private wrk_ColColor() As Color

    ''' <summary>
    ''' PreDefCols is 1-based. Element 0 is unused, and NumCols is its upper bound.
    ''' </summary>
    Private PreDefCols() As xColors
    Private NumCols As Integer

    ''' <summary>
    ''' These boxes share their index with PreDefCols. Each box also carries its row number in Name,
    ''' so one click handler serves every row.
    ''' </summary>
    Private tbox_Color() As TextBox
    Private tbox_Name() As TextBox
    Private tbox_ShortCode() As TextBox

    ''' <summary>
    ''' In Choose mode the three caller arrays need at least element 0, because the chosen colour is
    ''' written there.
    ''' </summary>
    Public Sub New(ByVal newMode As String, ByVal newColName() As String, ByVal newColShortCode() As String, ByVal newColColor() As Color)

        ' This call is required by the designer.
        InitializeComponent()

        lcMode = newMode
        ' Arrays are held by reference, so writes to element 0 are seen by the caller.
        wrk_ColName = newColName
        wrk_ColShortCode = newColShortCode
        wrk_ColColor = newColColor
    End Sub

    Private Sub frm_PreDefCols_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ReadOK As Boolean

        If lcMode <> "Config" And lcMode <> "Choose" Then
            MsgBox("Internal ERROR: Invalied Mode")
            Exit Sub
        End If
        ApplyLanguage()

        ' A single unused element makes NumCols 0 when no file exists.
        ReDim PreDefCols(0)
        ' A first run has no file yet and starts with an empty list.
        If File.Exists(spSystemFolder & PreDefColsFileName) Then
            M3.xReadColorFile(PreDefColsFileName, PreDefCols, ReadOK)
        End If
        NumCols = PreDefCols.Length - 1

        ReDim tbox_Color(NumCols), tbox_Name(NumCols), tbox_ShortCode(NumCols)
        For iCol As Integer = 1 To NumCols
            CreateRow(iCol)
        Next iCol

        ' Without Add and Save, Choose mode cannot change the list.
        btn_Add.Visible = (lcMode = "Config")
        btn_Save.Visible = (lcMode = "Config")
    End Sub

    Private Sub ApplyLanguage()
        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002
        Select Case lcMode
            Case "Config"
                Me.Text = txtF32T311
                lbl_Heading.Text = txtF32T312
                tbox_Info.Text = txtF32T313 & vbCrLf & vbCrLf & txtF32T314 & vbCrLf & txtF32T315 & vbCrLf & vbCrLf & txtF32T316
            Case "Choose"
                Me.Text = txtF32T321
                lbl_Heading.Text = txtF32T322
                tbox_Info.Text = txtF32T301 & vbCrLf & vbCrLf & txtF32T323 & vbCrLf & txtF32T324
        End Select
    End Sub

    Private Sub CreateRow(ByVal iCol As Integer)
        ' Rows are 35 pixels apart; the panel scrolls when they do not fit.
        Dim Y As Integer = pnl_Colors.AutoScrollPosition.Y + (iCol - 1) * 35

        tbox_Color(iCol) = New TextBox
        tbox_Color(iCol).Name = CStr(iCol)
        tbox_Color(iCol).ReadOnly = True
        tbox_Color(iCol).Width = 50
        ' The colour is built from R, G and B only, so it is always fully opaque.
        tbox_Color(iCol).BackColor = Color.FromArgb(PreDefCols(iCol).CompR, PreDefCols(iCol).CompG, PreDefCols(iCol).CompB)
        tbox_Color(iCol).Location = New Point(0, Y)
        AddHandler tbox_Color(iCol).Click, AddressOf Handler_Color_Click
        pnl_Colors.Controls.Add(tbox_Color(iCol))

        tbox_Name(iCol) = New TextBox
        tbox_Name(iCol).Name = CStr(iCol)
        tbox_Name(iCol).Width = 250
        tbox_Name(iCol).Text = PreDefCols(iCol).ColorName
        tbox_Name(iCol).Location = New Point(60, Y)
        pnl_Colors.Controls.Add(tbox_Name(iCol))

        tbox_ShortCode(iCol) = New TextBox
        tbox_ShortCode(iCol).Name = CStr(iCol)
        tbox_ShortCode(iCol).Width = 80
        tbox_ShortCode(iCol).Text = PreDefCols(iCol).ColorShortCode
        tbox_ShortCode(iCol).Location = New Point(320, Y)
        pnl_Colors.Controls.Add(tbox_ShortCode(iCol))

        ' Only the Config mode edits names and short codes; in Choose mode any box picks the row.
        If lcMode = "Choose" Then
            tbox_Name(iCol).ReadOnly = True
            tbox_ShortCode(iCol).ReadOnly = True
            AddHandler tbox_Name(iCol).Click, AddressOf Handler_Color_Click
            AddHandler tbox_ShortCode(iCol).Click, AddressOf Handler_Color_Click
        End If
    End Sub

    Private Sub Handler_Color_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' All three boxes of a row hold the same Name, so any of them resolves to that row.
        Dim iCol As Integer = CInt(CType(Sender, TextBox).Name)

        Select Case lcMode
            Case "Choose"
                wrk_ColName(0) = tbox_Name(iCol).Text
                wrk_ColShortCode(0) = tbox_ShortCode(iCol).Text
                wrk_ColColor(0) = tbox_Color(iCol).BackColor
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "Config"
                ' Using disposes the dialog. Cancel leaves the row's colour as it was.
                Using ColDialog As New ColorDialog
                    ColDialog.FullOpen = True
                    ColDialog.Color = tbox_Color(iCol).BackColor
                    If ColDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        tbox_Color(iCol).BackColor = ColDialog.Color
                        ' A new colour has no name yet.
                        If tbox_Name(iCol).Text = "" Then
                            tbox_Name(iCol).Text = txtF32T501
                            MsgBox(txtF32T502)
                            tbox_Name(iCol).Focus()
                            tbox_Name(iCol).SelectAll()
                        End If
                    End If
                End Using
        End Select
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        ' All four arrays grow together so their indexes stay aligned. The new row starts white.
        NumCols = NumCols + 1
        ReDim Preserve PreDefCols(NumCols)
        ReDim Preserve tbox_Color(NumCols), tbox_Name(NumCols), tbox_ShortCode(NumCols)
        PreDefCols(NumCols).CompR = 255
        PreDefCols(NumCols).CompG = 255
        PreDefCols(NumCols).CompB = 255
        CreateRow(NumCols)
        ' Add is only visible in Config mode, so this direct call opens the colour dialog for the
        ' new row at once.
        Handler_Color_Click(tbox_Color(NumCols), e)
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim WriteFailed As Boolean
        ' Edits live only in the text boxes until this loop copies them back into PreDefCols.
        For iCol As Integer = 1 To NumCols
            PreDefCols(iCol).ColorName = tbox_Name(iCol).Text
            PreDefCols(iCol).ColorShortCode = tbox_ShortCode(iCol).Text
            PreDefCols(iCol).CompR = tbox_Color(iCol).BackColor.R
            PreDefCols(iCol).CompG = tbox_Color(iCol).BackColor.G
            PreDefCols(iCol).CompB = tbox_Color(iCol).BackColor.B
        Next iCol
        M3.xWriteColorFile(PreDefColsFileName, PreDefCols, WriteFailed)
        ' When the write fails the form stays open and the edits are kept.
        If Not WriteFailed Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Nothing is written here, so unsaved edits are lost.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
