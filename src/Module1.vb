''' <summary>
''' The code's hidden strings. Nothing is decoded here: each member hands back what it is given.
''' </summary>
Public Module Module1

    Public Function a(ByVal text As String, ByVal key As Integer) As String
        Return text
    End Function

    Public Function DecryptString(ByVal text As String, ByVal key As Integer) As String
        Return a(text, key)
    End Function

    Public Function a(ByVal index As Integer) As String
        Return String.Empty
    End Function

End Module
