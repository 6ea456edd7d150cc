''' <summary>
''' Stand-in for NCBI's PubMed service: the PubMed page and the E-utilities einfo.fcgi and esearch.fcgi,
''' served on http://127.0.0.1:PORT/ (PORT is the first argument). It answers from its own small data:
''' keys.txt, the API keys it knows, one a line, and articles.txt, made-up articles, "PMID tab title" a line.
''' </summary>
Module PubMedStub

    Sub Main(args As String())
        Dim keys = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "keys.txt")).Select(Function(line) line.Trim()).ToList()
        Dim articles = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "articles.txt")).Where(Function(line) line.Contains(vbTab)).Select(Function(line) line.Split(vbTab)).ToList()
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{args(0)}/")
        listener.Start()
        Console.WriteLine($"PubMed stand-in listening on http://127.0.0.1:{args(0)}/")

        While True
            Dim context = listener.GetContext()
            Dim request = context.Request
            Dim apiKey = request.QueryString("api_key")
            Dim body As String
            If request.Url.AbsolutePath = "/" Then
                body = "<html><head><title>PubMed</title></head><body>PubMed stand-in</body></html>"
            ElseIf apiKey IsNot Nothing AndAlso Not keys.Contains(apiKey) Then
                context.Response.StatusCode = 400
                body = "{""error"":""API key invalid""}"
            ElseIf request.Url.AbsolutePath = "/entrez/eutils/einfo.fcgi" Then
                body = $"<?xml version=""1.0""?><eInfoResult><DbInfo><DbName>pubmed</DbName><Count>{articles.Count}</Count></DbInfo></eInfoResult>"
            ElseIf request.Url.AbsolutePath = "/entrez/eutils/esearch.fcgi" Then
                ' An article matches when its title holds every part of the term between the ANDs.
                Dim parts = request.QueryString("term").Split({" AND "}, StringSplitOptions.RemoveEmptyEntries).Select(Function(part) part.Trim())
                Dim found = articles.Where(Function(article) parts.All(Function(part) article(1).IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0)).Select(Function(article) $"<Id>{article(0)}</Id>").ToList()
                body = $"<?xml version=""1.0""?><eSearchResult><Count>{found.Count}</Count><IdList>{String.Concat(found)}</IdList></eSearchResult>"
            Else
                context.Response.StatusCode = 404
                body = "Not found"
            End If
            Console.WriteLine($"{context.Response.StatusCode} {request.Url.PathAndQuery}")
            Dim bytes = Text.Encoding.UTF8.GetBytes(body)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End While
    End Sub

End Module
