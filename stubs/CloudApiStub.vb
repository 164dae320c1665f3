' Stand-in for the outside cloud e-invoice REST API that recpCloud posts to under /customer/api/.
' It knows one api_key and secret, checks the signature header, keeps invoices and allowances in
' memory and answers every call with HTTP 200 and JSON, the only replies recpCloud reads.
Public Class CloudApiStub

    Public Const Track As String = "AB"

    Public ReadOnly Invoices As New Dictionary(Of String, JObject)
    Public ReadOnly Allowances As New Dictionary(Of String, JObject)
    Private ReadOnly processes As New Dictionary(Of String, JObject)
    Private ReadOnly nextNumber As New Dictionary(Of String, Integer)
    Private ReadOnly apiKey, secret As String

    Public Sub New(apiKey As String, secret As String)
        Me.apiKey = apiKey
        Me.secret = secret
    End Sub

    Public Function Answer(api As String, signature As String, body As String) As String
        Try
            Dim request As JObject = JObject.Parse(body)
            If apiKey Is Nothing OrElse CStr(request("api_key")) <> apiKey Then Return Failure("401", "unknown api_key")
            If signature <> Sign(request) Then Return Failure("402", "wrong signature")
            Select Case api
                Case "C0401", "C0501" : Return Store(api, Invoices, JObject.Parse(CStr(request("invoice")))("invoices"), "invoice_number")
                Case "D0401" : Return Store(api, Allowances, JObject.Parse(CStr(request("allowance")))("allowances"), "allowance_number")
                Case "D0501" : Return Store(api, Allowances, JObject.Parse(CStr(request("allowance")))("allowance"), "allowance_number")
                Case "getProcessResult"
                    Dim record As JObject = Nothing
                    If processes.TryGetValue(CStr(request("process_id")), record) Then
                        Return New JObject From {{"result_code", "0"}, {"result_message", CStr(record("api")) & " " & CStr(record("numbers")) & " processed"}, {"data", New JArray(record)}}.ToString()
                    End If
                    Return New JObject From {{"result_code", "1"}, {"result_message", "unknown process_id"}, {"data", New JArray()}}.ToString()
                Case "getTracks"
                    Dim length As Integer
                    If Not Integer.TryParse(CStr(request("length")), length) OrElse length <= 0 Then Return Failure("422", "length must be a positive number")
                    Dim period As String = CStr(request("inv_year")) & "/" & CStr(request("inv_period"))
                    Dim start As Integer = 0
                    nextNumber.TryGetValue(period, start)
                    nextNumber(period) = start + length
                    Dim range As New JObject From {{"track", Track}, {"start", start.ToString("D8")}, {"end", (start + length - 1).ToString("D8")}}
                    Return New JObject From {{"tracks", New JArray(range)}}.ToString()
            End Select
            Return Failure("404", "unknown api " & api)
        Catch ex As Exception
            Return Failure("400", "payload does not parse")
        End Try
    End Function

    ' Keeps (C0401, D0401) or voids (C0501, D0501) every invoice or allowance of the payload, or
    ' none of them, and records the work under a new process_id.
    Private Function Store(api As String, kept As Dictionary(Of String, JObject), items As JToken, numberName As String) As String
        Dim isVoid As Boolean = api.EndsWith("501")
        Dim numbers As New List(Of String)
        For Each item As JObject In items
            Dim number As String = CStr(item(numberName))
            If String.IsNullOrEmpty(number) Then Return Failure("400", "no " & numberName)
            If kept.ContainsKey(number) <> isVoid Then Return Failure("409", number & If(isVoid, " not found", " already issued"))
            numbers.Add(number)
        Next
        For Each item As JObject In items
            Dim number As String = CStr(item(numberName))
            If isVoid Then
                kept(number)("status") = "void"
            Else
                item("status") = "issued"
                kept(number) = item
            End If
        Next
        Dim processId As String = (processes.Count + 1).ToString()
        processes(processId) = New JObject From {{"process_id", processId}, {"api", api}, {"numbers", String.Join(",", numbers)}}
        Return New JObject From {{"process_id", processId}}.ToString()
    End Function

    ' Base64 HMAC-SHA1, under the secret, of the body's non-null fields as key=value joined by "&"
    ' in alphabetical key order.
    Private Function Sign(request As JObject) As String
        Dim fields = request.Properties().Where(Function(f) f.Value.Type <> JTokenType.Null).OrderBy(Function(f) f.Name, StringComparer.Ordinal).Select(Function(f) f.Name & "=" & CStr(f.Value))
        Using hmac As New System.Security.Cryptography.HMACSHA1(Encoding.UTF8.GetBytes(secret))
            Return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(String.Join("&", fields))))
        End Using
    End Function

    Private Shared Function Failure(code As String, message As String) As String
        Return New JObject From {{"error", New JObject From {{"code", code}, {"message", message}}}}.ToString()
    End Function

End Class
