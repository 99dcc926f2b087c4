' Stand-in for the T-Soft shop's REST service (not the real service): an HTTP server on this
' machine that keeps the shop's data in memory, loaded at start from tsoft-sample.json, and
' answers the calls that NebimToTsoft makes with {"success", "data", "message"}.
' Usage: TsoftStub [prefix, default http://127.0.0.1:8080/rest1/] [sample file]
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.Json.Nodes
Imports System.Globalization

''' <summary>
''' Runs an HTTP server that loads a shop's account, products, customer groups and orders from a
''' JSON sample file into memory and answers each call with a JSON object of success, data and
''' message. Main parses each request body as form fields, takes the path after the listener
''' prefix's path as the call, and hands both to Answer. Any exception becomes a failed reply.
''' Answer issues tokens on login, refuses every other call without a known token, and then reads or
''' changes the JSON in memory. Requests are served one at a time on a single loop, and nothing is
''' written back to the sample file.
''' </summary>
Module Program
    Private shop As JsonObject
    Private ReadOnly tokens As New HashSet(Of String)

    Sub Main(args As String())
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8080/rest1/")
        Dim sample As String = If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "tsoft-sample.json"))
        shop = JsonNode.Parse(File.ReadAllText(sample))
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("T-Soft stand-in listening on " & prefix)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim form As New Dictionary(Of String, String)
            Dim body As String = New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
            For Each pair As String In body.Split("&"c)
                Dim parts() As String = pair.Split({"="c}, 2)
                If parts.Length = 2 Then form(WebUtility.UrlDecode(parts(0))) = WebUtility.UrlDecode(parts(1))
            Next
            Dim callPath As String = ctx.Request.Url.AbsolutePath.Substring(New Uri(prefix).AbsolutePath.Length)
            Dim reply As JsonObject
            Dim note As String
            Try
                reply = Answer(callPath, form, note)
            Catch ex As Exception
                note = "error: " & ex.Message
                reply = Result(False, Nothing, ex.Message)
            End Try
            Console.WriteLine(callPath & ": " & note)
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(reply.ToJsonString())
            ctx.Response.ContentType = "application/json; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Private Function Result(success As Boolean, data As JsonNode, message As String) As JsonObject
        Return New JsonObject From {{"success", success}, {"data", data}, {"message", message}}
    End Function

    ''' <summary>The first element of list whose field equals value, or Nothing.</summary>
    Private Function Find(list As JsonArray, field As String, value As String) As JsonObject
        For Each item As JsonObject In list
            If item(field) IsNot Nothing AndAlso item(field).ToString() = value Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>Stores a copy of item in list, in place of the element with the same key.</summary>
    Private Sub Store(list As JsonArray, key As String, item As JsonObject)
        Dim old As JsonObject = Find(list, key, item(key).ToString())
        If old IsNot Nothing Then list.Remove(old)
        list.Add(item.DeepClone())
    End Sub

    Private Function Products() As JsonArray
        Return shop("products")
    End Function

    Private Function ChildList(owner As JsonObject, name As String) As JsonArray
        If owner(name) Is Nothing Then owner(name) = New JsonArray()
        Return owner(name)
    End Function

    Private Function SubProduct(code As String) As JsonObject
        For Each product As JsonObject In Products()
            Dim found As JsonObject = Find(ChildList(product, "SubProducts"), "SubProductCode", code)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Function NoProduct(code As String, ByRef note As String) As JsonObject
        note = "no product " & code
        Return Result(False, Nothing, "Ürün bulunamadı: " & code)
    End Function

    ''' <summary>"2026-12-5T00:00:00Z" as the program writes it.</summary>
    Private Function ParseStamp(text As String) As DateTime
        Dim parts() As String = text.TrimEnd("Z"c).Split("T"c)
        Dim ymd() As String = parts(0).Split("-"c)
        Return New DateTime(CInt(ymd(0)), CInt(ymd(1)), CInt(ymd(2))).Add(TimeSpan.Parse(parts(1), CultureInfo.InvariantCulture))
    End Function

    Private Function Answer(callPath As String, form As Dictionary(Of String, String), ByRef note As String) As JsonObject
        Dim value As String = Nothing
        If callPath.StartsWith("auth/login/") Then
            Dim account As JsonObject = shop("account")
            If callPath.Substring(11) = account("user").ToString() AndAlso form.TryGetValue("pass", value) AndAlso value = account("pass").ToString() Then
                Dim token As String = Guid.NewGuid().ToString("N")
                tokens.Add(token)
                note = "token " & token & " issued"
                Return Result(True, New JsonObject From {{"token", token}}, "")
            End If
            note = "refused"
            Return Result(False, Nothing, "Kullanıcı adı veya parola hatalı")
        End If
        If Not form.TryGetValue("token", value) OrElse Not tokens.Contains(value) Then
            note = "invalid token"
            Return Result(False, Nothing, "Geçersiz token")
        End If
        Dim data As Object = Nothing
        If form.TryGetValue("data", value) Then data = JsonNode.Parse(value)
        Dim changed As New List(Of String)

        If callPath = "auth/isLogin" Then
            note = "token valid"
            Return Result(True, Nothing, "")

        ElseIf callPath = "product/getProducts" Then
            Dim start As Integer = CInt(form("start")), limit As Integer = CInt(form("limit"))
            Dim page As New JsonArray()
            For i As Integer = start To Math.Min(start + limit, Products().Count) - 1
                Dim item As New JsonObject
                For Each column As String In form("columns").Split(","c)
                    item(column) = If(Products()(i)(column) Is Nothing, Nothing, Products()(i)(column).DeepClone())
                Next
                page.Add(item)
                changed.Add(Products()(i)("ProductCode").ToString())
            Next
            note = "start " & start & ", limit " & limit & ": " & String.Join(",", changed) & " of " & Products().Count
            Dim reply As JsonObject = Result(True, page, "")
            reply("summary") = New JsonObject From {{"totalRecordCount", Products().Count}}
            Return reply

        ElseIf callPath = "product/createProducts" Then
            For Each item As JsonObject In data
                Store(Products(), "ProductCode", item)
                changed.Add(item("ProductCode").ToString())
            Next
            note = "stored " & String.Join(", ", changed)

        ElseIf callPath = "subProduct/addSubProducts" OrElse callPath = "product/updateCustomerGroupPrice" Then
            ' sub-products by SubProductCode under MainProductCode, prices by CustomerGroupCode under ProductCode
            Dim subProducts As Boolean = callPath.StartsWith("sub")
            Dim owner As String = If(subProducts, "MainProductCode", "ProductCode")
            Dim key As String = If(subProducts, "SubProductCode", "CustomerGroupCode")
            For Each item As JsonObject In data
                Dim product As JsonObject = Find(Products(), "ProductCode", item(owner).ToString())
                If product Is Nothing Then Return NoProduct(item(owner).ToString(), note)
                Store(ChildList(product, If(subProducts, "SubProducts", "CustomerGroupPrices")), key, item)
                changed.Add(item(owner).ToString() & "/" & item(key).ToString() & If(subProducts, " stock " & item("Stock").ToString(), ""))
            Next
            note = "stored " & String.Join(", ", changed)

        ElseIf callPath.StartsWith("product/setRelatedProducts/") Then
            Dim code As String = callPath.Substring(27)
            Dim product As JsonObject = Find(Products(), "ProductCode", code)
            If product Is Nothing Then Return NoProduct(code, note)
            product("RelatedProductsBlock1") = data("RelatedProductsBlock1").ToString()
            note = code & " related " & data("RelatedProductsBlock1").ToString()

        ElseIf callPath = "customer/getCustomerGroups" Then
            note = shop("customerGroups").AsArray().Count & " groups"
            Return Result(True, shop("customerGroups").DeepClone(), "")

        ElseIf callPath = "subProduct/updateStock" OrElse callPath = "product/updateStock" Then
            Dim key As String = If(callPath.StartsWith("sub"), "SubProductCode", "ProductCode")
            Dim targets As New List(Of JsonObject)
            For Each item As JsonObject In data
                Dim target As JsonObject = If(key = "ProductCode", Find(Products(), key, item(key).ToString()), SubProduct(item(key).ToString()))
                If target Is Nothing Then
                    note = "refused, no " & key & " " & item(key).ToString()
                    Return Result(False, Nothing, key & " bulunamadı: " & item(key).ToString())
                End If
                targets.Add(target)
            Next
            For i As Integer = 0 To targets.Count - 1
                targets(i)("Stock") = data(i)("Stock").ToString()
                changed.Add(data(i)(key).ToString() & "=" & data(i)("Stock").ToString())
            Next
            note = "stock " & String.Join(", ", changed)

        ElseIf callPath = "order2/getOrders" Then
            Dim first As DateTime = ParseStamp(form("OrderDateTimeStart")), last As DateTime = ParseStamp(form("OrderDateTimeEnd"))
            Dim found As New JsonArray()
            For Each order As JsonObject In shop("orders").AsArray()
                Dim orderDate As DateTime = DateTime.ParseExact(order("OrderDate").ToString(), "dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
                If orderDate >= first AndAlso orderDate <= last AndAlso order("IsTransferred").ToString() = form("IsTransferred") _
                    AndAlso (form("OrderCode") = "" OrElse order("OrderCode").ToString() = form("OrderCode")) _
                    AndAlso (form("OrderStatusId") = "" OrElse order("OrderStatusId").ToString() = form("OrderStatusId")) _
                    AndAlso found.Count < CInt(form("limit")) Then
                    found.Add(order.DeepClone())
                    changed.Add(order("OrderCode").ToString())
                End If
            Next
            note = "returned " & If(changed.Count = 0, "no orders", String.Join(", ", changed))
            Return Result(True, found, "")

        ElseIf callPath = "order2/setTransferredStatus" Then
            For Each item As JsonObject In data
                Dim order As JsonObject = Find(shop("orders"), "OrderId", item("OrderId").ToString())
                If order Is Nothing Then
                    note = "no order " & item("OrderId").ToString()
                    Return Result(False, Nothing, "Sipariş bulunamadı: " & item("OrderId").ToString())
                End If
                order("IsTransferred") = item("IsTransferred").ToString()
                changed.Add(item("OrderId").ToString() & "=" & item("IsTransferred").ToString())
            Next
            note = "transferred " & String.Join(", ", changed)

        Else
            note = "unknown call"
            Return Result(False, Nothing, "Bilinmeyen servis: " & callPath)
        End If
        Return Result(True, Nothing, "")
    End Function
End Module
