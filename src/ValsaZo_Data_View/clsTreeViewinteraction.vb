' Declares a class with no members or behaviour.
Namespace ValsaZo_Data_View
Public Class clsTreeViewinteraction
End Class
End Namespace
