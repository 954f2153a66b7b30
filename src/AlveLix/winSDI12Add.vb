Namespace AlveLix
''' <summary>
''' Edits one cell of winAdvancedPanel's SDI-12 grid as an eight-bit mask, one check box per bit.
''' load_value ticks the boxes from an existing value, and Done packs the ticks back into a hex
''' string. That string is written to the cell named by winAdvancedPanel's column and row index
''' fields, so those fields must be set before Done is pressed.
''' </summary>
Public Class winSDI12Add

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Try
            Dim mask As Byte
            mask = 0
            ' Box n maps to bit n-1, so the 1st box is &H1 and the 8th is &H80. A disabled box
            ' adds nothing even when ticked.
            If chkMask1.Checked = True And chkMask1.Enabled Then mask = (mask Or &H1)
            If chkMask2.Checked = True And chkMask2.Enabled Then mask = (mask Or &H2)
            If chkMask3.Checked = True And chkMask3.Enabled Then mask = (mask Or &H4)
            If chkMask4.Checked = True And chkMask4.Enabled Then mask = (mask Or &H8)
            If chkMask5.Checked = True And chkMask5.Enabled Then mask = (mask Or &H10)
            If chkMask6.Checked = True And chkMask6.Enabled Then mask = (mask Or &H20)
            If chkMask7.Checked = True And chkMask7.Enabled Then mask = (mask Or &H40)
            If chkMask8.Checked = True And chkMask8.Enabled Then mask = (mask Or &H80)

            ' With boxes 1 and 4 ticked the mask is 9, and Hex gives "9", which is padded to
            ' "0x09". All boxes ticked gives "0xFF", and none gives "0x00".
            winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.sdi12_table_column_index, winAdvancedPanel.sdi12_table_row_index).Value = "0x" + Hex(mask).PadLeft(2, "0"c)

            Me.Close()
        Catch ex As Exception
            ' If the cell indexes are out of range, the write throws, the cell stays unchanged and
            ' the dialog stays open.
            modGlobalRoutines.MyMsgBox("There is an error on the form.", MsgBoxStyle.Information, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only the low eight bits are tested, so 0x1FF ticks all eight boxes. Each box is set both
    ''' ways, so earlier ticks never carry over.
    ''' </summary>
    Public Sub load_value(ByVal value As UInt32)
        If (value And &H1) = &H1 Then
            chkMask1.Checked = True
        Else
            chkMask1.Checked = False
        End If

        If (value And &H2) = &H2 Then
            chkMask2.Checked = True
        Else
            chkMask2.Checked = False
        End If

        If (value And &H4) = &H4 Then
            chkMask3.Checked = True
        Else
            chkMask3.Checked = False
        End If

        If (value And &H8) = &H8 Then
            chkMask4.Checked = True
        Else
            chkMask4.Checked = False
        End If

        If (value And &H10) = &H10 Then
            chkMask5.Checked = True
        Else
            chkMask5.Checked = False
        End If

        If (value And &H20) = &H20 Then
            chkMask6.Checked = True
        Else
            chkMask6.Checked = False
        End If

        If (value And &H40) = &H40 Then
            chkMask7.Checked = True
        Else
            chkMask7.Checked = False
        End If

        If (value And &H80) = &H80 Then
            chkMask8.Checked = True
        Else
            chkMask8.Checked = False
        End If
    End Sub

    Private Sub winSDI12Add_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
