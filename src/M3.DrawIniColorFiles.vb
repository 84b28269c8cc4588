' Reads and writes three plain-text formats that hold one value per line: a saved draw table, a
' small INI file of version fields and flags, and a colour list whose layout depends on a leading
' version number. Each writer emits fields in exactly the order its matching reader consumes them,
' so the two must be changed together. The INI and colour routines open files in the installed or
' system folder, report each open, read, write or close failure in a message box, and hand an
' outcome flag back through a ByRef argument. Every array here is used from index 1, and element 0
' is left unused.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32

Imports System.IO
Imports ColorFiles
Imports VB = Microsoft.VisualBasic
Partial Public Module M3

    ''' <summary>
    ''' Expects the stream to be positioned just past the version line that WriteNewDrawFile writes
    ''' first. With Option Strict Off, each ReadLine string is converted implicitly to the numeric
    ''' field, so a non-numeric line throws to the caller.
    ''' </summary>
    Public Sub ReadSavedDraw30(ByRef SD As SavedDraw, ByVal FileStream As StreamReader)
        SD.NumTeams = FileStream.ReadLine
        SD.NumSessions = FileStream.ReadLine
        SD.NumHeats = FileStream.ReadLine
        ' ReDim gives indices 0..NumHeats; only 1..NumHeats are filled.
        ReDim SD.NumLines(SD.NumHeats)
        Dim i, l, j As Integer
        Dim MaxLines As Integer = 0
        ' Heats can have different line counts, so the largest one sizes the third dimension. For
        ' example, counts 3, 5 and 4 give MaxLines 5, and heats 1 and 3 leave their trailing slots
        ' empty.
        For i = 1 To SD.NumHeats    'First get dimensions of the Draw table.
            SD.NumLines(i) = FileStream.ReadLine
            If SD.NumLines(i) > MaxLines Then MaxLines = SD.NumLines(i)
        Next i
        ReDim SD.Draw(SD.NumSessions, SD.NumHeats, MaxLines)
        ' The session, heat, line nesting order must match the writer's, because the file carries
        ' no keys, only position.
        For j = 1 To SD.NumSessions
            For i = 1 To SD.NumHeats
                For l = 1 To SD.NumLines(i)
                    SD.Draw(j, i, l) = FileStream.ReadLine
                Next l
            Next i
        Next j
    End Sub

    '
    Public Sub WriteNewDrawFile(ByRef SD As SavedDraw, ByVal FullFileName As String, ByVal OverWrite As Boolean)
        ' A StreamWriter opened on a path replaces any existing file with that name.
        Dim sp_FileStreamDrawInfo As StreamWriter = Nothing
        Dim FS As Boolean = False
        Try
            sp_FileStreamDrawInfo = New StreamWriter(FullFileName)
            FS = True
        Catch ex As Exception
            MsgBox("Draw file not found!")
            FS = False
        End Try

        Dim i, l As Short
        Dim j As Short
        If FS Then
            ' This version line is not consumed by ReadSavedDraw30, so a caller reading the file
            ' must skip it first.
            sp_FileStreamDrawInfo.WriteLine(sp_thisGP_VersionRelease)
            sp_FileStreamDrawInfo.WriteLine(SD.NumTeams)
            sp_FileStreamDrawInfo.WriteLine(SD.NumSessions)
            sp_FileStreamDrawInfo.WriteLine(SD.NumHeats)
            ' All per-heat line counts go before any draw entries, which lets the reader size the
            ' Draw array before filling it.
            For i = 1 To SD.NumHeats    'First get dimensions of the Draw table.
                sp_FileStreamDrawInfo.WriteLine(SD.NumLines(i))
            Next i
            For j = 1 To SD.NumSessions
                For i = 1 To SD.NumHeats
                    For l = 1 To SD.NumLines(i)
                        sp_FileStreamDrawInfo.WriteLine(SD.Draw(j, i, l))
                    Next l
                Next i
            Next j
        End If
        ' The success message is suppressed during development and also when the file could not be
        ' opened.
        If spDevelopmentPhase Or Not FS Then
        Else
            MsgBox("Draw file sucessfully saved.")
        End If

        Try
            ' Closing flushes the buffered lines to disk; skipping it could leave the file
            ' truncated.
            If FS Then sp_FileStreamDrawInfo.Close()
        Catch ex As Exception
            MsgBox("Not able to close the Competition file.")
        End Try
    End Sub
    Public Sub xReadIniFile(ByVal FileName As String, ByRef xINI As INI, ByRef ReadResult As Boolean)
        Dim FileString As String
        Dim BlockString As String
        BlockString = " the INI file!"
        Dim FullFileName As String
        FileString = spInstalledFolder
        ' The folder and name are joined by plain concatenation, so spInstalledFolder must already
        ' end with a path separator.
        FullFileName = FileString & FileName
        Dim OpenOK As Boolean
        Dim sp_FileStreamIniInfo As StreamReader = Nothing
        OpenOK = True
        Dim CloseOk As Boolean
        Dim DataError As Boolean
        Dim ReadError As Boolean
        ReadResult = True
        Try
            sp_FileStreamIniInfo = File.OpenText(FullFileName)
            OpenOK = True
        Catch ex As Exception
            MsgBox("Not able to open" & BlockString & " File name = " & FileName)
            OpenOK = False
        End Try

        If OpenOK Then
            Try
                ' Any exception from parsing, including a line without "=" or a value that CInt or
                ' CBool rejects, ends the read at that point and is reported here as a read error.
                xReadIniValues(sp_FileStreamIniInfo, xINI)
            Catch ex As Exception
                MsgBox("There were errors reading data from" & BlockString)
                ReadError = True
            End Try
            Try
                sp_FileStreamIniInfo.Close()
                CloseOk = True
            Catch ex As Exception
                MsgBox("Not able to close" & BlockString)
                CloseOk = False
            End Try
        End If

        ' ReadResult is True only when the file opened, every value was read without an exception,
        ' and the close succeeded; if the open failed, CloseOk stays False.
        ReadResult = False
        If Not (Not OpenOK Or Not CloseOk Or DataError Or ReadError) Then
            ReadResult = True
        End If
    End Sub
    Private Sub xReadIniValues(ByVal FileStream As StreamReader, ByRef xINI As INI)

        Dim LeftString As String
        Dim RightString As String
        Dim InputString As String
        Const DelimiterString As String = "="
        Dim DelimiterLocation As Integer
        ' The first line is read and discarded because it is the section header that xWriteIniFile
        ' writes first.
        InputString = FileStream.ReadLine
        ' EndOfStream is tested before each read, so a file containing only the header leaves xINI
        ' unchanged.
        Do While Not FileStream.EndOfStream
            InputString = FileStream.ReadLine
            ' InStr is 1-based and returns 0 when "=" is absent; Left with a length of -1 then
            ' throws, so blank lines are not tolerated.
            DelimiterLocation = InStr(InputString, DelimiterString)
            ' For example, "Version = 4" has "=" at position 9, so Left takes 8 characters and
            ' RTrim gives "Version", while Right takes 11-9=2 characters and LTrim gives "4".
            LeftString = RTrim(Left(InputString, DelimiterLocation - 1))
            RightString = LTrim(Right(InputString, InputString.Length - DelimiterLocation))
            ' The keys are compared as exact strings, so a key with different capitalisation falls
            ' to Case Else. An unknown key only raises a message, and reading continues with the
            ' next line.
            Select Case LeftString
                Case "Version"
                    xINI.Version = CInt(RightString)
                Case "Release"
                    xINI.Release = CInt(RightString)
                Case "Fix"
                    xINI.Fix = CInt(RightString)
                Case "BetaLevel"
                    xINI.BetaLevel = CInt(RightString)
                Case "FirstTimeV4Use"
                    xINI.FirstTimeV4Use = CBool(RightString)
                Case "LastSaveOfIniFile"
                    xINI.LastSaveOfIniFile = RightString

                Case Else
                    MsgBox("INI file parameter " & LeftString & " NOT found!")
            End Select
        Loop
    End Sub
    'xReadIniValues
    Public Sub xWriteIniFile(ByVal FileName As String, ByRef xINI As INI, ByRef WriteResult As Boolean)
        Dim j As Integer = 0
        Dim FileString As String
        Dim BlockString As String
        BlockString = " the INI file!"
        Dim FullFileName As String
        FileString = spInstalledFolder
        FullFileName = FileString & FileName
        Dim CreateOK As Boolean
        Dim sp_FileStreamIniInfo As StreamWriter = Nothing
        CreateOK = False
        Dim CloseOK As Boolean
        Dim DataError As Boolean
        Try
            ' CreateText replaces any existing INI file at this path.
            sp_FileStreamIniInfo = File.CreateText(FullFileName)
            CreateOK = True
        Catch ex As Exception
            MsgBox("Not able to Create" & BlockString)
            CreateOK = False
        End Try
        If CreateOK Then
            DataError = False
            Try
                ' The keys are written in "Key=Value" form without spaces, and booleans are
                ' written as "True" or "False", which CBool accepts when the file is read back.
                sp_FileStreamIniInfo.WriteLine("[SyveVel]")
                sp_FileStreamIniInfo.WriteLine("Version=" & xINI.Version)
                sp_FileStreamIniInfo.WriteLine("Release=" & xINI.Release)
                sp_FileStreamIniInfo.WriteLine("Fix=" & xINI.Fix)
                sp_FileStreamIniInfo.WriteLine("BetaLevel=" & xINI.BetaLevel)
                sp_FileStreamIniInfo.WriteLine("FirstTimeV4Use=" & xINI.FirstTimeV4Use)
                sp_FileStreamIniInfo.WriteLine("LastSaveOfIniFile=" & xINI.LastSaveOfIniFile)


            Catch ex As Exception
                MsgBox("There were errors writing data to" & BlockString)
                DataError = True
            End Try
            Try
                sp_FileStreamIniInfo.Close()
                CloseOK = True
            Catch ex As Exception
                MsgBox("Not able to close" & BlockString)
                CloseOK = False
            End Try
        End If

        WriteResult = False
        If Not CreateOK Or Not CloseOK Or DataError Then
            WriteResult = True
        End If

    End Sub
    'xWriteIniFile
    Public Sub xReadColorFile(ByVal FileName As String, ByRef xCol() As xColors, ByRef ReadResult As Boolean)
        Dim FileString As String
        Dim BlockString As String
        BlockString = " the Colour file!"
        Dim FullFileName As String
        ' Colour files live in the system folder rather than the installed folder used for the INI
        ' file.
        FileString = spSystemFolder
        FullFileName = FileString & FileName
        Dim OpenOK As Boolean
        Dim CloseOk As Boolean
        Dim DataError As Boolean
        Dim ReadError As Boolean
        Dim VersionNumber As Integer
        Dim sp_FileStreamColorInfoV43 As StreamReader = Nothing
        ReadResult = True
        Try
            sp_FileStreamColorInfoV43 = File.OpenText(FullFileName)
            OpenOK = True
        Catch ex As Exception
            MsgBox("Not able to open" & BlockString & " File name = " & FileName)
            OpenOK = False
        End Try

        If OpenOK Then
            Try
                ' The first line selects the layout. It must parse as an integer, otherwise CInt
                ' throws and the error is reported as a read error.
                VersionNumber = CInt(sp_FileStreamColorInfoV43.ReadLine)
                ReadError = False
                DataError = False
                Select Case VersionNumber
                    ' Version 42 files have no short code, so after reading the short code is set
                    ' explicitly to an empty string for every entry.
                    Case 42
                        xReadColorFile42(sp_FileStreamColorInfoV43, xCol)
                        xReadColorFileNewIn43(xCol)
                    ' Any version of 43 or above uses the five-line record. Versions below 42 are
                    ' rejected as a data error, and xCol is left untouched.
                    Case Is >= 43
                        xReadColorFile43(sp_FileStreamColorInfoV43, xCol)
                    Case Else

                        MsgBox("Invalid version read from" & BlockString)
                        DataError = True
                End Select
            Catch ex As Exception
                MsgBox("There were errors reading data from" & BlockString)
                ReadError = True
            End Try
            Try
                sp_FileStreamColorInfoV43.Close()
                CloseOk = True
            Catch ex As Exception
                MsgBox("Not able to close" & BlockString)
                CloseOk = False
            End Try
        End If

        ReadResult = False
        If Not (Not OpenOK Or Not CloseOk Or DataError Or ReadError) Then
            ReadResult = True
        End If

    End Sub 'xReadColorFile
    Private Sub xReadColorFile42(ByVal FileStream As StreamReader, ByRef xCol() As xColors)
        Dim i As Integer = 0
        Dim HowMany As Integer
        HowMany = CInt(FileStream.ReadLine)
        ' ReDim creates indices 0..HowMany, so the caller's array is replaced; each entry takes
        ' four lines: name, then red, green and blue.
        ReDim xCol(HowMany)
        For i = 1 To HowMany
            xCol(i).ColorName = FileStream.ReadLine    'Event names
            xCol(i).CompR = CInt(FileStream.ReadLine)
            xCol(i).CompG = CInt(FileStream.ReadLine)
            xCol(i).CompB = CInt(FileStream.ReadLine)
        Next i
    End Sub
    Private Sub xReadColorFile43(ByVal FileStream As StreamReader, ByRef xCol() As xColors)
        Dim i As Integer = 0
        Dim HowMany As Integer
        HowMany = CInt(FileStream.ReadLine)
        ' Each entry takes five lines, with the short code between the name and the colour
        ' components. For example, HowMany 3 consumes 15 lines after the count.
        ReDim xCol(HowMany)
        For i = 1 To HowMany
            xCol(i).ColorName = FileStream.ReadLine    'Event names
            xCol(i).ColorShortCode = FileStream.ReadLine
            xCol(i).CompR = CInt(FileStream.ReadLine)
            xCol(i).CompG = CInt(FileStream.ReadLine)
            xCol(i).CompB = CInt(FileStream.ReadLine)
        Next i
    End Sub
    Private Sub xReadColorFileNewIn43(ByRef xCol() As xColors)
        Dim i As Integer
        ' xCol.Length - 1 equals the HowMany used in the ReDim, because that array has HowMany+1
        ' elements including the unused slot 0.
        For i = 1 To xCol.Length - 1
            xCol(i).ColorShortCode = ""    'added in v4_3 colorname = eventshortname
        Next i
    End Sub
    Public Sub xWriteColorFile(ByVal FileName As String, ByVal xCol() As xColors, ByRef WriteResult As Boolean)
        Dim j As Integer = 0
        Dim FileString As String
        Dim BlockString As String
        BlockString = " the Colour file!"
        Dim FullFileName As String
        FileString = spSystemFolder
        FullFileName = FileString & FileName
        Dim CreateOK As Boolean
        Dim sp_FileStreamColorInfo As StreamWriter = Nothing
        CreateOK = False
        Dim CloseOK As Boolean
        Dim DataError As Boolean
        Dim NewEvent As Boolean = True
        Dim i As Integer
        Try
            sp_FileStreamColorInfo = File.CreateText(FullFileName)
            CreateOK = True
        Catch ex As Exception
            MsgBox("Not able to Create" & BlockString)
            CreateOK = False
        End Try
        If CreateOK Then
            DataError = False
            Try
                ' The colour data always follows in the five-line layout, which xReadColorFile
                ' selects only if this version value parses to 43 or more.
                sp_FileStreamColorInfo.WriteLine(sp_thisGP_VersionRelease)
                ' Writing Length - 1 makes the count match the HowMany that the readers pass to
                ' ReDim, so a round trip keeps the array size.
                sp_FileStreamColorInfo.WriteLine(xCol.Length - 1)    'xColors start at 1 here array is 0 to N-1 so subtract 1
                For i = 1 To xCol.Length - 1
                    sp_FileStreamColorInfo.WriteLine(xCol(i).ColorName)
                    ' The short code is always written, even when empty, because the five-line
                    ' reader expects it in every record.
                    sp_FileStreamColorInfo.WriteLine(xCol(i).ColorShortCode)
                    sp_FileStreamColorInfo.WriteLine(xCol(i).CompR)
                    sp_FileStreamColorInfo.WriteLine(xCol(i).CompG)
                    sp_FileStreamColorInfo.WriteLine(xCol(i).CompB)
                Next
            Catch ex As Exception
                MsgBox("There were errors writing data to" & BlockString)
                DataError = True
            End Try
            Try
                ' Close runs even after a write error so the file handle is released.
                sp_FileStreamColorInfo.Close()
                CloseOK = True
            Catch ex As Exception
                MsgBox("Not able to close" & BlockString)
                CloseOK = False
            End Try
        End If

        WriteResult = False
        If Not CreateOK Or Not CloseOK Or DataError Then
            WriteResult = True
        End If

    End Sub 'xWriteColorFile

End Module
'M3 (last module in program)
