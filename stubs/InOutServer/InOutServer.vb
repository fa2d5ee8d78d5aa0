' Stand-in for the online services TimbraCam talks to, which can't be reached here: the InOut
' presence service (AggEl.aspx, RilVirTest2.aspx, RilVirPres.aspx), the update site
' (Versioni/timbracam.aspx and the setup download) and the SNTP time server.
' TimbraCam reaches it through the http_proxy setting, so the URLs in its code stay as they are:
' every host is answered here, by the page's path.
'   InOutServer.exe [--porta 18080] [--porta-sntp 18123] [--cartella DIR]
' DIR (by default "inout" beside this program) holds what the stand-in is given and its state:
'   elenco.csv       the company's employees, one "code;name;codice fiscale" a line
'   avviso.txt       the notice shown under the present list
'   versione.txt     the newest program version (e.g. 1.1)
'   setup.exe        the file the update download gives
'   timbrature.csv   the stamps received, one "IDAzienda;code;name;GMT;I/O;date time" a line
'   sntp.log         one line for each time request answered
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Answers HTTP requests on one listener by the ending of the request path, building each reply as
''' starred text from the files in cartella, and runs an SNTP responder on a background thread.
''' Requests are handled one at a time; an exception in a handler is printed, and the loop waits for
''' the next request. The lock is shared by the HTTP handlers and the SNTP thread, so the appends to
''' timbrature.csv and sntp.log and the read of timbrature.csv never overlap.
''' </summary>
Module InOutServer
    Private cartella As String
    Private ReadOnly blocco As New Object()
    Private ReadOnly italiano As CultureInfo = New CultureInfo("it-IT")

    Sub Main(ByVal args() As String)
        Dim porta As Integer = 18080, portaSntp As Integer = 18123
        cartella = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inout")
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--porta" : porta = CInt(args(i + 1))
                Case "--porta-sntp" : portaSntp = CInt(args(i + 1))
                Case "--cartella" : cartella = args(i + 1)
            End Select
        Next
        Directory.CreateDirectory(cartella)
        Dim sntp As New Thread(Sub() TempoSntp(portaSntp))
        sntp.IsBackground = True
        sntp.Start()
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & porta & "/")
        listener.Start()
        Console.WriteLine("InOutServer: http " & porta & ", sntp " & portaSntp & ", cartella " & cartella)
        While True
            Dim contesto As HttpListenerContext = listener.GetContext()
            Try
                Rispondi(contesto)
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
            End Try
        End While
    End Sub

    Private Sub Rispondi(ByVal contesto As HttpListenerContext)
        Dim richiesta As HttpListenerRequest = contesto.Request
        Dim corpo As String
        Using sr As New StreamReader(richiesta.InputStream, Encoding.UTF8)
            corpo = sr.ReadToEnd()
        End Using
        Dim pagina As String = richiesta.Url.AbsolutePath.ToLowerInvariant()
        Dim campi As Dictionary(Of String, String) = Campo(corpo)
        Console.WriteLine(richiesta.HttpMethod & " " & richiesta.Url.ToString() & " " & corpo)
        Dim risposta As String
        If pagina.EndsWith("/aggel.aspx") Then
            risposta = Elenco()
        ElseIf pagina.EndsWith("/rilvirtest2.aspx") Then
            risposta = Registra(campi)
        ElseIf pagina.EndsWith("/rilvirpres.aspx") Then
            risposta = Presenti(campi)
        ElseIf pagina.EndsWith("/timbracam.aspx") Then
            risposta = "OK*" & Leggi("versione.txt").Trim() & "*"
        ElseIf pagina.StartsWith("/download/") AndAlso File.Exists(Path.Combine(cartella, "setup.exe")) Then
            Invia(contesto, File.ReadAllBytes(Path.Combine(cartella, "setup.exe")), 200)
            Return
        Else
            Invia(contesto, Encoding.UTF8.GetBytes("Pagina non trovata"), 404)
            Return
        End If
        Invia(contesto, Encoding.UTF8.GetBytes(risposta), 200)
    End Sub

    Private Sub Invia(ByVal contesto As HttpListenerContext, ByVal dati() As Byte, ByVal stato As Integer)
        contesto.Response.StatusCode = stato
        contesto.Response.ContentLength64 = dati.Length
        contesto.Response.OutputStream.Write(dati, 0, dati.Length)
        contesto.Response.OutputStream.Close()
    End Sub

    ' "IDAzienda=1&timbrature=..." as TimbraCam posts it (not URL-encoded).
    Private Function Campo(ByVal corpo As String) As Dictionary(Of String, String)
        Dim campi As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim resto As String = corpo
        Dim t As Integer = resto.IndexOf("&timbrature=", StringComparison.OrdinalIgnoreCase)
        If t >= 0 Then
            campi("timbrature") = resto.Substring(t + "&timbrature=".Length)
            resto = resto.Substring(0, t)
        End If
        For Each parte As String In resto.Split("&"c)
            Dim u As Integer = parte.IndexOf("="c)
            If u > 0 Then campi(parte.Substring(0, u)) = parte.Substring(u + 1)
        Next
        Return campi
    End Function

    Private Function Leggi(ByVal nome As String) As String
        Dim percorso As String = Path.Combine(cartella, nome)
        If Not File.Exists(percorso) Then Return ""
        Return File.ReadAllText(percorso)
    End Function

    ' AggEl.aspx: "OK*code;name;;cf+code;name;;cf+*"
    Private Function Elenco() As String
        Dim sb As New StringBuilder("OK*")
        For Each riga As String In Leggi("elenco.csv").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim c() As String = riga.Split(";"c)
            If c.Length >= 2 Then sb.Append(c(0) & ";" & c(1) & ";;" & If(c.Length > 2, c(2), "") & "+")
        Next
        Return sb.Append("*").ToString()
    End Function

    ' RilVirTest2.aspx: stores each stamp and confirms it as ",code;date time;1".
    Private Function Registra(ByVal campi As Dictionary(Of String, String)) As String
        If Not campi.ContainsKey("IDAzienda") OrElse campi("IDAzienda") = "" OrElse Not campi.ContainsKey("timbrature") Then
            Return ",Errore: richiesta non valida"
        End If
        Dim conferme As New StringBuilder("OK")
        Dim righe As New List(Of String)
        For Each t As String In campi("timbrature").TrimEnd("*"c).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim c() As String = t.Split(";"c)
            Dim quando As DateTime
            If c.Length < 5 OrElse (c(3) <> "I" And c(3) <> "O") OrElse Not DateTime.TryParse(c(4), italiano, DateTimeStyles.None, quando) Then
                Return ",Errore: timbratura non valida " & t
            End If
            righe.Add(campi("IDAzienda") & ";" & c(0) & ";" & c(1) & ";" & c(2) & ";" & c(3) & ";" & c(4))
            conferme.Append("," & c(0) & ";" & c(4) & ";1")
        Next
        SyncLock blocco
            File.AppendAllLines(Path.Combine(cartella, "timbrature.csv"), righe)
        End SyncLock
        Return conferme.ToString()
    End Function

    ' RilVirPres.aspx: "***;name;name" (who entered today and hasn't left), "#", the notice.
    Private Function Presenti(ByVal campi As Dictionary(Of String, String)) As String
        Dim ultimo As New Dictionary(Of String, String())
        Dim azienda As String = ""
        campi.TryGetValue("IDAzienda", azienda)
        SyncLock blocco
            For Each riga As String In Leggi("timbrature.csv").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim c() As String = riga.Split(";"c)
                Dim quando As DateTime
                If c.Length >= 6 AndAlso c(0) = azienda AndAlso DateTime.TryParse(c(5), italiano, DateTimeStyles.None, quando) AndAlso quando.Date = DateTime.Today Then
                    If Not ultimo.ContainsKey(c(1)) OrElse DateTime.Parse(ultimo(c(1))(5), italiano) <= quando Then ultimo(c(1)) = c
                End If
            Next
        End SyncLock
        Dim nomi As List(Of String) = ultimo.Values.Where(Function(c) c(4) = "I").Select(Function(c) c(2)).ToList()
        Dim elenco As String = "***"
        If nomi.Count > 0 Then elenco = "***;" & String.Join(";", nomi)
        Return elenco & "#" & Leggi("avviso.txt").Trim()
    End Function

    ' SNTP (RFC 4330): answers each request with this machine's clock.
    Private Sub TempoSntp(ByVal porta As Integer)
        ' Bound to the loopback address only, so unlike a public SNTP server it answers requests
        ' from this machine alone.
        Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, porta))
            While True
                Dim remoto As New IPEndPoint(IPAddress.Any, 0)
                Dim richiesta() As Byte = udp.Receive(remoto)
                If richiesta.Length < 48 Then Continue While
                Dim risposta(47) As Byte
                risposta(0) = &H1C ' LI 0, versione 3, modo server
                risposta(1) = 1
                Array.Copy(richiesta, 40, risposta, 24, 8)
                Dim adesso() As Byte = Timestamp(DateTime.UtcNow)
                Array.Copy(adesso, 0, risposta, 32, 8)
                ' The reference timestamp (bytes 16 to 23) is left zero, where an RFC 4330 server
                ' puts the time its clock was last set.
                Array.Copy(adesso, 0, risposta, 40, 8)
                udp.Send(risposta, risposta.Length, remoto)
                SyncLock blocco
                    File.AppendAllText(Path.Combine(cartella, "sntp.log"), DateTime.Now.ToString("o") & " " & remoto.ToString() & Environment.NewLine)
                End SyncLock
            End While
        End Using
    End Sub

    Private Function Timestamp(ByVal utc As DateTime) As Byte()
        Dim ms As Double = (utc - New DateTime(1900, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds
        Dim secondi As ULong = CULng(Math.Floor(ms / 1000))
        Dim frazione As ULong = CULng((ms Mod 1000) * 4294967296.0 / 1000)
        Dim b(7) As Byte
        For i As Integer = 0 To 3
            b(3 - i) = CByte((secondi >> (8 * i)) And &HFF)
            b(7 - i) = CByte((frazione >> (8 * i)) And &HFF)
        Next
        Return b
    End Function
End Module
