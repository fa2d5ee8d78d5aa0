Imports System.Net
Imports System.IO
Module Module2
    ''' <summary>
    ''' Holds the presence list from the last successful presence request in aggInOutEl2, with every
    ''' "***;" marker removed; it stays "" when the server answers "***".
    ''' </summary>
    Friend PresentiOnline As String = ""
    ''' <summary>
    ''' Copied from Form1 by both start methods and sent as the IDAzienda form field in both POST
    ''' requests.
    ''' </summary>
    Private InOutID As String = ""
    ''' <summary>
    ''' Star-delimited list of record IDs already posted in a request that got a response, e.g.
    ''' "*5*6*" after IDs 5 and 6 went out. Searching for "*" &amp; ID &amp; "*" keeps ID 5 from
    ''' matching 15. It is reset to "*" when the day changes, so a record that was posted but never
    ''' confirmed becomes eligible to be sent again the next day.
    ''' </summary>
    Private GiàControllati As String = "*"
    ''' <summary>
    ''' Multiplied by 1000 when the send timer is set, so 120 gives a 120000 ms tick.
    ''' </summary>
    Private intervallo As Int16 = 120 'intervallo in sec di controllo timbrature
    ''' <summary>
    ''' When True, aggInOut shows Form2 for the length of a send and both workers close it on exit.
    ''' </summary>
    Friend mostra As Boolean = False
