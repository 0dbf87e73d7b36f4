' Builds launcher entries for programs under the Windows system, Windows and Program Files
' folders, grouped by category through shared factory functions. Each Get...Icons function passes
' its candidates through CreateIcon, which yields Nothing for any path that is not an existing
' file. SortMaintenanceIconsList then drops those Nothing entries and orders the rest with
' CompareNames before the list is returned as an array. No member changes an instance's fields
' after CreateIcon sets the icon, and Launch logs a failed start instead of throwing.
Imports System.IO
Imports Interfaces
Imports Localizator

#Region " Maintenance icon "

Public Class ProgramIcon
	Implements IProgramsLauncherIcon

	Private _name As String
	Private _description As String
	Private _programPath As String
	Private _programParammeters As String
	''' <summary>
	''' Picks which Process.Start call Launch makes; it does not stop CreateIcon from checking that
	''' the file exists.
	''' </summary>
	Private _mayNotExists As Boolean
	''' <summary>
	''' Filled only by CreateIcon after construction, so an instance built directly with New keeps
	''' Nothing here.
	''' </summary>
	Private _icon As Icon

	''' <summary>
	''' Stores the values without checking that the path exists; CreateIcon is the route that does
	''' that check and sets the icon.
	''' </summary>
	Public Sub New(ByVal name As String, ByVal desc As String, ByVal programPath As String, ByVal programParammeters As String, ByVal mayNotExists As Boolean)
		Me._name = name
		Me._description = desc
		Me._programPath = programPath
		Me._programParammeters = programParammeters
		Me._mayNotExists = mayNotExists
	End Sub

	Public ReadOnly Property Name() As String Implements IProgramsLauncherIcon.Name
		Get
			Return Me._name
		End Get
	End Property

	''' <summary>
	''' Any exception from Process.Start is wrapped in a new exception and handed to
	''' ErrorHandler.Log, so a failed launch never reaches the caller.
	''' </summary>
	Public Sub Launch() Implements IProgramsLauncherIcon.Launch
		Try
			' When the flag is set, the stored _programPath is not passed here; only the
			' parameters go to Process.Start.
			If Me._mayNotExists Then
				Process.Start("", Me._programParammeters)
			Else
				Process.Start(Me._programPath, Me._programParammeters)
			End If
		Catch ex As Exception
			ErrorHandler.Log(New Exception(String.Format("", Me._programPath, Me._programParammeters, ex))) 'do not localize, rare case
		End Try

	End Sub

	Public ReadOnly Property Description() As String Implements IProgramsLauncherIcon.Description
		Get
			Return Me._description
		End Get
	End Property

	''' <summary>
	''' Declared Private but bound to the interface member, so it can be read only through an
	''' IProgramsLauncherIcon reference.
	''' </summary>
	Private ReadOnly Property Icon() As Icon Implements IProgramsLauncherIcon.Icon
		Get
			Return Me._icon
		End Get
	End Property

	''' <summary>
	''' Builds 19 candidates, so the result holds between 0 and 19 entries depending on which files
	''' exist on this machine.
	''' </summary>
	Public Shared Function GetSystemIcons() As IProgramsLauncherIcon()
		Dim systemFolder As String = Environment.SystemDirectory
		' The Windows folder is taken as the parent of the system folder, e.g. C:\Windows\System32
		' gives C:\Windows.
		Dim windowsFolder As String = Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.System)).ToString

		' Every candidate is built, and its file checked, on each call; nothing is cached between
		' calls.
		Dim list As New List(Of IProgramsLauncherIcon)(New IProgramsLauncherIcon() { _
			CreateIcon(systemFolder + "", SG.Tr("", 2429), "", SG.Tr("", 2430), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2431), "", SG.Tr("", 2432), False), _
			CreateIcon(windowsFolder + "", SG.Tr("", 2433), "", SG.Tr("", 2434), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2172), "", SG.Tr("", 2435), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2171), "", SG.Tr("", 2436), False), _
			CreateIcon(windowsFolder + "", SG.Tr("", 2132), "", SG.Tr("", 2437), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2438), "", SG.Tr("", 2439), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2440), "", SG.Tr("", 2441), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2442), "", SG.Tr("", 2443), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2444), "", SG.Tr("", 2445), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 1913), "", SG.Tr("", 2446), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 1903), "", SG.Tr("", 2447), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 1099), "", SG.Tr("", 2448), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 1481), "", SG.Tr("", 2449), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2450), "", SG.Tr("", 2451), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2452), "", SG.Tr("", 2453), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2454), "", SG.Tr("", 2455), False), _
			CreateIcon(systemFolder + "", SG.Tr("", 2456), "", "", True), _
			CreateIcon(systemFolder + "", "", "", "", True) _
		})

		' Needed because CreateIcon returns Nothing for missing files, and those must not reach
		' the caller or the comparer.
		SortMaintenanceIconsList(list)
		Return list.ToArray
	End Function

	''' <summary>
	''' Builds 13 candidates, the first under Program Files. On 64-bit Windows a 32-bit process gets
	''' the x86 Program Files folder from GetFolderPath.
	''' </summary>
	Public Shared Function GetProgramFilesIcons() As IProgramsLauncherIcon()
		Dim systemFolder As String = Environment.SystemDirectory
		Dim programFilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
		Dim list As New List(Of IProgramsLauncherIcon)(New IProgramsLauncherIcon() {CreateIcon(programFilesFolder + "", SG.Tr("", 2457), "", SG.Tr("", 2458), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2459), "", SG.Tr("", 2460), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2461), "", SG.Tr("", 2462), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 1055), "", SG.Tr("", 1376), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2463), "", SG.Tr("", 2464), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2465), "", SG.Tr("", 2466), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2467), "", SG.Tr("", 2468), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2469), "", SG.Tr("", 2470), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2471), "", SG.Tr("", 2472), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2005), "", SG.Tr("", 2473), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2082), "", SG.Tr("", 2474), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2475), "", SG.Tr("", 2476), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 1999), "", SG.Tr("", 2477), False)})
		SortMaintenanceIconsList(list)
		Return list.ToArray
	End Function

	''' <summary>
	''' Builds 12 candidates; several pass True for the flag together with an empty description.
	''' </summary>
	Public Shared Function GetAdminToolIcons() As IProgramsLauncherIcon()
		Dim systemFolder As String = Environment.SystemDirectory
		Dim list As New List(Of IProgramsLauncherIcon)(New IProgramsLauncherIcon() {CreateIcon(systemFolder + "", SG.Tr("", 1982), "", SG.Tr("", 2478), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2479), "", SG.Tr("", 2480), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2481), "", SG.Tr("", 2482), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2483), "", "", True), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2484), "", "", True), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2485), "", SG.Tr("", 2486), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2487), "", "", True), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2488), "", SG.Tr("", 2489), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2490), "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2491), "", "", True), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2492), "", "", True)})
		SortMaintenanceIconsList(list)
		Return list.ToArray
	End Function

	''' <summary>
	''' Builds 16 candidates, two of them under Program Files. The last seven pass empty names and
	''' True for the flag.
	''' </summary>
	Public Shared Function GetAccessoryIcons() As IProgramsLauncherIcon()
		Dim systemFolder As String = Environment.SystemDirectory
		Dim programFilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
		Dim list As New List(Of IProgramsLauncherIcon)(New IProgramsLauncherIcon() {CreateIcon(programFilesFolder + "", SG.Tr("", 2493), "", SG.Tr("", 2494), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2495), "", SG.Tr("", 2496), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2497), "", SG.Tr("", 2498), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2499), "", SG.Tr("", 2500), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2501), "", SG.Tr("", 2502), False), _
		 CreateIcon(programFilesFolder + "", SG.Tr("", 2503), "", SG.Tr("", 2504), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 1106), "", SG.Tr("", 2505), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2157), "", SG.Tr("", 2506), False), _
		 CreateIcon(systemFolder + "", SG.Tr("", 2507), "", SG.Tr("", 2508), False), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True), _
		 CreateIcon(systemFolder + "", "", "", "", True)})
		SortMaintenanceIconsList(list)
		Return list.ToArray
	End Function

	''' <summary>
	''' Builds 18 candidates; two resolve under Program Files and the rest under the system folder.
	''' </summary>
	Public Shared Function GetControlPanelIcons() As IProgramsLauncherIcon()

		Dim systemFolder As String = Environment.SystemDirectory
		Dim programFilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)

		Dim list As New List(Of IProgramsLauncherIcon)(New IProgramsLauncherIcon() {
			CreateIcon(systemFolder + "", SG.Tr("", 2509), "", SG.Tr("", 2510), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2511), "", SG.Tr("", 2512), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2513), "", SG.Tr("", 2514), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2515), "", SG.Tr("", 2516), False),
			CreateIcon(programFilesFolder + "", SG.Tr("", 2517), "", SG.Tr("", 2518), False),
			CreateIcon(programFilesFolder + "", SG.Tr("", 2519), "", SG.Tr("", 2520), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2521), "", SG.Tr("", 2522), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2523), "", SG.Tr("", 2524), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2525), "", SG.Tr("", 2526), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2527), "", SG.Tr("", 2528), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2529), "", SG.Tr("", 2530), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2531), "", SG.Tr("", 2532), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2098), "", SG.Tr("", 2533), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2534), "", SG.Tr("", 2535), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2536), "", SG.Tr("", 2537), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2538), "", SG.Tr("", 2539), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2540), "", SG.Tr("", 2541), False),
			CreateIcon(systemFolder + "", SG.Tr("", 2542), "", SG.Tr("", 2543), False)
			})
		SortMaintenanceIconsList(list)
		Return list.ToArray
	End Function

	''' <summary>
	''' Returns Nothing unless File.Exists is true. That check is false for null, empty or directory
	''' paths and for paths the process cannot access, so callers must filter Nothing out. The check
	''' runs whatever mayNotExists is set to.
	''' </summary>
	Public Shared Function CreateIcon(ByVal programPath As String, _
	  ByVal name As String, ByVal programParams As String, ByVal description As String, ByVal mayNotExists As Boolean) _
	  As IProgramsLauncherIcon

		If File.Exists(programPath) Then
			Dim output As New ProgramIcon(name, description, programPath, programParams, mayNotExists)
			' Extracts the small shell icon right after construction, because the constructor
			' itself never sets _icon.
			output._icon = IconExtractor.GetShellIcon(programPath, IconExtractor.IconSize.Small, Nothing)
			Return output
		End If

		Return Nothing
	End Function

	''' <summary>
	''' Works in place on the caller's list: first removes every Nothing entry, then sorts the rest,
	''' so the comparer never receives Nothing.
	''' </summary>
	Private Shared Sub SortMaintenanceIconsList(ByVal list As System.Collections.Generic.List(Of IProgramsLauncherIcon))
		'removing nothings
		Dim i As Integer = 0
		' list.Count is re-read on each pass, because RemoveAt shrinks the list inside the loop.
		Do While i < list.Count
			' The index advances only when an item is kept, so runs of Nothing are each checked.
			' For [A, Nothing, Nothing, B], i stays at 1 through two removals, then B at index 1
			' is kept and the loop ends at i = 2 with [A, B].
			If list.Item(i) Is Nothing Then
				list.RemoveAt(i)
			Else
				i += 1
			End If
		Loop
		' Orders the remaining entries with CompareNames after filtering, so the arrays returned
		' by the Get...Icons functions come out in that order.
		list.Sort(New CompareNames())

	End Sub
End Class

#End Region
