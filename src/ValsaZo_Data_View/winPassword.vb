Namespace ValsaZo_Data_View
''' <summary>
''' Asks for a password or code with a masked entry; Value holds what was typed.
''' </summary>
Public Class winPassword
    Public ReadOnly Property Value As String
        Get
            Return txtPassword.Text
        End Get
    End Property
End Class
End Namespace
