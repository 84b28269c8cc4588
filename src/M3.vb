' Holds small file helpers and the competition-file loader. The delete, rename and move helpers
' return False only when the source file is missing; errors from the file operation reach the
' caller. ReturnFileList builds a sorted, one-based name array. xReadCompFile reads a version
' number from the first line, runs that version's reader plus every later upgrade step in
' ascending order, and hands version 460 and above to Comp.ReadComp460x once the stream is closed.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Math
Partial Module M3

    ''' <summary>
    ''' A failure inside Delete, such as a locked file, raises an exception rather than returning
    ''' False.
    ''' </summary>
    Public Function DeleteOneFile(ByVal FileName As String) As Boolean
        If File.Exists(FileName) Then
            Dim F As New FileInfo(FileName)
            F.Delete()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' MoveTo throws if NewFileName already exists, so that case surfaces as an exception, not a
    ''' False result.
    ''' </summary>
    Public Function RenameOneFile(ByVal OldFileName As String, ByVal NewFileName As String) As Boolean
        If File.Exists(OldFileName) Then
            Dim F As New FileInfo(OldFileName)
            F.MoveTo(NewFileName)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function MoveOneFile(ByVal OldFileName As String, ByVal NewFileName As String) As Boolean
        If File.Exists(OldFileName) Then
            Dim F As New FileInfo(OldFileName)
            F.MoveTo(NewFileName)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' On return FileName(1) to FileName(NumElements) hold results and FileName(0) is Nothing. If
    ''' listing fails, ListResult is False, NumElements is 0 and only slot 0 exists.
    ''' </summary>
    Public Sub ReturnFileList(ByVal FolderName As String, ByVal SearchPattern As String, ByRef FileName() As String, ByRef NumElements As Integer, ByRef ListResult As Boolean)

        Dim i As Integer
        Try
            FileName = Directory.GetFiles(FolderName, SearchPattern)
            ListResult = True
        Catch ex As Exception
            ListResult = False
            FileName = New String() {}
        End Try
        ' Sorting uses the full paths from GetFiles, before FindFileName is applied.
        Array.Sort(FileName)
        NumElements = FileName.Length
        ' Raising the upper bound to NumElements adds one slot, leaving room to shift every entry
        ' up by one.
        ReDim Preserve FileName(NumElements)
        ' Walks downward so each slot is read before it is overwritten. For files a and b, i=2
        ' takes b from slot 1, then i=1 takes a from slot 0.
        For i = NumElements To 1 Step -1
            FileName(i) = FindFileName(FileName(i - 1), False)
        Next
        FileName(0) = Nothing

    End Sub

    ''' <summary>
    ''' ReadSuccess is recomputed after the close, so the initial True is overwritten. Any failure
    ''' shows a message box.
    ''' </summary>
    Public Sub xReadCompFile(ByVal FileName As String, ByRef CC As CompetitionData, ByRef ReadSuccess As Boolean)

        Dim CompetitionFileVersion As Integer
        Dim ReadFileError, CloseFileError, VersionError As Boolean
        Dim OpenFileError As Boolean
        Dim SubError As String = " the Competition file!"
        Dim F As StreamReader
        Dim spCompFolder As String
        ' FileName is appended with no separator, so this folder must already end with one.
        spCompFolder = M12.spCompFolder
        ReadSuccess = True
        Try
            F = File.OpenText(spCompFolder & FileName)
            ' OpenFileError is True when the open succeeded, and CloseFileError follows the same
            ' sense.
            OpenFileError = True
        Catch ex As Exception
            OpenFileError = False
        End Try
        If OpenFileError Then

            Try
                ' Option Strict Off converts the line implicitly. Non-numeric text raises an
                ' exception caught as a read error. An empty file gives Nothing, which converts to
                ' 0 and reaches Case Else.
                CompetitionFileVersion = F.ReadLine
                VersionError = False
                ReadFileError = False

                ' For version 43 this runs the 43 reader, then the 44, 45 and 451 steps, then the
                ' shared tail. Versions below 40, 46 to 450 and 452 to 459 are rejected.
                Select Case CompetitionFileVersion

                    Case 40
                        xReadCompFile40(F, CC)
                        xReadCompFileNewIn41(CC)
                        xReadCompFileNewIn42(CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                   Case 41
                        xReadCompFile41(F, CC)
                        xReadCompFileNewIn42(CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                    Case 42
                        xReadCompFile42(F, CC)
                        xReadCompFileNewIn43(CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                   Case 43
                        xReadCompFile43(F, CC)
                        xReadCompFileNewIn44(CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                     Case 44
                        xReadCompFile44(F, CC)
                        xReadCompFileNewIn45(CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                   Case 45
                        xReadCompFile45(F, CC)
                        xReadCompFileNewIn451(CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                    Case 451
                        xReadCompFile451(F, CC)
                        AdditionalConfiguration_451_to_460(CC)
                        Comp.ConvertToNewClass()
                        Comp.AdditionalConfiguration_460()
                        Comp.AdditionalConfiguration_461()
                   ' Nothing is read here; the file is reread by path at the end once this stream
                   ' is closed.
                   Case Is > 459
                    Case Else
                        VersionError = True
                End Select

            Catch ex As Exception
                ReadFileError = True
            End Try

            ' Runs even after a read error, so the stream is still closed.
            Try
                F.Close()
                CloseFileError = True

            Catch ex As Exception
                CloseFileError = False
            End Try

        End If

        ReadSuccess = False
        If OpenFileError = True And VersionError = False And ReadFileError = False And CloseFileError = True Then
            ReadSuccess = True
        End If
        ' Only the first matching failure is reported; a file that failed both to read and to
        ' close shows just the read message.
        If Not ReadSuccess Then
            If OpenFileError = False Then
                MsgBox("Comp file could not be opened!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf VersionError = True Then
                MsgBox("Comp file had an unsupported version!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf ReadFileError = True Then
                MsgBox("Comp file could not be Read!", MsgBoxStyle.Critical, "Critical Error!")
            ElseIf CloseFileError = False Then
                MsgBox("Comp file could not be Closed!", MsgBoxStyle.Critical, "Critical Error!")
            Else
                MsgBox("Internal error while reading Competition file!")
            End If
        End If
        ' Depends only on the version read above. If the open failed, the version stays 0 and this
        ' is skipped.
        If CompetitionFileVersion > 459 Then
            Comp.ReadComp460x(spCompFolder & FileName)
        End If

    End Sub

End Module
