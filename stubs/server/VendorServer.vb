' Stand-in for the vendor's web server (SystemConst.WebServer) and its image server, which are not
' here. It listens on 127.0.0.1 only; the program reaches it through the http_proxy setting, so
' every request arrives with the address the program asked for. It answers from a goods file
' (goods.xml beside it, or the path given as the second argument), read again on each request:
'   /api/apiCatalog.aspx                  the category tree, without goods
'   /api/apiGoodsList.aspx?c=<ID>         the goods of that category and its sub-categories
'   /api/apiGoodsStatus.aspx?gi=<GoodsID> that goods's ID, name, image code and stock, or <DOC/>
'   /item_image/<ImageCode>/1/s.jpg|r.jpg a blank JPEG (small or regular) for a known image code
' Usage: VendorServer.exe [port (8642)] [goods file]
Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module VendorServer

    Sub Main(ByVal args() As String)
        Dim nPort As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        Dim strGoodsFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "goods.xml"))
        Dim listener As New TcpListener(IPAddress.Loopback, nPort)
        listener.Start()
        Console.Error.WriteLine("vendor server stand-in on 127.0.0.1:" & nPort & " with " & strGoodsFile)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream(), strGoodsFile)
                Catch ex As Exception
                    Console.Error.WriteLine("vendor server stand-in: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(ByVal stream As NetworkStream, ByVal strGoodsFile As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim strRequest As String = reader.ReadLine()
        If strRequest Is Nothing Then Return
        Dim strTarget As String = strRequest.Split(" "c)(1)
        Dim strLine As String = reader.ReadLine()
        Do Until String.IsNullOrEmpty(strLine)
            strLine = reader.ReadLine()
        Loop

        Dim url As New Uri(New Uri("http://localhost/"), strTarget)
        Dim strType As String = "text/xml; charset=utf-8"
        Dim body As Byte() = Answer(url, strGoodsFile, strType)
        Dim strStatus As String = If(body Is Nothing, "404 Not Found", "200 OK")
        If body Is Nothing Then body = New Byte() {}
        Console.Error.WriteLine("vendor server stand-in: " & strStatus & " " & url.ToString())

        Dim header As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & strStatus & vbCrLf & "Content-Type: " & strType & vbCrLf &
                                                      "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(header, 0, header.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    ' The answer's bytes, or Nothing for 404.
    Private Function Answer(ByVal url As Uri, ByVal strGoodsFile As String, ByRef strType As String) As Byte()
        Dim goods As New XmlDocument()
        goods.Load(strGoodsFile)
        Dim query As New Dictionary(Of String, String)
        For Each strPair As String In url.Query.TrimStart("?"c).Split("&"c)
            Dim pair() As String = strPair.Split("="c)
            If pair.Length = 2 Then query(pair(0).ToLower()) = Uri.UnescapeDataString(pair(1))
        Next
        Dim strC As String = Nothing, strGi As String = Nothing
        query.TryGetValue("c", strC)
        query.TryGetValue("gi", strGi)

        Dim answerDoc As New XmlDocument()
        Dim root As XmlElement = answerDoc.CreateElement("DOC")
        answerDoc.AppendChild(root)
        Dim parts() As String = url.AbsolutePath.Split("/"c)
        Select Case url.AbsolutePath.ToLower()
            Case "/api/apicatalog.aspx"
                root.InnerXml = goods.DocumentElement.InnerXml
                For Each elm As XmlElement In root.SelectNodes(".//Goods").Cast(Of XmlElement)().ToList()
                    elm.ParentNode.RemoveChild(elm)
                Next
            Case "/api/apigoodslist.aspx"
                Dim category As XmlElement = Find(goods, "Category", "ID", strC)
                If category IsNot Nothing Then
                    For Each elm As XmlElement In category.GetElementsByTagName("Goods")
                        root.AppendChild(answerDoc.ImportNode(elm, False))
                    Next
                End If
            Case "/api/apigoodsstatus.aspx"
                Dim item As XmlElement = Find(goods, "Goods", "GoodsID", strGi)
                If item IsNot Nothing Then
                    Dim status As XmlElement = answerDoc.CreateElement("Goods")
                    For Each strName As String In New String() {"GoodsID", "GoodsName", "ImageCode", "StockStatus"}
                        status.SetAttribute(strName, item.GetAttribute(strName))
                    Next
                    root.AppendChild(status)
                End If
            Case Else
                ' /item_image/<ImageCode>/1/s.jpg or r.jpg
                If parts.Length = 5 AndAlso parts(1) = "item_image" AndAlso parts(3) = "1" AndAlso
                   (parts(4) = "s.jpg" OrElse parts(4) = "r.jpg") AndAlso Find(goods, "Goods", "ImageCode", parts(2)) IsNot Nothing Then
                    strType = "image/jpeg"
                    Return BlankJpeg(If(parts(4) = "s.jpg", 64, 240))
                End If
                Return Nothing
        End Select
        Return Encoding.UTF8.GetBytes(answerDoc.OuterXml)
    End Function

    Private Function Find(ByVal goods As XmlDocument, ByVal strTag As String, ByVal strAttr As String, ByVal strValue As String) As XmlElement
        Return goods.GetElementsByTagName(strTag).Cast(Of XmlElement)().FirstOrDefault(Function(e) strValue IsNot Nothing AndAlso e.GetAttribute(strAttr) = strValue)
    End Function

    Private Function BlankJpeg(ByVal nSize As Integer) As Byte()
        Using bmp As New Bitmap(nSize, nSize)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.WhiteSmoke)
            End Using
            Dim ms As New MemoryStream()
            bmp.Save(ms, Imaging.ImageFormat.Jpeg)
            Return ms.ToArray()
        End Using
    End Function

End Module