#Region "Invio timbrature"
    Friend WithEvents Timer122 As Timer
    ''' <summary>
    ''' Day of the month from the last check; a different value in aggInOut means a new day and
    ''' clears GiàControllati.
    ''' </summary>
    Private oggi As Int16
    ''' <summary>
    ''' Folder holding both InOut.s3db and Salvati.s3db, taken from Form1.destinazione when sending
    ''' starts.
    ''' </summary>
    Private cartella As String
    ''' <summary>
    ''' Stores the folder, company ID and current day, then starts a repeating send timer; with
    ''' veloce True it also starts one pass at once instead of waiting for the first tick.
    ''' </summary>
    Public Sub AvviaInvioTimbrature(ByVal veloce As Boolean)
        Dim risultato As String
        cartella = Form1.destinazione
        risultato = ""
        InOutID = Form1.InOutID
        oggi = Today.Day
        Dim my_delegate As MyDelegate
        ' Each call builds a new Timer; since the field is WithEvents, assigning it moves the Tick
        ' handler to the new instance, so a previous timer no longer reaches Timer122_Tick.
        Timer122 = New Timer
        Timer122.Interval = intervallo * 1000
        Timer122.Start()
        If veloce = True Then
            my_delegate = New MyDelegate(AddressOf aggInOut)
            ' BeginInvoke runs aggInOut on a thread-pool thread and returns immediately; the
            ' returned string is never collected.
            my_delegate.BeginInvoke("hello world", Nothing, Nothing)
            'funzione lanciata su thread che accede al db con command
        Else
        End If


    End Sub

    ''' <summary>
    ''' The parameter hides the module's intervallo field, so the caller chooses this period. The
    ''' timer fires once, because its Tick handler stops it.
    ''' </summary>
    Public Sub AvviaAggiornamentoPresenti(ByVal intervallo As Int16)
        InOutID = Form1.InOutID

        Timer123 = New Timer
        ' Int16 times the Integer literal 1000 widens to Integer, so 120 seconds becomes 120000 ms
        ' without Int16 overflow.
        Timer123.Interval = intervallo * 1000
        Timer123.Start()
    End Sub
    ''' <summary>
    ''' One send pass. It stamps unset times, posts every new, unsent punch record to the web
    ''' service, and stores the IDs the reply confirms in Salvati. Each exit path goes through
    ''' labela, which closes Form2.
    ''' </summary>
    Public Function aggInOut(ByVal parametro As String) As String
        Dim request As Stream
        Dim giorno As String
        Dim MyData As DataSet
        Dim MyData2 As DataSet
        Dim MyData3 As DataSet
        Dim con As String
        Dim Errore As String = ""
        Dim url As String
        Dim parameters As String
        Dim what As String = ""
        Dim req As WebRequest
        Dim ris As WebResponse
        Dim ril As String
        Dim Azioni() As String
        Dim j As Int16
        Dim ultID As Integer = 0
        Dim utente As String = ""

        Dim o1 As Double
        Dim o2 As Double
        Dim ressalvo As Boolean
        Dim data2 As String
        Dim a2 As Short
        Dim splitrec2() As String

        Try
            ' Salvati.s3db keeps the IDs the service has confirmed; MyData is kept for the cègià
            ' check on each row below.
            MyData = GestioneDB.Seleziona("SELECT * FROM [Salvati] Order by ID", cartella + "\Salvati.s3db", "")
            ' Read again from the first ID not yet saved: a record the service did not confirm is sent again.
            ultID = GestioneDB.nuovo(MyData) - 1
        Catch ex As Exception

        End Try
        Try
            ' The first cell of the first Sede row becomes utente. If this fails for any reason,
            ' utente stays "" and records are sent in the short five-field form.
            MyData3 = GestioneDB.Seleziona("SELECT * FROM [Sede]", cartella + "\InOut.s3db", "")
            utente = MyData3.Tables(0).Rows(0).Item(0)
        Catch ex As Exception

        End Try
        ' Loads every punch record with ID above ultID. If Salvati could not be read, ultID is 0
        ' and every record is loaded.
        MyData2 = GestioneDB.Seleziona("SELECT * FROM [Timbrature] WHERE ID > " + ultID.ToString, cartella + "\InOut.s3db", "")

        ' With no result table or no rows there is nothing to send. The timer stops, and sending
        ' resumes only when AvviaInvioTimbrature is called again.
        If MyData2.Tables.Count = 0 Then
            Timer122.Stop()

        Else

            If MyData2.Tables(0).Rows.Count = 0 Then
                Timer122.Stop()
                GoTo labela
            End If
            ' Comparing only the day number still catches every change from one day to the next.
            If oggi <> Today.Day Then
                oggi = Today.Day
                GiàControllati = "*"
            End If

            If mostra = True Then Form2.Show()
            ' Current date and time as text, with '.' turned into ':' and '-' into '/', so a
            ' stamped record splits on space and ':' like the others below.
            giorno = Date.Now.ToString
            giorno = giorno.Replace(".", ":")
            giorno = giorno.Replace("-", "/")

            ' Gives every record still marked DataOra = '0' the current time. A non-empty return
            ' is treated as an error message: it is logged and the pass ends before anything is
            ' posted.
            con = GestioneDB.Aggiorna22("UPDATE [Timbrature] SET DataOra = '" + giorno + "' WHERE DataOra = '0'", cartella + "\InOut.s3db", "")
            If con = "" Then
                'effettuata modifica
            Else
                ' All error logs append to ErroreIO.txt in the application's startup folder.
                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                objWriter.WriteLine(Now & " - Errore WEB - " & con & vbCrLf)
                objWriter.Close()
                GoTo labela
            End If

            ' Reloads the rows so the times just stamped are included in the payload.
            MyData2 = GestioneDB.Seleziona("SELECT * FROM [Timbrature] WHERE ID > " + ultID.ToString, cartella + "\InOut.s3db", "")

            url = "http://www.attendance-portal.example/it/RilVirTest2.aspx"
            parameters = ""
            ril = -1
            ' Payload prefix. Each record then adds "f1;f2;f3;f4;time," or, with a user,
            ' "f1;f2;f3;f4;time;utente;f7,".
            what = ("IDAzienda=" + InOutID + "&timbrature=")
            Try
                giorno = MyData2.Tables(0).Rows(j).Item(5).ToString.Replace(".", ":")
                giorno = giorno.Replace("-", "/")

                For j = 0 To MyData2.Tables(0).Rows.Count - 1
                    ' Column 5 must be "date time". splitrec(0) is the date, and splitdata holds
                    ' hours, minutes and seconds. A value with no space makes splitrec(1) throw,
                    ' and the Catch below abandons the whole pass.
                    Dim splitrec() As String = MyData2.Tables(0).Rows(j).Item(5).ToString.Replace(".", ":").Split(" ")
                    Dim splitdata() As String = splitrec(1).Split(":")
                    Dim splitdata2() As String
                    ressalvo = False
                    ' Column 6 is either a full "date time" (contains '/') or a bare time.
                    ' ressalvo records which form it has.
                    If MyData2.Tables(0).Rows(j).Item(6).ToString.Replace(".", ":").IndexOf("/") <> -1 Then
                        splitrec2 = MyData2.Tables(0).Rows(j).Item(6).ToString.Replace(".", ":").Split(" ")
                        data2 = splitrec2(1)
                        splitdata2 = data2.Split(":")
                        ressalvo = True
                    Else
                        splitdata2 = MyData2.Tables(0).Rows(j).Item(6).ToString.Replace(".", ":").Split(":")

                    End If

                    o1 = 0
                    o2 = 0
                    If splitdata2.Length >= 2 Then
                        ' Both times become minutes after midnight. VB converts the string parts
                        ' for the arithmetic, so "08"*60 + "10" gives 490. When column 6 has fewer
                        ' than two parts, both stay 0 and the column 5 time is kept.
                        o1 = (splitdata(0) * 60) + splitdata(1)
                        o2 = (splitdata2(0) * 60) + splitdata2(1)
                    End If
                    giorno = MyData2.Tables(0).Rows(j).Item(5).ToString.Replace(".", ":")
                    If ressalvo Then
                        ' If column 6 is a full date-time on a different date from column 5, it is
                        ' sent unchanged in place of column 5 and the minute comparison is
                        ' skipped.
                        If splitrec(0) <> splitrec2(0) Then
                            giorno = splitrec2(0) + " " + splitrec2(1)
                            GoTo eccolo
                        End If
                    End If
                    ' A gap of more than 3 minutes keeps column 5's date but uses column 6's time.
                    ' For example, 08:10:00 against 08:02:30 gives 490 - 482 = 8, so the time sent
                    ' is 08:02:30. Column 6 must then have a seconds part.
                    If (((o1) - (o2)) > 3) Or ((o1) - (o2)) < -3 Then

                        giorno = splitrec(0) & " " & splitdata2(0) & ":" & splitdata2(1) & ":" & splitdata2(2)
                    End If
eccolo:
25:
                    ' A row is appended only if it was not posted earlier today and cègià does not
                    ' report it in Salvati. Skipped rows are counted in a2.
                    If GiàControllati.IndexOf("*" & MyData2.Tables(0).Rows(j).Item(0) & "*") = -1 And Not GestioneDB.cègià(MyData, MyData2.Tables(0).Rows(j).Item(0)) Then
                        ' The seven-field form is used when either the site user or column 7 is
                        ' non-empty; otherwise the short five-field form is used.
                        If utente <> "" Or MyData2.Tables(0).Rows(j).Item(7).ToString <> "" Then
                            what = what & MyData2.Tables(0).Rows(j).Item(1) & ";" & MyData2.Tables(0).Rows(j).Item(2) & ";" & MyData2.Tables(0).Rows(j).Item(3) & ";" & MyData2.Tables(0).Rows(j).Item(4) & ";" & giorno & ";" & utente & ";" & MyData2.Tables(0).Rows(j).Item(7).ToString & ","
                        Else
                            what = what & MyData2.Tables(0).Rows(j).Item(1) & ";" & MyData2.Tables(0).Rows(j).Item(2) & ";" & MyData2.Tables(0).Rows(j).Item(3) & ";" & MyData2.Tables(0).Rows(j).Item(4) & ";" & giorno & ","

                        End If
                        ' Collects this request's IDs, e.g. "5*6*". They are merged into
                        ' GiàControllati only once the server has responded.
                        Errore = Errore & MyData2.Tables(0).Rows(j).Item(0) & "*"
                    Else
                        a2 = a2 + 1

                    End If

                Next
                ' When every loaded row was skipped, nothing is posted and the timer stops until
                ' the next start call.
                If MyData2.Tables(0).Rows.Count = a2 Then
                    Timer122.Stop()
                    GoTo labela
                End If
            Catch ex As Exception

                ' Any parsing error while building the payload is logged with file, line and
                ' column for each stack frame, and nothing is sent.
                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
                Dim objErrorTrace As New StackTrace(ex, True)
                For i As Int16 = 0 To objErrorTrace.FrameCount - 1
                    Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
                Next
                objWriter.WriteLine(Contenuto)
                objWriter.Close()

                GoTo labela
            End Try

            ' A closing "*" ends the record list.
            what = what + "*"
            ' Turns off the Expect: 100-continue handshake, so the POST body is sent at once
            ' without waiting for an interim reply.
            System.Net.ServicePointManager.Expect100Continue = False

            req = WebRequest.Create(url)
            req.Method = "POST"

            Dim postData As String = what
            Dim postArray() As Byte = System.Text.Encoding.UTF8.GetBytes(postData)

            req.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength must be the UTF-8 byte count, not the character count.
            req.ContentLength = postArray.Length

            Try
                request = req.GetRequestStream()
                request.Write(postArray, 0, postArray.Length)
                request.Close()

            Catch ex As Exception

                ' A failure opening or writing the request stream is logged as a missing
                ' connection, and the pass ends without marking anything.
                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
                Dim objErrorTrace As New StackTrace(ex, True)
                For i As Int16 = 0 To objErrorTrace.FrameCount - 1

                    Contenuto = Contenuto & "-Assenza di connessione: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
                Next
                objWriter.WriteLine(Contenuto)
                objWriter.Close()

                GoTo labela
            End Try
            Dim Reader As StreamReader
            Try
                ris = req.GetResponse()
                ' The IDs count as sent once a response arrives, before its content is checked.
                ' From then on they are skipped until the next day, even if the reply confirms
                ' none of them.
                GiàControllati = GiàControllati & Errore
            Catch ex As WebException
                ' An error response is closed so its connection is released before the pass ends.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                ril = "Errore di rete"

                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
                Dim objErrorTrace As New StackTrace(ex, True)
                For i As Int16 = 0 To objErrorTrace.FrameCount - 1
                    Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
                Next
                objWriter.WriteLine(Contenuto)
                objWriter.Close()
                GoTo labela
            End Try
            Try
                request = ris.GetResponseStream

                Reader = New StreamReader(request)

                Dim str As String = Reader.ReadToEnd
                Reader.Close()
                request.Close()
                ris.Close()
                ril = str


                ' The reply is split on carriage returns, and only the first line, Azioni(0), is
                ' examined.
                Azioni = ril.Split(vbCr)

            Catch ex As Exception
                ris.Close()
                ril = "Errore di rete"

                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
                Dim objErrorTrace As New StackTrace(ex, True)
                For i As Int16 = 0 To objErrorTrace.FrameCount - 1
                    Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
                Next
                objWriter.WriteLine(Contenuto)
                objWriter.Close()
                GoTo labela
            End Try
            Try
                ' A first line with no ",Errore:" is a plain confirmation list. Element 0 of the
                ' comma split is skipped, and each later element is read as "code;date-time;flag".
                If Azioni(0).IndexOf(",Errore:") = -1 Then
                    Dim Righe() As String = Azioni(0).Split(",")
                    For i As Int16 = 1 To UBound(Righe)
                        If Righe(i).IndexOf(";") <> -1 Then
                            Dim RecAggiornare() As String = Righe(i).Split(";")
                            For k As Int16 = 0 To MyData2.Tables(0).Rows.Count - 1
                                ' For each reply entry, Salvati is queried once per loaded row,
                                ' and only rows not saved yet are compared.
                                MyData3 = GestioneDB.Seleziona("SELECT * FROM [Salvati] WHERE ID = " & MyData2.Tables(0).Rows(k).Item(0), cartella + "\Salvati.s3db", "")
                                If MyData3.Tables(0).Rows.Count = 0 Then
                                    ' Any entry without exactly three fields jumps past the whole
                                    ' confirmation pass.
                                    If RecAggiornare.Length <> 3 Then GoTo nonc
                                    giorno = MyData2.Tables(0).Rows(k).Item(5).Replace(".", ":")
                                    giorno = giorno.Replace("-", "/")
                                    Dim splitrec() As String = MyData2.Tables(0).Rows(k).Item(5).ToString.Replace(".", ":").Split(" ")
                                    Dim splitdata() As String = splitrec(1).Split(":")
                                    Dim splitdata2() As String

                                    ressalvo = False
                                    If MyData2.Tables(0).Rows(k).Item(6).ToString.IndexOf("/") <> -1 Then
                                        splitrec2 = MyData2.Tables(0).Rows(k).Item(6).ToString.Replace(".", ":").Split(" ")
                                        data2 = splitrec2(1)
                                        splitdata2 = data2.Split(":")
                                        ressalvo = True
                                    Else
                                        splitdata2 = MyData2.Tables(0).Rows(k).Item(6).ToString.Replace(".", ":").Split(":")

                                    End If

                                    ' Rebuilds the time sent for this row using the same rules as
                                    ' the payload loop. The one difference is that a bare column 6
                                    ' with fewer than two parts makes o2 equal o1, so column 5's
                                    ' time is kept.
                                    o1 = (splitdata(0) * 60) + splitdata(1)
                                    o2 = 0
                                    If splitdata2.Length > 1 Then
                                        o2 = (splitdata2(0) * 60) + splitdata2(1)
                                    Else
                                        o2 = o1
                                    End If
                                    giorno = MyData2.Tables(0).Rows(k).Item(5).ToString.Replace(".", ":")
                                    If ressalvo Then
                                        If splitrec(0) <> splitrec2(0) Then
                                            giorno = splitrec2(0) + " " + splitrec2(1)
                                            GoTo eccolo2
                                        End If
                                    End If
                                    If (((o1) - (o2)) > 3) Or ((o1) - (o2)) < -3 Then

                                        giorno = splitrec(0) & " " & splitdata2(0) & ":" & splitdata2(1) & ":" & splitdata2(2)
                                    End If
eccolo2:
27:
                                    ' A row is confirmed when the entry's code equals column 1,
                                    ' both date-times convert to the same value with CDate under
                                    ' the current culture, and the flag is 1. Its ID then goes
                                    ' into Salvati, so later passes start after it.
                                    If RecAggiornare(0) = MyData2.Tables(0).Rows(k).Item(1) And CDate(RecAggiornare(1)) = CDate(giorno) And CDbl(RecAggiornare(2)) = 1 Then
                                        GestioneDB.Aggiorna("INSERT INTO [Salvati] (ID) VALUES (" & MyData2.Tables(0).Rows(k).Item(0) & ")", cartella + "\Salvati.s3db", "")
                                    End If
                                End If

                            Next
                        Else
                            ' The first element without ';' ends the scan, so any text after the
                            ' confirmations is ignored.
                            Exit For
                        End If


                    Next
nonc:
11:
                Else
                    ' An error at the very start of the reply means nothing is confirmed; the line
                    ' is only logged.
                    If Azioni(0).IndexOf(",Errore:") = 0 Then
                        Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                        objWriter.WriteLine(Now & " - Errore WEB2 - " & Azioni(0) & vbCrLf)
                        objWriter.Close()
                    Else
                        ' When the error text comes later in the line, the confirmations before it
                        ' are still processed with the same rules, and the full line is logged
                        ' afterwards as WEB3.
                        Dim Righe() As String = Azioni(0).Split(",")
                        For i As Int16 = 1 To UBound(Righe)
                            If Righe(i).IndexOf(";") <> -1 Then
                                Dim RecAggiornare() As String = Righe(i).Split(";")
                                For k As Int16 = 0 To MyData2.Tables(0).Rows.Count - 1
                                    MyData3 = GestioneDB.Seleziona("SELECT * FROM [Salvati] WHERE ID = " & MyData2.Tables(0).Rows(k).Item(0), cartella + "\Salvati.s3db", "")
                                    If MyData3.Tables(0).Rows.Count = 0 Then
                                        If RecAggiornare.Length <> 3 Then GoTo nonc2
                                        giorno = MyData2.Tables(0).Rows(k).Item(5).Replace(".", ":")
                                        giorno = giorno.Replace("-", "/")
                                        Dim splitrec() As String = MyData2.Tables(0).Rows(k).Item(5).ToString.Replace(".", ":").Split(" ")
                                        Dim splitdata() As String = splitrec(1).Split(":")
                                        Dim splitdata2() As String

                                        ressalvo = False
                                        If MyData2.Tables(0).Rows(k).Item(6).ToString.IndexOf("/") <> -1 Then
                                            splitrec2 = MyData2.Tables(0).Rows(k).Item(6).ToString.Replace(".", ":").Split(" ")
                                            data2 = splitrec2(1)
                                            splitdata2 = data2.Split(":")
                                            ressalvo = True
                                        Else
                                            splitdata2 = MyData2.Tables(0).Rows(k).Item(6).ToString.Replace(".", ":").Split(":")

                                        End If

                                        o1 = (splitdata(0) * 60) + splitdata(1)
                                        o2 = 0
                                        If splitdata2.Length > 1 Then
                                            o2 = (splitdata2(0) * 60) + splitdata2(1)
                                        Else
                                            o2 = o1
                                        End If
                                        giorno = MyData2.Tables(0).Rows(k).Item(5).ToString.Replace(".", ":")
                                        If ressalvo Then
                                            If splitrec(0) <> splitrec2(0) Then
                                                giorno = splitrec2(0) + " " + splitrec2(1)
                                                GoTo eccolo3
                                            End If
                                        End If
                                        If (((o1) - (o2)) > 3) Or ((o1) - (o2)) < -3 Then

                                            giorno = splitrec(0) & " " & splitdata2(0) & ":" & splitdata2(1) & ":" & splitdata2(2)
                                        End If
eccolo3:
26:
                                        If RecAggiornare(0) = MyData2.Tables(0).Rows(k).Item(1) And CDate(RecAggiornare(1)) = CDate(giorno) And CDbl(RecAggiornare(2)) = 1 Then
                                            GestioneDB.Aggiorna("INSERT INTO [Salvati] (ID) VALUES (" & MyData2.Tables(0).Rows(k).Item(0) & ")", cartella + "\Salvati.s3db", "")
                                        End If
                                    End If

                                Next
                            Else
                                Exit For
                            End If


                        Next
nonc2:
12:
                        Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                        objWriter.WriteLine(Now & " - Errore WEB3 - " & Azioni(0) & vbCrLf)
                        objWriter.Close()

                    End If


                End If
            Catch ex As Exception
                ' A failure while confirming, such as a CDate conversion error, is logged. Salvati
                ' inserts already made are kept.
                ril = "Errore di rete"

                Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
                Dim objErrorTrace As New StackTrace(ex, True)
                For i As Int16 = 0 To objErrorTrace.FrameCount - 1
                    Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
                Next
                objWriter.WriteLine(Contenuto)
                objWriter.Close()

            End Try
        End If
' Common exit for every path, including the early stops.
labela:
13:
        Try
            ' Wrapped in a Try, so a failure to close Form2 never escapes the worker thread.
            If mostra = True Then Form2.Close()
        Catch ex As Exception

        End Try


        ' Returns "" on every path; the BeginInvoke callers never read the result.
        Return ""
    End Function

    ''' <summary>
    ''' Every tick starts another pass on a pool thread without waiting for the previous one, so
    ''' passes overlap if one lasts longer than the interval.
    ''' </summary>
    Private Sub Timer122_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer122.Tick
        'tick del timer per aggiornare
        Dim my_delegate As MyDelegate
        my_delegate = New MyDelegate(AddressOf aggInOut)
        my_delegate.BeginInvoke("hello world", Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Signature shared by aggInOut and its asynchronous launch through BeginInvoke.
    ''' </summary>
    Delegate Function MyDelegate(ByVal text As String) As String
