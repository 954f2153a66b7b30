Namespace AlveLix

''' <summary>
''' Keeps a whole INI file in memory as an array of lines, and every lookup, edit and delete works
''' directly on that array by position. Nothing reaches the disk until SaveFile is called. A section
''' runs from its "[name]" heading to the next line that starts with "[" and ends with "]". Most
''' members return Nothing, False or -1 until LoadFile or CreateNewFile has set the loaded flag.
''' </summary>
Public Class clsINI

    ' Very simple class to help with INI operations

    Dim bLoaded As Boolean
    ''' <summary>
    ''' Path remembered by LoadFile and used by SaveFile when SaveFile is given no path.
    ''' </summary>
    Dim sLocation As String
    ''' <summary>
    ''' Each line of the file exactly as read, spaces kept. The indexes returned by IndexofSection
    ''' and IndexofParameter point into this array, so any insert or removal shifts them.
    ''' </summary>
    Dim arrLines() As String
    ''' <summary>
    ''' iSections and iParameters are counted only while LoadFile reads the file; SetParameter,
    ''' DeleteSection and DeleteParameter leave them as they are.
    ''' </summary>
    Dim iSections As Long
    Dim iParameters As Long
    Dim iLines As Integer


    ''' <summary>
    ''' Counts every line between the heading and the next heading or the end of the array, blank or
    ''' not, so the result is the number of body lines. Example: "[A]", "x=1", "", "[B]" gives 2 for
    ''' section A, and an unknown section gives 0.
    ''' </summary>
    Public Function LengthOfSection(Section As String) As Integer
        ' Reports the number of lines - aware of blanks

        Dim i As Integer
        Dim j As Integer
        Dim iBlanks As Integer

        iBlanks = 0

        ' Get to the right place
        j = IndexofSection(Section)
        If j > -1 Then

            ' Go to next line
            j = j + 1

            ' While not next section or end of file
            For i = j To UBound(arrLines)

                ' If blank then carry on
                If Len(arrLines(i)) = 0 Then
                    ' Blank lines are tested first, so the heading test never runs Mid on an empty
                    ' string with a start of zero.
                    iBlanks = iBlanks + 1

                Else

                    ' Is a line so is it a section heading
                    If Mid(arrLines(i), 1, 1) = "[" And Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                        ' Yes
                        LengthOfSection = iBlanks
                        Exit Function
                    End If
                    iBlanks = iBlanks + 1
                End If

            Next i

        End If

        LengthOfSection = iBlanks
    End Function

    ''' <summary>
    ''' Walks to the line that equals "[Section]", ignoring case, then counts only lines containing
    ''' "=" until the next heading. Index is zero-based over those lines, and the text before the
    ''' first "=" is returned with any spaces. Example: body "a=1", "note", "b=2" gives "b" for
    ''' Index 1. Returns Nothing when the section or index is not found.
    ''' </summary>
    Public Function GetParmeterName(Section As String, Index As Long) As String
        Dim i As Integer
        Dim bFoundSection As Boolean
        Dim bInCorrectSection As Boolean
        Dim arrTmp() As String
        Dim sLine As String
        Dim lCount As Long

        bFoundSection = False
        bInCorrectSection = False
        GetParmeterName = Nothing
        lCount = 0

        If bLoaded = False Then Exit Function

        ' Find appropriate section
        For i = 0 To UBound(arrLines)

            ' If found the end section marker (assuming was in it!)
            If LCase(arrLines(i)) = "[" & LCase(Section) & "]" Then
                ' Done it
                bInCorrectSection = True
                bFoundSection = True

            Else

                ' Is a line so is it a section heading
                If Mid(arrLines(i), 1, 1) = "[" AndAlso Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                    ' Yes - but is it the end of the archive section?
                    If bInCorrectSection Then
                        ' Yes - not there
                        bInCorrectSection = False
                        Exit For

                    End If

                End If

                If bInCorrectSection Then
                    ' This is the correct section so do the work

                    arrTmp = Split(arrLines(i), "=")
                    ' Split gives more than one part only when the line holds an "=", so plain or
                    ' comment lines are not counted towards Index.
                    If UBound(arrTmp) > 0 Then
                        ' Assume is parameter
                        lCount = lCount + 1
                        If lCount - 1 = Index Then
                            GetParmeterName = arrTmp(0)
                            Exit For
                        End If
                    End If

                End If


            End If

        Next i
    End Function
    ''' <summary>
    ''' Uses the same walk and counting as GetParmeterName, so the same Index gives the matching
    ''' name and value of one line.
    ''' </summary>
    Public Function GetParameter(Section As String, Index As Long) As String
        Dim i As Integer
        Dim bFoundSection As Boolean
        Dim bInCorrectSection As Boolean
        Dim arrTmp() As String
        Dim sLine As String
        Dim lCount As Long

        bFoundSection = False
        bInCorrectSection = False
        GetParameter = Nothing
        lCount = 0

        If bLoaded = False Then Exit Function

        ' Find appropriate section
        For i = 0 To UBound(arrLines)

            ' If found the end section marker (assuming was in it!)
            If LCase(arrLines(i)) = "[" & LCase(Section) & "]" Then
                ' Done it
                bInCorrectSection = True
                bFoundSection = True

            Else

                ' Is a line so is it a section heading
                If Mid(arrLines(i), 1, 1) = "[" AndAlso Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                    ' Yes - but is it the end of the archive section?
                    If bInCorrectSection Then
                        ' Yes - not there
                        bInCorrectSection = False
                        Exit For

                    End If

                End If

                If bInCorrectSection Then
                    ' This is the correct section so do the work

                    arrTmp = Split(arrLines(i), "=")
                    If UBound(arrTmp) > 0 Then
                        ' Assume is parameter
                        lCount = lCount + 1
                        If lCount - 1 = Index Then
                            ' Everything after the first "=" is returned, so a value that itself
                            ' holds "=" stays whole: "k=a=b" yields "a=b".
                            GetParameter = Mid(arrLines(i), Len(arrTmp(0)) + 2)
                            Exit For
                        End If
                    End If

                End If


            End If

        Next i
    End Function
    ''' <summary>
    ''' Index is zero-based over the heading lines in file order, counted from the top. An index
    ''' past the last heading returns Nothing.
    ''' </summary>
    Public Function GetSectionName(Index As Long) As String
        Dim i As Integer
        Dim sLine As String
        Dim lCount As Long

        lCount = 0

        If bLoaded = False Then Exit Function

        ' Find appropriate section
        For i = 0 To UBound(arrLines)

            ' If found the end section marker (assuming was in it!)
            If Mid(arrLines(i), 1, 1) = "[" AndAlso Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                ' Yes

                If lCount = Index Then
                    ' Done it
                    sLine = arrLines(i)
                    sLine = Mid(sLine, 2)
                    ' Strips the brackets: "[Ports]" becomes "Ports]", then only the text before
                    ' the first "]" is kept, which is "Ports".
                    sLine = Mid(sLine, 1, InStr(sLine, "]", CompareMethod.Text) - 1)

                    GetSectionName = sLine
                    Exit Function

                End If

                lCount = lCount + 1

            End If

        Next i
        GetSectionName = Nothing

    End Function
    ''' <summary>
    ''' Compares the text before the first "=" with Parameter, ignoring case, inside the first
    ''' section whose heading equals "[Section]". Blank lines are skipped. Spaces before "=" are
    ''' part of the key, so "Port =3" does not match "Port". Returns Nothing when the key or section
    ''' is missing.
    ''' </summary>
    Public Function GetParameter(Section As String, Parameter As String) As String
        Dim i As Integer
        Dim bFoundSection As Boolean
        Dim bInCorrectSection As Boolean
        Dim arrTmp() As String
        Dim sLine As String

        bFoundSection = False
        bInCorrectSection = False
        GetParameter = Nothing

        If bLoaded = False Then Exit Function

        ' Find appropriate section
        For i = 0 To UBound(arrLines)

            ' If found the end section marker (assuming was in it!)
            If Len(arrLines(i)) > 0 Then
                If LCase(arrLines(i)) = "[" & LCase(Section) & "]" Then
                    ' Done it
                    bInCorrectSection = True
                    bFoundSection = True

                Else

                    ' Is a line so is it a section heading
                    If Mid(arrLines(i), 1, 1) = "[" And Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                        ' Yes - but is it the end of the archive section?
                        If bInCorrectSection Then
                            ' Yes - not there
                            bInCorrectSection = False
                            Exit For

                        End If

                    End If

                    If bInCorrectSection Then
                        ' This is the correct section so do the work

                        arrTmp = Split(arrLines(i), "=")
                        ' The matched key has the same length as Parameter, so Len(Parameter) + 2
                        ' is the first character after the "=": for "Port=COM3", Mid from 6 gives
                        ' "COM3".
                        If UBound(arrTmp) > 0 Then
                            ' Assume is parameter

                            If LCase(arrTmp(0)) = LCase(Parameter) Then
                                ' This is the one
                                GetParameter = Mid(arrLines(i), Len(Parameter) + 2)
                                Exit For

                            End If
                        End If

                    End If


                End If
            End If

        Next i
    End Function

    ''' <summary>
    ''' Writes "Parameter=Value" in one of three ways: a new section and key appended at the end,
    ''' the key inserted as the first line under an existing heading, or an existing key line
    ''' overwritten whole. Overwriting takes the caller's spelling of the key and drops any spaces
    ''' around "=". Returns False only when nothing is loaded or a name is empty.
    ''' </summary>
    Public Function SetParameter(Section As String, Parameter As String, Value As String) As Boolean
        Dim i, j, k As Integer

        SetParameter = False

        If bLoaded = False Then Exit Function

        ' Cannot assign blank parameters
        If Len(Section) = 0 Or Len(Parameter) = 0 Then
            '"Cannot assign blank section and/or parameters."
            Exit Function
        End If

        ' Line breaks are removed so the value stays on one line and cannot split into extra lines
        ' when saved and read back.
        Value = Replace(Value, vbCr, vbNullString)
        Value = Replace(Value, vbLf, vbNullString)

        ' Check to see if the section exists
        i = IndexofSection(Section)
        ' On a file from CreateNewFile the array is one empty line, so a first call puts the
        ' heading at index 1 and the key at index 2.
        If i = -1 Then
            ' Not there already - so simply add
            ReDim Preserve arrLines(UBound(arrLines) + 2)
            arrLines(UBound(arrLines) - 1) = "[" & Section & "]"
            arrLines(UBound(arrLines)) = Parameter & "=" & Value

        Else

            ' Section exists but does the parameter exist
            j = IndexofParameter(Section, Parameter)
            If j = -1 Then
                ' No, so insert it after section heading
                ReDim Preserve arrLines(UBound(arrLines) + 1)
                For k = UBound(arrLines) To i + 1 Step -1
                    arrLines(k) = arrLines(k - 1)
                Next k
                arrLines(i + 1) = Parameter & "=" & Value

            Else

                ' Yes so change the parameter value
                arrLines(j) = Parameter & "=" & Value

            End If
        End If

        ' iLines is set here to the number of lines, as LoadFile leaves it.
        iLines = UBound(arrLines) + 1

        Return True

    End Function

    ''' <summary>
    ''' Returns True only when lines were removed; the heading and every line up to the next heading
    ''' or the end of the array go together.
    ''' </summary>
    Public Function DeleteSection(Section As String) As Boolean
        Dim i As Integer
        Dim iLocation As Integer
        Dim iCounter As Integer

        ' Will delete the requested section and all parameters
        ' in that section.

        ' Exit if done nothing.
        DeleteSection = False

        ' Exit if no file loaded.
        If bLoaded = False Then Exit Function

        ' Check you are not trying to delete nothing. (As if you were you
        ' delete every line in archive!)
        If Len(Section) = 0 Then
            Exit Function

        End If

        iCounter = 0

        ' Get the section's location.
        iLocation = IndexofSection(Section)

        If iLocation > -1 Then

            ' Now go to next line to start work.
            ' Ensures you don't stop deleting as soon as it gets to the section
            ' heading!

            For i = iLocation + 1 To UBound(arrLines)

                iCounter = iCounter + 1

                ' See if we hit the next section or the end of the file
                If (Mid(arrLines(i), 1, 1) = "[" AndAlso Mid(arrLines(i), Len(arrLines(i)), 1) = "]") Or
                    i = UBound(arrLines) Then

                    ' A heading on the last line is the next section's and stays.
                    If i = UBound(arrLines) And Not (Mid(arrLines(i), 1, 1) = "[" AndAlso Mid(arrLines(i), Len(arrLines(i)), 1) = "]") Then
                        ' Add on extra if hit end of file on last line
                        iCounter = iCounter + 1

                    End If

                    ' Must remove the section heading too so use IndexOfSection position "offset" to back up one line
                    RemoveLines(iLocation, iCounter)
                    DeleteSection = True

                    Exit Function

                End If

            Next i

            ' Only a heading on the last line gets here: it is removed alone.
            RemoveLines(iLocation, 1)
            DeleteSection = True

        End If

    End Function

    ''' <summary>
    ''' Removes only the single key line found by IndexofParameter. Returns False when the key or
    ''' section was not found or nothing is loaded.
    ''' </summary>
    Public Function DeleteParameter(Section As String, Parameter As String) As Boolean
        Dim iLocation As Integer

        ' Find the parameter's location - in the correct section
        iLocation = IndexofParameter(Section, Parameter)

        ' Is it valid
        If iLocation > -1 Then

            RemoveLines(iLocation, 1)
            DeleteParameter = True

        Else

            DeleteParameter = False
        End If
    End Function

    Public Sub RemoveLines(StartIndex As Long, NumberToRemove As Integer)
        Dim i As Integer

        ' Removes lines - starting from given point.
        ' Shift all other lines up to make this work.

        If NumberToRemove > 0 Then

            For i = StartIndex To UBound(arrLines) - NumberToRemove

                arrLines(i) = arrLines(i + NumberToRemove)

            Next i

            ReDim Preserve arrLines(UBound(arrLines) - NumberToRemove)
            iLines = UBound(arrLines) + 1

        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first line that begins with "[Section]", ignoring case, or -1.
    ''' Because only the start of the line is matched, a heading followed by more text still counts.
    ''' Any exception during the search is caught and also gives -1.
    ''' </summary>
    Public Function IndexofSection(Section As String) As Integer
        Dim i As Integer

        ' A quick way to find the index of a section.
        ' Reports -1 if section not in INI file.

        IndexofSection = -1

        If bLoaded = False Then Exit Function

        If Len(Section) = 0 Then Exit Function

        Try

            For i = 0 To UBound(arrLines)

                ' To make the search more efficient, search using Instr - if found position
                ' is 1 then found the section.  Otherwise -1 or other element (if name in persons address!)
                '
                ' Much faster than Mid method!

                If InStr(LCase(arrLines(i)), "[" & LCase(Section) & "]", CompareMethod.Text) = 1 Then
                    ' Done it
                    IndexofSection = i
                    Exit Function

                End If


            Next i
        Catch ex As Exception

        End Try
        IndexofSection = -1
    End Function

    ''' <summary>
    ''' Starts at the heading found by IndexofSection and scans only that section. Returns the
    ''' absolute array index of the first key line whose name equals Parameter, ignoring case, or
    ''' -1. SetParameter and DeleteParameter use this index directly on the array.
    ''' </summary>
    Public Function IndexofParameter(Section As String, Parameter As String) As Integer
        Dim i, j, k As Integer
        Dim arrTmp() As String
        Dim bFoundSection As Boolean
        Dim bInCorrectSection As Boolean

        bFoundSection = False
        bInCorrectSection = False

        If bLoaded = False Then
            IndexofParameter = -1
            Exit Function
        End If

        If Len(Section) = 0 Then
            IndexofParameter = -1
            Exit Function
        End If

        k = IndexofSection(Section)
        If k = -1 Then
            ' Not going to find it
            IndexofParameter = -1
            Exit Function

        End If

        ' Find section
        For i = k To UBound(arrLines)

            ' If found the end section marker (assuming was in it!)
            If Len(arrLines(i)) > 0 Then

                If LCase(arrLines(i)) = "[" & LCase(Section) & "]" Then
                    ' Done it
                    bInCorrectSection = True
                    bFoundSection = True

                Else

                    ' Is a line so is it a section heading
                    If Mid(arrLines(i), 1, 1) = "[" And Mid(arrLines(i), Len(arrLines(i)), 1) = "]" Then
                        ' Yes - but is it the end of the archive section?
                        If bInCorrectSection Then
                            ' Yes - not there
                            bInCorrectSection = False
                            Exit For

                        End If

                    End If

                    If bInCorrectSection Then
                        ' This is the correct section so do the work

                        arrTmp = Split(arrLines(i), "=")
                        If UBound(arrTmp) > 0 Then
                            ' Assume is parameter

                            If LCase(arrTmp(0)) = LCase(Parameter) Then
                                ' This is the one
                                IndexofParameter = i
                                Exit Function

                            End If
                        End If

                    End If


                End If

            End If

        Next i
        IndexofParameter = -1

    End Function

    ''' <summary>
    ''' Starts an empty document. The array holds one empty line so that UBound and ReDim Preserve
    ''' work. No path is set, so SaveFile returns False unless it is given one.
    ''' </summary>
    Public Sub CreateNewFile()

        CloseFile()

        ReDim arrLines(0)
        bLoaded = True

    End Sub

    ''' <summary>
    ''' Joins the lines and writes them, replacing any existing file. Returns False if nothing is
    ''' loaded or if anything in the write throws.
    ''' </summary>
    Public Function SaveFile(Optional FileLocation As String = Nothing) As Boolean
        Dim i As Integer
        Dim sOutputData As String
        Dim outFile As System.IO.StreamWriter

        ' Normally saved the ini file in the location it was loaded from.
        ' But if wanted to - can be told a different direction.

        sOutputData = Nothing

        Try

            ' Exit if not a file loaded
            If bLoaded = False Then
                SaveFile = False
                Exit Function

            End If

            ' If no location given - assume to original else use what we were told
            If Len(FileLocation) = 0 Then
                ' Len of Nothing is 0, so both an omitted path and an empty path fall back to the
                ' path LoadFile stored.
                FileLocation = sLocation
            End If

            ' Assemble the INI file.
            ' Add a carriage return line feed after all lines
            ' except the last line.
            For i = 0 To UBound(arrLines)

                sOutputData = sOutputData & arrLines(i)

                ' A CRLF follows every non-empty line except the last, so blank lines add nothing
                ' to the output. For example, "a=1", "", "[B]" is written as "a=1", CRLF, "[B]",
                ' with no line break after the final line.
                If i < UBound(arrLines) And Len(arrLines(i)) > 0 Then
                    sOutputData = sOutputData & vbCrLf

                End If

            Next i

            ' Write file
            outFile = New System.IO.StreamWriter(FileLocation)
            ' A StreamWriter opened with only a path creates or overwrites the file and writes
            ' UTF-8 text.
            outFile.Write(sOutputData)
            outFile.Close()
            SaveFile = True

        Catch ex As Exception
            ' The writer is closed after a failed write too; a failure while closing still gives
            ' False.
            Try
                If outFile IsNot Nothing Then outFile.Close()
            Catch
            End Try
            SaveFile = False
        End Try

    End Function

    ''' <summary>
    ''' Clears any current data first, then reads the file line by line into the array, counting
    ''' headings and key lines on the way. Returns False and leaves nothing loaded when Dir finds no
    ''' such file.
    ''' </summary>
    Public Function LoadFile(FileLocation As String) As Boolean
        ' File will be loaded into the array - will overwrite
        ' any pre-loaded file.

        Dim inFile As System.IO.StreamReader
        Dim sLine As String
        Dim iOpenBracket As Integer
        Dim iClosedBracket As Integer

        ' First unload any file already there

        CloseFile()

        ' Make sure the file exists and
        ' Only attempt to open if a filename
        ' is given!

        If Len(Dir(FileLocation)) = 0 Then
            LoadFile = False
            Exit Function
        End If

        ' Stored before reading so that SaveFile can later write back to the same path.
        sLocation = FileLocation

        ' Open the file - add each line to the array as you go
        Using objReader As System.IO.StreamReader = System.IO.File.OpenText(sLocation)
            sLine = objReader.ReadLine
            Do While Not sLine Is Nothing
                ' While reading, iLines is the next free index, and the array grows by one line at
                ' a time. After the loop it equals the number of lines read.
                ReDim Preserve arrLines(iLines)
                arrLines(iLines) = sLine
                iLines = iLines + 1

                ' See if something was read - if so skip blank lines
                If Len(sLine) > 0 Then
                    ' Check for sections marks
                    If Mid(sLine, 1, 1) = "[" And Mid(sLine, Len(sLine), 1) = "]" Then
                        ' Found a section
                        iSections = iSections + 1

                    End If

                    ' Strips unwanted spaces
                    sLine = Replace(sLine, " =", "=")
                    sLine = Replace(sLine, "= ", "=")

                    ' Is there an equals sign?
                    If UBound(Split(sLine, "=")) > 0 Then
                        ' Only this count uses the trimmed copy; the line already stored in the
                        ' array keeps its spaces around "=".
                        iParameters = iParameters + 1
                    End If

                End If

                sLine = objReader.ReadLine

            Loop
            objReader.Close()
        End Using

        ' An empty file leaves no lines; an empty array keeps UBound working, as in CreateNewFile.
        If arrLines Is Nothing Then ReDim arrLines(-1)

        bLoaded = True
        LoadFile = True

    End Function

    ''' <summary>
    ''' Returns to the unloaded state. Assigning Nothing makes the numeric counters 0 and the array
    ''' Nothing, which is why most members check the loaded flag before touching the array.
    ''' </summary>
    Public Sub CloseFile()
        bLoaded = False
        sLocation = Nothing
        arrLines = Nothing
        iSections = Nothing
        iParameters = Nothing
        iLines = Nothing
    End Sub

    ''' <summary>
    ''' AndAlso skips UBound while nothing is loaded and the array may be Nothing. An index past the
    ''' end returns Nothing.
    ''' </summary>
    Public Function GetLine(i As Integer) As String
        If bLoaded = True AndAlso i <= UBound(arrLines) Then
            Return arrLines(i)
        Else
            Return Nothing
        End If
    End Function

    Public ReadOnly Property Location As String
        Get
            Return sLocation
        End Get
    End Property

    Public ReadOnly Property Lines As Long
        Get
            Return iLines
        End Get
    End Property
    Public ReadOnly Property Sections As Long
        Get
            Return iSections
        End Get
    End Property
    Public ReadOnly Property Parameters As Long
        Get
            Return iParameters
        End Get
    End Property
    Public ReadOnly Property Loaded As Boolean
        Get
            Return bLoaded
        End Get
    End Property

    ''' <summary>
    ''' A new instance starts unloaded, with no path and zero counters.
    ''' </summary>
    Public Sub New()
        bLoaded = False
        CloseFile()

    End Sub

End Class
End Namespace
