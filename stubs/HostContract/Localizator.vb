' Stand-in for the host program's translator: no language file of the host is had, so the text comes back as given.
Namespace Localizator

    Public Class SG

        Public Shared Function Tr(ByVal text As String, ByVal id As Integer, ByVal ParamArray args() As Object) As String
            If args Is Nothing OrElse args.Length = 0 Then
                Return text
            End If
            Return String.Format(text, args)
        End Function

    End Class

End Namespace
