' Looks up the latest GUI, firmware and bootloader entries in a comma-separated update list, and
' offers a GUI update. DetectLatestItem reads the list afresh on each call, from a network file
' when IsInWD is True and over HTTP otherwise. It finds the item and version columns from the
' header and copies the first row whose item name matches into a clsLatestItem. GetLatestVersions
' fills the three shared Latest objects this way. CheckForGUIUpdates calls it, compares
' Application.ProductVersion with LatestGUI through VersionNumber, and may launch the update and
' end the application.
Imports System.IO
Imports System.Net

Namespace AlveLix
Module modUpdates
    Private Const WD_NETWORK_UPDATES_FILE As String = "S:\Software\SOFTLIST\latest_software1.csv"
    Private Const WEBSITE_UPDATES_FILE As String = "http://www.updates-host.example/latest_software1.csv"
    ''' <summary>
    ''' Each object is replaced, not updated, on every GetLatestVersions call, so a reference held
    ''' elsewhere keeps the older result.
    ''' </summary>
    Public LatestGUI As New clsLatestItem
    Public LatestFirmware As New clsLatestItem
    Public LatestBootloader As New clsLatestItem
    Private Const UPDATE_LIST_GUI_STRING As String = "dVMoCC6"
    Private Const UPDATE_LIST_FIRMWARE_STRING As String = "dVMo_firmware"
    Private Const UPDATE_LIST_BOOTLOADER_STRING As String = "dVMo_bootloader"

    ''' <summary>
    ''' Makes three separate reads of the list. With VerbalError set, each failed lookup shows its
    ''' own message and does not stop the next lookup.
    ''' </summary>
    Public Sub GetLatestVersions(Optional ByVal VerbalError As Boolean = False)
        LatestGUI = DetectLatestItem(UPDATE_LIST_GUI_STRING)
        If VerbalError And Len(LatestGUI.ErrorString) > 0 Then
            MyMsgBox(LatestGUI.ErrorString, vbInformation)
        End If

        LatestFirmware = DetectLatestItem(UPDATE_LIST_FIRMWARE_STRING)
        If VerbalError And Len(LatestFirmware.ErrorString) > 0 Then
            MyMsgBox(LatestFirmware.ErrorString, vbInformation)
        End If

        LatestBootloader = DetectLatestItem(UPDATE_LIST_BOOTLOADER_STRING)
        If VerbalError And Len(LatestBootloader.ErrorString) > 0 Then
            MyMsgBox(LatestBootloader.ErrorString, vbInformation)
        End If
    End Sub

    Public Function CheckNewerVersion(ByVal Currentversion As String, ByVal LatestVersion As String) As Boolean
        Currentversion = Left(Currentversion, 9)
        LatestVersion = Left(LatestVersion, 9)
        ' If either string fails isNumber once its dots are removed, the result is False, as it is
        ' for equal versions. For example, current "1.9.5" against latest "1.10.0" gives "195" and
        ' "1100", both numeric, and VersionNumber ranks the latest higher, so the result is True.
        If isNumber(Replace(LatestVersion, ".", Nothing)) And isNumber(Replace(Currentversion, ".", Nothing)) Then
            If VersionNumber(LatestVersion) > VersionNumber(Currentversion) Then
                CheckNewerVersion = True
            Else
                CheckNewerVersion = False
            End If
        Else
            CheckNewerVersion = False
        End If
    End Function

    ''' <summary>
    ''' A dotted version as one number that orders as the versions do: each of the first four parts
    ''' takes five digits and a missing part counts as 0, so "1.10" is above "1.9.5".
    ''' </summary>
    Private Function VersionNumber(ByVal Version As String) As Decimal
        Dim strParts() As String = Split(Version, ".")
        For intPart As Integer = 0 To 3
            ' The result starts at 0 and each pass shifts it five digits left: "1.10" gives
            ' 1000100000000000 and "1.9.5" gives 1000090000500000. Parts after the fourth are
            ' ignored, Val turns a non-numeric part into 0, and a part of 100000 or more spills
            ' into the part before it.
            VersionNumber = VersionNumber * 100000D + If(intPart <= UBound(strParts), CDec(Val(strParts(intPart))), 0D)
        Next
    End Function

    Public Function DetectLatestItem(ByVal SearchItem As String) As clsLatestItem
        Dim strLine As String
        Dim lngCount As Long
        Dim strData() As String
        Dim intField As Integer
        Dim intFieldCheck As Integer
        ' Stays Nothing unless a row matches. In that case UBound after Next_Firmware throws, the
        ' error is ignored, and every value stays empty with WebBased False.
        Dim strItem() As String = Nothing
        Dim udtItem As New clsLatestItem  'An object in which to store details of the item found
        Dim intItem As Integer = -1 'The field containing the item name
        Dim intVersion As Integer = -1 'The field containing the version
        Dim strReader As StreamReader = Nothing
        Dim ErrorMessage As String = ""
        'Initialise the item
        udtItem.Item = SearchItem
        Try
            'Prepare to read the index of available updates 
            intVersion = -1
            udtItem.FileFound = False
            If IsInWD Then
                If File.Exists(WD_NETWORK_UPDATES_FILE) Then
                    ' FileFound is set as soon as the file exists, before it is opened, so it can
                    ' be True alongside an open error.
                    udtItem.FileFound = True
                    Try
                        strReader = File.OpenText(WD_NETWORK_UPDATES_FILE)
                    Catch ex As Exception
                        ErrorMessage = ex.Message
                        GoTo Next_Firmware
                    End Try
                Else
                    ' Exit Try skips the Catch and reaches Next_Firmware with FileFound False and
                    ' no reader opened.
                    ErrorMessage = "The update service could not be found"
                    Exit Try
                End If
            Else
                Dim objRequest As WebRequest
                objRequest = WebRequest.Create(WEBSITE_UPDATES_FILE)
                Try
                    Dim objResponse As WebResponse = objRequest.GetResponse()
                    strReader = New StreamReader(objResponse.GetResponseStream())
                    udtItem.FileFound = True
                Catch ex As Exception
                    ErrorMessage = ex.Message
                    ' Only a message containing "404" is replaced by a general one; any other
                    ' error text is passed on as it is.
                    If InStr(ErrorMessage, "404", CompareMethod.Text) > 0 Then
                        ErrorMessage = "The update service could not be accessed."
                    End If
                    ' Errors from closing are ignored, including when no reader was created.
                    Try
                        strReader.Close()
                        strReader.Dispose()
                    Catch ex2 As Exception

                    End Try
                    GoTo Next_Firmware
                End Try
            End If

            'Cycle through the index of updates
            udtItem.ItemFound = False
            lngCount = 1
            strLine = strReader.ReadLine
            While Not strLine Is Nothing
                ' Fields are split on every comma, with no quote handling, so a value that holds a
                ' comma shifts all later columns.
                strData = Split(strLine, ",")
                'Trim extra spaces
                For intFieldCheck = 0 To UBound(strData)
                    strData(intFieldCheck) = Trim(strData(intFieldCheck))
                Next
                ' The first line is the header. A column whose lower-cased text contains "item" or
                ' "version" becomes that column, and a later match overrides an earlier one, so
                ' "Item, Version, Date" gives 0 and 1.
                If lngCount = 1 Then
                    'Look for the field numbers of the item and version fields
                    For intField = 0 To UBound(strData)
                        If InStr(LCase(strData(intField)), "item") > 0 Then intItem = intField
                        If InStr(LCase(strData(intField)), "version") > 0 Then intVersion = intField
                    Next intField
                Else
                    ' If the header lacked either column, reading stops at the first data row and
                    ' the "not listed" message is returned.
                    If intItem > -1 And intVersion > -1 Then
                        'Check if you have a match in terms the item being searched for
                        If LCase(strData(intItem)) = LCase(SearchItem) Then
                            ' Only the first matching row is used. Exit Try skips the "not listed"
                            ' message, so a found item leaves ErrorString empty.
                            udtItem.ItemFound = True
                            strItem = Split(strLine, ",")
                            strReader.Close()
                            strReader.Dispose()
                            For intField = 0 To UBound(strItem)
                                strItem(intField) = Trim(strItem(intField)) 'Clean up text
                            Next intField
                            Exit Try
                        End If
                    Else
                        Exit While
                    End If
                End If
                lngCount = lngCount + 1
                strLine = strReader.ReadLine
            End While
            strReader.Close()
            strReader.Dispose()
            ErrorMessage = "Software is currently not listed on the update service."

        Catch ex As Exception
            ' Errors that reach here, such as a row shorter than the item column, are shown at
            ' once but not stored, so ErrorString stays empty and ItemFound stays False.
            MyMsgBox(ex.Message, vbInformation)
        End Try

