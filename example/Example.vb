' Example host program: one short flow through both libraries against the stand-in on this
' machine (see App.config), printing each result as it comes back.
Module Example

    Sub Main()
        ' Year, month and an invoice date such as 20310105 all come from one clock reading
        ' pattern; the same invoiceDate goes into the uploaded XML and the status query, which
        ' only finds the invoice when both dates match.
        Dim year As String = DateTime.Now.ToString("yyyy")
        Dim month As String = DateTime.Now.ToString("MM")
        Dim invoiceDate As String = DateTime.Now.ToString("yyyyMMdd")

        Dim api As New PelnozoAPI.InvoiceAPI()
        Dim applied As String = api.ApplyInvoiceNumber(year, month, "OFFICE1", "1", "POS1")
        Console.WriteLine("ApplyInvoiceNumber: " & applied)
        ' The reply to ApplyInvoiceNumber is "0|<applyid>", so field 1 is the id that
        ' TakeInvoiceNumber needs.
        Dim taken As String = api.TakeInvoiceNumber(applied.Split("|"c)(1), "OFFICE1", "1", "POS1")
        Console.WriteLine("TakeInvoiceNumber:  " & taken)
        Dim block() As String = taken.Split("|"c)
        ' A taken block such as "0|AB|00000000|00000049" gives the track and first number joined,
        ' "AB00000000", used as the invoice number.
        Dim number As String = block(1) & block(2)
        Dim invoiceXml As String = "<Invoice><Main><InvoiceNumber>" & number & "</InvoiceNumber><InvoiceDate>" & invoiceDate & "</InvoiceDate></Main></Invoice>"
        Console.WriteLine("UploadInvoice:      " & api.UploadInvoice(invoiceXml, "OFFICE1", "1", "POS1"))
        Console.WriteLine("QueryInvoiceStatus: " & api.QueryInvoiceStatus(number, invoiceDate, "OFFICE1", "1", "POS1"))

        Dim apiKey As String = ConfigurationManager.AppSettings("api_key")
        Dim secret As String = ConfigurationManager.AppSettings("secret")
        Dim cloud As New recpCloud.recpCloud()
        ' The reply splits into status, message, track, start and end, as in
        ' "0/…/AB/00000000/00000049", so range(2) & range(3) is again a track plus first number.
        Dim range() As String = cloud.GetRecp("0", apiKey, secret, year, month, "50").Split("/"c)
        Console.WriteLine("GetRecp:            " & String.Join("/", range))
        Dim issued As String = cloud.updateRecp("0", apiKey, secret, range(2) & range(3), invoiceDate, DateTime.Now.ToString("HH:mm:ss"), "N", "1234",
                                                "00000000", "Buyer", "1", "0.05", "0", "", "", "", "", 100D, 0D, 0D, 5D, 105D,
                                                "[{""description"":""Tea"",""quantity"":1,""unit_price"":100,""amount"":100}]", "POS1")
        Console.WriteLine("updateRecp:         " & issued)
        ' Field 2 of the updateRecp reply is the process id that searchRecp looks up.
        Console.WriteLine("searchRecp:         " & cloud.searchRecp("0", apiKey, secret, issued.Split("/"c)(2)))
    End Sub

End Module
