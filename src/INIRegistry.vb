''' <summary>
''' main only creates this class; it has no members that anything calls.
''' </summary>
Public Class INIRegistry

End Class
