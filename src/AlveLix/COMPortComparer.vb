Namespace AlveLix

''' <summary>
''' Orders serial port names by their number, for use with the non-generic sort methods that take an
''' IComparer.
''' </summary>
Public Class COMPortComparer
    Implements System.Collections.IComparer

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements IComparer.Compare

        Dim sPortX As String = CType(x, String)
        Dim sPortY As String = CType(y, String)

        If StrComp(sPortX, sPortY) = 0 Then

            Return 0
        Else

            ' Extract port number
            Dim iPortX As Integer = CInt(Val(Replace(sPortX, "COM", "")))
            Dim iPortY As Integer = CInt(Val(Replace(sPortY, "COM", "")))

            If iPortX > iPortY Then
                Return 1
            Else
                Return -1
            End If

        End If

    End Function
End Class
End Namespace
