' Exposes a program launcher whose Launch hands all its work to
' DesktopFileExporter.ExportTertiaryFileToDesktop; its name and description come from Localizator
' lookups by numeric id.
Imports Interfaces

Public Class CleanupLauncher
    Implements IProgramsLauncher

#Region "IProgramsLauncher interface implementation"
    ''' <summary>
    ''' Declared Private, so callers reach it only through IProgramsLauncher.
    ''' </summary>
    Private ReadOnly Property Name() As String Implements IProgramsLauncher.Name
        Get
            Return Localizator.SG.Tr("", 1590, New Object() {})
        End Get
    End Property

    Public Sub Launch() Implements IProgramsLauncher.Launch
        DesktopFileExporter.ExportTertiaryFileToDesktop()
    End Sub

    Private ReadOnly Property Description() As String Implements IProgramsLauncher.Description
        Get
            Return Localizator.SG.Tr("", 2251, New Object() {})
        End Get
    End Property

#End Region

End Class
