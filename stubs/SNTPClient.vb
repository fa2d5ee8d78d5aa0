' Stand-in for the InternetTime.SNTPClient library: a real SNTP exchange (RFC 4330) over UDP.
' The settings TIMBRACAM_SNTP_HOST and TIMBRACAM_SNTP_PORT point it at another server (this
' machine, for a try). This machine's clock is never set: Connect(True) only reports the time
' it got.
Imports System.Net
Imports System.Net.Sockets

Namespace InternetTime

    Public Class SNTPClient
        Private ReadOnly _host As String
        Private _ricevuto As DateTime

        Public Sub New(ByVal host As String)
            _host = host
        End Sub

        Public Sub Connect(ByVal updateSystemTime As Boolean)
            Dim host As String = Environment.GetEnvironmentVariable("TIMBRACAM_SNTP_HOST")
            If String.IsNullOrEmpty(host) Then host = _host
            Dim porta As Integer = 123
            Dim p As String = Environment.GetEnvironmentVariable("TIMBRACAM_SNTP_PORT")
            If Not String.IsNullOrEmpty(p) Then porta = CInt(p)
            Dim richiesta(47) As Byte
            richiesta(0) = &H1B ' LI 0, versione 3, modo client
            Using udp As New UdpClient()
                udp.Client.ReceiveTimeout = 3000
                udp.Connect(host, porta)
                udp.Send(richiesta, richiesta.Length)
                Dim remoto As New IPEndPoint(IPAddress.Any, 0)
                Dim risposta As Byte() = udp.Receive(remoto)
                If risposta.Length < 48 Then Throw New InvalidOperationException("Risposta SNTP troppo corta")
                Dim secondi As ULong = 0, frazione As ULong = 0
                For i As Integer = 40 To 43
                    secondi = (secondi << 8) Or risposta(i)
                    frazione = (frazione << 8) Or risposta(i + 4)
                Next
                Dim ms As Double = secondi * 1000.0 + frazione * 1000.0 / 4294967296.0
                _ricevuto = New DateTime(1900, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(ms).ToLocalTime()
            End Using
            If updateSystemTime Then Console.WriteLine("SNTP: ora ricevuta " & _ricevuto.ToString() & " (orologio non modificato)")
        End Sub
    End Class

End Namespace
