Imports Xunit

Public Class SmokeTests
    <Fact>
    Public Sub PlugInContractHasItsMembers()
        Assert.NotNull(GetType(PlugIn_Interfaces.IPlugIn).GetMethod("usaDll"))
    End Sub
End Class
