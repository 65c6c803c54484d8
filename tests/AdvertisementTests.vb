''' <summary>
''' Null or empty arrays convert to an empty string, while an empty string converts to Nothing.
''' </summary>
Public Class AdvertisementTests
    <Fact>
    Public Sub ConvertKeepsEmptyCasesApart()
        Assert.Equal("", Advertisement.Convert(Nothing))
        Assert.Null(Advertisement.Convert(""))
        Assert.Equal("", Advertisement.Convert(New Advertisement() {}))
    End Sub
End Class
