''' <summary>
''' Logs errors that the plug-in catches, to standard error.
''' </summary>
Public Class ErrorHandler

    Public Shared Sub Log(ByVal ex As Exception)
        Console.Error.WriteLine(ex.Message)
    End Sub

End Class
