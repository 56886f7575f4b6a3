' Stand-in for the three outside HTTP servers ALDERIX talks to, on 127.0.0.1 (port 8088 or the 1st argument):
'  - the branch card server (system.url -> Branch_Url): POST {"method":"reader.incard"|"remote.setip","data":{..}}
'  - the central server (system.hosturl -> Host_URL): POST {"method":"central.renewcardinfo"|"central.insert",..}
'  - the WeChat mini-program API (system.urlsmall -> URL_Small): /api/legacy/... and /api/card_machine/...
' It keeps the branches, cards, members, coupons and ticket records it is told of in a JSON file
' (/tmp/alderix/server/data.json or the 2nd argument) that tests may seed and read back; each request is
' also logged there ("requests"). Replies carry the fields the program reads (exstatus, brano, status,
' error, member_id, value, more, total_count, data...).
Imports System.Collections.Specialized
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Server
    Dim DataFile As String = "/tmp/alderix/server/data.json"
    Dim Db As New JObject
    Dim Seen As DateTime
    Const PageSize As Integer = 20

    Sub Main(args() As String)
        Dim port = If(args.Length > 0, args(0), "8088")
        If args.Length > 1 Then DataFile = args(1)
        Directory.CreateDirectory(Path.GetDirectoryName(DataFile))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port & ", data in " & DataFile)
        Do
            Dim ctx = listener.GetContext()
            Dim reply As JObject
            Try
                reply = Handle(ctx.Request)
            Catch ex As Exception
                reply = Fail(ex.Message)
            End Try
            Dim bytes = Encoding.UTF8.GetBytes(reply.ToString(Newtonsoft.Json.Formatting.None))
            ctx.Response.ContentType = "application/json; charset=utf-8"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Function Handle(req As HttpListenerRequest) As JObject
        Dim path = Uri.UnescapeDataString(req.Url.AbsolutePath)
        If path = "/" And req.HttpMethod = "GET" Then Return New JObject From {{"status", "OK"}}
        Dim body = ""
        If req.HasEntityBody Then body = New StreamReader(req.InputStream, Encoding.UTF8).ReadToEnd()
        Load()
        Arr("requests").Add(New JObject From {{"time", Now.ToString("yyyy-MM-dd HH:mm:ss")}, {"verb", req.HttpMethod}, {"path", req.RawUrl}, {"body", body}})
        Dim reply As JObject
        Try
            Dim i = path.IndexOf("/api/")
            If i >= 0 Then
                reply = Small(req.HttpMethod, path.Substring(i), req.QueryString, body)
            Else
                reply = Remote(JObject.Parse(body), req.RemoteEndPoint.Address.ToString())
            End If
        Catch ex As Exception
            reply = Fail(ex.Message)
        End Try
        Save()
        Return reply
    End Function

    ' Branch and central servers: {"method":..,"data":{..}} on any path.
    Function Remote(req As JObject, ip As String) As JObject
        Dim d = If(TryCast(req("data"), JObject), New JObject)
        Dim card As JObject
        Select Case S(req, "method")
            Case "reader.incard"  ' a card shown at a booth: known (and not banned) -> exstatus 0
                card = FindCard(S(d, "card_no"), "")
                If card Is Nothing OrElse S(card, "ban") = "*" Then Return Fail("card not found: " & S(d, "card_no"))
                card("mach_no") = S(d, "mach_no")
                card("incard_time") = Now.ToString("yyyy-MM-dd HH:mm:ss")
                Return New JObject From {{"exstatus", 0}, {"card_no", S(card, "card_no")}, {"memberno", S(card, "memberno")}, {"lastbrano", S(card, "lastbrano")}}
            Case "remote.setip"  ' a known branch registers the address it calls from
                Dim br = Find("branches", "brano", S(d, "branch_no"))
                If br Is Nothing Then Return Fail("unknown branch: " & S(d, "branch_no"))
                br("ip") = ip
                Return New JObject From {{"exstatus", 0}, {"brano", S(br, "brano")}, {"ip", ip}}
            Case "central.renewcardinfo", "central.insert"  ' store the card's fields as sent
                If S(d, "card_no") = "" And S(d, "memberno") = "" Then Return Fail("no card_no")
                card = FindCard(S(d, "card_no"), S(d, "memberno"))
                If card Is Nothing Then
                    card = New JObject
                    Arr("cards").Add(card)
                End If
                For Each p In d.Properties()  ' an empty value ("amount":,) is kept as null
                    card(p.Name) = If(p.Value.Type = JTokenType.Undefined, JValue.CreateNull(), p.Value)
                Next
                card("uptime") = Now.ToString("yyyy-MM-dd HH:mm:ss")
                Return New JObject From {{"exstatus", 0}, {"card_no", S(card, "card_no")}, {"memberno", S(card, "memberno")}}
        End Select
        Return Fail("unknown method: " & S(req, "method"))
    End Function

    ' Mini-program API, by path.
    Function Small(verb As String, path As String, q As NameValueCollection, body As String) As JObject
        Dim m As JObject
        If path.StartsWith("/api/legacy/getMemberByCode/") Then
            m = FindMember(path.Substring(28))
            If m Is Nothing Then Return Fail("member not found")
            Return New JObject From {{"status", "OK"}, {"member_id", S(m, "member_id")}}
        ElseIf path.StartsWith("/api/legacy/ticket/num/") Then
            m = Find("members", "member_id", path.Substring(23))
            If m Is Nothing Then Return Fail("member not found")
            Return New JObject From {{"status", "OK"}, {"member_id", S(m, "member_id")}, {"value", N(m, "ticket_num")}}
        End If
        Select Case path
            Case "/api/legacy/ticket/group"
                Return Records(q("mode"), q("dt"), q("dt"), q("pl1no"), q("index"))
            Case "/api/legacy/ticket/sr"
                Return Records("sr", q("sd"), q("ed"), q("pl1no"), q("index"))
            Case "/api/legacy/ticket/mode"
                Return Records(q("mode"), q("sd"), q("ed"), q("pl1no"), q("index"))
            Case "/api/card_machine/query_coupon", "/api/card_machine/query_user", "/api/card_machine/issue",
                 "/api/card_machine/recharge", "/api/card_machine/return"
                Return CardMachine(path.Substring(18), JObject.Parse(body))
        End Select
        If path.StartsWith("/api/legacy/ticket/") And verb = "POST" Then
            m = Find("members", "member_id", path.Substring(19))
            If m Is Nothing Then Return Fail("member not found")
            Return Ticket(m, JObject.Parse(body))
        End If
        Return Fail("unknown request: " & verb & " " & path)
    End Function

    ' POST /api/legacy/ticket/{member_id}: F1 F2 F3 PD F6 PB add "value", F5 takes it off (a deduction
    ' the desks send as a positive count), EX takes "ticket" off (redemption), CB gives it back.
    Function Ticket(m As JObject, req As JObject) As JObject
        Dim d = If(TryCast(req("data"), JObject), New JObject)
        Dim method = S(req, "method"), delta As Long
        Select Case method
            Case "F1", "F2", "F3", "PD", "F6", "PB" : delta = N(d, "value")
            Case "F5" : delta = -N(d, "value")
            Case "EX" : delta = -N(d, "ticket")
            Case "CB" : delta = N(d, "ticket")
            Case Else : Return Fail("unknown method: " & method)
        End Select
        If N(m, "ticket_num") + delta < 0 Then Return Fail("票數不足")
        m("ticket_num") = N(m, "ticket_num") + delta
        Arr("tickets").Add(New JObject From {{"member_id", S(m, "member_id")}, {"method", method}, {"num", delta}, {"data", d}})
        Return New JObject From {{"status", "OK"}, {"member_id", S(m, "member_id")}, {"value", N(m, "ticket_num")}}
    End Function

    ' Ticket records (machine_code, num, member_id, name, code = branch no & .., created_time
    ' "yyyy-MM-dd HH:mm:ss", mode "sr"|"20"|"26") of branch pl1no between two days; 20 a page when an
    ' index (1, 2, ..) is given, else all. total_count is the count on the page.
    Function Records(mode As String, sd As String, ed As String, pl1no As String, index As String) As JObject
        Dim all = Arr("records").OfType(Of JObject)().Where(Function(r) S(r, "mode") = mode And
            Left(S(r, "created_time"), 10) >= If(sd, "") And Left(S(r, "created_time"), 10) <= If(ed, "") And
            S(r, "code").StartsWith(If(pl1no, ""))).ToList()
        Dim page = 1, size = all.Count
        If index IsNot Nothing Then
            page = CInt(Val(index))
            size = PageSize
        End If
        Dim part = all.Skip((page - 1) * size).Take(size).ToList()
        Return New JObject From {{"status", "OK"}, {"more", all.Count > page * size}, {"total_count", part.Count}, {"data", New JArray(part)}}
    End Function

    ' /api/card_machine/*: members (member_id, code, coin_num, ticket_num, card_no) and coupons (code,
    ' member_id, num, shop, used).
    Function CardMachine(action As String, b As JObject) As JObject
        Dim m As JObject, c As JObject
        Select Case action
            Case "query_coupon"
                c = Find("coupons", "code", S(b, "code"))
                If c Is Nothing Then Return Fail("查無此兌換券")
                If LCase(S(c, "used")) = "true" Then Return Fail("兌換券已使用")
                If S(c, "shop") <> "" And S(c, "shop") <> S(b, "shop") Then Return Fail("非本店兌換券")
                Return New JObject From {{"status", "OK"}, {"data", New JObject From {{"code", S(c, "code")}, {"member_id", S(c, "member_id")}, {"num", N(c, "num")}}}}
            Case "query_user"
                m = FindMember(S(b, "code"))
                If m Is Nothing Then Return Fail("查無此會員")
                Return New JObject From {{"status", "OK"}, {"data", New JObject From {{"member_id", S(m, "member_id")}, {"coin_num", N(m, "coin_num")}, {"ticket_num", N(m, "ticket_num")}}}}
        End Select
        m = Find("members", "member_id", S(b, "member_id"))
        If m Is Nothing Then Return Fail("查無此會員")
        Dim coupons As Long = 0
        If action = "return" Then  ' the card's coins and tickets go back to the member (mode 3 sends zeros)
            m("coin_num") = N(m, "coin_num") + N(b, "coin_num")
            m("ticket_num") = N(m, "ticket_num") + N(b, "ticket_num")
            m("card_no") = ""
        ElseIf S(b, "mode") = "2" Then  ' issue/recharge paid by the member's coupons "code1,code2,.."
            Dim used As New List(Of JObject)
            For Each code In S(b, "code").Split(","c)
                c = Find("coupons", "code", code)
                If c Is Nothing OrElse S(c, "member_id") <> S(m, "member_id") OrElse LCase(S(c, "used")) = "true" Then Return Fail("兌換券無效: " & code)
                used.Add(c)
                coupons += N(c, "num")
            Next
            For Each c In used
                c("used") = True
            Next
            m("card_no") = S(b, "card_no")
        Else  ' issue/recharge paid by the member's coins: "num" coins move onto the card
            If N(m, "coin_num") < N(b, "num") Then Return Fail("小程序枚數不足")
            m("coin_num") = N(m, "coin_num") - N(b, "num")
            m("card_no") = S(b, "card_no")
        End If
        Dim data As New JObject From {{"member_id", S(m, "member_id")}, {"card_no", S(b, "card_no")}, {"coin_num", N(m, "coin_num")}, {"ticket_num", N(m, "ticket_num")}, {"coupon_num", coupons}}
        Arr("card_ops").Add(New JObject From {{"action", action}, {"request", b}, {"result", data}})
        Return New JObject From {{"status", "OK"}, {"data", data.DeepClone()}}
    End Function

    Function Fail(msg As String) As JObject
        Return New JObject From {{"exstatus", 1}, {"status", "ERROR"}, {"error", msg}}
    End Function

    ' A member by its QR code; a scanned "code,time,md5" text matches on its first part.
    Function FindMember(code As String) As JObject
        Return If(Find("members", "code", code), Find("members", "code", code.Split(","c)(0)))
    End Function

    Function FindCard(cardNo As String, memberno As String) As JObject
        If cardNo <> "" Then Return Find("cards", "card_no", cardNo)
        Return Find("cards", "memberno", memberno)
    End Function

    Function Find(list As String, field As String, value As String) As JObject
        If value = "" Then Return Nothing
        Return Arr(list).OfType(Of JObject)().FirstOrDefault(Function(o) String.Equals(S(o, field), value, StringComparison.OrdinalIgnoreCase))
    End Function

    Function Arr(name As String) As JArray
        If Not TypeOf Db(name) Is JArray Then Db(name) = New JArray
        Return Db(name)
    End Function

    Function S(o As JObject, name As String) As String
        Dim t = o(name)
        Return If(t Is Nothing, "", t.ToString())
    End Function

    Function N(o As JObject, name As String) As Long
        Return CLng(Val(S(o, name)))
    End Function

    ' Reads the file again when a test has written it since (a missing file means empty data).
    Sub Load()
        If Not File.Exists(DataFile) Then
            Db = New JObject
            Return
        End If
        Dim t = File.GetLastWriteTimeUtc(DataFile)
        If t = Seen Then Return
        Try
            Db = JObject.Parse(File.ReadAllText(DataFile))
            Seen = t
        Catch ex As Exception  ' half written: keep the data held, read it next time
        End Try
    End Sub

    Sub Save()
        Dim tmp = DataFile & ".tmp"
        File.WriteAllText(tmp, Db.ToString())
        If File.Exists(DataFile) Then File.Replace(tmp, DataFile, Nothing) Else File.Move(tmp, DataFile)
        Seen = File.GetLastWriteTimeUtc(DataFile)
    End Sub
End Module
