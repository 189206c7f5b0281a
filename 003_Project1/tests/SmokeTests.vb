Public Class SmokeTests
    <Fact>
    Public Sub NumToStr_IsReadable()
        Assert.Equal("3.5", NumToStr(3.5))
    End Sub
End Class
