Imports Xunit
Imports PeldaTo

Public Class SmokeTests
    <Fact>
    Public Sub Dec2Bin_Works()
        Assert.NotNull(DraroFen_Math.Dec2Bin(5, False))
    End Sub
End Class
