' Posts the company identifier to a remote attendance page, reads a reply made of '#'-separated
' fields, and updates form state from it. The first field becomes PresentiOnline, and okag is
' raised when it differs from the value held before the call. The second field, when it is not
' empty and not an error, replaces the RichTextBox1 text. Each caught exception is appended with a
' timestamp and its stack frames to ErroreIO.txt in the startup folder. Network failures jump to a
' shared exit that closes Form2 when mostra is set, and the function returns an empty string.
Imports System.Reflection
Imports System.Net
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ToString returns Name, so a list control holding Device values displays the name.
    ''' </summary>
    Private Structure Device
        Public Index As Integer
        Public Name As String
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Structure

    Public Function aggInOutEl(parametro As String) As String
        Dim preconnesso As String
        ' Snapshot of the previous presence list, compared after parsing to decide whether okag
        ' must be raised.
        preconnesso = PresentiOnline
        Dim testok As String = ""
        Dim conta As Integer = 0
        Dim risposta As String
        Dim metodo() As String
        Dim responseData As String
        responseData = ""

        Dim adress As String
        adress = "http://www.rilevazioni.example/it/RilVirPres.aspx"
        Dim postData As String
        postData = ""

        postData = "IDAzienda=" & InOutID
        Dim userData As String = postData

        ' Sends the POST body straight away instead of waiting for a 100-Continue reply. This
        ' setting is process-wide, so it also applies to later requests.
        System.Net.ServicePointManager.Expect100Continue = False
        Dim httpRequest As WebRequest
        httpRequest = WebRequest.Create(adress)

        httpRequest.Method = "POST"
        Dim byteArray As Byte()
        byteArray = System.Text.Encoding.UTF8.GetBytes(userData)
        httpRequest.ContentType = "application/x-www-form-urlencoded"
        ' The length is the count of UTF-8 bytes, not characters. It must match the bytes written
        ' below, or the request fails.
        httpRequest.ContentLength = byteArray.Length

        Dim strm As Stream
        Try
            strm = httpRequest.GetRequestStream()
            strm.Write(byteArray, 0, byteArray.Length)
            strm.Close()
        Catch ex As Exception

            ' Passing True asks for file and line data, which is reported as 0 when debug symbols
            ' are missing.
            Dim traccia As New StackTrace(ex, True)
            Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim errore As [String] = Now & " -- " + ex.ToString() + vbCrLf
            Dim count As Integer
            For count = 0 To traccia.FrameCount - 1
                errore += "-Assenza di connessione: " & traccia.GetFrame(count).GetMethod().Name & "Line: " & traccia.GetFrame(count).GetFileLineNumber() & "Column: " & traccia.GetFrame(count).GetFileColumnNumber() & vbCrLf
            Next

            objWriter.WriteLine(errore)
            objWriter.Close()
            ' Skips all parsing, so metodo is never assigned on this path.
            GoTo poerror
        End Try

        Dim response As WebResponse


        Try
            response = httpRequest.GetResponse()
        Catch myexx As System.Net.WebException
            ' Closes the error response, if one arrived, so its connection is released.
            If myexx.Response IsNot Nothing Then myexx.Response.Close()
            risposta = "Errore di rete"

            Dim traccia As New StackTrace(myexx, True)
            Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim errore As [String] = Now & " -- " + myexx.ToString() + vbCrLf
            Dim count As Integer
            For count = 0 To traccia.FrameCount - 1
                errore += "-Metodo: " & traccia.GetFrame(count).GetMethod().Name & "Line: " & traccia.GetFrame(count).GetFileLineNumber() & "Column: " & traccia.GetFrame(count).GetFileColumnNumber() & vbCrLf
            Next

            objWriter.WriteLine(errore)
            objWriter.Close()
            GoTo poerror
        End Try
        Dim dataStream As Stream
        Dim reader As StreamReader
        Dim responseFromServer As String


        Try


            dataStream = response.GetResponseStream()

            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd()
            reader.Close()
            dataStream.Close()
            response.Close()

            risposta = responseFromServer

            ' For example, "***;A;B#Hello" gives metodo(0) = "***;A;B" and metodo(1) = "Hello". A
            ' reply without '#' yields one element, so reading metodo(1) later throws and that
            ' exception is logged.
            metodo = risposta.Split("#"c)

        Catch myexx As System.Exception
            response.Close()
            risposta = "Errore di rete"

            Dim traccia As New StackTrace(myexx, True)
            Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim errore As [String] = Now & " -- " + myexx.ToString() + vbCrLf
            Dim count As Integer
            For count = 0 To traccia.FrameCount - 1
                errore += "-Metodo: " & traccia.GetFrame(count).GetMethod().Name & "Line: " & traccia.GetFrame(count).GetFileLineNumber() & "Column: " & traccia.GetFrame(count).GetFileColumnNumber() & vbCrLf
            Next

            objWriter.WriteLine(errore)
            objWriter.Close()
            GoTo poerror
        End Try

        Try
            ' A first field without ",Errore:" is the presence list. A field starting with the
            ' marker is logged. A marker appearing later in the field matches neither branch, so
            ' the field is ignored.
            If metodo(0).IndexOf(",Errore:") = -1 Then
                If metodo(0) = "***" Then
                    PresentiOnline = ""
                Else
                    ' "***" alone means nobody is present. Otherwise every "***;" is stripped, for
                    ' example "***;A;B" becomes "A;B".
                    PresentiOnline = metodo(0).Replace("***;", "")
                End If
                ' okag is only ever set to True here, never cleared, so a change seen once stays
                ' flagged until other code resets it.
                If preconnesso <> PresentiOnline Then
                    okag = True
                End If
11:
            ElseIf metodo(0).IndexOf(",Errore:") = 0 Then
                Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim errore As [String] = Now & " - Errore WEB2 - " + metodo(0) + vbCrLf
                objWriter.WriteLine(errore)
                objWriter.Close()
            End If
        Catch myexx As System.Exception
            risposta = "Errore di rete"

            Dim traccia As New StackTrace(myexx, True)
            Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim errore As [String] = Now & " -- " + myexx.ToString() + vbCrLf
            Dim count As Integer
            For count = 0 To traccia.FrameCount - 1
                errore += "-Metodo: " & traccia.GetFrame(count).GetMethod().Name & "Line: " & traccia.GetFrame(count).GetFileLineNumber() & "Column: " & traccia.GetFrame(count).GetFileColumnNumber() & vbCrLf
            Next

            objWriter.WriteLine(errore)
            objWriter.Close()
        End Try


        Try
            ' An empty second field leaves RichTextBox1 unchanged.
            If metodo(1).IndexOf(",Errore:") = -1 And metodo(1) <> "" Then

                RichTextBox1.Text = metodo(1)
            ElseIf metodo(1).IndexOf(",Errore:") = 0 Then
                Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)

                Dim errore As [String] = Now & " - Errore WEB2 Comunicazione - " + metodo(1) + vbCrLf
                objWriter.WriteLine(errore)
                objWriter.Close()
            End If


        Catch myexx As System.Exception
            risposta = "Errore Comunicazione"
            Dim traccia As New StackTrace(myexx, True)
            Dim objWriter As New StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim errore As [String] = Now & " -- " + myexx.ToString() + vbCrLf
            Dim count As Integer
            For count = 0 To traccia.FrameCount - 1
                errore += "-Metodo: " & traccia.GetFrame(count).GetMethod().Name & "Line: " & traccia.GetFrame(count).GetFileLineNumber() & "Column: " & traccia.GetFrame(count).GetFileColumnNumber() & vbCrLf
            Next

            objWriter.WriteLine(errore)
            objWriter.Close()
        End Try
' Shared exit, reached after parsing or directly from a failed request or read.
poerror:
13:
        Try
            ' Any exception from closing Form2 is discarded, so the function still returns.
            If mostra Then
                Form2.Close()
            End If
        Catch myexx As System.Exception

        End Try
        ' The results are carried by PresentiOnline, okag and RichTextBox1, not by the return
        ' value.
        Return ""
    End Function

    ''' <summary>
    ''' It has no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs)
        Test.Show()
    End Sub
End Class
