Imports Interfaces

''' <summary>
''' Orders program icons by Name.
''' </summary>
Public Class CompareNames
    Implements IComparer(Of IProgramsLauncherIcon)

    ''' <summary>
    ''' Uses String.Compare's culture-sensitive, case-sensitive order; a Nothing Name sorts before
    ''' any text, and a Nothing icon throws.
    ''' </summary>
    Public Function Compare(ByVal x As IProgramsLauncherIcon, ByVal y As IProgramsLauncherIcon) As Integer Implements IComparer(Of IProgramsLauncherIcon).Compare
        Return String.Compare(x.Name, y.Name)
    End Function

End Class
