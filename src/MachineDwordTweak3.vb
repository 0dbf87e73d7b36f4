' Maps a boolean switch onto a single DWord under HKEY_LOCAL_MACHINE. The getter returns
' RegistryHelper.ReadFlag for it, and the setter stores 1 for True or 0 for False through
' RegistryHelper.SetValue.
Imports System.ServiceProcess
Imports Microsoft.Win32

Public Class MachineDwordTweak3
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 19), 2299)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            ' Unlike the name, the description is looked up by passing a literal key to
            ' Localizator.SG.Tr.
            Return Localizator.SG.Tr("service_starting_permissi_dsc", 2300)
        End Get
    End Property


    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, Module1.DecryptString("", 17), Module1.DecryptString("", 17), 0, True)

        End Get
        Set(ByVal value As Boolean)
            ' Only the number differs between the branches, while the hive, strings and value kind
            ' stay the same.
            If value Then
                RegistryHelper.SetValue(Registry.LocalMachine, Module1.DecryptString("", 17), Module1.DecryptString("", 17), 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, Module1.DecryptString("", 17), Module1.DecryptString("", 17), 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property


End Class
