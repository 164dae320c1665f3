Public Class InvoiceApiTests

    <Fact>
    Public Sub NewClientTakesUrlFromSettingAndDropsDefaultCredentialsOnlyWhenNotPinned()
        Dim api As New PelnozoAPI.InvoiceAPI()
        Assert.Equal("http://localhost:18080/InvoiceAPI", api.Url)
        Assert.True(api.UseDefaultCredentials)
        api.Url = "http://invoices.example/InvoiceAPI"
        Assert.False(api.UseDefaultCredentials)

        Dim pinned As New PelnozoAPI.InvoiceAPI()
        pinned.UseDefaultCredentials = True
        pinned.Url = "http://invoices.example/InvoiceAPI"
        Assert.True(pinned.UseDefaultCredentials)
    End Sub

End Class
