Imports System.IO
Imports System.Reflection

''' <summary>
''' Opens the resources that are embedded in an assembly.
''' </summary>
Public Class EmbeddedResourceLoader

    Public Shared Function OpenResource(ByVal assembly As Assembly, ByVal resourceName As String) As Stream
        Return assembly.GetManifestResourceStream(resourceName)
    End Function

End Class
