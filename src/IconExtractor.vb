Imports System.Runtime.InteropServices
Imports System.Text

Public Module IconExtractor
    ''' <summary>
    ''' Получает изображение заданного класса из переданного файла
    ''' </summary>
    ''' <param name="filepath"></param>
    ''' <param name="res"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadIconBitmap(ByVal filepath As String, ByVal res As Integer) As Bitmap
        Try
            Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim myModule As Reflection.Module = myAssembly.GetModules()(0)
            Dim ptrInst As IntPtr = Marshal.GetHINSTANCE(myModule)
            Dim ptrIcon As IntPtr = ExtractIcon(ptrInst, filepath, res)
            Dim iconBitmap As Bitmap = Bitmap.FromHicon(ptrIcon)
            DestroyIcon(ptrIcon.ToInt32())
            Return iconBitmap
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Возвращает иконку по заданному пути
    ''' </summary>
    ''' <param name="filepath"></param>
    ''' <param name="resolution"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadIconFromFile(ByVal filepath As String, ByVal resolution As Integer) As Icon
        Try
            Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim myModule As Reflection.Module = myAssembly.GetModules()(0)
            Dim ptrInst As IntPtr = Marshal.GetHINSTANCE(myModule)
            Dim ptrIcon As IntPtr = ExtractIcon(ptrInst, filepath, resolution)
            If ptrIcon.ToInt32() = 0 Then
                Return Nothing
            ElseIf ptrIcon.ToInt32() = 1 Then
                Return Nothing
            Else
                Return Icon.FromHandle(ptrIcon)
            End If
        Catch
        End Try
        Return Nothing
    End Function

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Private Structure ShellFileInfo
        Public Handle As IntPtr                    ' : Handle to the icon that represents the file
        Public IconIndex As Integer                ' : Index of the icon
        Public Attributes As Integer               ' : <<SFGAO_ flags>> for the file
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public DisplayName As String  ' : Display name (or path name) of the file
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public TypeName As String   ' : Name of the type of file
        Public Sub New(ByVal b As Boolean)
            Handle = IntPtr.Zero
            IconIndex = 0
            Attributes = 0
            DisplayName = Nothing
            TypeName = Nothing
        End Sub
    End Structure

    <Flags>
    Private Enum ShellIconFlags
        WithDisplayName = 512 '0x200     ' : get display name
        WithIcon = 256 '0x100     ' : get icon
        LargeIcon = 0 ' 0x0           ' : get large icon
        SmallIcon = 1 ' 0x1           ' : get small icon
        WithSysIconIndex = 16384 ' 0x4000     ' : get system icon index
        WithTypeName = 1024 ' 0x400     ' : get type name
        UseFileAttributes = 16 '0x10          ' : use passed dwFileAttribute
    End Enum

    Public Enum IconSize
        Large = ShellIconFlags.LargeIcon
        Small = ShellIconFlags.SmallIcon
    End Enum

    Private Declare Auto Function SHGetFileInfo Lib "shell32" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As ShellFileInfo, ByVal cbFileInfo As Integer, ByVal uFlags As ShellIconFlags) As Integer

    ''' <summary>
    ''' Возвращает иконку по расширению файла
    ''' </summary>
    ''' <param name="strPath">Строка, содержащая расширение файла</param>
    ''' <param name="type">Тип иконки</param>
    ''' <param name="strSavePath">Путь, по которому будет сохранена иконка. Если задан, то автоматически сохраняет иконку, не прерывая работы метода</param>
    ''' <returns>Иконка</returns>
    ''' <remarks></remarks>
    Public Function GetShellIcon(ByVal strPath As String, ByVal type As IconSize, Optional ByVal strSavePath As String = "") As Icon
        Try
            ' Создаём образец структуры
            Dim fi As New ShellFileInfo(True)
            ' Получаем размер этой структуры
            Dim cbFileInfo As Integer = Marshal.SizeOf(fi)
            ' Устанавливаем нужные флаги
            Dim uFlags As ShellIconFlags = ShellIconFlags.WithIcon Or ShellIconFlags.UseFileAttributes
            uFlags = CType(uFlags + type, ShellIconFlags)
            ' Получаем информацию
            SHGetFileInfo(strPath, 256, fi, cbFileInfo, uFlags)
            Dim shellIcon As Icon = Icon.FromHandle(fi.Handle)
            ' Save The FileStream
            If strSavePath IsNot Nothing Then
                If strSavePath <> "" Then
                    Dim fs As New System.IO.FileStream(strSavePath, IO.FileMode.Create)
                    shellIcon.Save(fs)
                    fs.Close()
                End If
            End If
            ' Возвращаем полученную иконку
            listOfIcons.Add(shellIcon)
            Return shellIcon
        Catch
        End Try
        Return Nothing
    End Function


    Public Function ExtractIconBitmap(ByVal strPath As String, ByVal iconIndex As Short, ByVal shell32 As Boolean) As Bitmap
        Try
            Dim hsmall As Integer = 0
            Dim hLarge As Integer = 0
            Dim NumIcons As Integer = ExtractIconEx(strPath, iconIndex, hLarge, hsmall, 1)
            If NumIcons > 0 Then
                Dim ptrIcon As IntPtr
                If shell32 Then
                    ptrIcon = New IntPtr(hsmall)
                Else
                    ptrIcon = New IntPtr(hLarge)
                End If
                Dim TempIcon As Bitmap = Bitmap.FromHicon(ptrIcon)
                If hsmall <> 0 Then
                    DestroyIcon(hsmall)
                End If
                If hLarge <> 0 Then
                    DestroyIcon(hLarge)
                End If
                Return TempIcon
            Else
                Return Nothing
            End If
        Catch
        End Try
        Return Nothing
    End Function


    Public Function ConvertImageToIcon(ByVal img As Image) As Icon
        Dim tempBit = New Bitmap(img)
        Dim hIcon As IntPtr = tempBit.GetHicon()
        Dim ic = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Try
            DestroyIcon(hIcon.ToInt32())
        Catch ex As TypeLoadException ' no user32.dll to release the handle with, as under Mono
        End Try
        tempBit.Dispose()
        Return ic
    End Function

    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As Integer) As Integer

    Private Declare Function ExtractIcon Lib "shell32.dll" Alias "ExtractIconA" (ByVal hInst As IntPtr, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As IntPtr

    Private Declare Function ExtractIconEx Lib "shell32.dll" Alias "ExtractIconExA" (ByVal lpszFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As Integer, ByRef phiconSmall As Integer, ByVal nIcons As Integer) As Integer

    Public Declare Unicode Function ReadIconResourceName Lib "shell32.dll" Alias "#62" (ByVal hOwner As IntPtr, ByVal pszIconPath As StringBuilder, ByVal cchIconPath As Integer, ByRef piIconIndex As Integer) As Integer

    Public Function ParseIconLocation(ByVal s As String) As String()
        Dim arr(1) As String
        If InStr(s, "::{") > 0 Then
            arr = s.Split(","c)
        Else
            arr(0) = s
            arr(1) = ","
        End If
        If arr(0).StartsWith("..") AndAlso arr(0).EndsWith(".cur") Then
            arr(0) = arr(0).Split(""""c)(1)
        End If
        If InStr(arr(0), ",") = 0 Then
            arr(0) = System.Environment.SystemDirectory & "\" & arr(0)
        End If
        Return arr
    End Function


    Private listOfIcons As New List(Of Icon)

End Module
