Imports System.IO
Imports System.Drawing.Imaging
Imports System.Threading
Imports AForge.Video
Imports AForge.Video.DirectShow
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds a job opened today by the employee code in TextBox1 and not yet closed, by scanning
    ''' the Commesse\&lt;code&gt;.csv file of each job in the Commesse table. If one is found, it
    ''' records a closing time through aggcommessa. Each line in those files is
    ''' "employee;date;time;time;...", and aggcommessa adds one time per call.
    ''' </summary>
    Public Sub ControllaChiusuraCommessa()
        'Questa sub mi serve x chiudere la commessa nel caso ci si scordi 
        Dim commessaaperta As String = ""
        Dim percor As String = destinazione
        ' Despite its name, True means an open job was found.
        Dim nocommesse As Boolean
        ' Without a Commesse folder in the data folder, nothing is checked or closed.
        If IO.Directory.Exists(percor & "\Commesse") Then
            nocommesse = False
            Dim dr As New DataSet
            ' Column 0 of each row is the job Codice, which also names that job's CSV file.
            dr = GestioneDB.Seleziona("SELECT * FROM [Commesse]", destinazione & "\DB.s3db", "")

            For i As Short = 0 To dr.Tables(0).Rows.Count - 1
                Dim filea As String = percor & "\Commesse\" & dr.Tables(0).Rows(i)(0).ToString & ".csv"
                If IO.File.Exists(filea) Then
                    Dim fileaSx As New IO.StreamReader(filea)
                    Dim riga As String
                    Dim Splittata() As String
                    ' A blank line, the Nothing that ReadLine returns on an empty file, or a date
                    ' that CDate can't read throws. The Catch then ends the scan of this file
                    ' only, and the file is still closed below.
                    Try
                        Do
                            riga = fileaSx.ReadLine
                            Splittata = riga.Split(";")
                            ' The employee code has to match exactly, case included. The date text
                            ' is parsed with CDate and compared with today's date.
                            If Splittata(0) = TextBox1.Text And CDate(Splittata(1)) = Today.Date Then
                                'guardo se la commessa è chiusa
                                Dim ub As Integer
                                ub = UBound(Splittata)
                                ' For example, "A1;date;08:00:00" splits into 3 items, giving
                                ' UBound 2: one time was recorded, so the job is open. Adding
                                ' ";12:00:00" gives UBound 3, so it is closed. A UBound of 10 or
                                ' more is not treated as open.
                                If ub = 2 Or ub = 4 Or ub = 6 Or ub = 8 Then  'se è pari significa che una commessa è aperta
                                    commessaaperta = dr.Tables(0).Rows(i)(0).ToString
                                    nocommesse = True
                                    Exit Do
                                End If
                            End If

                        Loop Until fileaSx.EndOfStream = True
                    Catch ex As Exception

                    End Try
                    fileaSx.Close()
                End If
                ' The search stops at the first open job, so at most one job is closed per call.
                If nocommesse = True Then Exit For 'esco perchè ho trovato la commessa aperta
            Next
            If nocommesse = True Then 'esiste una data commessa aperta 
                ' primaCommessa is shared with controllacommesse, which also sets it before Form14
                ' opens.
                primaCommessa = commessaaperta
                aggcommessa(primaCommessa, TextBox1.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Records the current time for employee coddip on job codcom in Commesse\codcom.csv. The first
    ''' call of the day adds a line "coddip;date;time", and later calls the same day append ";time"
    ''' to that line, so times alternate between opening and closing the job.
    ''' </summary>
    Public Sub aggcommessa(codcom As String, coddip As String) 'codCom è il cod della commessa coddip il cod del dipendente 
        Dim percors As String = destinazione
        If IO.Directory.Exists(percors & "\Commesse") Then
        Else
            IO.Directory.CreateDirectory(percors & "\Commesse")
        End If
        ' Today.Date is joined as text, and VB's date-to-text conversion leaves out the midnight
        ' time part. stringC is the prefix used to find today's line.
        Dim stringC As String = coddip & ";" & Today.Date
        Dim tr As Boolean = False
        Dim percor As String = percors & "\Commesse\" & codcom & ".csv"
        If IO.File.Exists(percor) Then
            Dim fileI As New IO.StreamReader(percor)
            Dim riga As String = fileI.ReadToEnd()
            fileI.Close()
            Dim rigaSplittata() As String = riga.Split(vbCrLf)
            'guardo se esiste gia ada inserire
            Dim i As Short
            ' The last piece is skipped because text written here ends with a line break, which
            ' leaves an empty piece after the split.
            For i = 0 To rigaSplittata.Length - 2
                If rigaSplittata(i).IndexOf(stringC) <> -1 Then
                    tr = True
                    Exit For
                End If
            Next
            ' After Exit For, i still points at the matched line.
            If tr = True Then
                ' Replace swaps every occurrence of that line's text for the same text plus
                ' ";time".
                riga = riga.Replace(rigaSplittata(i), rigaSplittata(i) & ";" & orario())
                If riga.IndexOf(";") = -1 Then Exit Sub
                ' Doubled semicolons are collapsed before the file is rewritten.
                riga = verificaRiga(riga)
                ' Without an append flag the writer overwrites the file, so the whole rebuilt text
                ' is written back.
                Dim fileA As New IO.StreamWriter(percor)
                fileA.Write(riga)
                fileA.Close()
            Else
                ' If the existing file contains no semicolon at all, for example when it is empty,
                ' nothing is recorded.
                If riga.IndexOf(";") = -1 Then Exit Sub
                Dim fileA As New IO.StreamWriter(percor)
                fileA.Write(riga & stringC & ";" & orario() & vbCrLf)
                fileA.Close()
            End If

        Else
            ' A job with no file yet gets one whose first line is this employee's entry.
            Dim file As New IO.StreamWriter(percor)
            file.Write(stringC & ";" & orario() & vbNewLine)
            file.Close()
        End If
    End Sub
    ''' <summary>
    ''' Takes a photo through an external helper. The target path is written to foto.txt in the
    ''' program folder first, then the helper is started hidden. It is given up to 3 seconds and
    ''' killed if it is still running. By default the path ends in .bmp and fotografaXp.exe runs. If
    ''' è64.txt's first line is exactly "vero", the path ends in .jpg and fotografa.exe runs
    ''' instead.
    ''' </summary>
    Public Sub faifoto(nomefile As String)
        If IO.Directory.Exists(destinazione & "\foto") Then
        Else
            IO.Directory.CreateDirectory(destinazione & "\foto")
        End If
        Dim XP As Boolean = True
        Dim estensione As String = ".bmp"
        'controlla se cè il file è64.txt 
        If IO.File.Exists(Application.StartupPath & "\" & "è64.txt") = True Then
            Dim fileo64 As New IO.StreamReader(Application.StartupPath & "\" & "è64.txt")
            Dim riga As String = fileo64.ReadLine()
            fileo64.Close()
            If riga = "vero" Then
                estensione = ".jpg"
                XP = False
            End If
        End If
        ' False overwrites foto.txt, so it holds only the latest path.
        Dim filefoto As New IO.StreamWriter(Application.StartupPath & Path.DirectorySeparatorChar & "foto.txt", False)
        filefoto.WriteLine(destinazione & "\foto\" & nomefile & estensione)
        filefoto.Close()

        If XP = True Then
            ' A missing helper makes Start throw. The empty Catch then skips the photo without any
            ' message.
            Try
                Dim toolProcess As New Process
                Dim pathTool As String = Application.StartupPath & "\fotografaXp.exe"
                toolProcess.StartInfo.FileName = pathTool
                toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                toolProcess.StartInfo.CreateNoWindow = True
                toolProcess.Start()
                toolProcess.WaitForExit(3000)
                If toolProcess.HasExited = False Then toolProcess.Kill()
                toolProcess.Close()
            Catch ex As Exception

            End Try
        Else
            Try
                Dim toolProcess As New Process
                Dim pathTool As String = Application.StartupPath & "\fotografa.exe"
                toolProcess.StartInfo.FileName = pathTool
                toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                toolProcess.StartInfo.CreateNoWindow = True
                toolProcess.Start()
                toolProcess.WaitForExit(3000)
                If toolProcess.HasExited = False Then toolProcess.Kill()
                toolProcess.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' ident is a presence-list entry of the form "NAME - JOB". Splitting on "-" gives "NAME " and
    ''' " JOB", and the last and first characters are trimmed. The job is found by Descrizione and
    ''' the employee by Nominativo, and the first row of each is passed to aggcommessa to close the
    ''' job. A hyphen inside the name or description shifts the pieces. A lookup with no rows throws
    ''' to the caller.
    ''' </summary>
    Sub TerminaCommessa(ByVal ident As String)
        Dim Splittacc() As String = ident.Split("-")
        Dim DescriCom As String = Form9.Rimpiazza(Splittacc(1).Substring(1)) 'tolgo il primo carattere
        Dim dati2 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Descrizione ='" & DescriCom & "'", destinazione & "\DB.s3db", "")
        Dim dati As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Nominativo ='" & Splittacc(0).Substring(0, Splittacc(0).Length - 1).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
        aggcommessa(dati2.Tables(0).Rows(0)(0).ToString, dati.Tables(0).Rows(0)(0).ToString)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Keeps ListBox1, the people currently present, and the count in TextBox2 in step after
    ''' someone clocks in or out. When CR.txt exists, the list is rebuilt once a day after 14:00. It
    ''' is also rebuilt whenever contimbratura is set. Otherwise the single entry is added or
    ''' removed.
    ''' </summary>
    Sub aggiornaLista(nome As String, entrata As Boolean)
        Try
            If IO.File.Exists(Application.StartupPath & "\" & "CR.txt") Then
                ' oggiContr holds a day of the month. For example, with oggiContr 5 and a call at
                ' 15:00 on the 6th, the list is rebuilt and 6 is stored, so later calls that day
                ' go the normal way.
                If oggiContr <> Today.Day And Now.Hour >= 14 Then
                    ListBox1.Items.Clear()
                    popolalista()
                    oggiContr = Today.Day
                    ' popolalista has just rebuilt the whole list, so only the counter is updated.
                    GoTo AggiornaCom
                End If
            End If

            If contimbratura Then
                ListBox1.Items.Clear()
                popolalista()

            Else

                Dim tr As Boolean
                If entrata Then      'aggiungo alla lista di quelli presenti allo stabilimento

                    tr = False
                    For j As Short = 0 To ListBox1.Items.Count - 1
                        ' This is a substring match, so any item that contains nome counts as
                        ' already present.
                        If ListBox1.Items(j).IndexOf(nome) <> -1 Then tr = True
                    Next
                    If tr = False Then ListBox1.Items.Add(nome)
                Else        'tolgo dalla lista di quelli in azienda
                    ' The loop walks backwards because items are removed inside it; a forward walk
                    ' would skip the item after each removal.
                    For j As Short = ListBox1.Items.Count - 1 To 0 Step -1

                        If ListBox1.Items(j).IndexOf(nome) <> -1 Then
                            ' An item equal to nome is a plain presence entry. An item that only
                            ' contains nome also carries a job, so that job is closed as well.
                            If ListBox1.Items(j).ToString = nome Then
                                ListBox1.Items.Remove(nome)
                            Else
                                Dim ss As String = ListBox1.Items(j).ToString
                                ListBox1.Items.Remove(ListBox1.Items(j).ToString)
                                TerminaCommessa(ss)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
AggiornaCom:
        ' This runs on every path, including after the GoTo and after a swallowed exception.
        TextBox2.Text = ListBox1.Items.Count      'aggiorno il contatore che segna quanti ci sono gente in azienda
        Exit Sub
    End Sub

    ''' <summary>
    ''' Replace works on non-overlapping pairs, so one pass can leave pairs behind. For example,
    ''' ";;;;" becomes ";;" and then ";", which is why it loops until no ";;" is left.
    ''' </summary>
    Function verificaRiga(ByVal riga As String) As String
        Dim ok As Boolean
        Do
            If riga.IndexOf(";;") = -1 Then
                ok = True
            Else
                riga = riga.Replace(";;", ";")
            End If
        Loop Until ok = True
        Return riga
    End Function

    ''' <summary>
    ''' Any failure in AggiorniamoLOra is ignored. The steps after it are the same as the non-AgOr
    ''' branch of TextChanged.
    ''' </summary>
    Sub aggiornaOra()

        Try
            AggiorniamoLOra()

        Catch ex As Exception

        End Try
        TextBox1.ReadOnly = True
        TextBox1.Text = TextBox1.Text.ToUpper
        Timer3.Start()
    End Sub

    ''' <summary>
    ''' Returns True when the text in TextBox1 was handled as a job code, so TextChanged stops
    ''' there. In the Prinonia mode, the first 6 characters are the job code and the next 6 are the
    ''' employee code. A 6-character match only returns True and waits, while a 12-character one
    ''' opens Form14 with the employee part. Any failure returns False.
    ''' </summary>
    Function controllacommesse() As Boolean
        Dim tr As Boolean = False
        Try
            ' Rompi is set from Op.txt when the form loads.
            If Rompi = "Prinonia" Then
                Dim dr As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & TextBox1.Text.Substring(0, 6).ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                If dr.Tables(0).Rows.Count = 0 Then
                    Exit Function
                Else
                    If TextBox1.Text.Length <> 12 Then
                        tr = True
                    Else
                        primaCommessa = dr.Tables(0).Rows(0)(0).ToString
                        ' Timer1 is stopped so that its tick, which sets TopMost and takes focus
                        ' back, doesn't cover the form being opened.
                        Timer1.Stop()
                        Form14.Show()
                        Form14.TextBox1.Text = TextBox1.Text.Substring(6, 6)
                        tr = True
                    End If
                End If
            Else
                ' If the Commesse table is missing, it is created and the text is not treated as a
                ' job code.
                If GestioneDB.controlla("SELECT * FROM [Commesse]", destinazione & "\DB.s3db") = True Then
                    Dim dr As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                    Dim dsAlternativo As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE CodiceAlternativo ='" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                    ' When neither exact lookup matches, a prefix match on CodiceAlternativo
                    ' returns True with no form. For example, typing "ABC123" while "ABC12345"
                    ' exists leaves the input to grow.
                    If dr.Tables(0).Rows.Count = 0 And dsAlternativo.Tables(0).Rows.Count = 0 Then
                        dr = New DataSet
                        dr = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE CodiceAlternativo like '" & TextBox1.Text.ToUpper.Replace("'", "''") & "%'", destinazione & "\DB.s3db", "")
                        If dr.Tables(0).Rows.Count >= 1 Then tr = True


                    Else
                        If dr.Tables(0).Rows.Count = 1 Then
                            primaCommessa = dr.Tables(0).Rows(0)(0).ToString
                            Timer1.Stop()
                            ' TopMost is cleared so the modal Form14 can show above this form.
                            Me.TopMost = False
                            Form14.ShowDialog()
                            tr = True
                        Else
                            If dsAlternativo.Tables(0).Rows.Count = 1 Then
                                primaCommessa = dsAlternativo.Tables(0).Rows(0)(0).ToString
                                Timer1.Stop()
                                Me.TopMost = False
                                Form14.ShowDialog()
                                tr = True
                            End If
                        End If
                    End If
                Else
                    Dim creafile As String
                    creafile = "CREATE TABLE [Commesse] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Descrizione] vARCHAR(40)  NULL, [CodiceAlternativo] vARCHAR(16) NULL);"
                    GestioneDB.Aggiorna(creafile, destinazione & "\DB.s3db", "")

                End If



            End If


        Catch ex As Exception

        End Try
        Return tr
    End Function
    ''' <summary>
    ''' Treats TextBox1, upper-cased, as a Password value in Elenco. Exactly one matching row opens
    ''' Form16 modally and returns True. Errors are appended to Errore.txt in the data folder, and
    ''' False is returned.
    ''' </summary>
    Function controllaDettaglio() As Boolean
        Dim tr As Boolean = False
        Try
            Dim dr As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Password ='" & TextBox1.Text.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
            ' No result table means the query gave nothing, so False is returned.
            If dr.Tables.Count = 0 Then
            Else
                If dr.Tables(0).Rows.Count = 1 Then
                    Timer1.Stop()
                    Me.TopMost = False
                    Form16.ShowDialog()
                    tr = True
                End If
            End If


        Catch ex As Exception
            Dim err As New IO.StreamWriter(destinazione & Path.DirectorySeparatorChar & "Errore.txt", True)
            err.WriteLine(ex.ToString)
            err.Close()
        End Try
        Return tr
    End Function
    ''' <summary>
    ''' Tries the text as the start of a CodiceFiscale and, on a match, stores the first row's
    ''' Codice in codiceDaCodFisc. A result table with no rows makes Rows(0) throw into the empty
    ''' Catch, so False is returned and codiceDaCodFisc keeps its previous value.
    ''' </summary>
    Function èCodFisc() As Boolean
        Dim ok As Boolean = False

        Try
            Dim dr As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale like '" & TextBox1.Text.ToUpper.Replace("'", "''") & "%'", destinazione & "\DB.s3db", "", True)
            If dr.Tables.Count = 0 Then
                codiceDaCodFisc = ""
                Exit Function
            Else
                codiceDaCodFisc = dr.Tables(0).Rows(0)(0).ToString
                ok = True
            End If


        Catch ex As Exception

        End Try
        Return ok
    End Function
    ''' <summary>
    ''' The checks run only when the text length reaches 6 or LunCodAlt. They go in this order: job
    ''' codes, then detail passwords, then the MT "CLI" toggle, then the admin password, which shows
    ''' or hides the menu. After that comes the fiscal-code lookup and finally the normal clocking
    ''' step. Because of the length test, "CLI" is reached only when LunCodAlt is 3.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text.Length = 6 Or TextBox1.Text.Length = LunCodAlt Then
            Try
                Form20.Close()
            Catch ex As Exception
            End Try
            If controllacommesse() = True Then Exit Sub
            If controllaDettaglio() = True Then Exit Sub

            If MT = True Then
                If TextBox1.Text.ToUpper = "CLI" Then
                    If MenuStrip1.Visible = True Then
                        MenuStrip1.Visible = False
                        TextBox1.Text = ""
                        Exit Sub
                    Else
                        MenuStrip1.Visible = True
                        TextBox1.Text = ""
                        Exit Sub
                    End If
                End If

            End If

            If pwAmm2(TextBox1.Text) = True Then
                If MenuStrip1.Visible = True Then
                    MenuStrip1.Visible = False
                    TextBox1.Text = ""
                Else
                    MenuStrip1.Visible = True
                    TextBox1.Text = ""
                End If
            Else
                ' A partial fiscal-code match returns early to wait for more characters. For
                ' example, with LunCodAlt 16, 6 typed characters matching the start of a fiscal
                ' code wait until all 16 are typed.
                If èCodFisc() = True And TextBox1.Text.Length <> LunCodAlt Then Exit Sub
                If TextBox1.Text.Length = LunCodAlt Then
                    ' Assigning Text raises this handler again with the length of the employee
                    ' code.
                    If codiceDaCodFisc <> "" Then TextBox1.Text = codiceDaCodFisc
                    Try
                        Form20.Close()
                    Catch ex As Exception

                    End Try
                End If
                ' AgOr comes from the AgOr table read when the form loads.
                If AgOr = "Si" Then
                    aggiornaOra()
                Else
                    ' TextBox1 stays read-only, and Timer3 is started to carry on with the entered
                    ' code.
                    TextBox1.ReadOnly = True
                    TextBox1.Text = TextBox1.Text.ToUpper
                    Timer3.Start()
                End If

            End If


        End If
    End Sub
    ''' <summary>
    ''' Builds the current time with each part padded to two digits and joined by separatoree. For
    ''' example, 9:05:07 with ":" gives "09:05:07".
    ''' </summary>
    Function orario() As String

        Dim ora As String = Now.Hour
        Dim min As String = Now.Minute
        Dim sec As String = Now.Second

        If ora.Length = 1 Then ora = "0" & ora
        If min.Length = 1 Then min = "0" & min
        If sec.Length = 1 Then sec = "0" & sec
        Return ora & separatoree & min & separatoree & sec
    End Function
    ''' <summary>
    ''' Hours from 0 to 6 become 24 to 30, so 02:15:09 gives "26:15:09". The separator is "." only
    ''' when the installed UI culture's time separator is "."; otherwise it is ":". separatoree is
    ''' not used here.
    ''' </summary>
    Function orarioDario() As String

        Dim ora As String = ""
        Dim min As String
        Dim sec As String

        If Now.Hour <= 6 Then
            ora = Now.Hour + 24

        Else
            ora = Now.Hour
        End If

        min = Now.Minute
        sec = Now.Second

        If ora.Length = 1 Then ora = "0" & ora
        If min.Length = 1 Then min = "0" & min
        If sec.Length = 1 Then sec = "0" & sec

        If Globalization.CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToString = "." Then
            Return ora & "." & min & "." & sec
        Else
            Return ora & ":" & min & ":" & sec
        End If
    End Function

    ''' <summary>
    ''' Each tick resets the display colours, then compares the current hour and minute with the
    ''' automatic exit times UA1 and UA3. On a match, and while ListBox1 is not empty, it calls
    ''' timbraUscita with True for UA1 and False for UA3. UA3 is checked only when UA1 is set. A
    ''' match lasts the whole minute, so every tick in that minute can call timbraUscita again while
    ''' people are still listed.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Label3.Text = ""
        Me.BackColor = Color.Orange
        Label2.ForeColor = Color.White
        Label3.ForeColor = Color.Black
        ' The interval is set back to one second on every tick, whatever it was set to before.
        Timer1.Interval = 1000
        Dim adesso As DateTime = Now
        If UA1 <> "" Then
            Dim UA1dt As DateTime = CDate(UA1)
            If adesso.Minute = UA1dt.Minute And adesso.Hour = UA1dt.Hour Then
                If ListBox1.Items.Count > 0 Then timbraUscita(True)
            End If
            If UA3 <> "" Then
                Dim UA3dt As DateTime = CDate(UA3)
                If adesso.Minute = UA3dt.Minute And adesso.Hour = UA3dt.Hour Then
                    If ListBox1.Items.Count > 0 Then timbraUscita(False)
                End If
            End If
        End If
        ' With PrimoPiano "Si", the form is made topmost on every tick. That is why the menu
        ' handlers below stop Timer1 and clear TopMost before opening another form.
        If PrimoPiano = "Si" Then
            Me.TopMost = True
            Me.SetDisplayRectLocation(0, 0)
        End If
        TextBox1.Focus()


    End Sub

    ''' <summary>
    ''' The form opens non-modally, so Timer1 has to stay stopped or its next tick would put this
    ''' form back on top.
    ''' </summary>
    Private Sub ModificaPasswordToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ModificaPasswordToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form2.Show()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Timer1.Stop()
        Me.TopMost = False
        Form3.Show()
    End Sub

    ''' <summary>
    ''' Sets Versione, maxComm and whether the encrypted-data menu is shown, from the first line of
    ''' sb.txt in the data folder (str) and in the program folder (riga). A failed read of the
    ''' data-folder file leaves str empty. The program-folder file has no Try, so if it is missing
    ''' the exception goes to the caller. Two fixed codes are checked first, and then
    ''' controllaPassword is tried on each file in turn.
    ''' </summary>
    Sub controllaPassword2()
        Dim str As String = ""
        Try
            Dim fileSx As New IO.StreamReader(destinazione & Path.DirectorySeparatorChar & "sb.txt")
            str = fileSx.ReadLine
            fileSx.Close()
        Catch ex As Exception

        End Try
        Dim ct As Boolean = False
        If str <> "" Then ct = True
        Dim percor As String = Application.StartupPath
        Dim fil As New IO.StreamReader(percor & Path.DirectorySeparatorChar & "sb.txt")
        Dim riga As String = fil.ReadLine()
        fil.Close()
        Dim riga1 As String
        If riga = "424375969" Or str = "424375969" Then
            DatiCriptatiToolStripMenuItem.Visible = True
            Versione = "1"
            maxComm = 30000
            Exit Sub
        End If
        ' This branch has no Exit Sub, so the controllaPassword checks below still run and can
        ' change Versione.
        If riga = "947858394" Or str = "947858394" Then
            Dim filein As String = Application.StartupPath
            Dim diF As Date = My.Computer.FileSystem.GetDirectoryInfo(filein).CreationTime.Date

            Dim differenza As TimeSpan = Now.Date.Subtract(diF)
            ' Age is counted in whole days from the creation date of the program folder. For
            ' example, a folder created 31 days ago gives 31, which is more than 30.
            If differenza.TotalDays > 30 Then
                Dim cre As String = My.Computer.FileSystem.GetDirectoryInfo(filein).CreationTime.ToString
                MsgBox("Per continuare ad utilizzare il software è necessario rivolgersi a Mario Bianchi - info@fornitore.example, comunicando il seguente codice: " & creaCodice(cre))
                prova = "1"
                Versione = "2"
                Form4.ShowDialog()
                ' Form4 can change prova. If it is still "1" once the dialog closes, this form
                ' closes.
                If prova = "1" Then Me.Close()
            End If

        End If
        If riga <> "" Then riga1 = riga.Substring(0, 2)


        If controllaPassword(riga, percor) = "1" Then
            maxComm = 30000
            Versione = "1"
            DatiCriptatiToolStripMenuItem.Visible = True
        Else


            If controllaPassword(str, destinazione) = "1" Then
                If str <> "" Then riga1 = str.Substring(0, 2)
                maxComm = 30000
                Versione = "1"
                DatiCriptatiToolStripMenuItem.Visible = True
            Else
                If controllaPassword(riga, percor) = "2" Then
                    Versione = "2"
                    DatiCriptatiToolStripMenuItem.Visible = False
                Else

                    DatiCriptatiToolStripMenuItem.Visible = False

                    Dim diF As Date = My.Computer.FileSystem.GetDirectoryInfo(percor).CreationTime.Date
                    Dim differenza As TimeSpan = Now.Date.Subtract(diF)
                    ' This is the same age test as above, reached when neither file passes
                    ' controllaPassword, but with a 10000-day limit.
                    If differenza.TotalDays > 10000 Then
                        Dim cre As String = My.Computer.FileSystem.GetDirectoryInfo(percor).CreationTime.ToString
                        MsgBox("Per continuare ad utilizzare il software è necessario rivolgersi a Mario Bianchi - info@fornitore.example, comunicando il seguente codice: " & creaCodice(cre))
                        prova = "1"
                        Form4.ShowDialog()
                        If prova = "1" Then Me.Close()
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Show raises Form6's Load before TextBox2 is set, so the mode value "1" here or "2" in the
    ''' settings handler is seen only by code that runs after Load.
    ''' </summary>
    Private Sub ModificaPercorsoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ModificaPercorsoToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "1"
    End Sub

    Private Sub ModificaPasswordToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ModificaPasswordToolStripMenuItem1.Click
        Timer1.Stop()
        Me.TopMost = False
        Form7.Show()
    End Sub

    Private Sub ImpostazioniToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImpostazioniToolStripMenuItem.Click
        Timer1.Stop()
        Me.TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "2"
    End Sub



    ''' <summary>
    ''' The clock label shows orario, so it uses the configured separator.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Label2.Text = orario()
    End Sub
End Class
