Namespace ValsaZo_Data_View
''' <summary>
''' The one-day code gate. The scheme that makes a day's code is not part of this program's
''' files, so this class stands in for it as a closed gate: GetDailyCode gives a fresh random
''' value that starts with a NUL character, which no entry (an empty one included) can equal.
''' </summary>
Public Class clsValsaZoOneDayPassword
    Public Function GetDailyCode() As String
        Return vbNullChar & Guid.NewGuid().ToString()
    End Function
End Class
End Namespace
