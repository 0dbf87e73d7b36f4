' Stand-in for the host program that loads this plug-in: it creates the plug-in's tweaks and launchers as the host does
' and runs one command a run (list, get, set, select, launch, icons, launch-icon).
Imports System.IO
Imports System.Reflection
Imports Interfaces

Module Host

    Private ReadOnly Kinds As Type() = {GetType(IBooleanTweaker), GetType(ISelectTweaker), GetType(IIntervalSelecter), GetType(IProgramsLauncher), GetType(IProgramsLauncherIcon)}
    Private ReadOnly IconGroups As String() = {"GetSystemIcons", "GetProgramFilesIcons", "GetAdminToolIcons", "GetAccessoryIcons", "GetControlPanelIcons"}
    Private _plugin As Assembly

    Function Main(ByVal args As String()) As Integer
        Try
            _plugin = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.dll"))
            Dim command As String = If(args.Length > 0, args(0), "")
            Select Case command
                Case "list"
                    Dim failed As Boolean = False
                    For Each item As Object In CreateItems()
                        Try
                            Console.WriteLine(Describe(item))
                        Catch ex As Exception
                            Console.WriteLine(item.GetType().Name & ": error: " & OneLine(ex))
                            failed = True
                        End Try
                    Next
                    Return If(failed, 1, 0)
                Case "get"
                    Console.WriteLine(Describe(Find(args, 2)))
                Case "set"
                    Dim item As Object = Find(args, 3)
                    If TypeOf item Is IBooleanTweaker AndAlso (args(2) = "on" OrElse args(2) = "off") Then
                        DirectCast(item, IBooleanTweaker).Value = args(2) = "on"
                    ElseIf TypeOf item Is IIntervalSelecter Then
                        DirectCast(item, IIntervalSelecter).Value = Integer.Parse(args(2))
                    Else
                        Throw New ArgumentException("set takes a check box with on|off or a slider with a number: " & args(1))
                    End If
                    Console.WriteLine(Describe(item))
                Case "select"
                    Dim tweak As ISelectTweaker = TryCast(Find(args, 3), ISelectTweaker)
                    If tweak Is Nothing Then
                        Throw New ArgumentException("not a drop-down: " & args(1))
                    End If
                    tweak.Values(Integer.Parse(args(2))).Value = True
                    Console.WriteLine(Describe(tweak))
                Case "launch"
                    Dim launcher As IProgramsLauncher = TryCast(Find(args, 2), IProgramsLauncher)
                    If launcher Is Nothing Then
                        Throw New ArgumentException("not a launcher: " & args(1))
                    End If
                    If launcher.GetType().IsDefined(GetType(WaitFormUserAttribute), False) Then
                        Console.WriteLine("Please wait: " & launcher.Name)
                    End If
                    launcher.Launch()
                    Console.WriteLine("launched " & args(1))
                Case "icons"
                    Dim failed As Boolean = False
                    For Each group As String In IconGroups
                        Try
                            Dim groupIcons As IProgramsLauncherIcon() = Icons(group)
                            Console.WriteLine(group & ":")
                            For Each icon As IProgramsLauncherIcon In groupIcons
                                Console.WriteLine("  " & icon.Name & " - " & icon.Description)
                            Next
                        Catch ex As TargetInvocationException
                            Console.WriteLine(group & ": error: " & OneLine(ex.InnerException))
                            failed = True
                        End Try
                    Next
                    Return If(failed, 1, 0)
                Case "launch-icon"
                    Dim name As String = If(args.Length > 1, args(1), "")
                    Dim icon As IProgramsLauncherIcon = Nothing
                    For Each group As String In IconGroups
                        Try
                            icon = If(icon, Icons(group).FirstOrDefault(Function(i) i.Name = name))
                        Catch ex As TargetInvocationException
                            ' a group that this machine can't build holds no icon to launch
                        End Try
                    Next
                    If icon Is Nothing Then
                        Throw New ArgumentException("unknown icon: " & name)
                    End If
                    icon.Launch()
                    Console.WriteLine("launched " & name)
                Case Else
                    Throw New ArgumentException("unknown command: " & command & " (list, get CLASS, set CLASS on|off|N, select CLASS I, launch CLASS, icons, launch-icon NAME)")
            End Select
            Return 0
        Catch ex As Exception
            If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then
                ex = ex.InnerException
            End If
            Console.WriteLine("error: " & OneLine(ex))
            Return 1
        End Try
    End Function

    ''' <summary>The exception's message on one line, or its type where the message is empty.</summary>
    Private Function OneLine(ByVal ex As Exception) As String
        Return If(ex.Message = "", ex.GetType().FullName, ex.Message.Replace(Environment.NewLine, " "))
    End Function

    ''' <summary>Creates each public class of the plug-in that implements a host interface, as the host does.</summary>
    Private Function CreateItems() As List(Of Object)
        Dim items As New List(Of Object)
        For Each t As Type In _plugin.GetExportedTypes().OrderBy(Function(x) x.Name)
            If Not t.IsClass OrElse t.IsAbstract OrElse Not Kinds.Any(Function(k) k.IsAssignableFrom(t)) Then
                Continue For
            End If
            If t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                items.Add(Activator.CreateInstance(t))
            ElseIf t.GetConstructor({GetType(String), GetType(String)}) IsNot Nothing Then
                ' The host gives a backup launcher a folder of its own and a .reg file name.
                Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "RegistryBackups")
                Directory.CreateDirectory(folder)
                items.Add(Activator.CreateInstance(t, folder & Path.DirectorySeparatorChar, "registry.reg"))
            End If
        Next
        Return items
    End Function

    Private Function Find(ByVal args As String(), ByVal argumentCount As Integer) As Object
        If args.Length < argumentCount Then
            Throw New ArgumentException("missing arguments for " & args(0))
        End If
        Dim item As Object = CreateItems().FirstOrDefault(Function(i) i.GetType().Name = args(1))
        If item Is Nothing Then
            Throw New ArgumentException("unknown class: " & args(1))
        End If
        Return item
    End Function

    Private Function Icons(ByVal group As String) As IProgramsLauncherIcon()
        Return DirectCast(_plugin.GetType("ProgramIcon", True).GetMethod(group).Invoke(Nothing, Nothing), IProgramsLauncherIcon())
    End Function

    ''' <summary>One line: class, kind, marks, Name, Description and state.</summary>
    Private Function Describe(ByVal item As Object) As String
        Dim t As Type = item.GetType()
        Dim kind As String = Kinds.First(Function(k) k.IsAssignableFrom(t)).Name
        Dim marks As String = String.Concat(
            If(t.IsDefined(GetType(VistaOnlyAttribute), False), " [VistaOnly]", ""),
            If(t.IsDefined(GetType(WaitFormUserAttribute), False), " [WaitFormUser]", ""))
        Dim name As String = CStr(t.GetInterface(kind).GetProperty("Name").GetValue(item))
        Dim description As String = CStr(t.GetInterface(kind).GetProperty("Description").GetValue(item))
        Dim state As String = ""
        If TypeOf item Is IBooleanTweaker Then
            state = If(DirectCast(item, IBooleanTweaker).Value, "on", "off")
        ElseIf TypeOf item Is IIntervalSelecter Then
            Dim slider As IIntervalSelecter = DirectCast(item, IIntervalSelecter)
            state = String.Format("{0} (min {1}, max {2}, step {3})", slider.Value, slider.MinVal, slider.MaxVal, slider.Step)
        ElseIf TypeOf item Is ISelectTweaker Then
            Dim options As IBooleanTweaker() = DirectCast(item, ISelectTweaker).Values
            Dim chosen As String = String.Join(",", Enumerable.Range(0, options.Length).Where(Function(i) options(i).Value))
            state = "selected " & If(chosen = "", "none", chosen) & " of " & options.Length
        End If
        Return String.Format("{0} [{1}]{2} name=""{3}"" description=""{4}"" {5}", t.Name, kind, marks, name, description, state).TrimEnd()
    End Function

End Module
