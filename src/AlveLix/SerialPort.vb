' Keeps winMain.SerialPort1, the COM-port entries at the top of the menuSetup drop-down and the
' lblSerialStatus label in step. InitSerialPort first rebuilds the port entries through
' spAddAvailableCOMPorts, which probes each port by opening and closing it. It then reopens the
' saved port or, failing that, the first listed port that opens, and refreshes the label. A click
' on a port entry reopens SerialPort1 under that name and saves it as the last used port. Each
' menu loop relies on the port entries coming first and stops at the first item whose text does
' not begin with "COM".
Imports System.Security
Imports System.Security.Permissions
Imports System.IO.Ports
Imports System.Collections.ObjectModel

Namespace AlveLix
Module SerialPort

    ''' <summary>
    ''' The underlying values of these members are 0, 1 and 2, not the baud figures in their names,
    ''' so a member cannot be passed to SetNewBaudRate as it is.
    ''' </summary>
    Public Enum SerialBaudRate
        _9600
        _38400
        _115200
    End Enum

    Public Sub UpdateSerialPortStatus()
        With winMain
            If .SerialPort1.IsOpen Then
                ' Only the first letter of the parity name is shown, so Parity.None gives "N":
                ' port COM3 at 9600 baud with 8 data bits and no parity reads "COM3 9600,8,N,"
                ' followed by the stop-bits value.
                .lblSerialStatus.Text = .SerialPort1.PortName & " " & .SerialPort1.BaudRate & "," & .SerialPort1.DataBits & "," & Mid(.SerialPort1.Parity.ToString, 1, 1) & "," & .SerialPort1.StopBits
            Else
                .lblSerialStatus.Text = "Serial Port Closed"
            End If
        End With
    End Sub

    Public Sub InitSerialPort()
        With winMain
            Dim cMnu As ToolStripMenuItem
            Dim blnPortSet As Boolean = False

            ' Rebuilding the list leaves SerialPort1 closed, with its PortName set to the last
            ' port probed, so a port must be chosen again below.
            spAddAvailableCOMPorts()
            If .SerialPort1.IsOpen Then
                .SerialPort1.Close()
            End If

            ' The port is closed at this point, so SetNewBaudRate can only store a changed rate
            ' and never reopens anything.
            SetNewBaudRate(PreferedBaudRate)

            'Locate the last used serial port (check it is still valid) and set the SerialPort object to it.
            Dim mnuSetup As ToolStripMenuItem = .menuSetup
            ' An unset saved name, whether empty or Nothing, has length 0 and goes straight to the
            ' fallback search.
            If Len(PreferedSerialPort) > 0 Then
                Try
                    If .SerialPort1.IsOpen Then
                        .SerialPort1.Close()
                    End If
                    .SerialPort1.PortName = PreferedSerialPort
                    .SerialPort1.Open()
                    ' Ticks the entry whose text equals the opened port and clears the others. A
                    ' missing or busy port throws from Open before this loop, so blnPortSet stays
                    ' False.
                    For Each objItem As Object In mnuSetup.DropDownItems
                        If TypeOf objItem Is ToolStripMenuItem Then
                            cMnu = DirectCast(objItem, ToolStripMenuItem)
                            If cMnu.Text = .SerialPort1.PortName Then
                                cMnu.Checked = True
                            Else
                                cMnu.Checked = False
                            End If
                            If Mid(cMnu.Text, 1, 3) <> "COM" Then Exit For
                        End If
                    Next
                    blnPortSet = True
                Catch ex As Exception
                End Try
            End If

            ' Tries the entries in their sorted menu order, greyed ones included, and keeps the
            ' first that opens. If none opens, the port stays closed and the label shows "Serial
            ' Port Closed".
            If Not blnPortSet Then
                'set up port to something different just in case the last port was not set
                For Each objItem As Object In mnuSetup.DropDownItems
                    If TypeOf objItem Is ToolStripMenuItem Then
                        cMnu = DirectCast(objItem, ToolStripMenuItem)
                        If Mid(cMnu.Text, 1, 3) <> "COM" Then Exit For
                        Try
                            If .SerialPort1.IsOpen Then
                                .SerialPort1.Close()
                            End If
                            .SerialPort1.PortName = cMnu.Text
                            .SerialPort1.Open()
                            cMnu.Checked = True
                            Exit For
                        Catch ex2 As Exception

                        End Try
                    End If
                Next
            End If

            UpdateSerialPortStatus()
        End With
    End Sub

    Public Sub spAddAvailableCOMPorts()
        Dim mnuSetup As ToolStripMenuItem = winMain.menuSetup
        spRemoveCOMMenus(mnuSetup)
        Dim AvailablePorts As ReadOnlyCollection(Of String) = My.Computer.Ports.SerialPortNames
        Dim mnuItem As ToolStripMenuItem
        ' With no ports, Count - 1 is -1, so both arrays are empty rather than invalid.
        Dim PortNMListTemp(AvailablePorts.Count - 1) As String
        Dim PortNMList(AvailablePorts.Count - 1) As String
        Dim spComparer As New COMPortComparer
        Dim strCurChar As String
        Dim blnValidChar As Boolean = True
        Dim ValidCOM As String = ""

        ' The placeholder gets no click handler, and its text does not begin with "COM", so the
        ' other menu loops stop at it.
        If AvailablePorts.Count = 0 Then
            mnuItem = New ToolStripMenuItem("No COM Ports Found")
            mnuSetup.DropDownItems.Insert(0, mnuItem)
        Else
            With winMain.SerialPort1
                Try
                    ' PortName cannot be changed while the port is open, so the port is closed
                    ' before the probes below.
                    If .IsOpen Then .Close()
                Catch ex As Exception
                End Try

                AvailablePorts.CopyTo(PortNMListTemp, 0)
                Array.Sort(PortNMListTemp, spComparer)
                ' PortNMList keeps the sorted raw names for the error message, because each
                ' PortNMListTemp entry is overwritten with its filtered form.
                PortNMListTemp.CopyTo(PortNMList, 0)
                'Insert into menu list
                For intEachPort As Integer = 0 To AvailablePorts.Count - 1
                    ValidCOM = ""
                    Try
                        ' Keeps only the digits 0-9 and the upper-case letters C, O and M, so
                        ' "COM12a" becomes "COM12" and a lower-case "com4" becomes "4".
                        For intCurChar As Integer = 0 To Len(PortNMListTemp(intEachPort)) - 1
                            strCurChar = PortNMListTemp(intEachPort).Substring(intCurChar, 1)
                            blnValidChar = False
                            If Asc(strCurChar) >= 48 And Asc(strCurChar) <= 57 Then blnValidChar = True 'Value in range 0-9 
                            If Asc(strCurChar) = 67 Then blnValidChar = True 'C
                            If Asc(strCurChar) = 79 Then blnValidChar = True 'O
                            If Asc(strCurChar) = 77 Then blnValidChar = True 'M
                            If blnValidChar Then
                                ValidCOM += strCurChar
                            End If
                        Next
                    Catch ex As Exception
                        Dim strErrorMessage As String = ex.Message & ControlChars.CrLf & ControlChars.CrLf
                        strErrorMessage += "Port List:" & ControlChars.CrLf

                        Dim strPortName As String
                        For Each strPortName In PortNMList
                            strErrorMessage += """" & strPortName & """" & ControlChars.CrLf
                        Next
                        ' If the message box returns vbOK, End stops the whole application at
                        ' once.
                        If MyMsgBox(strErrorMessage, vbInformation) = vbOK Then
                            End
                        End If
                    End Try

                    If ValidCOM <> PortNMListTemp(intEachPort) Then
                        PortNMListTemp(intEachPort) = ValidCOM
                    End If

                    mnuItem = New ToolStripMenuItem(PortNMListTemp(intEachPort))
                    mnuItem.Name = PortNMListTemp(intEachPort)
                    ' Inserting at the loop index keeps the sorted order and places every port
                    ' entry above the fixed items that spRemoveCOMMenus leaves.
                    mnuSetup.DropDownItems.Insert(intEachPort, mnuItem)
                    .PortName = PortNMListTemp(intEachPort)
                    ' A port is offered only if it opens and closes now. On failure its entry is
                    ' greyed and shows the error in its tooltip, and it gets no click handler.
                    Try
                        .Open()
                        .Close()
                        AddHandler mnuItem.Click, AddressOf spMnuCOM_Click
                    Catch ex As Exception
                        mnuSetup.DropDownItems(intEachPort).ForeColor = Color.Gray
                        mnuSetup.DropDownItems(intEachPort).ToolTipText = "ERROR - " & ex.Message
                    End Try
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Clears the tick on every port entry, then switches SerialPort1 to the clicked name. Only if
    ''' the port opens does it save the name, tick the entry and start timSerialTask.
    ''' </summary>
    Private Sub spMnuCOM_Click(sender As Object, ByVal e As System.EventArgs)
        Dim Port As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim PortParent As ToolStripMenuItem = Port.OwnerItem

        For Each itmMnu In PortParent.DropDownItems
            If TypeOf itmMnu Is ToolStripMenuItem Then
                Dim mnuItem As ToolStripMenuItem = itmMnu
                If Mid(mnuItem.Text, 1, 3) <> "COM" Then Exit For
                mnuItem.Checked = False
            End If
        Next

        With winMain.SerialPort1
            ' Passing the current rate back makes SetNewBaudRate see no change, so this call
            ' returns without touching the port.
            SetNewBaudRate(.BaudRate)
            Try
                If .IsOpen Then .Close()
            Catch ex As Exception
            End Try
            .PortName = Port.Text
            Try
                .Open()
                My.Settings.LastSerialPortName = .PortName
                My.Settings.Save()
                UpdateSerialPortStatus()
            Catch ex As Exception
                MsgBox(ex.Message, vbInformation, "COM Error")
                UpdateSerialPortStatus()
                Exit Sub
            End Try
            If winMain.SerialPort1.IsOpen Then winMain.timSerialTask.Enabled = True
        End With
        Port.Checked = True
    End Sub

    ''' <summary>
    ''' Removes items from the top until eight remain. This assumes the port entries, or the
    ''' placeholder, sit above exactly eight fixed items; with eight or fewer items, nothing is
    ''' removed.
    ''' </summary>
    Public Sub spRemoveCOMMenus(ByVal objMenu As Object)
        Dim mnuSetup As ToolStripMenuItem = DirectCast(objMenu, ToolStripMenuItem)
        While mnuSetup.DropDownItems.Count > 8
            mnuSetup.DropDownItems.RemoveAt(0)
        End While
    End Sub

    Private Sub spUnavMnuCOM_Click(sender As Object, ByVal e As System.EventArgs)
        Dim Port As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim PortParent As ToolStripMenuItem = Port.OwnerItem

        ' Walking OwnerItem upward and inserting each item at the front puts the outermost menu
        ' first. Each drop-down is then shown before the one nested in it, and the clicked entry
        ' can be selected last.
        Dim previous As New List(Of ToolStripItem)()
        Dim p As ToolStripItem = Port

        While p IsNot Nothing
            previous.Insert(0, p)
            p = p.OwnerItem
        End While

        For Each item As ToolStripItem In previous
            CType(item, ToolStripMenuItem).ShowDropDown()
        Next

        Port.Select()
    End Sub

    ''' <summary>
    ''' Returns at once when the requested rate equals the current one. Otherwise the new rate is
    ''' saved in settings even if the reopen that follows fails.
    ''' </summary>
    Public Sub SetNewBaudRate(ByVal baud As Integer)
        'Change baudrate on main serial port
        With winMain
            Dim blnWasOpen As Boolean
            If baud <> .SerialPort1.BaudRate Then
                blnWasOpen = .SerialPort1.IsOpen
                If blnWasOpen Then .SerialPort1.Close()
                .SerialPort1.BaudRate = baud
                My.Settings.LastSerialBaudRate = baud
                My.Settings.Save()
                ' A failed reopen here is tried again below, where its error is shown.
                Try
                    If blnWasOpen Then .SerialPort1.Open()
                Catch
                End Try

                UpdateSerialPortStatus()
                Try
                    If blnWasOpen And .SerialPort1.IsOpen = False Then .SerialPort1.Open()
                Catch ex As Exception
                    MyMsgBox(ex.Message, vbInformation)
                End Try
            End If
        End With
    End Sub

End Module
End Namespace
