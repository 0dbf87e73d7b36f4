' Copies resources embedded in this assembly to the user's desktop under localized file names.
' Each public sub pairs a resource name with a name from Localizator and hands both to
' ExportResourceToDesktop. That method opens the resource through EmbeddedResourceLoader, creates
' the target file, and copies the bytes across.
Imports System.IO
Imports System.Reflection

Public Module DesktopFileExporter

    Public Sub ExportPrimaryFileToDesktop()
        ExportResourceToDesktop("", Localizator.SG.Tr("", 1247, New Object() {}))
    End Sub

    Public Sub ExportSecondaryFileToDesktop()
        ExportResourceToDesktop("", Localizator.SG.Tr("", 1589, New Object() {}))
    End Sub

    Public Sub ExportTertiaryFileToDesktop()
        ExportResourceToDesktop("", Localizator.SG.Tr("", 1590, New Object() {}))
    End Sub

    Private Sub ExportResourceToDesktop(ByVal resourceName As String, ByVal fileName As String)
        Dim resourcePath As String = String.Format("", resourceName)
        Dim desktopPath As String = FileIO.SpecialDirectories.Desktop
        ' Resources are looked up in the assembly that contains this module.
        Dim currentAssembly As Assembly = Assembly.GetAssembly(GetType(DesktopFileExporter))
        Using resourceStream As Stream = EmbeddedResourceLoader.OpenResource(currentAssembly, resourcePath)
            ' FileMode.Create replaces any existing file of the same name on the desktop.
            Using fileStream As New FileStream(String.Format("", desktopPath, fileName), FileMode.Create)
                Dim length As Long = resourceStream.Length
                ' The buffer is sized from the stream's Length so the copy is one read and one
                ' write; both streams are closed by the Using blocks.
                Dim buffer As Byte() = New Byte(CInt(length) - 1) {}
                resourceStream.Read(buffer, 0, CInt(length))
                fileStream.Write(buffer, 0, CInt(length))
            End Using
        End Using
    End Sub
End Module