Next_Firmware:
        Try
            'Add item
            If UBound(strItem) >= 1 Then udtItem.Version = strItem(1)
            If UBound(strItem) >= 2 Then udtItem.ItemDate = strItem(2)
            If UBound(strItem) >= 3 Then udtItem.Authors = strItem(3)
            If UBound(strItem) >= 4 Then udtItem.Location = strItem(4)
            If UBound(strItem) >= 5 Then udtItem.FileName = strItem(5)
            If UBound(strItem) >= 6 Then udtItem.Size = strItem(6)
            If UBound(strItem) >= 8 Then udtItem.Checksum = strItem(8)
            If InStr(udtItem.Location, "http", vbTextCompare) > 0 Then
                udtItem.WebBased = True
            Else
                udtItem.WebBased = False
            End If
        Catch
        End Try
        udtItem.ErrorString = ErrorMessage

        Return udtItem
    End Function

    Public Sub CheckForGUIUpdates(Optional ByVal VerbalWarnings As Boolean = True)
        Dim strProgramToRun As String = ""
        Dim strArguments As String = ""

        ' Called without VerbalError, so firmware and bootloader failures stay silent here and
        ' only the GUI result is checked.
        GetLatestVersions()

        Try
            With LatestGUI
                If Len(.ErrorString) > 0 Then
                    If VerbalWarnings Then MyMsgBox("The following error occured:" & vbCrLf & vbCrLf & .ErrorString & vbCrLf & vbCrLf & "Please contact technical support for the latest version.", vbInformation, "Error")
                    Exit Sub
                End If

                If .ItemFound Then
                    Log("[Current GUI: " & Application.ProductVersion & "]" & vbCrLf)
                    Log("[Latest GUI: " & .Version & "]" & vbCrLf)
                    Dim strVersion As String
                    Dim decCurrentVersion As Decimal = 0
                    Dim decLatestVersion As Decimal = 0
                    strVersion = Application.ProductVersion.Replace(".", "")
                    If isNumber(strVersion) Then
                        decCurrentVersion = VersionNumber(Application.ProductVersion)
                        strVersion = .Version.Replace(".", "")
                        If isNumber(strVersion) Then
                            decLatestVersion = VersionNumber(.Version)
                        Else
                            decLatestVersion = 0
                            decCurrentVersion = 0
                        End If
                    End If
                    If Application.ProductVersion.Substring(Application.ProductVersion.Length - 2, 2) = "99" Then
                        If MyMsgBox("You are using a test version of this GUI." & ControlChars.NewLine & ControlChars.NewLine & "Would you like to install the latest released version instead?" & ControlChars.NewLine & "(Version: " & .Version & ")", vbYesNo + vbQuestion, "Updates available") = vbYes Then
                            If .WebBased Then
                                ' Embedded quotes become %22, so the whole location stays one
                                ' quoted argument for explorer.exe.
                                strProgramToRun = "explorer.exe" : strArguments = Chr(34) & Replace(LatestGUI.Location & LatestGUI.FileName, Chr(34), "%22") & Chr(34)
                            Else
                                ' Dir returns an empty string for a missing path, so a non-empty
                                ' result means the installer file exists and can be run directly.
                                If Len(Dir(LatestGUI.Location & LatestGUI.FileName)) > 0 Then
                                    strProgramToRun = LatestGUI.Location & LatestGUI.FileName
                                Else
                                    MyMsgBox("The updated software could not be found." & ControlChars.NewLine & ControlChars.NewLine & Chr(34) & .Location & .FileName & Chr(34), vbExclamation, "Error")
                                End If
                            End If
                        End If
                    ElseIf decCurrentVersion < decLatestVersion Then
                        If .WebBased Then
                            If MyMsgBox("There is a new version of this GUI available on our website." & ControlChars.NewLine & ControlChars.NewLine & "Version: " & .Version & " (~" & .Size & ")" & ControlChars.NewLine & ControlChars.NewLine & "Would you like to download this now?", vbYesNo + vbQuestion, "Updates available") = vbYes Then
                                strProgramToRun = "explorer.exe" : strArguments = Chr(34) & Replace(LatestGUI.Location & LatestGUI.FileName, Chr(34), "%22") & Chr(34)
                            End If
                        Else
                            If MyMsgBox("There is a new version of this GUI available." & ControlChars.NewLine & ControlChars.NewLine & "Version: " & .Version & ControlChars.NewLine & ControlChars.NewLine & "Would you like to install this now?", vbYesNo + vbQuestion, "Updates available") = vbYes Then
                                If Len(Dir(LatestGUI.Location & LatestGUI.FileName)) > 0 Then
                                    strProgramToRun = LatestGUI.Location & LatestGUI.FileName
                                Else
                                    MyMsgBox("The updated software could not be found." & ControlChars.NewLine & ControlChars.NewLine & Chr(34) & .Location & .FileName & Chr(34), vbExclamation, "Error")
                                End If
                            End If
                        End If
                    ElseIf Application.ProductVersion = .Version Then
                        If VerbalWarnings Then MyMsgBox("You are currently running the latest version.", vbInformation)
                    ElseIf decCurrentVersion > decLatestVersion Then
                        If VerbalWarnings Then MyMsgBox("You are using a version of this GUI that has not been released." & ControlChars.NewLine & ControlChars.NewLine & "(Released version: " & .Version & ")", vbInformation, "Updates available")
                    Else
                        If VerbalWarnings Then MyMsgBox("Unknown error" & vbCrLf & vbCrLf & "Current GUI: " & Application.ProductVersion & vbCrLf & "Latest GUI: " & .Version, vbInformation)
                    End If

                    ' strProgramToRun stays empty when the user declines or the file is missing;
                    ' in that case nothing starts and the application keeps running.
                    If Len(strProgramToRun) > 0 Then
                        ' The program and its argument go separately, so the listed text can only name
                        ' the page or file, never another command.
                        Process.Start(New ProcessStartInfo(strProgramToRun, strArguments) With {.UseShellExecute = False})
                        End
                    End If
                Else
                    If VerbalWarnings Then MyMsgBox("An unknown error occured whilst trying to check for GUI updates", vbInformation)
                End If

            End With
        Catch ex As Exception
            ' Any exception during the checks or the launch ends here, and a general message is
            ' shown only when VerbalWarnings is set.
            If VerbalWarnings Then MyMsgBox("An error occured whilst trying to check for GUI updates", vbInformation)
        End Try
    End Sub

End Module
End Namespace
