Public Class StringTableTests

    <Fact>
    Public Sub HiddenStringsReadThroughStringsResAsEmpty()
        Assert.Same(A.StringsRes.GetString(747), A.EM.C(747))
        Assert.Equal(String.Empty, A.EM.C(79858))
        Assert.Equal(String.Empty, Telsavex.mc.mcStrings.Er9867)
    End Sub

End Class
