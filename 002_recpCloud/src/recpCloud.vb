' Sends invoice and allowance requests to a remote HTTP API, reads back its JSON replies and hands
' results to the caller as slash-separated strings. The six network methods share one sequence:
' choose TestHost when tmode is "0" and ProductionHost otherwise, compute a timestamp, join the
' request fields into a query-style string, sign it with HashString using api_Secret, post a
' serialized nested request object with that signature in a "signature" header, then parse the
' reply. The signed text repeats the values put into the posted object, so any change to a payload
' string or field must be made in both places. Each network method sets the process-wide
' ServicePointManager.SecurityProtocol to TLS 1.2, which also applies to other HTTP traffic in the
' same process. A WebException ends the normal flow, and its ToString text is returned instead of
' the slash-separated result.
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports Newtonsoft

''' <summary>
''' Holds no fields, so each call builds its own URI, timestamp, signature and request from its
''' arguments alone, and calls do not depend on one another.
''' </summary>
Public Class recpCloud

    ''' <summary>
    ''' Makes no network call and reads no settings. It returns a fixed text, so it works as a plain
    ''' check that the class can be created and called.
    ''' </summary>
    Public Function showmsg() As String
        Return "dll 註冊成功"
    End Function
    ''' <summary>
    ''' Posts one invoice to the C0401 path. It returns "retcode/retmessage/process_id". On success
    ''' that is "0/上傳成功/" followed by the server's process_id. On an API error it holds the error's
    ''' code and message with an empty third part. String arguments are inserted into the JSON
    ''' without escaping, so a value holding a double quote or a backslash changes the JSON
    ''' structure and the signed text.
    ''' </summary>
    Public Function updateRecp(tmode As String, api_key As String, api_Secret As String, InvoiceNumber As String, InvoiceDate As String, InvoiceTime As String, print_mark As String, RandomNumber As String, _
                               BuyerIdentifier As String, BuyerName As String, TaxType As String, TaxRate As String, DonateMark As String, _
                               CarrierType As String, CarrierId1 As String, CarrierId2 As String, loveid As String, _
                               SaleAmount As Decimal, FreeTaxSalesAmount As Decimal, ZeroTaxSalesAmount As Decimal, TaxAmount As Decimal, TotalAmount As Decimal, _
                               cDetail As String, cPosid As String) As String

        ' SecurityProtocol is a static setting, so assigning Tls12 here replaces whatever
        ' protocols the rest of the process had enabled.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim signature_str, retcode, retmessage, process_id As String
        Dim uri As String = ""
        ' Only the exact text "0" selects TestHost. Any other value, including an empty string or
        ' Nothing, sends the request to ProductionHost.
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/C0401" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/C0401" '正式

        End If
        Dim resData As System.Net.HttpWebResponse = Nothing
        Dim timestamp As Integer
        Dim invoice, love As String
        ' The timestamp counts seconds from 1970-01-01 to the UTC time shifted forward eight
        ' hours. A UTC reading 1,000,000 seconds past the epoch gives 1,028,800.
        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        ' Convert.ToInt32 rounds TotalSeconds to the nearest whole number and throws
        ' OverflowException once the value passes Int32.MaxValue (2147483647).
        timestamp = Convert.ToInt32(timespan.TotalSeconds)
        invoice = ""
        ' The invoice JSON is built by concatenation so that the exact same text can be signed
        ' later and then placed in the body. Key order and spacing here become part of the signed
        ' string.
        invoice = invoice & "{" & Chr(34) & "invoices" & Chr(34) & ":[{"
        invoice = invoice & Chr(34) & "invoice_number" & Chr(34) & ":" & Chr(34) & InvoiceNumber & Chr(34) & ","
        ' Decimal.ToString() follows the current thread culture, so the number text written here
        ' depends on that culture's decimal separator.
        invoice = invoice & Chr(34) & "total_amount" & Chr(34) & ":" & TotalAmount.ToString() & ","
        invoice = invoice & Chr(34) & "print_mark" & Chr(34) & ":" & Chr(34) & print_mark & Chr(34) & ","

        ' cDetail is inserted without quotes, so the caller must pass complete JSON value text for
        ' "details".
        invoice = invoice & Chr(34) & "details" & Chr(34) & ":" & cDetail & ","
        invoice = invoice & Chr(34) & "tax_amount" & Chr(34) & ":" & TaxAmount.ToString() & ","

        invoice = invoice & Chr(34) & "invoice_time" & Chr(34) & ":" & Chr(34) & InvoiceTime & Chr(34) & ","

        ' TaxRate is written as a bare JSON number, unlike TaxType below, so it must be numeric
        ' text.
        invoice = invoice & Chr(34) & "tax_rate" & Chr(34) & ":" & TaxRate & ","
        invoice = invoice & Chr(34) & "tax_type" & Chr(34) & ":" & Chr(34) & TaxType & Chr(34) & ","

        ' donation_mark is written with the caller's DonateMark before the block below can change
        ' DonateMark to "2", so that change affects only which optional fields follow, never this
        ' value.
        invoice = invoice & Chr(34) & "donation_mark" & Chr(34) & ":" & Chr(34) & DonateMark & Chr(34) & ","


        ' Example: DonateMark "1" adds npo_ban from loveid. DonateMark "0" with CarrierId1 "X"
        ' forces CarrierType to "3J0002" and adds carrier fields. DonateMark "0" with an empty
        ' CarrierId1 becomes "2" and adds none of them. In VB a Nothing CarrierId1 compares equal
        ' to "", so it takes the Else branch.
        love = ""
        If DonateMark = "1" Then
            love = loveid 'LOVEID
        ElseIf CarrierId1 <> "" Then '載具檢查碼有值，給載具號碼時，carrier_type =3J0002 & 檢查碼
            ' This overrides whatever CarrierType the caller passed, whenever CarrierId1 is
            ' non-empty and DonateMark is not "1".
            CarrierType = "3J0002"
        Else
            DonateMark = "2"
        End If

        ' Each written case ends in a comma so the "buyer" key can follow directly. A DonateMark
        ' matching no case, such as "3", adds no optional fields.
        Select Case DonateMark
            Case "0"
                invoice = invoice & Chr(34) & "carrier_type" & Chr(34) & ":" & Chr(34) & CarrierType & Chr(34) & ","
                invoice = invoice & Chr(34) & "carrier_id1" & Chr(34) & ":" & Chr(34) & CarrierId1 & Chr(34) & ","
                invoice = invoice & Chr(34) & "carrier_id2" & Chr(34) & ":" & Chr(34) & CarrierId2 & Chr(34) & ","
            Case "1"
                invoice = invoice & Chr(34) & "npo_ban" & Chr(34) & ":" & Chr(34) & love & Chr(34) & ","
            Case "2"
                ''do nothing
        End Select

        'Chr(34) = """ 雙引號
        invoice = invoice & Chr(34) & "buyer" & Chr(34) & ":{"
        invoice = invoice & Chr(34) & "name" & Chr(34) & ":" & Chr(34) & BuyerName & Chr(34) & ","
        ' The closing "}," ends the nested buyer object and leaves the outer invoice object open
        ' for the amount fields.
        invoice = invoice & Chr(34) & "identifier" & Chr(34) & ":" & Chr(34) & BuyerIdentifier & Chr(34) & "},"
        invoice = invoice & Chr(34) & "free_tax_sales_amount" & Chr(34) & ":" & FreeTaxSalesAmount.ToString() & ","
        invoice = invoice & Chr(34) & "invoice_date" & Chr(34) & ":" & Chr(34) & InvoiceDate & Chr(34) & ","
        invoice = invoice & Chr(34) & "zero_tax_sales_amount" & Chr(34) & ":" & ZeroTaxSalesAmount.ToString() & ","
        invoice = invoice & Chr(34) & "sales_amount" & Chr(34) & ":" & SaleAmount.ToString() & ","
        ' random_number is the last field and has no trailing comma, because the next line closes
        ' the invoice, the array and the outer object.
        invoice = invoice & Chr(34) & "random_number" & Chr(34) & ":" & Chr(34) & RandomNumber & Chr(34)
        invoice = invoice & "}]}"

        ' The keys are joined like a query string in alphabetical order (api_key, invoice, pos_id,
        ' timestamp), with the raw JSON text, not URL-encoded. The same invoice, pos_id and
        ' timestamp values are put into the body below.
        signature_str = "api_key=" & api_key & "&invoice=" & invoice & "&pos_id=" & cPosid & "&timestamp=" & timestamp.ToString() 'pos_id

        ' signature_str is reused to hold the Base64 HMAC, which is the value sent in the
        ' "signature" header.
        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2
        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        ' These start empty so that the return value is "//" plus process_id if no reply is
        ' parsed.
        retcode = ""
        retmessage = ""
        process_id = ""
        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            ' The header carries the signature, and the body carries the fields that were signed.
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                ' invoice is a String property, so Newtonsoft writes the invoice JSON as one
                ' escaped string value, for example "invoice":"{\"invoices\":[...]}", not as a
                ' nested object.
                Dim newUpdateRecp As New UpdateRecp_Object
                newUpdateRecp.api_key = api_key
                newUpdateRecp.invoice = invoice
                newUpdateRecp.pos_id = cPosid
                newUpdateRecp.timestamp = timestamp.ToString()
                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newUpdateRecp)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                ' The whole reply body is read into resultJson, which is parsed in the Finally
                ' block.
                resultJson = readStream.ReadToEnd()
            End Using

        Catch ex As System.Net.WebException
            ' HttpWebRequest raises WebException for non-success HTTP statuses as well as
            ' connection failures. The error response is closed unread, and the caller gets the
            ' exception's full text. Exceptions of other types are not caught here.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        Finally
            ' Finally also runs after the Catch's Return. When GetResponse threw, resData is still
            ' Nothing, so no parse happens on that path.
            If Not resData Is Nothing Then

                Dim obj As New Newtonsoft.Json.Linq.JObject
                obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

                ' A reply counts as success when it has no "error" key. It must then contain
                ' "process_id", because indexing a missing key gives Nothing and ToString throws.
                If obj("error") Is Nothing Then
                    process_id = obj("process_id").ToString()
                    retcode = "0"
                    retmessage = "上傳成功"
                Else
                    ' ToString on the error token yields object JSON when "error" is an object, or
                    ' the raw text when it is a string. Either way the result must parse as an
                    ' object with "code" and "message" keys.
                    Dim errortext As String = obj("error").ToString()
                    Dim errorobj As New Newtonsoft.Json.Linq.JObject
                    errorobj = Newtonsoft.Json.Linq.JObject.Parse(errortext)
                    retcode = errorobj("code").ToString()
                    retmessage = errorobj("message").ToString()
                End If
            End If
        End Try

        ' Example: an error with code "12" and message "bad" returns "12/bad/", while success
        ' returns "0/上傳成功/" followed by the process id.
        Return retcode & "/" & retmessage & "/" & process_id
    End Function
    ''' <summary>
    ''' Posts an invoice_number, invoice_period and reason to the C0501 path and returns
    ''' "retcode/retmessage/process_id", built from the reply the same way updateRecp builds it. The
    ''' three string arguments are inserted into the JSON unescaped.
    ''' </summary>
    Public Function updateBrecp(tmode As String, api_key As String, api_Secret As String, InvoiceNumber As String, invoice_period As String, reason As String) As String
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim signature_str, retcode, retmessage, process_id As String
        Dim uri As String = ""
        ' As in updateRecp, only "0" selects TestHost.
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/C0501" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/C0501" '正式

        End If
        Dim resData As System.Net.HttpWebResponse = Nothing
        Dim timestamp As Integer
        Dim invoice As String
        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        ' Same eight-hour-shifted epoch seconds as updateRecp, with the same Int32 rounding and
        ' overflow behaviour.
        timestamp = Convert.ToInt32(timespan.TotalSeconds)
        invoice = ""
        invoice = invoice & "{" & Chr(34) & "invoices" & Chr(34) & ":[{"
        invoice = invoice & Chr(34) & "invoice_number" & Chr(34) & ":" & Chr(34) & InvoiceNumber & Chr(34) & ","
        invoice = invoice & Chr(34) & "invoice_period" & Chr(34) & ":" & Chr(34) & invoice_period & Chr(34) & ","
        ' reason is the last field, so it has no trailing comma before the closing "}]}".
        invoice = invoice & Chr(34) & "reason" & Chr(34) & ":" & Chr(34) & reason & Chr(34)
        invoice = invoice & "}]}"


        ' Unlike updateRecp, the signed text has no pos_id key: only api_key, invoice and
        ' timestamp.
        signature_str = "api_key=" & api_key & "&invoice=" & invoice & "&timestamp=" & timestamp.ToString()
        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2
        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        retcode = ""
        retmessage = ""
        process_id = ""

        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                ' The UpdateRecp_Object body is reused but pos_id is never set. Newtonsoft by
                ' default still writes it, as "pos_id":null, a field absent from the signed text.
                Dim newUpdateRecp As New UpdateRecp_Object
                newUpdateRecp.api_key = api_key
                newUpdateRecp.invoice = invoice
                newUpdateRecp.timestamp = timestamp.ToString()

                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newUpdateRecp)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                resultJson = readStream.ReadToEnd()
            End Using

        Catch ex As System.Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        Finally
            If Not resData Is Nothing Then

                Dim obj As New Newtonsoft.Json.Linq.JObject
                obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

                ' Success and error replies are read exactly as in updateRecp, so the same key
                ' requirements apply.
                If obj("error") Is Nothing Then
                    process_id = obj("process_id").ToString()
                    retcode = "0"
                    retmessage = "上傳成功"
                Else
                    Dim errortext As String = obj("error").ToString()
                    Dim errorobj As New Newtonsoft.Json.Linq.JObject
                    errorobj = Newtonsoft.Json.Linq.JObject.Parse(errortext)
                    retcode = errorobj("code").ToString()
                    retmessage = errorobj("message").ToString()
                End If
            End If
        End Try

        Return retcode & "/" & retmessage & "/" & process_id
    End Function
    ''' <summary>
    ''' Posts one allowance to the D0401 path and returns "retcode/retmessage/process_id" with the
    ''' same success and error handling as updateRecp. String arguments go into the JSON unescaped,
    ''' and cDetail must be complete JSON value text.
    ''' </summary>
    Public Function updateDrecp(tmode As String, api_key As String, api_Secret As String, AllowanceNumber As String, AllowanceDate As String, BuyerIdentifier As String, BuyerName As String, allowance_type As String, TaxAmount As Decimal, TotalAmount As Decimal, cDetail As String) As String
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim signature_str, retcode, retmessage, process_id As String
        Dim uri As String = ""
        ' Only "0" selects TestHost, and any other value goes to ProductionHost.
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/D0401" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/D0401" '正式

        End If
        Dim resData As System.Net.HttpWebResponse = Nothing
        Dim timestamp As Integer
        Dim allowance As String
        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        ' Same eight-hour-shifted epoch seconds as the other methods.
        timestamp = Convert.ToInt32(timespan.TotalSeconds)
        allowance = ""
        ' Inside a VB string literal, "" stands for one double quote. For AllowanceNumber "A1"
        ' this yields {"allowances": [{"allowance_number": "A1", with a space after each colon
        ' that becomes part of the signed text.
        allowance = "{""allowances"": [{""allowance_number"": """ & AllowanceNumber & ""","
        allowance = allowance & """allowance_date"": """ & AllowanceDate & ""","
        allowance = allowance & """allowance_type"": """ & allowance_type & ""","
        ' BuyerIdentifier comes before name inside buyer here, the reverse of updateRecp, and the
        ' signed text keeps this order.
        allowance = allowance & """buyer"": {""identifier"": """ & BuyerIdentifier & ""","
        allowance = allowance & """name"": """ & BuyerName & """},"
        ' Decimal.ToString() uses the current culture's number format, as in updateRecp.
        allowance = allowance & """tax_amount"": " & TaxAmount.ToString() & ","
        allowance = allowance & """total_amount"": " & TotalAmount.ToString() & ","
        ' cDetail closes the record, and "}]}" then ends the record, the array and the outer
        ' object.
        allowance = allowance & """details"": " & cDetail & "}]}"

        ' The allowance key sorts before api_key, so the signed text starts with "allowance=".
        signature_str = "allowance=" & allowance & "&api_key=" & api_key & "&timestamp=" & timestamp.ToString()

        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2
        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        retcode = ""
        retmessage = ""
        process_id = ""
        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                ' UpdateDrecp_Object has no pos_id, so the body holds exactly the three signed
                ' fields.
                Dim newUpdateRecp As New UpdateDrecp_Object
                newUpdateRecp.api_key = api_key
                newUpdateRecp.allowance = allowance
                newUpdateRecp.timestamp = timestamp.ToString()
                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newUpdateRecp)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                resultJson = readStream.ReadToEnd()
            End Using

        Catch ex As System.Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        Finally
            ' Runs after both the Try and the Catch. resData is Nothing when GetResponse threw, so
            ' only a received reply is parsed.
            If Not resData Is Nothing Then

                Dim obj As New Newtonsoft.Json.Linq.JObject

                obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

                If obj("error") Is Nothing Then
                    process_id = obj("process_id").ToString()
                    retcode = "0"
                    retmessage = "上傳成功"
                Else
                    Dim errortext As String = obj("error").ToString()
                    Dim errorobj As New Newtonsoft.Json.Linq.JObject
                    errorobj = Newtonsoft.Json.Linq.JObject.Parse(errortext)
                    retcode = errorobj("code").ToString()
                    retmessage = errorobj("message").ToString()
                End If
            End If
        End Try

        Return retcode & "/" & retmessage & "/" & process_id
    End Function
    ''' <summary>
    ''' Posts one allowance_number and allowance_date pair to the D0501 path and returns
    ''' "retcode/retmessage/process_id" with the same reply handling as updateRecp. Both arguments
    ''' are inserted into the JSON unescaped.
    ''' </summary>
    Public Function updateBdrecp(tmode As String, api_key As String, api_Secret As String, AllowanceNumber As String, AllowanceDate As String) As String
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim signature_str, retcode, retmessage, process_id As String
        Dim uri As String = ""
        ' Only "0" selects TestHost.
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/D0501" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/D0501" '正式

        End If
        Dim resData As System.Net.HttpWebResponse = Nothing
        Dim timestamp As Integer
        Dim allowance As String
        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        timestamp = Convert.ToInt32(timespan.TotalSeconds)
        allowance = ""
        ' The top-level key here is "allowance", not the "allowances" used by updateDrecp. For
        ' AllowanceNumber "A1" and AllowanceDate "D" the text is {"allowance":
        ' [{"allowance_number": "A1","allowance_date": "D"}]}.
        allowance = "{""allowance"": [{""allowance_number"": """ & AllowanceNumber & """,""allowance_date"": """ & AllowanceDate & """}]}"

        ' The same allowance text is placed in the UpdateBdrecp_Object body below, so the signed
        ' and posted values match.
        signature_str = "allowance=" & allowance & "&api_key=" & api_key & "&timestamp=" & timestamp.ToString()
        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2
        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        retcode = ""
        retmessage = ""
        process_id = ""
        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                Dim newUpdateRecp As New UpdateBdrecp_Object
                newUpdateRecp.api_key = api_key
                newUpdateRecp.allowance = allowance
                newUpdateRecp.timestamp = timestamp.ToString()
                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newUpdateRecp)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                resultJson = readStream.ReadToEnd()
            End Using

        Catch ex As System.Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        Finally
            ' The reply is parsed only when a response was received. A reply with no "error" key
            ' must contain "process_id".
            If Not resData Is Nothing Then

                Dim obj As New Newtonsoft.Json.Linq.JObject
                obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

                If obj("error") Is Nothing Then
                    process_id = obj("process_id").ToString()
                    retcode = "0"
                    retmessage = "上傳成功"
                Else
                    Dim errortext As String = obj("error").ToString()
                    Dim errorobj As New Newtonsoft.Json.Linq.JObject
                    errorobj = Newtonsoft.Json.Linq.JObject.Parse(errortext)
                    retcode = errorobj("code").ToString()
                    retmessage = errorobj("message").ToString()
                End If
            End If
        End Try

        Return retcode & "/" & retmessage & "/" & process_id
    End Function
    ''' <summary>
    ''' Asks the getProcessResult path about a process_id, typically one returned by the upload
    ''' methods, and returns "result_code/result_message" with no third part. A WebException returns
    ''' the exception text instead.
    ''' </summary>
    Public Function searchRecp(tmode As String, api_key As String, api_Secret As String, process_id As String) As String
        Dim signature_str, retcode, retmessage As String
        retcode = ""
        retmessage = ""
        ' Same process-wide TLS 1.2 setting as the upload methods.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Dim uri As String = ""
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/getProcessResult" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/getProcessResult" '正式

        End If

        Dim resData As System.Net.HttpWebResponse = Nothing

        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        Dim timestamp As Integer
        timestamp = Convert.ToInt32(timespan.TotalSeconds)


        ' Signed keys in alphabetical order: api_key, process_id, timestamp. The process_id text
        ' is not escaped.
        signature_str = "api_key=" & api_key & "&process_id=" & process_id & "&timestamp=" & timestamp.ToString()
        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2

        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                ' searchRecp_Object carries the same three values that were signed.
                Dim newSearch As New searchRecp_Object
                newSearch.api_key = api_key
                newSearch.process_id = process_id
                newSearch.timestamp = timestamp.ToString()
                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newSearch)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                resultJson = readStream.ReadToEnd()
            End Using
        Catch ex As System.Net.WebException
            ' Unlike the upload methods, there is no Finally block here. Returning from the Catch
            ' skips the parse below entirely.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        End Try

        ' This parse sits outside the Try, and there is no "error" branch. The reply must contain
        ' "data" (an array of records), "result_code" and "result_message", or an exception reaches
        ' the caller.
        If Not resData Is Nothing Then
            Dim obj As New Newtonsoft.Json.Linq.JObject
            obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

            Dim dataText As String = obj("data").ToString()
            Dim dataObj As New Newtonsoft.Json.Linq.JArray
            dataObj = Newtonsoft.Json.Linq.JArray.Parse(dataText)

            retcode = obj("result_code").ToString()
            retmessage = obj("result_message").ToString()

        End If
        ' When the reply parses, this returns the server's result_code and result_message
        ' unchanged, for example "R/ok" for code "R" and message "ok".
        Return retcode & "/" & retmessage

    End Function
    ''' <summary>
    ''' Asks the getTracks path for a number range for inv_year and inv_period, with lenght sent as
    ''' the "length" field. It returns "retcode/retmessage/track/start/end". On an API error the
    ''' last three parts are empty, and a WebException returns the exception text instead.
    ''' </summary>
    Public Function GetRecp(tmode As String, api_key As String, api_Secret As String, inv_year As String, inv_period As String, lenght As String) As String
        Dim signature_str, retcode, retmessage, startno, endno, track As String
        retcode = ""
        retmessage = ""
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Dim uri As String = ""
        ' Only "0" selects TestHost.
        If tmode = "0" Then
            uri = Global.recpCloud.My.MySettings.Default.TestHost & "/customer/api/getTracks" '測試
        Else
            uri = Global.recpCloud.My.MySettings.Default.ProductionHost & "/customer/api/getTracks" '正式

        End If

        Dim resData As System.Net.HttpWebResponse = Nothing

        Dim nowTime As DateTime = DateTime.UtcNow
        Dim formattedNowTime As DateTime = nowTime.AddHours(8)
        Dim sUTC1970 As New DateTime(1970, 1, 1)
        Dim timespan As TimeSpan = formattedNowTime.Subtract(sUTC1970)
        Dim timestamp As Integer
        timestamp = Convert.ToInt32(timespan.TotalSeconds)
        ' The keys are signed in alphabetical order, so inv_period comes before inv_year. The key
        ' is spelled "length" to match GetRecp_Object.length.
        signature_str = "api_key=" & api_key & "&inv_period=" & inv_period & "&inv_year=" & inv_year & "&length=" & lenght & "&timestamp=" & timestamp.ToString()
        signature_str = HashString(signature_str, api_Secret)
        resData = Nothing
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 'Server 要求 TLS1.2

        ' Implement reading an input stream and return the steam as a string.
        Dim resultJson As String = ""
        Try
            ' Create a WebRequest Instance and set property and values to post the json string.
            Dim wbRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            wbRequest.Method = "POST"
            wbRequest.ContentType = "application/json; charset=UTF-8"
            wbRequest.MediaType = "application/x-www-form-urlencoded" 'will be skip 
            wbRequest.Headers.Add("signature", signature_str)
            ' Serialize the Json object into a string to write in the request stream.
            Using swJSON As New StreamWriter(wbRequest.GetRequestStream())
                Dim newRecp As New GetRecp_Object
                newRecp.api_key = api_key
                newRecp.inv_year = inv_year
                newRecp.inv_period = inv_period
                ' The lenght argument goes into the property named length, which becomes the JSON
                ' key.
                newRecp.length = lenght
                newRecp.timestamp = timestamp.ToString()
                Dim jsonObj As String = Newtonsoft.Json.JsonConvert.SerializeObject(newRecp)

                'Write the json string and flush the stream.
                swJSON.Write(jsonObj)
                swJSON.Flush()
                swJSON.Close()
            End Using

            '--------------------------------------------------------------------------'
            '-------------------------------Reponse----------------------------------'
            resData = wbRequest.GetResponse()
            ' Read the response.
            Using readStream As New StreamReader(resData.GetResponseStream())
                resultJson = readStream.ReadToEnd()
            End Using
        Catch ex As System.Net.WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return ex.ToString
        End Try

        ' These start empty so that an error reply returns "code/message///".
        startno = ""
        endno = ""
        track = ""
        If Not resData Is Nothing Then
            Dim obj As New Newtonsoft.Json.Linq.JObject
            obj = Newtonsoft.Json.Linq.JObject.Parse(resultJson)

            ' With no "error" key, the reply must contain "tracks", or ToString on the missing
            ' token throws.
            If obj("error") Is Nothing Then
                Dim tracksstr As String = ""
                tracksstr = obj("tracks").ToString()
                ' The tracks JSON is flattened by removing braces, brackets and quotes and then
                ' split on commas. Example: [{"track":"XY","start":"100","end":"149"}] becomes
                ' pieces like track: XY, start: 100 and end: 149, with whitespace trimmed later.
                tracksstr = tracksstr.Replace("{", "").Replace("[", "").Replace("]", "").Replace("}", "")
                tracksstr = tracksstr.Replace("""", "")
                tracksstr = tracksstr.Trim()


                Dim tracksArray() As String = tracksstr.Split(",")

                ' Each piece is classified by substring, checking "start" first, then "end", then
                ' "track". If several tracks are present, the last piece of each kind is the one
                ' kept. A value that itself contains one of these words is stripped of it by
                ' Replace.
                For i As Integer = 0 To tracksArray.Length - 1
                    If tracksArray(i).Contains("start") Then
                        startno = tracksArray(i).Replace("start", "").Replace(":", "").Trim()
                    ElseIf tracksArray(i).Contains("end") Then
                        endno = tracksArray(i).Replace("end", "").Replace(":", "").Trim()
                    ElseIf tracksArray(i).Contains("track") Then
                        track = tracksArray(i).Replace("track", "").Replace(":", "").Trim()
                    End If

                Next

                ' Success is declared once the reply has no error key, even when no start, end or
                ' track piece was found.
                retcode = "0"
                retmessage = "取號成功"
            Else

                ' The error is read as in updateRecp: "error" must yield object JSON with "code"
                ' and "message".
                Dim errortext As String = obj("error").ToString()
                Dim errorobj As New Newtonsoft.Json.Linq.JObject
                errorobj = Newtonsoft.Json.Linq.JObject.Parse(errortext)
                retcode = errorobj("code").ToString()
                retmessage = errorobj("message").ToString()
            End If

        End If
        ' Example: with the tracks above this returns "0/取號成功/XY/100/149".
        Return retcode & "/" & retmessage & "/" & track & "/" & startno & "/" & endno
    End Function
    ''' <summary>
    ''' Computes HMAC-SHA1 over the UTF-8 bytes of StringToHash, keyed with the UTF-8 bytes of
    ''' HachKey, and returns the 20-byte digest as Base64, which is 28 characters ending in "=".
    ''' Every network method in this class signs its request with it.
    ''' </summary>
    Public Function HashString(StringToHash As String, HachKey As String) As String
        Dim EncodeUtf8 As New System.Text.UTF8Encoding()

        'Encoding SecretKey and Data 
        Dim EncodedSecretKey() As Byte = EncodeUtf8.GetBytes(HachKey)
        Dim EncodedData() As Byte = EncodeUtf8.GetBytes(StringToHash)
        'Calculating Hash 
        Dim HMACSHA1 As New System.Security.Cryptography.HMACSHA1(EncodedSecretKey)
        Dim hash As Byte() = HMACSHA1.ComputeHash(EncodedData)
        Dim HashBase64 As String = Convert.ToBase64String(hash)
        Return HashBase64
    End Function
    ''' <summary>
    ''' Two string properties, Code and message, whose names become the JSON keys when serialized.
    ''' </summary>
    Public Class return_msg
        Public Property Code As String
        Public Property message As String
    End Class
    ''' <summary>
    ''' Request body for updateRecp and updateBrecp. Newtonsoft uses the property names as the JSON
    ''' keys, so renaming one changes the posted field, and the signed text no longer names the same
    ''' key.
    ''' </summary>
    Public Class UpdateRecp_Object
        Public Property api_key As String
        Public Property invoice As String
        Public Property pos_id As String
        Public Property timestamp As String
    End Class
    ''' <summary>
    ''' Request body for updateDrecp. The allowance property carries the already-built allowance
    ''' JSON as one string.
    ''' </summary>
    Public Class UpdateDrecp_Object
        Public Property api_key As String
        Public Property allowance As String
        Public Property timestamp As String
    End Class
    ''' <summary>
    ''' Request body for updateBdrecp, with the same three fields and key names as
    ''' UpdateDrecp_Object.
    ''' </summary>
    Public Class UpdateBdrecp_Object
        Public Property api_key As String
        Public Property allowance As String
        Public Property timestamp As String

    End Class
    ''' <summary>
    ''' Request body for searchRecp, and its keys match the signed string: api_key, process_id,
    ''' timestamp.
    ''' </summary>
    Public Class searchRecp_Object
        Public Property api_key As String
        Public Property process_id As String
        Public Property timestamp As String
    End Class
    ''' <summary>
    ''' Request body for GetRecp. The length property is filled from the method's lenght argument,
    ''' and all values are sent as strings.
    ''' </summary>
    Public Class GetRecp_Object
        Public Property api_key As String
        Public Property inv_year As String
        Public Property inv_period As String
        Public Property length As String
        Public Property timestamp As String
    End Class
End Class
