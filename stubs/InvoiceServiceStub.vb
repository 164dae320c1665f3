' Stand-in for the outside SOAP invoice web service that erecpapi's two InvoiceAPI clients call.
' It reads the document/literal request, runs the operation on what it keeps in memory and
' answers "0" or "0|detail" on success and "Exx|message" on error (see the README).
Public Class InvoiceServiceStub

    Public Const Track As String = "AB"
    Public Const BlockSize As Integer = 50

    Private Class Application
        Public Period, InvoiceType, OfficeId, Numbers As String
    End Class

    Private Class Document
        Public IssueDate, OfficeId, Status As String
    End Class

    Private ReadOnly applications As New Dictionary(Of String, Application)
    Private ReadOnly nextNumber As New Dictionary(Of String, Integer)
    Private ReadOnly invoices As New Dictionary(Of String, Document)
    Private ReadOnly allowances As New Dictionary(Of String, Document)
    Private ReadOnly loveCodes As String() = {"919", "5380", "8585"}

    ' The body element names the operation and its unqualified children carry the parameters; the
    ' reply is <operationResponse> in the request's namespace, or a SOAP Fault (HTTP 500).
    Public Function Answer(envelope As String, ByRef status As Integer) As String
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim request As XElement = XDocument.Parse(envelope).Root.Element(soap + "Body").Elements().First()
        Dim result As String = Run(request.Name.LocalName, Function(name) CStr(request.Element(name)))
        Dim content As XElement
        If result Is Nothing Then
            status = 500
            content = <soap:Fault xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/">
                          <faultcode>soap:Client</faultcode>
                          <faultstring>unknown operation <%= request.Name.LocalName %></faultstring>
                      </soap:Fault>
        Else
            content = New XElement(request.Name.Namespace + (request.Name.LocalName & "Response"), New XElement("return", result))
        End If
        Return <soap:Envelope xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/"><soap:Body><%= content %></soap:Body></soap:Envelope>.ToString()
    End Function

    Private Function Run(operation As String, p As Func(Of String, String)) As String
        Select Case operation
            Case "ApplyInvoiceNumber", "RegisterInvoiceNumber"
                Dim applyId As String = (applications.Count + 1).ToString()
                applications(applyId) = New Application With {.Period = p("year") & "/" & p("month"), .InvoiceType = p("invoicetype"), .OfficeId = p("officeid")}
                Return "0|" & applyId
            Case "CheckInvoiceNumber", "TakeInvoiceNumber"
                Dim application As Application = Nothing
                If Not applications.TryGetValue(If(p("applyid"), ""), application) Then Return "E01|unknown applyid"
                If operation = "CheckInvoiceNumber" Then Return If(application.Numbers Is Nothing, "0|applied", "0|taken|" & application.Numbers)
                If application.Numbers IsNot Nothing Then Return "E02|numbers already taken"
                Dim start As Integer = 0
                nextNumber.TryGetValue(application.Period, start)
                nextNumber(application.Period) = start + BlockSize
                application.Numbers = Track & "|" & start.ToString("D8") & "|" & (start + BlockSize - 1).ToString("D8")
                Return "0|" & application.Numbers
            Case "UploadInvoice" : Return Store(invoices, p("invoicexml"), "InvoiceNumber", "InvoiceDate", p("officeid"), "uploaded")
            Case "UploadVoidInvoice" : Return Store(invoices, p("invoicexml"), "InvoiceNumber", Nothing, Nothing, "void")
            Case "UploadCancelInvoice" : Return Store(invoices, p("invoicexml"), "InvoiceNumber", Nothing, Nothing, "cancelled")
            Case "QueryInvoiceStatus"
                Dim invoice As Document = Nothing
                If invoices.TryGetValue(If(p("invoicenumber"), ""), invoice) AndAlso invoice.IssueDate = p("invoicedate") Then Return "0|" & invoice.Status
                Return "E06|" & p("invoicenumber") & " not found"
            Case "UploadAllowance" : Return Store(allowances, p("allowancexml"), "AllowanceNumber", "AllowanceDate", p("officeid"), "uploaded")
            Case "UploadCancelAllowance" : Return Store(allowances, p("allowancexml"), "AllowanceNumber", Nothing, Nothing, "cancelled")
            Case "QueryLoveCode" : Return "0|" & String.Join(",", loveCodes)
            Case "QueryOfficeInfo"
                Dim office As String = p("officeid")
                Return "0|" & office & "|applications=" & applications.Values.Where(Function(a) a.OfficeId = office).Count() &
                    "|invoices=" & invoices.Values.Where(Function(d) d.OfficeId = office).Count() &
                    "|allowances=" & allowances.Values.Where(Function(d) d.OfficeId = office).Count()
            Case "DateTimeSync" : Return "0|" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Select
        Return Nothing
    End Function

    ' Keeps an uploaded invoice or allowance (status "uploaded") or changes the status of a kept one.
    Private Function Store(kept As Dictionary(Of String, Document), xml As String, numberName As String, dateName As String, officeId As String, status As String) As String
        Dim root As XElement
        Try
            root = XElement.Parse(If(xml, ""))
        Catch ex As Xml.XmlException
            Return "E03|xml does not parse"
        End Try
        Dim number As String = Value(root, numberName)
        If String.IsNullOrEmpty(number) Then Return "E04|no " & numberName
        If status = "uploaded" Then
            If kept.ContainsKey(number) Then Return "E05|" & number & " already uploaded"
            kept(number) = New Document With {.IssueDate = Value(root, dateName), .OfficeId = officeId}
        ElseIf Not kept.ContainsKey(number) Then
            Return "E06|" & number & " not found"
        End If
        kept(number).Status = status
        Return "0|" & number
    End Function

    Private Shared Function Value(root As XElement, name As String) As String
        Return root.DescendantsAndSelf().Where(Function(e) e.Name.LocalName = name).Select(Function(e) e.Value).FirstOrDefault()
    End Function

End Class
