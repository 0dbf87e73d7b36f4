Namespace PluginTools

    Public Module RegistryPaths

        ''' <summary>
        ''' A path with no hive; open it under a root key.
        ''' </summary>
        Public Const REG_ExplorerAdvancedPath As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced"

    End Module

End Namespace