#End Region
#Region "Presenti InOut"

    Friend WithEvents Timer123 As Timer
    ''' <summary>
    ''' Set to True by aggInOutEl2 when the presence list returned differs from the previous one.
    ''' </summary>
    Private okag As Boolean
    ''' <summary>
    ''' Starts one presence request in the background and then stops the timer, so each call to
    ''' AvviaAggiornamentoPresenti produces one request.
    ''' </summary>
    Private Sub Timer123_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer123.Tick
        'entra in funzione
        Dim my_delegate2 As MyDelegate2
        my_delegate2 = New MyDelegate2(AddressOf aggInOutEl2)
        my_delegate2.BeginInvoke("hello world", Nothing, Nothing)
        Timer123.Stop()

    End Sub
    ''' <summary>
    ''' Posts only the company ID and stores the presence list from the first reply line in
    ''' PresentiOnline. Network and parsing failures are logged and leave PresentiOnline as it was.
    ''' </summary>
    Public Function aggInOutEl2(ByVal parametro As String) As String
        Dim request As Stream
        Dim Errore As String = ""

        Dim url As String
        Dim parameters As String
        Dim what As String = ""
        Dim req As WebRequest
        Dim ris As WebResponse
        Dim ril As String
        ' Snapshot of the list before the request, compared with the new value afterwards to
        ' detect a change.
        Dim PresentiOnline2 As String = PresentiOnline
        Dim Azioni() As String
        Dim ultID As Integer = 0
        Dim utente As String = ""
        Dim ress As String

        ultID = 0
        utente = ""
        url = "http://www.attendance-portal.example/it/RilVirPres.aspx"
        parameters = ""
        ril = -1
        what = ("IDAzienda=" + InOutID)

        ress = ""

        System.Net.ServicePointManager.Expect100Continue = False

        req = WebRequest.Create(url)
        req.Method = "POST"

        Dim postData As String = what
        Dim postArray() As Byte = System.Text.Encoding.UTF8.GetBytes(postData)

        req.ContentType = "application/x-www-form-urlencoded"
        req.ContentLength = postArray.Length

        Try
            request = req.GetRequestStream()
            request.Write(postArray, 0, postArray.Length)
            request.Close()

        Catch ex As Exception

            ' Failures writing the request are logged as a missing connection and skip straight to
            ' the exit.
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
            Dim objErrorTrace As New StackTrace(ex, True)
            For i As Integer = 0 To objErrorTrace.FrameCount - 1

                Contenuto = Contenuto & "-Assenza di connessione: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
            Next
            objWriter.WriteLine(Contenuto)
            objWriter.Close()

            GoTo labelb
        End Try
        Dim Reader As StreamReader
        Try
            ris = req.GetResponse()
        Catch ex As WebException
            ' The error response, if any, is closed before logging, as in aggInOut.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            ril = "Errore di rete"

            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
            Dim objErrorTrace As New StackTrace(ex, True)
            For i As Integer = 0 To objErrorTrace.FrameCount - 1
                Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
            Next
            objWriter.WriteLine(Contenuto)
            objWriter.Close()
            GoTo labelb
        End Try
        Try
            request = ris.GetResponseStream

            Reader = New StreamReader(request)

            Dim str As String = Reader.ReadToEnd
            Reader.Close()
            request.Close()
            ris.Close()
            ril = str

            ' Only the first carriage-return-delimited line is used below.
            Azioni = ril.Split(vbCr)
        Catch ex As Exception
            ris.Close()
            ril = "Errore di rete"

            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
            Dim objErrorTrace As New StackTrace(ex, True)
            For i As Integer = 0 To objErrorTrace.FrameCount - 1
                Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
            Next
            objWriter.WriteLine(Contenuto)
            objWriter.Close()
            GoTo labelb
        End Try
        Try
            If Azioni(0).IndexOf(",Errore:") = -1 Then
                ' A reply of exactly "***" means nobody is present, and the list becomes empty.
                If Azioni(0) = "***" Then

                    PresentiOnline = ""
                Else

                    ' Otherwise every "***;" marker is removed, and the rest is stored as
                    ' received.
                    PresentiOnline = Azioni(0).Replace("***;", "")
                End If
                If PresentiOnline2 <> PresentiOnline Then
                    okag = True
                End If
11:
            Else
                ' An error at the start of the line is logged. An error later in the line is
                ' ignored, and PresentiOnline is left unchanged.
                If Azioni(0).IndexOf(",Errore:") = 0 Then
                    Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
                    objWriter.WriteLine(Now & " - Errore WEB2 - " & Azioni(0) & vbCrLf)
                    objWriter.Close()

                End If


            End If
        Catch ex As Exception
            ril = "Errore di rete"

            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & IO.Path.DirectorySeparatorChar & "ErroreIO.txt", True)
            Dim Contenuto As String = Now & " -- " & ex.ToString & vbCrLf
            Dim objErrorTrace As New StackTrace(ex, True)
            For i As Integer = 0 To objErrorTrace.FrameCount - 1
                Contenuto = Contenuto & "-Metodo: " & objErrorTrace.GetFrame(i).GetMethod().Name & "Line: " & objErrorTrace.GetFrame(i).GetFileLineNumber & "Column: " & objErrorTrace.GetFrame(i).GetFileColumnNumber() & vbCrLf
            Next
            objWriter.WriteLine(Contenuto)
            objWriter.Close()
        End Try
labelb:
13:
        Try
            ' The same guarded Form2 close as aggInOut's exit, done whenever mostra is True.
            If mostra = True Then Form2.Close()
        Catch ex As Exception

        End Try
        Return ""

    End Function
    ''' <summary>
    ''' Signature used to launch aggInOutEl2 on a pool thread from the presence timer.
    ''' </summary>
    Delegate Function MyDelegate2(ByVal text As String) As String
#End Region
End Module
