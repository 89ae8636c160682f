' Stand-in for the maker's web server (licence, sign-up, documents, PDFs, update check, manual and
' help page), answering from plain files in a store folder, for trying the program on this machine.
' Run: mono WebStub.exe [port] [storeDir]. Port defaults to 8765; storeDir defaults to the folder
' "store" beside the exe, which the build copies there from stubs/WebStub/store. Binds 127.0.0.1 only.
' Requests in origin form or absolute form (through http_proxy) are routed by path alone.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
Imports System.Text

Module WebStub
    Private Store As String
    Private ReadOnly WriteLock As New Object
    Private ReadOnly Tables As String() = {"MatMedica", "Lite_pdf", "Lite_PdfBooks", "Suggetions"}

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8765)
        Store = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "store"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("WebStub on 127.0.0.1:" & port & ", store " & Store)
        Do
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Serve, listener.AcceptTcpClient())
        Loop
    End Sub

    Private Sub Serve(state As Object)
        Dim client As TcpClient = state
        Dim s As NetworkStream = Nothing
        Try
            client.ReceiveTimeout = 10000
            s = client.GetStream()
            Dim head As New StringBuilder
            Do
                Dim b As Integer = s.ReadByte()
                If b < 0 Then Exit Sub
                head.Append(ChrW(b))
            Loop Until head.ToString().EndsWith(vbCrLf & vbCrLf) OrElse head.ToString().EndsWith(vbLf & vbLf)
            Dim lines As String() = head.ToString().Replace(vbCr, "").Split(ChrW(10))
            Dim target As String = lines(0).Split(" "c)(1)
            Dim length As Integer = 0
            For Each line In lines
                Dim i As Integer = line.IndexOf(":"c)
                If i < 0 Then Continue For
                Dim name As String = line.Substring(0, i).Trim().ToLowerInvariant(), value As String = line.Substring(i + 1).Trim()
                If name = "content-length" Then length = CInt(value)
                If name = "expect" AndAlso value.ToLowerInvariant() = "100-continue" Then Send(s, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Next
            Dim body(length - 1) As Byte, got As Integer = 0
            While got < length
                Dim n As Integer = s.Read(body, got, length - got)
                If n <= 0 Then Exit While
                got += n
            End While

            Dim k As Integer = target.IndexOf("://")
            If k >= 0 Then
                k = target.IndexOf("/"c, k + 3)
                target = If(k < 0, "/", target.Substring(k))
            End If
            Dim q As Integer = target.IndexOf("?"c)
            Dim query As String = If(q < 0, "", target.Substring(q + 1))
            Dim urlPath As String = Uri.UnescapeDataString(If(q < 0, target, target.Substring(0, q)))
            Dim status As Integer = 200, type As String = "text/plain; charset=utf-8", data As Byte() = Nothing
            Select Case urlPath
                Case "/regusers_jalrolia.php"
                    data = Encoding.UTF8.GetBytes(RegUsers(Form(Encoding.UTF8.GetString(body, 0, got))))
                Case "/ReadDocs_jalrolia.php"
                    data = Encoding.UTF8.GetBytes(ReadDocs(Form(Encoding.UTF8.GetString(body, 0, got))))
                Case "/OrgAnaLiteVersion.html"
                    data = Encoding.UTF8.GetBytes(StoreLines("version.txt")(0).Trim())
                Case "/OrganonAnalysis_Lt_Gr.pdf", "/OrganonAnalysis_Lt_En.pdf"
                    type = "application/pdf" : data = File.ReadAllBytes(Path.Combine(Store, "blank.pdf"))
                Case "/OrgAnalHelp.html"
                    type = "text/html; charset=utf-8" : data = File.ReadAllBytes(Path.Combine(Store, "help.html"))
                Case "/LoadPDF3.html"
                    Dim f As String = ""
                    For Each part In query.Split("&"c)
                        If part.StartsWith("F=") Then f = Uri.UnescapeDataString(part.Substring(2))
                    Next
                    Dim href As String = "/pdf/" & Uri.EscapeDataString(f & ".pdf")
                    type = "text/html; charset=utf-8"
                    data = Encoding.UTF8.GetBytes("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>" & X(f) &
                        "</title></head><body><p><a href=""" & href & """>" & X(f) & "</a></p><embed src=""" & href &
                        """ type=""application/pdf"" width=""100%"" height=""800""></body></html>")
                Case Else
                    Dim pdf As String = Path.Combine(Store, "served", Path.GetFileName(urlPath))
                    If urlPath.StartsWith("/pdf/") AndAlso File.Exists(pdf) Then
                        type = "application/pdf" : data = File.ReadAllBytes(pdf)
                    Else
                        status = 404 : data = Encoding.UTF8.GetBytes("Not found")
                    End If
            End Select
            Console.WriteLine(lines(0) & " -> " & status)
            Answer(s, status, type, data)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Try
                If s IsNot Nothing Then Answer(s, 500, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(ex.Message))
            Catch
            End Try
        Finally
            client.Close()
        End Try
    End Sub

    Private Sub Send(s As Stream, text As String)
        Dim b As Byte() = Encoding.ASCII.GetBytes(text)
        s.Write(b, 0, b.Length)
    End Sub

    Private Sub Answer(s As Stream, status As Integer, type As String, data As Byte())
        Send(s, "HTTP/1.1 " & status & If(status = 200, " OK", If(status = 404, " Not Found", " Internal Server Error")) & vbCrLf &
             "Content-Type: " & type & vbCrLf & "Content-Length: " & data.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        s.Write(data, 0, data.Length)
    End Sub

    ' The body as WebBridge builds it: name=value parts joined by "&", each value URL-decoded as a
    ' form post is (the callers encode the user's text; plain text reads the same either way).
    Private Function Form(body As String) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each part In body.Split("&"c)
            If part = "" Then Continue For
            Dim i As Integer = part.IndexOf("="c)
            If i < 0 Then f(part) = "" Else f(part.Substring(0, i)) = Uri.UnescapeDataString(part.Substring(i + 1).Replace("+", " "))
        Next
        Return f
    End Function

    Private Function Fld(f As Dictionary(Of String, String), name As String) As String
        Return If(f.ContainsKey(name), f(name), "")
    End Function

    ' The non-empty lines of a store file that are not "#" comments.
    Private Function StoreLines(name As String) As List(Of String)
        Dim p As String = Path.Combine(Store, name)
        If Not File.Exists(p) Then Return New List(Of String)
        Return File.ReadAllLines(p, Encoding.UTF8).Where(Function(l) l.Trim() <> "" AndAlso Not l.StartsWith("#")).ToList()
    End Function

    Private Function X(text As String) As String
        Return SecurityElement.Escape(text)
    End Function

    Private Function Has(title As String, part As String) As Boolean
        Return title.IndexOf(part.Trim(), StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Function RegUsers(f As Dictionary(Of String, String)) As String
        Select Case Fld(f, "action")
            Case "ReqstLicense"
                ' A licence server stand-in: it always refuses (Status 0), expiring today.
                Dim today As String = Date.Today.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                Dim user As String() = {"", "", "", "", "0"}
                For Each line In StoreLines("users.txt")
                    Dim u As String() = line.Split("|"c)
                    If u.Length >= 5 AndAlso u(3) = Fld(f, "PcSn") Then user = u
                Next
                Return "<Messages><Message><License>" & X(user(4)) & "</License><Status>0</Status><ExpDate>" & today &
                    "</ExpDate><Simera>" & today & "</Simera><AppUser>" & X(user(0)) & "</AppUser><Email>" & X(user(1)) &
                    "</Email></Message></Messages>"
            Case "WrtNewUsr"
                Dim values As String() = {"appuser", "email", "appname", "snum", "license"}.Select(Function(n) Fld(f, n).Replace("|", " ")).ToArray()
                SyncLock WriteLock
                    File.AppendAllText(Path.Combine(Store, "users.txt"), String.Join("|", values) & vbLf, New UTF8Encoding(False))
                End SyncLock
                Return "Successful"
        End Select
        Return "Unknown action"
    End Function

    ' Store lists: "id|title|..." per line; MatMedica adds writer and text, Suggetions adds text.
    ' In texts, "\n" stands for a line break.
    Private Function ReadDocs(f As Dictionary(Of String, String)) As String
        Dim tbl As String = Fld(f, "Tbl")
        If Array.IndexOf(Tables, tbl) < 0 Then Return "0 results"
        Dim rows As List(Of String()) = StoreLines(tbl & ".txt").Select(Function(l) l.Split("|"c)).ToList()
        Dim found As IEnumerable(Of String()) = Nothing
        Dim served As String = Path.Combine(Store, "served")
        Dim fileName As String = Path.GetFileName(Fld(f, "FileName"))
        Select Case Fld(f, "action")
            Case "Titles4Rmdy"
                found = rows.Where(Function(r) Has(r(1), Fld(f, "Rmdy")))
            Case "RdWritersDoc"
                found = rows.Where(Function(r) r(1) = Fld(f, "DocTitle") AndAlso r(2) = Fld(f, "DocWrter"))
                Return If(found.Any(), found.First()(3).Replace("\n", vbCrLf), "0 results")
            Case "RdSuggestion"
                found = rows.Where(Function(r) r(0) = Fld(f, "DocId"))
                Return If(found.Any(), found.First()(2).Replace("\n", vbCrLf), "0 results")
            Case "CountPDFBookTitles"
                Return rows.Count.ToString()
            Case "PagePDFBookTitles"
                found = rows.Skip(CInt(Val(Fld(f, "Fld1")))).Take(CInt(Val(Fld(f, "Fld2"))))
            Case "RdPDFTitles", "RdPDFBookTitles"
                Dim n As Integer = CInt(Val(Fld(f, "FldNum")))
                found = rows.Where(Function(r) Enumerable.Range(1, n).All(Function(i) Has(r(1), Fld(f, "Fld" & i))))
            Case "CopyPDF_Lite", "CopyPDFBook_Lite"
                If fileName = "" OrElse Not rows.Any(Function(r) r(1) = fileName) Then Return "0 results"
                Directory.CreateDirectory(served)
                File.Copy(Path.Combine(Store, "blank.pdf"), Path.Combine(served, fileName & ".pdf"), True)
                Return "true-" & fileName
            Case "DelPDF"
                If fileName = "" OrElse Not File.Exists(Path.Combine(served, fileName & ".pdf")) Then Return "0 results"
                File.Delete(Path.Combine(served, fileName & ".pdf"))
                Return "true-" & fileName
        End Select
        ' FrmISuggestions parses every list answer as XML, so its empty answer is an empty list.
        If found Is Nothing OrElse Not found.Any() Then Return If(tbl = "Suggetions", "<Messages></Messages>", "0 results")
        Dim xml As New StringBuilder("<Messages>")
        For Each r In found
            xml.Append("<Doc><DocId>" & X(r(0)) & "</DocId><DocTitle>" & X(r(1)) & "</DocTitle>")
            If tbl = "MatMedica" Then xml.Append("<DocWrter>" & X(r(2)) & "</DocWrter>")
            xml.Append("</Doc>")
        Next
        Return xml.Append("</Messages>").ToString()
    End Function
End Module
