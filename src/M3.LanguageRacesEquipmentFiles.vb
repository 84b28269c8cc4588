' Loads and saves the program's text data files: interface language strings, printout language
' strings, race name lists, equipment tables and saved draws. Every reader takes the first line as
' a version number with CInt. It hands the still-open reader to a version-specific routine only
' when that number is 30 or more, and that routine consumes the remaining lines in a fixed order.
' Each entry point wraps opening, reading or writing, and closing in separate Try blocks and
' reports problems by message box. xReadAllRaces, xWriteAllRaces, xReadAllEquipment and
' xWriteAllEqu also return an outcome flag by reference. Data moves through module-level state
' (CurrentLanguage, PL, EL and the folder variables) or through structures passed by reference.
Imports System.IO
Partial Public Module M3
    '3-3/4 Reading writing Language files ********************************************************************************
    Public Sub WriteLanguageFile(ByVal FileName As String)
        ' Writes the current interface language as a version line followed by each CurrentLanguage
        ' string, one per line in a fixed order. A file consumer has to read the strings in
        ' exactly this sequence, and adding or reordering a string shifts every later line of the
        ' file.
        Dim FileOpen As Boolean = False
        Dim FileStream As StreamWriter

        Try
            ' Folder and name are joined by plain concatenation, so spLanguageFolder has to end
            ' with a path separator; CreateText replaces any existing file of that name.
            FileStream = File.CreateText(spLanguageFolder & FileName)
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create Language File!")
            FileOpen = False
        End Try

        ' FileStream is only assigned when creation succeeded, which is why writing and closing
        ' are gated by this flag.
        If FileOpen Then
            Try
                FileStream.WriteLine(sp_thisGP_VersionRelease)
                FileStream.WriteLine(CurrentLanguage.CV_btn_Save_Text)
                FileStream.WriteLine(CurrentLanguage.CV_btn_Close_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_Heading_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_CompName_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_CompPlace_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_CompDate_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_StartDate_Text)
                FileStream.WriteLine(CurrentLanguage.F1_lbl_EndDate_Text)
                FileStream.WriteLine(CurrentLanguage.F1_btn_DeleteCompetition_Text)
                FileStream.WriteLine(CurrentLanguage.F1_btn_EraseAll_Text)
                FileStream.WriteLine(CurrentLanguage.F1_btn_1Day_Text)
                FileStream.WriteLine(CurrentLanguage.F1_btn_23Day_Text)
                FileStream.WriteLine(CurrentLanguage.F1_gbox_CompKeyInfo_Text)
                FileStream.WriteLine(CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text)
                FileStream.WriteLine(CurrentLanguage.F1_gbox_TypeOfCompetition_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_Team_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_Pair_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_Individual_Text)
                FileStream.WriteLine(CurrentLanguage.F1_gbox_NumSessions_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_1sessions_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_2sessions_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_3sessions_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_4sessions_Text)
                FileStream.WriteLine(CurrentLanguage.F1_gbox_NumFinals_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_0finals_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_1finals_Text)
                FileStream.WriteLine(CurrentLanguage.F1_rbtn_2finals_Text)
                FileStream.WriteLine(CurrentLanguage.CV_Month01_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month02_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month03_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month04_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month05_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month06_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month07_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month08_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month09_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month10_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month11_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month12_Long)
                FileStream.WriteLine(CurrentLanguage.CV_Month01_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month02_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month03_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month04_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month05_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month06_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month07_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month08_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month09_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month10_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month11_Short)
                FileStream.WriteLine(CurrentLanguage.CV_Month12_Short)

            Catch
                ' An exception at any WriteLine stops the sequence there and leaves a truncated
                ' file on disk; the close step below still runs.
                MsgBox("There were errors writing data to the Language file.")
            End Try

            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close the Language file.")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Loads one printout language into slot NumArray of PL. The extension is appended here, so a
    ''' name like English opens English.dat, whereas WritePrintLanguageFile uses its name exactly as
    ''' given.
    ''' </summary>
    Public Sub ReadPrintLanguageFile(ByVal FileName As String, ByVal NumArray As Integer)
        Dim PLF As StreamReader
        Dim FileOpen As Boolean = False
        Dim VersionNum As Integer

        FileName = FileName & ".dat"
        Try
            PLF = File.OpenText(spPrintLanguageFolder & FileName)
            FileOpen = True
        Catch
            ' A missing file only shows this message; PL(NumArray) keeps whatever it held before.
            MsgBox("Print Language file not found!")
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                ' The first line must convert to an integer; text that CInt cannot convert throws
                ' and lands in the read Catch below.
                VersionNum = CInt(PLF.ReadLine)

                Select Case VersionNum
                    ' Every version from 30 up shares one layout, e.g. 30 and 45 both go to
                    ' ReadPrintLanguageFile30, while 29 only shows a message and reads nothing
                    ' more.
                    Case Is >= 30
                        ReadPrintLanguageFile30(PLF, NumArray)

                    Case Else
                        MsgBox("Invalid version read from file! (Print Language File)")
                End Select
            Catch
                MsgBox("There were errors reading data from the Print Language file.")
            End Try

            Try
                PLF.Close()
            Catch
                MsgBox("Not able to close the Print Language file.")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Reads the seven lines after the version in the order WritePrintLanguageFile writes them: the
    ''' language name, then the six race-list captions. Index must be a valid PL index, since an
    ''' out-of-range value throws to the caller's Catch. A file with fewer lines leaves the
    ''' remaining fields Nothing, because ReadLine returns Nothing at the end of the stream.
    ''' </summary>
    Public Sub ReadPrintLanguageFile30(ByVal FileStream As StreamReader, ByVal Index As Integer)

        PL(Index).LanguageName = FileStream.ReadLine

        PL(Index).RL_RaceList = FileStream.ReadLine
        PL(Index).RL_Session = FileStream.ReadLine
        PL(Index).RL_Final = FileStream.ReadLine
        PL(Index).RL_1Final = FileStream.ReadLine
        PL(Index).RL_2Final = FileStream.ReadLine
        PL(Index).RL_TieBreak = FileStream.ReadLine
    End Sub
    ''' <summary>
    ''' Saves slot Index of PL as a version line plus the same seven fields, in the same order, that
    ''' ReadPrintLanguageFile30 reads back.
    ''' </summary>
    Public Sub WritePrintLanguageFile(ByVal FileName As String, ByVal Index As Integer)
        Dim FileOpen As Boolean
        Dim FileStream As StreamWriter

        FileOpen = False

        Try
            FileStream = File.CreateText(spPrintLanguageFolder & FileName)
            FileOpen = True
        Catch ex As Exception
            MsgBox("Not able to Create Print Language File!")
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                ' Readers parse this first line with CInt and accept it only when it is 30 or
                ' more.
                FileStream.WriteLine(sp_thisGP_VersionRelease)

                FileStream.WriteLine(PL(Index).LanguageName)
                FileStream.WriteLine(PL(Index).RL_RaceList)
                FileStream.WriteLine(PL(Index).RL_Session)
                FileStream.WriteLine(PL(Index).RL_Final)
                FileStream.WriteLine(PL(Index).RL_1Final)
                FileStream.WriteLine(PL(Index).RL_2Final)
                FileStream.WriteLine(PL(Index).RL_TieBreak)

            Catch
                MsgBox("There were errors writing data to the Print Language file.")
            End Try
            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close the Print Language file.")
            End Try
        End If
    End Sub

    ' 3-4 Read-Write-Operations from hard disk Under Changes ==============================================================
    Public Sub xReadAllRaces(ByVal FileName As String, ByRef RT As xOriginalRaces, ByRef ReadResult As Boolean)
        ' Reads a race list into RT.Race and reports through ReadResult whether every step
        ' succeeded; here True means success, the reverse of xWriteAllRaces.
        Dim FileStream As StreamReader
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrWhileReadData As Boolean
        Dim VersionNum As Integer
        Dim anError As Boolean
        Dim NF As String = " the Race file!"

        ' This early True never reaches the caller, because ReadResult is always reassigned after
        ' the file handling.
        ReadResult = True
        Try
            FileStream = File.OpenText(spRacesFolder & FileName)
            FileOpen = True
        Catch
            ' The file name is included so the user can see which race file failed to open.
            MsgBox("Not able to open" & NF & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                VersionNum = CInt(FileStream.ReadLine)
                ErrWhileReadData = False
                anError = False

                Select Case VersionNum
                    Case Is >= 30
                        xReadAllRaces30(FileStream, RT)
                    Case Else
                        MsgBox("Invalid version read from" & NF)
                        anError = True
                End Select

            Catch
                MsgBox("There were errors reading data from" & NF)
                ' Any exception during parsing or inside xReadAllRaces30, such as a count line
                ' that is not a number, ends up here.
                ErrWhileReadData = True
            End Try
            Try
                FileStream.Close()
                FileClosed = True
            Catch
                MsgBox("Not able to close" & NF)
                FileClosed = False
            End Try
        End If
        ' Success needs all four conditions: the file opened, it closed, the version was 30 or
        ' more, and no read exception occurred. FileClosed keeps its default False when opening
        ' failed, so that case also yields False.
        ReadResult = False
        If Not (FileOpen = False Or FileClosed = False Or anError Or ErrWhileReadData) Then
            ReadResult = True
        End If
    End Sub
    ''' <summary>
    ''' After the version line comes a count N, then N race names. The array is sized N + 1 and slot
    ''' 0 is left empty, so races are 1-based: with N = 3 the indices are 0..3 and lines fill 1..3.
    ''' A count of 0 leaves one empty slot and reads nothing more. Because RT is ByRef, the new
    ''' array is visible to the caller.
    ''' </summary>
    Private Sub xReadAllRaces30(ByVal FileStream As StreamReader, ByRef RT As xOriginalRaces)
        Dim I As Integer
        Dim NumRows As Integer

        NumRows = CInt(FileStream.ReadLine)
        ReDim RT.Race(NumRows)

        For I = 1 To NumRows
            RT.Race(I) = FileStream.ReadLine
        Next
    End Sub
    ''' <summary>
    ''' Same layout and steps as xReadAllRaces30.
    ''' </summary>
    Private Sub xReadAllRaces43(ByVal FileStream As StreamReader, ByRef RT As xOriginalRaces)
        Dim I As Integer
        Dim NumRows As Integer

        NumRows = CInt(FileStream.ReadLine)
        ReDim RT.Race(NumRows)

        For I = 1 To NumRows
            RT.Race(I) = FileStream.ReadLine
        Next
    End Sub
    ''' <summary>
    ''' Saves RT.Race as a version line, a count, then one name per line. WriteResult ends True when
    ''' creation, writing or closing failed and False when everything worked.
    ''' </summary>
    Public Sub xWriteAllRaces(ByVal FileName As String, ByVal RT As xOriginalRaces, ByRef WriteResult As Boolean)
        Dim FileStream As StreamWriter
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrWhileWritingData As Boolean
        Dim NF As String = " the Race file!"
        Dim I, NumToSave As Integer
        Dim K As Integer = 0

        FileOpen = False
        Try
            FileStream = File.CreateText(spRacesFolder & FileName)
            FileOpen = True
        Catch
            MsgBox("Not able to Create" & NF)
            FileOpen = False
        End Try

        If FileOpen Then
            ErrWhileWritingData = False
            ' Slot 0 is never saved, so the count is Length - 1; an array from ReDim Race(4) has
            ' length 5 and saves 4 names. RT.Race must already be allocated when this line runs.
            NumToSave = RT.Race.Length - 1
            Try
                FileStream.WriteLine(sp_thisGP_VersionRelease)
                FileStream.WriteLine(NumToSave)
                For I = 1 To NumToSave
                    FileStream.WriteLine(RT.Race(I))
                Next
            Catch
                MsgBox("There were errors writing data to" & NF)
                ErrWhileWritingData = True
            End Try
            Try
                FileStream.Close()
                FileClosed = True
            Catch
                MsgBox("Not able to close" & NF)
                FileClosed = False
            End Try
        End If
        WriteResult = False
        If FileOpen = False Or FileClosed = False Or ErrWhileWritingData Then
            WriteResult = True
        End If
    End Sub
    ''' <summary>
    ''' Reads an equipment table into ET.Equipment with the same success rules as xReadAllRaces.
    ''' ReadResult is not preset here and is only assigned at the end.
    ''' </summary>
    Public Sub xReadAllEquipment(ByVal FileName As String, ByRef ET As xOriginalEquipment, ByRef ReadResult As Boolean)
        Dim FileStream As StreamReader
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrWhileReadData As Boolean
        Dim VersionNum As Integer
        Dim anError As Boolean
        Dim NF As String = " the Equipment file!"

        Try
            FileStream = File.OpenText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch
            MsgBox("Not able to open" & NF & " File name = " & FileName)
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                ErrWhileReadData = False
                anError = False
                ' The version is parsed inside the Try, so a non-numeric first line sets
                ' ErrWhileReadData and gives a False result.
                VersionNum = CInt(FileStream.ReadLine)

                Select Case VersionNum
                    Case Is >= 30
                        xReadAllEqu30(FileStream, ET)
                    Case Else
                        MsgBox("Invalid version read" & NF)
                        anError = True
                End Select

            Catch
                MsgBox("There were errors reading data from" & NF)
                ErrWhileReadData = True
            End Try

            Try
                FileStream.Close()
                FileClosed = True
            Catch
                MsgBox("Not able to close" & NF)
                FileClosed = False
            End Try
        End If

        ReadResult = False
        If Not (FileOpen = False Or FileClosed = False Or anError Or ErrWhileReadData) Then
            ReadResult = True
        End If
    End Sub
    ''' <summary>
    ''' After the version line comes a count N, then three lines per item. The table is sized (N, 3)
    ''' and filled from row 1 and column 1, leaving row 0 and column 0 empty; N = 2 consumes 1 + 6
    ''' lines.
    ''' </summary>
    Private Sub xReadAllEqu30(ByVal FileStream As StreamReader, ByRef ET As xOriginalEquipment)        ' Equipment
        Dim I As Integer
        Dim NumRows As Integer

        NumRows = CInt(FileStream.ReadLine)
        ReDim ET.Equipment(NumRows, 3)

        For I = 1 To NumRows
            ET.Equipment(I, 1) = FileStream.ReadLine
            ET.Equipment(I, 2) = FileStream.ReadLine
            ET.Equipment(I, 3) = FileStream.ReadLine
        Next
    End Sub
    ''' <summary>
    ''' Writes ET.Equipment in the layout xReadAllEqu30 expects, with WriteResult True on any
    ''' failure, as in xWriteAllRaces.
    ''' </summary>
    Public Sub xWriteAllEqu(ByVal FileName As String, ByVal ET As xOriginalEquipment, ByRef WriteResult As Boolean)
        Dim FileStream As StreamWriter
        Dim FileOpen As Boolean
        Dim FileClosed As Boolean
        Dim ErrWhileWritingData As Boolean
        Dim NF As String = " the Equipment file!"
        Dim I, NumToSave, NumCells As Integer

        FileOpen = False
        Try
            FileStream = File.CreateText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch
            MsgBox("Not able to Create" & NF)
            FileOpen = False
        End Try

        If FileOpen Then
            ErrWhileWritingData = False
            ' Recovers N from the total element count of the (N, 3) array, which holds (N + 1) * 4
            ' cells including the unused row 0 and column 0. For N = 5, Length is 24 and (24 - 4)
            ' / 4 = 5. This holds only while the second dimension is exactly 3.
            NumToSave = CInt((ET.Equipment.Length - 4) / 4)
            NumCells = NumToSave * 3

            Try
                ' The version line and then the count are written first, matching the two lines
                ' the readers parse before the items.
                FileStream.WriteLine(sp_thisGP_VersionRelease)
                FileStream.WriteLine(NumToSave)
                For I = 1 To NumToSave
                    FileStream.WriteLine(ET.Equipment(I, 1))
                    FileStream.WriteLine(ET.Equipment(I, 2))
                    FileStream.WriteLine(ET.Equipment(I, 3))

                Next

            Catch
                MsgBox("There were errors writing data to" & NF)
                ErrWhileWritingData = True
            End Try

            Try
                FileStream.Close()
                FileClosed = True
            Catch
                MsgBox("Not able to close" & NF)
                FileClosed = False
            End Try
        End If

        WriteResult = False
        If FileOpen = False Or FileClosed = False Or ErrWhileWritingData Then
            WriteResult = True
        End If
    End Sub

    ' 3-4 Read-Write-Operations from hard disk Possibly to be deleted ======================================================
    Public Sub ReadAllRaces(ByVal FileName As String, ByRef RT() As String, ByVal Result As Boolean)
        ' Fills a plain String array from the races folder. An open failure is silent and nothing
        ' reports the outcome, so after a failure RT keeps its previous contents.
        Dim FileStream As StreamReader
        Dim FileOpen As Boolean = False
        Dim VersionNum As Integer

        Try
            FileStream = File.OpenText(spRacesFolder & FileName)
            FileOpen = True
        Catch
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                ' A version under 30 only shows a message and leaves RT untouched.
                VersionNum = CInt(FileStream.ReadLine)

                Select Case VersionNum
                    Case Is >= 30
                        ReadAllRaces30(FileStream, RT)
                    Case Else
                        MsgBox("Invalid version read from Races File!")
                End Select
            Catch
                MsgBox("There were errors reading data from the Races File.")
            End Try
            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close the Races File.")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-names layout as xReadAllRaces30, resizing the caller's array directly
    ''' through ByRef, with index 0 left empty.
    ''' </summary>
    Public Sub ReadAllRaces30(ByVal FileStream As StreamReader, ByRef RT() As String)
        Dim I As Integer
        Dim NumRows As Integer

        NumRows = CInt(FileStream.ReadLine)
        ReDim RT(NumRows)
        For I = 1 To NumRows
            RT(I) = FileStream.ReadLine
        Next
    End Sub
    ''' <summary>
    ''' Reads the equipment file into the module-level EL rather than a passed structure; an open
    ''' failure shows no message.
    ''' </summary>
    Public Sub ReadAllEquipment(ByVal FileName As String)
        Dim FileStream As StreamReader
        Dim NF As String = " the Equipment file."
        Dim FileOpen As Boolean = False
        Dim VersionNum As Integer

        Try
            FileStream = File.OpenText(spEquipmentFolder & FileName)
            FileOpen = True
        Catch
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                VersionNum = CInt(FileStream.ReadLine)

                Select Case VersionNum
                    Case Is >= 30
                        ReadAllequ30(FileStream)      ' This is equipment because of wrong spelling and in order not to change in all files earlier
                    Case Else
                        MsgBox("Invalid version read" & NF)
                End Select
            Catch
                MsgBox("There were errors reading data from" & NF)
            End Try
            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close" & NF)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Uses the same file layout as xReadAllEqu30 but the opposite index order: the field number
    ''' comes first and the item second, so EL.Arena(2, 5) is the second line of item 5. Column 0
    ''' and row 0 are left empty.
    ''' </summary>
    Public Sub ReadAllequ30(ByVal FileStream As StreamReader)        ' This is equipment because of wrong spelling and in order not to change in all files earlier
        Dim I As Integer
        Dim NumRows As Integer

        NumRows = CInt(FileStream.ReadLine)
        ReDim EL.Arena(3, NumRows)

        For I = 1 To NumRows
            EL.Arena(1, I) = FileStream.ReadLine
            EL.Arena(2, I) = FileStream.ReadLine
            EL.Arena(3, I) = FileStream.ReadLine
        Next
    End Sub
    ''' <summary>
    ''' Takes a complete path with no folder prefix and leaves everything after the version line to
    ''' ReadSavedDraw30, passing SD by reference. An open failure shows no message.
    ''' </summary>
    Public Sub ReadSavedDrawFile(ByRef SD As SavedDraw, ByVal FullFileName As String)
        Dim FileStream As StreamReader
        Dim NF As String = " the saved Draw file."
        Dim FileOpen As Boolean = False
        Dim VersionNum As Integer

        Try
            FileStream = File.OpenText(FullFileName)
            FileOpen = True
        Catch
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                ' The version line must convert with CInt; anything else throws to the read Catch
                ' below.
                VersionNum = CInt(FileStream.ReadLine)
                Select Case VersionNum
                    Case Is >= 30
                        ReadSavedDraw30(SD, FileStream)

                    Case Else
                        MsgBox("Invalid version read" & NF)
                End Select
            Catch
                MsgBox("There were errors reading data from" & NF)
            End Try
            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close" & NF)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps and messages as ReadSavedDrawFile; both send versions from 30 up to
    ''' ReadSavedDraw30.
    ''' </summary>
    Public Sub ReadSavedDrawFile9(ByRef SD As SavedDraw, ByVal FullFileName As String)
        Dim FileStream As StreamReader
        Dim NF As String = " the saved Draw file."
        Dim FileOpen As Boolean = False
        Dim VersionNum As Integer

        Try
            FileStream = File.OpenText(FullFileName)
            FileOpen = True
        Catch
            FileOpen = False
        End Try

        If FileOpen Then
            Try
                VersionNum = CInt(FileStream.ReadLine)
                Select Case VersionNum
                    Case Is >= 30
                        ' Only this branch touches SD; a version below 30 leaves it as the caller
                        ' passed it.
                        ReadSavedDraw30(SD, FileStream)

                    Case Else
                        MsgBox("Invalid version read" & NF)
                End Select
            Catch
                MsgBox("There were errors reading data from" & NF)
            End Try
            Try
                FileStream.Close()
            Catch
                MsgBox("Not able to close" & NF)
            End Try
        End If
    End Sub

End Module
