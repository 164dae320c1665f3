''' <summary>
''' Drives recpCloud.recpCloud against the CloudApiStub in both StubServer instances that StandIn
''' starts, checking the reply string and also the JSON the stub kept. Replies are "/"-separated: a
''' status, a message, then the call's detail (a process id, or track, start and end), while a
''' refused call gives the stub's error code and message instead. The stub answers a call only when
''' its signature header matches an HMAC-SHA1 of the body's fields under the secret. Kept invoices
''' and allowances stay in dictionaries shared by every test, so each test uses its own numbers.
''' </summary>
Public Class RecpCloudTests

    Private Const Details As String = "[{""description"":""Tea"",""quantity"":1,""unit_price"":100,""amount"":100}]"
    Private ReadOnly cloud As New recpCloud.recpCloud()
    Private ReadOnly standIn As StandIn

    Public Sub New(standIn As StandIn)
        Me.standIn = standIn
    End Sub

    ''' <summary>
    ''' Only the number, donate mark, carrier id, mode and secret vary; the "919" argument is what
    ''' the donation case reads back as npo_ban, and the amounts 100 plus 5 give the total 105.
    ''' </summary>
    Private Function Issue(number As String, donateMark As String, carrierId1 As String, Optional tmode As String = "0", Optional secret As String = StandIn.Secret) As String
        Return cloud.updateRecp(tmode, StandIn.ApiKey, secret, number, "20310105", "10:00:00", "N", "1234", "00000000", "Buyer", "1", "0.05", donateMark,
                                "", carrierId1, "", "919", 100D, 0D, 0D, 5D, 105D, Details, "POS1")
    End Function

    <Fact>
    Public Sub ShowmsgGivesTheRegistrationString()
        Assert.Equal("dll 註冊成功", cloud.showmsg())
    End Sub

    <Fact>
    Public Sub UpdateRecpSendsDonationOrCarrierOrNeither()
        Assert.StartsWith("0/上傳成功/", Issue("CA00000001", "1", ""))
        ' The stub keeps the invoice JObject taken from the request body, so the fields recpCloud
        ' sent can be read back by invoice number.
        Dim donated As JObject = standIn.Test.Cloud.Invoices("CA00000001")
        Assert.Equal("919", CStr(donated("npo_ban")))
        Assert.Null(donated("carrier_type"))
        Assert.Equal(105D, CDec(donated("total_amount")))

        Assert.StartsWith("0/上傳成功/", Issue("CA00000002", "0", "/ABC1234"))
        Dim carried As JObject = standIn.Test.Cloud.Invoices("CA00000002")
        ' With donate mark "0" and a carrier id, the stored invoice must carry the carrier fields
        ' and no npo_ban.
        Assert.Equal("3J0002", CStr(carried("carrier_type")))
        Assert.Equal("/ABC1234", CStr(carried("carrier_id1")))
        Assert.Null(carried("npo_ban"))

        Assert.StartsWith("0/上傳成功/", Issue("CA00000003", "0", ""))
        Dim plain As JObject = standIn.Test.Cloud.Invoices("CA00000003")
        Assert.Null(plain("carrier_type"))
        Assert.Null(plain("npo_ban"))
    End Sub

    <Fact>
    Public Sub UpdateBrecpVoidsAnIssuedInvoice()
        Issue("CB00000001", "0", "")
        ' Only a void call (C0501) sets "void" on a kept invoice, and it gives 409 if the number
        ' was never issued, so the Issue call above must come first.
        Assert.StartsWith("0/上傳成功/", cloud.updateBrecp("0", StandIn.ApiKey, StandIn.Secret, "CB00000001", "20310102", "wrong buyer"))
        Assert.Equal("void", CStr(standIn.Test.Cloud.Invoices("CB00000001")("status")))
    End Sub

    <Fact>
    Public Sub UpdateDrecpIssuesAndUpdateBdrecpVoidsAnAllowance()
        Assert.StartsWith("0/上傳成功/", cloud.updateDrecp("0", StandIn.ApiKey, StandIn.Secret, "DA0001", "20310110", "00000000", "Buyer", "1", 5D, 105D, Details))
        Assert.Equal(105D, CDec(standIn.Test.Cloud.Allowances("DA0001")("total_amount")))
        ' The allowance void finds "DA0001" only because updateDrecp kept it on the line above.
        Assert.StartsWith("0/上傳成功/", cloud.updateBdrecp("0", StandIn.ApiKey, StandIn.Secret, "DA0001", "20310110"))
        Assert.Equal("void", CStr(standIn.Test.Cloud.Allowances("DA0001")("status")))
    End Sub

    <Fact>
    Public Sub SearchRecpReturnsTheResultOfAnUpload()
        ' The stub numbers processes from 1 across the whole server, so the id is read from field
        ' 2 of the reply.
        Dim processId As String = Issue("CC00000001", "0", "").Split("/"c)(2)
        Assert.Equal("0/C0401 CC00000001 processed", cloud.searchRecp("0", StandIn.ApiKey, StandIn.Secret, processId))
        Assert.Equal("1/unknown process_id", cloud.searchRecp("0", StandIn.ApiKey, StandIn.Secret, "no-such-process"))
    End Sub

    <Fact>
    Public Sub GetRecpReturnsTheNextRangeAndTheServiceErrorForABadLength()
        Assert.Equal("0/取號成功/AB/00000000/00000049", cloud.GetRecp("0", StandIn.ApiKey, StandIn.Secret, "2031", "02", "50"))
        ' The period counter moved by 50 on the line above, so a length of 10 gives 00000050 to
        ' 00000059.
        Assert.Equal("0/取號成功/AB/00000050/00000059", cloud.GetRecp("0", StandIn.ApiKey, StandIn.Secret, "2031", "02", "10"))
        ' A length of 0 fails the stub's check and gives 422, with the detail fields left empty.
        Assert.Equal("422/length must be a positive number///", cloud.GetRecp("0", StandIn.ApiKey, StandIn.Secret, "2031", "02", "0"))
    End Sub

    <Fact>
    Public Sub HashStringIsBase64HmacSha1()
        Assert.Equal("7/zfauXrL6LSdBbV8YTfnCWafHk=", cloud.HashString("what do ya want for nothing?", "Jefe"))
    End Sub

    <Fact>
    Public Sub WrongSecretGivesTheServiceError()
        ' The stub checks the signature before storing, so nothing is kept under this number.
        Assert.Equal("402/wrong signature/", Issue("CD00000001", "0", "", secret:="not-the-secret"))
        Assert.False(standIn.Test.Cloud.Invoices.ContainsKey("CD00000001"))
    End Sub

    <Fact>
    Public Sub TmodeOtherThanZeroGoesToTheProductionHost()
        ' A tmode other than "0" must reach the production StubServer on port 18081, leaving the
        ' test server's table untouched.
        Assert.StartsWith("0/上傳成功/", Issue("CE00000001", "0", "", tmode:="1"))
        Assert.True(standIn.Production.Cloud.Invoices.ContainsKey("CE00000001"))
        Assert.False(standIn.Test.Cloud.Invoices.ContainsKey("CE00000001"))
    End Sub

End Class
