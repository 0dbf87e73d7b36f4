''' <summary>
''' The code's hidden strings: G is handed back undecoded, as an empty string.
''' </summary>
Public Class Engine

    Public Const G As String = ""

End Class
