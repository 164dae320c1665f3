''' <summary>
''' Runs the PelnozoAPI.InvoiceAPI SOAP client, and at the end the PelnozoAPI_O one, against the
''' InvoiceServiceStub inside the StubServer that StandIn starts on port 18080, asserting the exact
''' "0|detail" or "Exx|message" strings that stub builds. The stub's tables and per-period number
''' counters live for the whole test run and are never reset, so each test keeps to its own office
''' id (N1 to N7), period and invoice numbers. The expected blocks such as 00000000 to 00000049 hold
''' only because no other test takes numbers for the same year and month first. Parallelization is
''' switched off for the assembly, so the shared state is touched by one test at a time.
''' </summary>
Public Class InvoiceApiTests

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets a fresh client and Url or credential
    ''' changes made in one test do not carry into another.
    ''' </summary>
    Private ReadOnly api As New PelnozoAPI.InvoiceAPI()

    Public Sub New(standIn As StandIn)
    End Sub

    <Fact>
    Public Sub NewClientTakesUrlFromSettingAndDropsDefaultCredentialsOnlyWhenNotPinned()
        ' This default must match the port the test StubServer listens on, or every other call in
        ' this class fails to connect.
        Assert.Equal("http://localhost:18080/InvoiceAPI", api.Url)
        Assert.True(api.UseDefaultCredentials)
        ' Only the property is set here; no request goes to this host.
        api.Url = "http://invoices.example/InvoiceAPI"
        Assert.False(api.UseDefaultCredentials)

        Dim pinned As New PelnozoAPI.InvoiceAPI()
        pinned.UseDefaultCredentials = True
        pinned.Url = "http://invoices.example/InvoiceAPI"
        Assert.True(pinned.UseDefaultCredentials)
    End Sub

    <Fact>
    Public Sub ApplyCheckTakeCheckHandsOutTheNextBlockOfThePeriod()
        ' Ids count up across the whole run (applications.Count + 1), so the id is read from field
        ' 1 of "0|<id>" rather than asserted.
        Dim applyId As String = api.ApplyInvoiceNumber("2031", "01", "N1", "1", "P1").Split("|"c)(1)
        Assert.Equal("0|applied", api.CheckInvoiceNumber(applyId, "N1", "1", "P1"))
        ' The first take for period 2031/01 gets numbers 0 to 49 (BlockSize 50), padded to eight
        ' digits under track AB, and moves that period's counter to 50.
        Assert.Equal("0|AB|00000000|00000049", api.TakeInvoiceNumber(applyId, "N1", "1", "P1"))
        Assert.Equal("0|taken|AB|00000000|00000049", api.CheckInvoiceNumber(applyId, "N1", "1", "P1"))
        ' A refused second take leaves the counter at 50, which the register case below relies on.
        Assert.Equal("E02|numbers already taken", api.TakeInvoiceNumber(applyId, "N1", "1", "P1"))

        ' The registration is filed under the same period key "2031/01", so its block continues at
        ' 50 and ends at 99.
        Dim registerId As String = api.RegisterInvoiceNumber("2031", "01", "07", "N1", "1", "P1").Split("|"c)(1)
        Assert.NotEqual(applyId, registerId)
        Assert.Equal("0|AB|00000050|00000099", api.TakeInvoiceNumber(registerId, "N1", "1", "P1"))
    End Sub

    <Fact>
    Public Sub UnknownApplyIdIsAnError()
        Assert.Equal("E01|unknown applyid", api.CheckInvoiceNumber("no-such-id", "N1", "1", "P1"))
        Assert.Equal("E01|unknown applyid", api.TakeInvoiceNumber("no-such-id", "N1", "1", "P1"))
    End Sub

    <Fact>
    Public Sub UploadedInvoiceIsVoidedOrCancelledAndItsStatusFollows()
        Assert.Equal("0|AA10000001", api.UploadInvoice(InvoiceXml("AA10000001"), "N2", "1", "P1"))
        Assert.Equal("0|uploaded", api.QueryInvoiceStatus("AA10000001", "20310105", "N2", "1", "P1"))
        ' Void reads only the number from the XML and changes the kept entry's status, leaving its
        ' date and office.
        Assert.Equal("0|AA10000001", api.UploadVoidInvoice(InvoiceXml("AA10000001"), "N2", "1", "P1"))
        Assert.Equal("0|void", api.QueryInvoiceStatus("AA10000001", "20310105", "N2", "1", "P1"))

        api.UploadInvoice(InvoiceXml("AA10000002"), "N2", "1", "P1")
        Assert.Equal("0|AA10000002", api.UploadCancelInvoice(InvoiceXml("AA10000002"), "N2", "1", "P1"))
        Assert.Equal("0|cancelled", api.QueryInvoiceStatus("AA10000002", "20310105", "N2", "1", "P1"))
        Assert.Equal("E06|AA10000002 not found", api.QueryInvoiceStatus("AA10000002", "20310106", "N2", "1", "P1"))
    End Sub

    <Fact>
    Public Sub UploadRefusesBadXmlMissingOrRepeatedNumbersAndVoidRefusesUnknownOnes()
        ' The unclosed element makes XElement.Parse throw, which the stub turns into E03.
        Assert.Equal("E03|xml does not parse", api.UploadInvoice("<Invoice>", "N3", "1", "P1"))
        Assert.Equal("E04|no InvoiceNumber", api.UploadInvoice("<Invoice><InvoiceDate>20310105</InvoiceDate></Invoice>", "N3", "1", "P1"))
        api.UploadInvoice(InvoiceXml("AA20000001"), "N3", "1", "P1")
        Assert.Equal("E05|AA20000001 already uploaded", api.UploadInvoice(InvoiceXml("AA20000001"), "N3", "1", "P1"))
        Assert.Equal("E06|AA29999999 not found", api.UploadVoidInvoice(InvoiceXml("AA29999999"), "N3", "1", "P1"))
    End Sub

    <Fact>
    Public Sub AllowanceIsUploadedAndCancelledAndOfficeInfoCountsWhatTheOfficeSent()
        Dim allowanceXml As String = "<Allowance><Main><AllowanceNumber>AL0001</AllowanceNumber><AllowanceDate>20310110</AllowanceDate></Main></Allowance>"
        Assert.Equal("0|AL0001", api.UploadAllowance(allowanceXml, "N4", "1", "P1"))
        Assert.Equal("0|AL0001", api.UploadCancelAllowance(allowanceXml, "N4", "1", "P1"))
        Assert.Equal("E06|AL0002 not found", api.UploadCancelAllowance(allowanceXml.Replace("AL0001", "AL0002"), "N4", "1", "P1"))

        api.ApplyInvoiceNumber("2031", "03", "N4", "1", "P1")
        api.UploadInvoice(InvoiceXml("AA30000001"), "N4", "1", "P1")
        ' The count includes an application whose numbers were never taken and an allowance that
        ' was cancelled, since cancelling only changes the status.
        Assert.Equal("0|N4|applications=1|invoices=1|allowances=1", api.QueryOfficeInfo("N4", "1", "P1"))
    End Sub

    <Fact>
    Public Sub LoveCodesAndClockComeFromTheService()
        Assert.Equal("0|919,5380,8585", api.QueryLoveCode("N5", "1", "P1"))
        ' Substring(2) drops the "0|" prefix; the stub reads the same machine clock, so a minute
        ' either way is enough.
        Dim clock As DateTime = DateTime.ParseExact(api.DateTimeSync("N5", "1", "P1").Substring(2), "yyyy-MM-dd HH:mm:ss", Nothing)
        Assert.InRange(clock, DateTime.Now.AddMinutes(-1), DateTime.Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub AsyncCallRaisesCompletedWithResultAndUserStateAndCancelAsyncCancelsAPendingCall()
        Dim done As New TaskCompletionSource(Of PelnozoAPI.QueryLoveCodeCompletedEventArgs)()
        AddHandler api.QueryLoveCodeCompleted, Sub(sender, e) done.TrySetResult(e)
        ' The last argument is the user state, which comes back unchanged on the completed event
        ' args.
        api.QueryLoveCodeAsync("N6", "1", "P1", "first")
        Assert.True(done.Task.Wait(10000))
        Assert.Equal("0|919,5380,8585", done.Task.Result.Result)
        Assert.Equal("first", done.Task.Result.UserState)

        ' Port 0 gets a free port; the listener is started but never accepts, so the SOAP call
        ' waits for a reply and is still pending when CancelAsync runs.
        Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        silent.Start()
        api.Url = "http://localhost:" & CType(silent.LocalEndpoint, Net.IPEndPoint).Port & "/InvoiceAPI"
        Dim cancelled As New TaskCompletionSource(Of PelnozoAPI.DateTimeSyncCompletedEventArgs)()
        AddHandler api.DateTimeSyncCompleted, Sub(sender, e) cancelled.TrySetResult(e)
        api.DateTimeSyncAsync("N6", "1", "P1", "pending")
        ' CancelAsync picks out the pending call by the same user state given to
        ' DateTimeSyncAsync.
        api.CancelAsync("pending")
        Assert.True(cancelled.Task.Wait(10000))
        Assert.True(cancelled.Task.Result.Cancelled)
        ' Reading Result from cancelled event args throws InvalidOperationException instead of
        ' returning a value.
        Assert.Throws(Of InvalidOperationException)(Function() cancelled.Task.Result.Result)
        silent.Stop()
    End Sub

    <Fact>
    Public Sub SecondClientReachesTheServiceThroughItsOwnSetting()
        Dim other As New PelnozoAPI_O.InvoiceAPI()
        ' The StubServer sends every POST outside /customer/api/ to the same SOAP stub, so this
        ' path reaches the same tables as /InvoiceAPI.
        Assert.Equal("http://localhost:18080/InvoiceAPI_O", other.Url)
        Dim applyId As String = other.ApplyInvoiceNumber("2031", "05", "N7", "1", "P1").Split("|"c)(1)
        ' Period 2031/05 is used by no other test, so its block again starts at 00000000.
        Assert.Equal("0|AB|00000000|00000049", other.TakeInvoiceNumber(applyId, "N7", "1", "P1"))
    End Sub

    ''' <summary>
    ''' Every invoice built here carries the date 20310105, which the status queries repeat.
    ''' </summary>
    Private Shared Function InvoiceXml(number As String) As String
        Return "<Invoice><Main><InvoiceNumber>" & number & "</InvoiceNumber><InvoiceDate>20310105</InvoiceDate></Main></Invoice>"
    End Function

End Class
