' Records one attendance stamp for the code in TextBox1, or for the code found by name in the
' Elenco table. Stamps go into a per-day CSV file under destinazione, one row per code with
' semicolon-separated times. The method first checks the code against the first line of PW.txt,
' then validates it through elenco(), optionally enforces an entry limit, and appends an encrypted
' line to Riepilogo.txt. In shift mode or with opzioneX "bari", it may close an open row in
' yesterday's file; otherwise the time goes into today's file, with a minimum-interval check. The
' stamp count left in ora (odd for entry, even for exit, 0 for none) drives the screen, the photo,
' the custom stamp file and the InOut insert, and each stage logs its own failures to Errore.txt
' without stopping the stages that follow.
Imports System.IO
Imports AForge.Video
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When secco is True, the stamp is written to the files but the photo, display, custom record
    ''' and InOut insert are skipped at label 35. A non-empty nominativ replaces the typed code with
    ''' the one stored for that name; labels 17, 35 and 69 are jump targets within this method.
    ''' </summary>
    Public Sub esegui(ByVal secco As Boolean, ByVal nominativ As String)

        If nominativ <> "" Then
            TextBox1.ReadOnly = True
            ' A name such as "ABC - Turno" is cut at the first dash and loses its last character,
            ' the space before the dash: categ(0) is "ABC " of length 4, so Substring(0, 3) gives
            ' "ABC".
            If nominativ.IndexOf("-") <> -1 Then
                Dim categ() As String = nominativ.Split("-")
                nominativ = categ(0).Substring(0, categ(0).Length - 1)

            End If
            ' Quotes in the name are doubled for the SQL literal, and the first column of the
            ' first returned row becomes the code shown in TextBox1.
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Nominativo ='" & nominativ.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
            TextBox1.Text = ds.Tables(0).Rows(0).Item(0).ToString

            ' An empty code skips every file write and goes straight to the end-of-stamp handling
            ' at label 35.
            If TextBox1.Text = "" Then
                GoTo 35
            End If
        End If
        Dim nomefile2 As String
        Dim stcodice As String = TextBox1.Text
        Dim percorso = destinazione
        Dim mese, meseprec, giorno, ore, minuti, second As String
        Dim ora As Integer
        ' Yesterday's month is taken separately, so on the first day of a month the previous-day
        ' file is looked up in the previous month's folder.
        meseprec = CStr(Today.AddDays(-1).Month)
        mese = CStr(Today.Month)
        If mese.Length = 1 Then
            mese = "0" & mese
        End If
        If meseprec.Length = 1 Then
            meseprec = "0" & meseprec
        End If
        ' The folder name pads the month to two digits but the file name uses the bare day: month
        ' 3, day 5 gives a folder ending in "-03" and a file named "5.csv".
        Dim NomeFileCorrente As String = percorso & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & mese & System.IO.Path.DirectorySeparatorChar & Today.Day & ".csv"
        Dim NomeFilePrec As String = percorso & System.IO.Path.DirectorySeparatorChar & Today.AddDays(-1).Year & "-" & meseprec & System.IO.Path.DirectorySeparatorChar & Today.AddDays(-1).Day & ".csv"
        ' Only the first line of PW.txt is read; it holds the control code that closes the form
        ' instead of stamping.
        Dim sr As New StreamReader(percorso & System.IO.Path.DirectorySeparatorChar & "PW.txt")
        Dim testouno = sr.ReadLine
        sr.Close()
        Dim ControCod As String = testouno
        ' With short codes configured (LunCodAlt below 6), only that many leading characters of
        ' the control line are compared, so the typed code and the control code have the same
        ' length.
        If LunCodAlt < 6 Then
            ControCod = testouno.Substring(0, LunCodAlt)
        End If
        ' The comparison is against the upper-cased control code. A match sets prova and closes
        ' the form without writing any stamp or running the final reset.
        If TextBox1.Text = ControCod.ToUpper Then
            prova = "1"
            Me.Close()
            GoTo 17
        End If

        Dim elenc() As String
        Dim er() As String
        Dim i As Integer
        Try
            ' If elenco() throws, elenc stays Nothing, the error is logged below, and the check
            ' after the Catch leaves the method.
            elenc = elenco()
        Catch ex As Exception
            ' Each log entry holds the time, the exception text, the typed code, and the method,
            ' line and column of every stack frame, appended to Errore.txt. The same format is
            ' repeated in every Catch of this method.
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "errore lettura elenco personale" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try

        Dim verica As Boolean = False
        Dim controllacodice As Boolean = False
        Dim stringarighetta As String = ""
        Dim nome As String = ""
        Dim lasci As Boolean = False
        If elenc Is Nothing Then
            GoTo 17
        End If
        ' A first element of "niente" means the code was rejected: the screen turns red for 2
        ' seconds, the box is cleared and made editable again, and no stamp is written.
        If elenc(0) = "niente" Then
            Timer1.Interval = 2000
            Me.BackColor = Color.Red
            Label2.ForeColor = Color.White
            Label3.ForeColor = Color.White
            Label3.Text = "codice Errato o superamento limite versione Free"
            centra(Label3, 132)
            Timer3.Stop()
            TextBox1.ReadOnly = False
            TextBox1.Text = ""
            GoTo 17
        Else
            ' nome is filled only when the returned code, upper-cased, equals the typed text;
            ' otherwise entry and exit messages show no name.
            If elenc(0).ToUpper = TextBox1.Text Then
                nome = elenc(1).ToString
            End If

        End If
        Dim ControLimiteVers As Short
        If GestioneLimiteIngressi Then
            ' ControllaLimite returns the entries still allowed for the code. 0 blocks the stamp
            ' here, and 9999 is exempt from the decrement after an entry further down.
            ControLimiteVers = ControllaLimite(elenc(0))
            If ControLimiteVers = 0 Then
                Timer3.Stop()
                Timer1.Interval = 4000
                Me.BackColor = Color.Red
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = "Superato il limite di entrate"
                centra(Label3, 132)
                TextBox1.ReadOnly = False
                TextBox1.Text = ""
                GoTo 17
            End If
        End If
        ' Riepilogo.txt gets one encrypted line per stamp that passes the checks above, written
        ' before the day files are touched, so a stamp later rejected as a repeat is still
        ' recorded here.
        Dim riepFileNameCorr = percorso & System.IO.Path.DirectorySeparatorChar & "Riepilogo.txt"
        Try
            ' The month folder is created here, and the code that writes today's file later relies
            ' on it already existing.
            If Not Directory.Exists(percorso & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & mese) Then
                Directory.CreateDirectory(percorso & System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & mese)
            End If
            Dim riga As String
            ' The plain record is "0000", then the code, day, month, four-digit year, hour, minute
            ' and one flag digit. Code 12 at 09:05 on day 7 of month 3 gives "000012", "07", "03",
            ' the year, "09", "05", then the flag. Seconds are padded here for the custom record
            ' and the InOut row, not for this line.
            Dim codriga As String = "0000" & TextBox1.Text
            ore = Now.Hour
            minuti = Now.Minute
            giorno = Now.Day
            second = Now.Second
            If second.Length = 1 Then
                second = "0" & second
            End If
            If ore.Length = 1 Then
                ore = "0" & ore
            End If
            If minuti.Length = 1 Then
                minuti = "0" & minuti
            End If
            If giorno.Length = 1 Then
                giorno = "0" & giorno
            End If
            ' fdp is "0" for odd ora and "1" for even. At this point ora still holds its starting
            ' value 0, which is in neither list, so fdp keeps "0".
            Dim fdp As String = "0"
            If ora = 1 Or ora = 3 Or ora = 5 Or ora = 7 Or ora = 9 Or ora = 11 Then
                fdp = "0"
            ElseIf ora = 2 Or ora = 4 Or ora = 6 Or ora = 8 Or ora = 10 Or ora = 12 Then
                fdp = "1"
            End If
            codriga = codriga & giorno & mese & Now.Year & ore & minuti & fdp
            ' The record is encrypted with the salt, hash algorithm, iteration count, initial
            ' vector and key size held in the shared settings, and the ciphertext is appended as
            ' one line.
            riga = RijndaelSimple.Encrypt(codriga, "PASSPHRASE_PLACEHOLDER", saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Dim sw2 As New StreamWriter(riepFileNameCorr, True)
            sw2.WriteLine(riga)
            sw2.Close()
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "file globale" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try

        Dim contesto As String

        ' The previous-day pass runs only when Turni is on or opzioneX is "bari"; the empty Then
        ' branch skips it in every other case.
        If Turni = False And opzioneX <> "bari" Then
        Else
            contesto = ""
            Try
                Dim strA As String
                ' The file is read line by line until a line of length 0 or 1, or the end of the
                ' stream. The kept lines are joined again with CR LF into testouno, which is later
                ' rewritten whole.
                If System.IO.File.Exists(NomeFilePrec) Then
                    Dim srr As New StreamReader(NomeFilePrec)
                    testouno = ""
                    Do
                        strA = srr.ReadLine
                        If strA.Length <= 1 Then Exit Do
                        testouno = testouno & strA & vbNewLine
                        If srr.EndOfStream = True Then
                            Exit Do
                        End If
                    Loop
                    srr.Close()
                    contesto = testouno
                    ' Splitting on vbNewLine here splits on its first character, CR. "a;1" CR LF
                    ' "b;2" CR LF gives "a;1", LF "b;2", and a final piece holding only the LF.
                    ' The loop therefore stops at Length - 2, and the stored row keeps its leading
                    ' LF.
                    elenc = testouno.Split(vbNewLine)
                    verica = False
                    For i = 0 To elenc.Length() - 2
                        stringarighetta = elenc(i).ToString
                        Dim lar As Short = stringarighetta.Length
                        ' A row of length 0 or 1 inside the kept text shows a message and leaves
                        ' the method before anything is written.
                        If lar <= 1 Then
                            MsgBox("E' presente un errore nel file di timbratura, contattare l'assistenza")
                            GoTo 17
                        End If

                        ' The row's code is the text before its first semicolon; a row without a
                        ' semicolon makes IndexOf return -1, Substring throws, and the Catch below
                        ' logs it.
                        nomefile2 = stringarighetta.Substring(0, stringarighetta.IndexOf(";"))
                        ' The row's code, without the LF left by the split, must equal the typed
                        ' code: "12" does not match a row for "123".
                        If nomefile2.Trim = TextBox1.Text Then
                            verica = True
                            Exit For
                        End If
                    Next
                    If verica Then

                        Dim troppoVicina As Boolean = False
                        Dim tempoin1, tempoin2, tempoin3, tempoout3 As Short
                        Dim differenzaOre As Short
                        ' Field 0 is the code and every later field is a time, written as "H.M" or
                        ' "H:M"; only the first two parts are used, so seconds are ignored.
                        er = stringarighetta.Split(";")
                        er = stringarighetta.Split(";")
                        For i = 1 To er.Length() - 1
                            If er(i) <> "" Then
                                If (er(i).IndexOf(".") <> -1) Then
                                    Dim sf() As String = er(i).Split(".")
                                    tempoin2 = CInt(sf(1))
                                    tempoin1 = CInt(sf(0))

                                    sf = orario.Split(".")
                                    tempoin3 = CInt(sf(1))
                                    tempoout3 = CInt(sf(0))
                                    ' Times become minutes since midnight: 08:30 gives 30 + 8 * 60
                                    ' = 510. The current time from orario() is converted the same
                                    ' way, using the same separator as the field.
                                    tempoin2 = tempoin2 + tempoin1 * 60
                                    tempoin3 = tempoin3 + tempoout3 * 60
                                Else

                                    Dim sf() As String = er(i).Split(":")
                                    tempoin2 = CInt(sf(1))
                                    tempoin1 = CInt(sf(0))

                                    sf = orario.Split(":")
                                    tempoin3 = CInt(sf(1))
                                    tempoout3 = CInt(sf(0))
                                    tempoin2 = tempoin2 + tempoin1 * 60
                                    tempoin3 = tempoin3 + tempoout3 * 60

                                End If

                                ' This is recomputed for each non-empty field, so after the loop
                                ' it holds the current hour minus the hour of the row's last
                                ' stamp.
                                differenzaOre = tempoout3 - tempoin1
                            End If
                        Next
                        If troppoVicina = True Then
                            ora = 0
                            Me.BackColor = Color.Red
                            Label2.ForeColor = Color.White
                            Label3.ForeColor = Color.White
                            Label3.Text = "2 timbrature stessa persona in 1 min."
                            centra(Label3)
                            GoTo 69
                        End If

                        ' After a full For loop, i is er.Length, which is one more than the number
                        ' of stamps. A row "12;08:00" gives i = 2, so the new stamp would be the
                        ' second one, an exit.
                        ora = i
                        ' differenzaOre is the current hour minus the hour of the last stamp in
                        ' yesterday's row. With an entry at 22 and a read at 6, differenzaOre = -16 and
                        ' oreTrascorse = 8, which is at most 20, so yesterday's row is closed. With an
                        ' entry at 8 and a read at 7, oreTrascorse = 23, the row stays open and ora
                        ' becomes 0.
                        Dim oreTrascorse As Short = differenzaOre + 24
                        ' Only a row left with an odd number of stamps (an entry not yet closed)
                        ' is closed in yesterday's file, and only within 20 hours of its last
                        ' stamp.
                        If (ora = 2 Or ora = 4 Or ora = 6) And oreTrascorse <= 20 Then
                            If opzioneX = "bari" Then
                                ' For "bari", yesterday's open row is closed at a fixed 21:00:00
                                ' built with separatoree. The jump to label 69 still lets today's
                                ' file take the current stamp, because controllacodice stays
                                ' False.
                                testouno = testouno.Replace(stringarighetta, stringarighetta & ";21" & separatoree & "00" & separatoree & "00")
                                testouno = verificaRiga(testouno)
                                Dim swe As New StreamWriter(NomeFilePrec)
                                swe.Write(testouno)
                                swe.Close()
                                GoTo 69

                            End If
                            ' The "Quavoto" client takes the time text from orarioDario(); every
                            ' other client uses orario().
                            If OpzioneCliente = "Quavoto" Then
                                testouno = testouno.Replace(stringarighetta, stringarighetta & ";" & orarioDario())
                            Else
                                testouno = testouno.Replace(stringarighetta, stringarighetta & ";" & orario())
                            End If

                            ' The file is rewritten only if the text still holds a semicolon, so
                            ' an empty or broken read never replaces the day's file.
                            If testouno.IndexOf(";") = -1 Then GoTo 17
                            testouno = verificaRiga(testouno)
                            ' StreamWriter without append replaces the whole file with the edited
                            ' text, after verificaRiga has processed it.
                            Dim sw As New StreamWriter(NomeFilePrec)
                            sw.Write(testouno)
                            sw.Close()
                            ' controllacodice True makes the today-file section below do nothing,
                            ' so this stamp lands only as the exit in yesterday's row.
                            lasci = True
                            controllacodice = True
                        Else
                            ' A row that is not open, or one whose last stamp is more than 20
                            ' hours old, leaves yesterday untouched; the today-file section then
                            ' sets ora again.
                            ora = 0
                        End If

                    End If
                End If
            Catch ex As Exception
                Dim st As System.Diagnostics.StackTrace
                st = New StackTrace(ex, True)
                Dim errorLinee As String = "Giorno Precedente" & "-"
                Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

                errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
                For i = 0 To st.FrameCount - 1
                    errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                    "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                    "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
                Next
                ' The text read from the day file is added to the log entry, so the rows that
                ' caused the error are kept.
                errorLinee = errorLinee & vbNewLine & contesto
                filewrite.WriteLine(errorLinee)
                filewrite.Close()
            End Try
        End If
69:
        contesto = ""
        Dim strA2 As String
        Try

            ' With no file for today and nothing closed in yesterday's file, the file is created
            ' with this code as its only row, ora becomes 1 (an entry), and popolalista() is
            ' called.
            If Not System.IO.File.Exists(NomeFileCorrente) And controllacodice = False Then
                Dim sw As New StreamWriter(NomeFileCorrente)
                sw.Write(TextBox1.Text & ";" & orario & vbNewLine)
                sw.Close()
                lasci = True
                ora = 1
                popolalista()
            ElseIf controllacodice = False Then
                ' The existing file is read and split exactly as in the previous-day pass, with
                ' the same CR split and trailing LF piece.
                Dim sr1 As New StreamReader(NomeFileCorrente)
                testouno = ""
                Do
                    strA2 = sr1.ReadLine
                    If strA2.Length <= 1 Then Exit Do
                    testouno = testouno & strA2 & vbNewLine
                    If sr1.EndOfStream = True Then

                        Exit Do
                    End If
                Loop
                sr1.Close()
                contesto = testouno
                elenc = testouno.Split(vbNewLine)
                verica = False
                For i = 0 To elenc.Length() - 2
                    stringarighetta = elenc(i).ToString
                    Dim lar As Short = stringarighetta.Length
                    If lar <= 1 Then
                        MsgBox("E' presente un errore nel file di timbratura, contattare l'assistenza")
                        GoTo 17
                    End If
                    nomefile2 = stringarighetta.Substring(0, stringarighetta.IndexOf(";"))
                    If nomefile2.Trim = TextBox1.Text Then
                        verica = True
                        Exit For
                    End If
                Next

                If verica Then

                    Dim troppoVicina As Boolean = False
                    Dim tempoin1, tempoin2, tempoin3, tempoout3 As Short
                    er = stringarighetta.Split(";")
                    ' Every earlier time in the row is compared with now, and the first one found
                    ' within the tolerance stops the loop and rejects the stamp.
                    For i = 1 To er.Length() - 1
                        If er(i) <> "" Then
                            If (er(i).IndexOf(".") <> -1) Then
                                Dim sf() As String = er(i).Split(".")
                                tempoin2 = CInt(sf(1))
                                tempoin1 = CInt(sf(0))

                                sf = orario.Split(".")
                                If sf.Length = 1 Then
                                    sf = orario.Split(":")
                                End If
                                tempoin3 = CInt(sf(1))
                                tempoout3 = CInt(sf(0))
                                tempoin2 = tempoin2 + tempoin1 * 60
                                tempoin3 = tempoin3 + tempoout3 * 60
                            Else
                                Dim sf() As String = er(i).Split(":")
                                tempoin2 = CInt(sf(1))
                                tempoin1 = CInt(sf(0))

                                sf = orario.Split(":")
                                If sf.Length = 1 Then
                                    sf = orario.Split(".")
                                End If
                                tempoin3 = CInt(sf(1))
                                tempoout3 = CInt(sf(0))
                                tempoin2 = tempoin2 + tempoin1 * 60
                                tempoin3 = tempoin3 + tempoout3 * 60
                            End If
                            Dim moltmin As TimeSpan
                            Dim ff As Double = moltmin.TotalMinutes
                            ' With TolleranzaMinuti = 2, a stamp at 09:00 (540) and a read at
                            ' 09:01 (541) give 541 - 540 = 1, which is below 2, so the repeat is
                            ' rejected.
                            If tempoin3 - tempoin2 < TolleranzaMinuti Then
                                troppoVicina = True
                                Exit For
                            End If
                        End If
                    Next
                    ' A rejected repeat still rewrites the unchanged rows through verificaRiga,
                    ' provided the text still holds a semicolon.
                    If troppoVicina = True Then
                        If testouno.IndexOf(";") = -1 Then
                            GoTo 17
                        End If
                        testouno = verificaRiga(testouno)
                        Dim sw As New StreamWriter(NomeFileCorrente)
                        sw.Write(testouno)
                        sw.Close()
                        ' ora = 0 and lasci False stop the entry/exit display, the custom stamp
                        ' record and the InOut insert further down for a rejected repeat.
                        lasci = False
                        ora = 0
                        Me.BackColor = Color.Red
                        Label2.ForeColor = Color.White
                        Label3.ForeColor = Color.White
                        Label3.Text = "2 timbrature stessa persona in " & TolleranzaMinuti & " min."
                        centra(Label3)
                    Else
                        If opzioneX = "bari" Then
                            Dim adesso As String = orario()
                            Dim partiOra() As String = adesso.Split(separatoree)
                            ' For "bari", a row with one stamp (i = 2) read at 15:00 or later gets
                            ' a fixed 14:00:00 exit followed by the current time. i becomes 3, so
                            ' the read is shown as a new entry. A row with an 08:00 entry read at
                            ' 16:10 ends with the 08:00 entry, the 14:00:00 exit and the 16:10
                            ' entry.
                            If i = 2 And CInt(partiOra(0)) >= 15 Then
                                testouno = testouno.Replace(stringarighetta, stringarighetta & ";14" & separatoree & "00" & separatoree & "00;" & adesso)
                                i = i + 1
                            Else
                                testouno = testouno.Replace(stringarighetta, stringarighetta & ";" & adesso)
                            End If

                        Else
                            testouno = testouno.Replace(stringarighetta, stringarighetta & ";" & orario())
                        End If
                        If testouno.IndexOf(";") = -1 Then
                            GoTo 17
                        End If
                        testouno = verificaRiga(testouno)
                        Dim swe As New StreamWriter(NomeFileCorrente)
                        swe.Write(testouno)
                        swe.Close()
                        lasci = True
                        ' ora takes the new stamp's position in the row: odd means entry, even
                        ' means exit.
                        ora = i
                    End If

                Else

                    ' A code that has no row yet is appended as a new row with the current time,
                    ' and ora becomes 1 (an entry).
                    If testouno.IndexOf(";") = -1 Then GoTo 17
                    Dim sw As New StreamWriter(NomeFileCorrente)
                    sw.Write(testouno & TextBox1.Text & ";" & orario() & vbNewLine)
                    sw.Close()
                    lasci = True
                    ora = 1
                End If
            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "Giorno attuale" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            errorLinee = errorLinee & vbNewLine & contesto
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try
35:
        ' Both the secco path and the empty-code jump end here: the box is cleared and made
        ' editable, fatto and tentativi are reset, Timer3 stops, and the method leaves before any
        ' display or export.
        If secco Then
            TextBox1.Text = ""
            fatto = False
            tentativi = 0
            TextBox1.ReadOnly = False
            Timer3.Stop()
            GoTo 17
        End If
        Try
            ' The photo name is nome followed by year, month, day, hour and minute, the last three
            ' padded to two digits.
            If lafacciamo Then
                Dim giorno2 As String = Today.Day
                If giorno2.Length = 1 Then
                    giorno2 = "0" & giorno2
                End If
                If ore.Length = 1 Then
                    ore = "0" & ore
                End If
                Dim minu As String = Now.Minute
                If minu.Length = 1 Then
                    minu = "0" & minu
                End If
                faifoto(nome & Today.Year & mese & giorno2 & ore & minu)
            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "foto" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try


        Dim tim As String = ""


        Timer1.Interval = 4000
        Try

            ' Odd ora shows a green entry message and sets tim to "I"; even ora shows an exit
            ' message and sets tim to "O". ora 0 matches neither list, so tim stays empty and no
            ' green screen appears.
            If ora = 1 Or ora = 3 Or ora = 5 Or ora = 7 Or ora = 9 Or ora = 11 Then

                Me.BackColor = Color.Green
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = "Entrata " & nome
                tim = "I"
                centra(Label3)
                aggiornaLista(nome, True)
                ' With the limits managed, each entry lowers the stored remaining-entry count by
                ' one, except for the 9999 value returned by ControllaLimite.
                If GestioneLimiteIngressi And ControLimiteVers <> 9999 Then
                    ' With the limits managed, each entry lowers the stored remaining-entry count by one.
                    GestioneDB.Aggiorna("UPDATE [ElencoGT] SET [EntrateLimite] = '" & ControLimiteVers - 1 & "' WHERE [Codice] = '" & TextBox1.Text.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                End If
            ElseIf ora = 2 Or ora = 4 Or ora = 6 Or ora = 8 Or ora = 10 Or ora = 12 Then

                Me.BackColor = Color.Green
                Label2.ForeColor = Color.White
                Label3.ForeColor = Color.White
                Label3.Text = "Uscita " & nome
                tim = "O"
                centra(Label3)
                aggiornaLista(nome, False)
                ' Only exits call ControllaChiusuraCommessa.
                ControllaChiusuraCommessa()
            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "visualizza nome" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try

        Try
            ' The custom record is written only when the stamp was actually stored (lasci). A tim
            ' of "I" takes the first character of FormatoIO; any other value takes the second.
            If TimbraturaPers And lasci = True Then
                Dim funzioneTimb As String = ""
                If tim = "I" Then
                    funzioneTimb = FormatoIO.Substring(0, 1)
                Else
                    funzioneTimb = FormatoIO.Substring(1, 1)
                End If
                Dim strtcamb As String = FormatoPers
                Dim anno = CStr(Now.Year)
                ' The two-digit year drops the century: a four-digit year from Substring(2) keeps
                ' its last two digits.
                anno = anno.Substring(2)
                strtcamb = strtcamb.Replace("*cod*", TextBox1.Text)
                strtcamb = strtcamb.Replace("*gg*", giorno)
                strtcamb = strtcamb.Replace("*mm*", mese)
                strtcamb = strtcamb.Replace("*aa*", anno)
                strtcamb = strtcamb.Replace("*oo*", ore)
                strtcamb = strtcamb.Replace("*mi*", minuti)
                strtcamb = strtcamb.Replace("*ss*", second)
                strtcamb = strtcamb.Replace("*io*", funzioneTimb)
                Dim NotaFile As String = FormatoFile
                Dim sw As New StreamWriter(NotaFile, True)
                sw.WriteLine(strtcamb)
                sw.Close()

            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "timbratura personalizzata" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try


        Try
            ' The InOut row is written only for a shown entry or exit (ora not 0) and only when
            ' Versione is "1".
            If InOut And ora <> 0 And Versione = "1" Then
                Dim now2 = DateTime.Now
                Dim codDip As String = TextBox1.Text
                ' With short codes, the employee code stored in InOut is the fourth column of the
                ' Elenco row whose code matches the upper-cased typed code.
                If LunCodAlt < 6 Then
                    Dim dsq As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & Me.TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    If dsq.Tables.Count <> 0 Then
                        codDip = dsq.Tables(0).Rows(0).Item(3).ToString
                    End If
                End If
                Dim giornoAdesso As String = now2.Day
                If giornoAdesso.Length = 1 Then
                    giornoAdesso = "0" & giornoAdesso
                End If
                ' An empty employee code leaves through label 17, so the final reset of the box
                ' and flags is skipped.
                If codDip = "" Then GoTo 17
                ' A note of a single space counts as no note. A real note is used by one stamp
                ' only, because it is cleared right after the SQL is built.
                If NotaCommessa = " " Then
                    NotaCommessa = ""
                End If
                Dim Sql As String
                If NotaCommessa <> "" Then
                    ' The date and time go into the locale column as dd/mm/yyyy hh:mm:ss, while
                    ' Dataora is given '0' and GMT the fixed 'GMT1'; the name passes through
                    ' Rimpiazza, and the code and note have their quotes doubled.
                    Sql = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale], [Note]) VALUES ('" & codDip.Replace("'", "''") & "', '" & Rimpiazza(nome) & "', 'GMT1', '" & tim & "', '0', '" & giornoAdesso & "/" & mese & "/" & CStr(now2.Year) & " " & ore & ":" & minuti & ":" & second & "', '" & NotaCommessa.Replace("'", "''") & "')"
                    NotaCommessa = ""
                Else
                    Sql = "INSERT INTO [Timbrature] ([CodDip], [Nome], [GMT], [IO], [Dataora], [locale]) VALUES ('" & codDip.Replace("'", "''") & "', '" & Rimpiazza(nome) & "', 'GMT1', '" & tim & "', '0', '" & giornoAdesso & "/" & mese & "/" & CStr(now2.Year) & " " & ore & ":" & minuti & ":" & second & "')"
                End If


                ' When both VisuPers and AgEl are "Si", Timer8 is restarted so its countdown
                ' begins again from this stamp.
                If VisuPers = "Si" And AgEl = "Si" Then
                    Timer8.Stop()
                    Timer8.Start()
                End If

                GestioneDB.Aggiorna2(Sql, destinazione & "\InOut.s3db", "")

                ' tipoAgg 1 calls AvviaInvioTimbrature with True; any other value calls it with
                ' False.
                If tipoAgg = 1 Then
                    AvviaInvioTimbrature(True)
                Else
                    AvviaInvioTimbrature(False)
                End If

            End If
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New StackTrace(ex, True)
            Dim errorLinee As String = "InOut" & "-"
            Dim filewrite As New IO.StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)

            errorLinee = Date.Now & " -- " & ex.ToString & "--Cod." & TextBox1.Text & vbNewLine
            For i = 0 To st.FrameCount - 1
                errorLinee = errorLinee & "-Metodo: " & st.GetFrame(i).GetMethod.Name & vbNewLine &
                "Line: " & st.GetFrame(i).GetFileLineNumber() & vbNewLine &
                "Column: " & st.GetFrame(i).GetFileColumnNumber() & vbNewLine
            Next
            filewrite.WriteLine(errorLinee)
            filewrite.Close()
        End Try


        ' This final reset runs only when the method reaches its end; every jump to label 17
        ' leaves TextBox1, codiceDaCodFisc and fatto as they were.
        TextBox1.Text = ""
        codiceDaCodFisc = ""
        fatto = True
17:
    End Sub


End Class
