' 仮のパーティーサイト: ここからは届かないパーティーサイトの代わりです。
' パーティー一覧の XML API (/top/api/get) と各パーティーのページ (/party/N) を parties.xml から返します。
Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' パーティーサイトの代わり
''' </summary>
Module Program

    Dim parties As XElement
    '機能    : parties.xml を読み、要求に答え続けます。
    '引数    : args 待ち受けるプレフィックス (省略時は http://+:80/)
    '戻り値  : None
    Sub Main(args As String())
        parties = XElement.Load(Path.Combine(AppContext.BaseDirectory, "parties.xml"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://+:80/"))
        listener.Start()
        Console.WriteLine("listening on " + listener.Prefixes.First())
        Do
            Answer(listener.GetContext())
        Loop
    End Sub
    '機能    : 一つの要求に答えます。
    '引数    : context 要求と応答
    '戻り値  : None
    Sub Answer(context As HttpListenerContext)
        Dim req = context.Request
        Dim site As String = req.Url.GetLeftPart(UriPartial.Authority)
        Dim body As String = Nothing
        Dim type As String = "text/xml"
        If req.Url.AbsolutePath = "/top/api/get" Then
            body = "<ResultSet xmlns=""urn:apli-maker:com:api"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"
            For Each p In parties.Elements("Party").Where(Function(x) x.@Pref = CStr(Val(req.QueryString("pref")))).Skip(CInt(Val(req.QueryString("start"))))
                body += New XElement("Result", p.Elements(), New XElement("Url", site + "/party/" + p.@Id)).ToString()
            Next
            body += "</ResultSet>"
        Else
            Dim party = parties.Elements("Party").FirstOrDefault(Function(x) "/party/" + x.@Id = req.Url.AbsolutePath)
            If party IsNot Nothing Then
                type = "text/html"
                body = String.Format("<html><head><meta charset=""utf-8""><title>{0}</title></head><body><h1>{0}</h1><p>{1}</p></body></html>",
                                     WebUtility.HtmlEncode(party.<Title>.Value), WebUtility.HtmlEncode(party.<Article>.Value))
            End If
        End If
        If body Is Nothing Then
            context.Response.StatusCode = 404
        Else
            Dim bytes = Encoding.UTF8.GetBytes(body)
            context.Response.ContentType = type + "; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        End If
        context.Response.Close()
    End Sub

End Module
