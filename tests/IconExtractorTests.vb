Imports System.Drawing
Imports Xunit

Public Class IconExtractorTests

    <Fact>
    Public Sub ImageTurnsIntoAnIconOfItsSize()
        Using image As New Bitmap(32, 32)
            ' The icon is expected to keep the bitmap's 32 by 32 size.
            Dim icon As Icon = IconExtractor.ConvertImageToIcon(image)
            Assert.Equal(New Size(32, 32), icon.Size)
        End Using
    End Sub

End Class
