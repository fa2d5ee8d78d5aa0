''' <summary>
''' Tests the terminal end to end: first start, typed and alternate codes stamping entry and exit
''' into the day's CSV, rejected codes, the exit and administrator passwords, the repeat-stamp
''' tolerance, the list of people present, the entry limit, night shifts, automatic exits and
''' closing the window. Each class starts the environment, either in its constructor or in the test,
''' registers employees and then drives Form1 inside UI. It checks Label3, BackColor and the rows of
''' FileOggi and other files. A row reads code;entry or code;entry;exit, and a second stamp closes
''' the person's open row instead of adding a new one.
''' </summary>
Public Class TerminaleTest
    Inherits ProvaTimbraCam

    <Fact>
    Public Sub PrimoAvvioCreaLeTabelle()
        ' The notice file in Dati is loaded into RichTextBox1 at start, so it must exist before
        ' Avvia.
        File.WriteAllText(Path.Combine(Dati, "avvisi.rtf"), "{\rtf1\ansi Riunione alle 15\par}")
        Ambiente.Avvia()
        UI(Sub()
               Assert.True(Form1.Visible)
               Assert.True(TimbraCam.Module1.nfiIcona.Visible)
               Assert.Equal("Riunione alle 15", Form1.RichTextBox1.Text.Trim())
               ' The clock label must catch up with the current second within the wait, which
               ' shows its timer is running.
               Assert.True(Attendi(Function() Form1.Label2.Text = Now.ToString("HH:mm:ss"), 3))
               Assert.Equal(0, Tabella("SELECT * FROM [Elenco]", "DB.s3db").Rows.Count)
               ' A first start must create the tables: Elenco and Salvati empty, and Timbrature
               ' with 8 columns.
               Assert.Equal(8, Tabella("SELECT * FROM [Timbrature]", "InOut.s3db").Columns.Count)
               Assert.Equal(0, Tabella("SELECT * FROM [Salvati]", "Salvati.s3db").Rows.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub CodiceDigitatoTimbraEntrataPoiUscita()
        File.WriteAllText(Path.Combine(Cartella, "Tolleranza.txt"), "0")
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        UI(Sub()
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               ' The first stamp writes an open row: code and entry time only.
               Assert.Matches("^ABC123;\d\d:\d\d:\d\d\r?$", File.ReadAllLines(FileOggi)(0))
               Timbra("ABC123")
               Assert.Equal("Uscita Mario Rossi", Form1.Label3.Text)
               Assert.Matches("^ABC123;\d\d:\d\d:\d\d;\d\d:\d\d:\d\d$", File.ReadAllLines(FileOggi)(0))
               ' With a longer code containing this one on the first row of the day's file, the stamp gets its own row.
               File.WriteAllText(FileOggi, "XABC123;00:00:01" & vbCrLf)
               ' The code is matched whole: "XABC123" contains "ABC123", yet that row stays
               ' untouched and the entry goes on a new second row.
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               Assert.Equal("XABC123;00:00:01", File.ReadAllLines(FileOggi)(0))
               Assert.Matches("^ABC123;\d\d:\d\d:\d\d$", File.ReadAllLines(FileOggi)(1))
           End Sub)
    End Sub

    <Fact>
    Public Sub CodiceSconosciutoRifiutato()
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        UI(Sub()
               Timbra("ZZZ999")
               Assert.Equal("codice Errato o superamento limite versione Free", Form1.Label3.Text)
               Assert.Equal(Color.Red, Form1.BackColor)
               ' A rejected code must not even create the day's file.
               Assert.False(File.Exists(FileOggi))
           End Sub)
    End Sub
End Class

Public Class TerminaleCodiciTest
    Inherits ProvaTimbraCam

    Public Sub New()
        Ambiente.Avvia()
        ' The fourth argument is an alternate code that stamps as ABC123.
        Dipendente("ABC123", "Mario Rossi", "PWD111", "RSSMRA80A01H501U")
    End Sub

    <Fact>
    Public Sub PasswordDiUscitaChiudeIlProgramma()
        UI(Sub()
               Dim terminale As TimbraCam.Form1 = Form1
               ' The message loop as Module1.Main runs it: it must end by itself once the password is typed.
               Dim ancoraInEsecuzione As Boolean = False
               ' A 10-second guard: if the password doesn't end the loop, Tick records it and ends
               ' the loop itself, so the test fails instead of hanging.
               Dim limite As New System.Windows.Forms.Timer With {.Interval = 10000}
               AddHandler limite.Tick, Sub()
                                           limite.Stop()
                                           ancoraInEsecuzione = True
                                           Application.ExitThread()
                                       End Sub
               limite.Start()
               ' Queued with BeginInvoke so the text is set only once Application.Run is pumping
               ' messages.
               terminale.BeginInvoke(Sub() terminale.TextBox1.Text = "123456")
               Application.Run()
               limite.Stop()
               Assert.False(ancoraInEsecuzione)
               Assert.Equal("1", terminale.prova)
               Assert.True(terminale.IsDisposed)
               ' The exit password must not be recorded as a stamp.
               Assert.False(File.Exists(FileOggi))
           End Sub)
    End Sub

    <Fact>
    Public Sub PasswordAmministratoreNascondeEMostraIlMenu()
        UI(Sub()
               Assert.True(Form1.MenuStrip1.Visible)
               ' The same password toggles the menu: the first time hides it and clears the box,
               ' the second shows it again.
               Form1.TextBox1.Text = "ASDFGH"
               Assert.False(Form1.MenuStrip1.Visible)
               Assert.Equal("", Form1.TextBox1.Text)
               Form1.TextBox1.Text = "ASDFGH"
               Assert.True(Form1.MenuStrip1.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub CodiceAlternativoTimbraIlCodiceDellaPersona()
        UI(Sub()
               Timbra("RSSMRA80A01H501U")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               ' The row carries the main code, not the alternate one that was typed.
               Assert.StartsWith("ABC123;", File.ReadAllLines(FileOggi)(0))
           End Sub)
    End Sub

    <Fact>
    Public Sub SecondaTimbraturaEntroLaTolleranzaRifiutata()
        UI(Sub()
               ' The tolerance counts whole minutes: 5, so that two quick stamps never straddle it.
               Form1.TolleranzaMinuti = 5
               Timbra("ABC123")
               Dim riga As String = File.ReadAllLines(FileOggi)(0)
               ' Well inside 5 minutes of the first stamp, so it must be refused.
               Timbra("ABC123")
               Assert.Equal("2 timbrature stessa persona in 5 min.", Form1.Label3.Text)
               Assert.Equal(Color.Red, Form1.BackColor)
               ' The refused stamp leaves the open row exactly as it was.
               Assert.Equal(riga, File.ReadAllLines(FileOggi)(0))
           End Sub)
    End Sub

    <Fact>
    Public Sub ListaPresentiSegueEntrateEUscite()
        File.WriteAllText(Path.Combine(Cartella, "Tolleranza.txt"), "0")
        UI(Sub()
               ' The constructor already started the terminal before this file was written, so the
               ' setting is also put on the form directly.
               Form1.TolleranzaMinuti = 0
               Timbra("ABC123")
               Assert.Contains("Mario Rossi", Form1.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString))
               ' TextBox2 counts the people present: 1 after the entry, 0 after the exit.
               Assert.Equal("1", Form1.TextBox2.Text)
               Timbra("ABC123")
               Assert.Empty(Form1.ListBox1.Items)
               Assert.Equal("0", Form1.TextBox2.Text)
           End Sub)
    End Sub
End Class

Public Class TerminaleRegoleTest
    Inherits ProvaTimbraCam

    <Fact>
    Public Sub LimiteEntrateRifiutaEScala()
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        Dipendente("GHI789", "Anna Verdi")
        ' GestioneLimite 'Si' turns the limit on in the database. In ElencoGT, ABC123 has 2 left
        ' and drops to 1 after stamping, DEF456 has 0, and GHI789 has yesterday's date and a NULL
        ' count; both of the latter are refused.
        Sql("UPDATE [GestioneLimite] SET [Val] = 'Si'", "DB.s3db")
        Sql("INSERT INTO [ElencoGT] VALUES ('ABC123', 'Mario Rossi', '', 2)", "DB.s3db")
        Sql("INSERT INTO [ElencoGT] VALUES ('DEF456', 'Luca Bianchi', '', 0)", "DB.s3db")
        Sql("INSERT INTO [ElencoGT] VALUES ('GHI789', 'Anna Verdi', @p0, NULL)", "DB.s3db", Today.AddDays(-1).ToString("dd/MM/yyyy"))
        UI(Sub()
               ' The settings were read at start, before this update, so the flag is set on the
               ' form too.
               Form1.GestioneLimiteIngressi = True
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               Assert.Equal("1", Tabella("SELECT EntrateLimite FROM [ElencoGT] WHERE Codice = 'ABC123'", "DB.s3db").Rows(0)(0).ToString)
               Timbra("DEF456")
               Assert.Equal("Superato il limite di entrate", Form1.Label3.Text)
               Timbra("GHI789")
               Assert.Equal("Superato il limite di entrate", Form1.Label3.Text)
               ' Only Mario's entry reaches the file; both refusals write nothing.
               Assert.Single(File.ReadAllLines(FileOggi))
           End Sub)
    End Sub

    <Fact>
    Public Sub TurnoNotturnoChiudeLaRigaDiIeri()
        Dim ieri As Date = Today.AddDays(-1)
        Dim cartellaIeri As String = Path.Combine(Dati, ieri.ToString("yyyy-MM"))
        Directory.CreateDirectory(cartellaIeri)
        ' An entry last night, at least 4 hours before this hour (the code closes rows up to 20 hours old).
        Dim oraIngresso As Integer = Math.Max(22, Now.Hour + 4)
        ' Before it, the row of a longer code that contains this one: it stays as it is.
        File.WriteAllText(Path.Combine(cartellaIeri, ieri.Day & ".csv"), "XABC123;" & oraIngresso & ":00:00" & vbCrLf & "ABC123;" & oraIngresso & ":00:00" & vbCrLf)
        ' turni.txt set to "Si" turns on shift mode, which the test reads back through
        ' Form1.Turni.
        File.WriteAllText(Path.Combine(Dati, "turni.txt"), "Si")
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        UI(Sub()
               Assert.True(Form1.Turni)
               Timbra("ABC123")
               Assert.Equal("Uscita Mario Rossi", Form1.Label3.Text)
               Dim righeIeri() As String = File.ReadAllLines(Path.Combine(cartellaIeri, ieri.Day & ".csv"))
               Assert.Equal("XABC123;" & oraIngresso & ":00:00", righeIeri(0))
               Assert.Matches("^ABC123;" & oraIngresso & ":00:00;\d\d:\d\d:\d\d$", righeIeri(1))
               ' The exit goes on yesterday's row, so no file for today is created.
               Assert.False(File.Exists(FileOggi))
           End Sub)
    End Sub

    <Fact>
    Public Sub UscitaAutomaticaAllOraImpostata()
        Directory.CreateDirectory(Path.GetDirectoryName(FileOggi))
        ' ABC123 is still in with an open row; DEF456 has already left.
        File.WriteAllText(FileOggi, "ABC123;00:00:01" & vbCrLf & "DEF456;00:00:02;00:00:03" & vbCrLf)
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        ' Ora1 is the minute that triggers the exit and Uscita1 is the exit time written; the
        ' database copy mirrors the form fields set below.
        Sql("UPDATE [UsciteAuto] SET Ora1 = @p0, Uscita1 = '23:59'", "DB.s3db", Now.ToString("HH:mm"))
        UI(Sub()
               ' The settings are read at start, as after Form26 and a restart.
               Form1.UA1 = Now.ToString("HH:mm")
               Form1.UA2 = "23:59"
               ' Loads the people present from today's file before the timer runs its check.
               Form1.popolalista()
               Form1.Timer1.Start()
               ' Kept at the current minute, so that a minute turning over doesn't skip the check.
               Attendi(Function()
                           Form1.UA1 = Now.ToString("HH:mm")
                           Return File.ReadAllText(FileOggi).Contains("23:59:00")
                       End Function, 3)
               Dim righe() As String = File.ReadAllLines(FileOggi)
               Assert.Equal("ABC123;00:00:01;23:59:00", righe(0))
               ' Only the open row is closed, with the exit time plus ":00"; the closed row is
               ' unchanged.
               Assert.Equal("DEF456;00:00:02;00:00:03", righe(1))
           End Sub)
    End Sub
End Class

Public Class ChiusuraTest
    Inherits ProvaTimbraCam

    <Fact>
    Public Sub ChiusuraChiedeConferma()
        Ambiente.Avvia()
        ' Impostazioni: "Primo piano" and "Chiusura con password" No, saved, then a new start.
        UI(Sub()
               ' Saved through Form8 from the administrator menu; the new values only apply after
               ' Riavvia.
               QuandoAperto(Of TimbraCam.Form8)(Sub(f)
                                                    f.ComboBox1.Text = "No"
                                                    f.ComboBox2.Text = "No"
                                                    f.ComboBox3.Text = "Si"
                                                    f.cmbDevice.Text = "Webcam cartella"
                                                    f.Button1.PerformClick()
                                                End Sub)
               Amministra(Form1.ImpostazioniToolStripMenuItem)
               Assert.Contains("Impostazioni modificate correttamente", Messaggi)
           End Sub)
        Ambiente.Riavvia()
        UI(Sub()
               Dim terminale As TimbraCam.Form1 = Form1
               ' No: the window closes and the program stays in the tray, whose menu opens the terminal again.
               Risposta = DialogResult.No
               terminale.Close()
               Assert.Equal({"Vuoi chiudere l'applicativo?"}, Messaggi)
               Assert.True(terminale.IsDisposed)
               Assert.True(TimbraCam.Module1.nfiIcona.Visible)
               ' The tray menu entry opens a new terminal window, not the disposed one.
               TimbraCam.Module1.mnuCont1.PerformClick()
               Assert.NotSame(terminale, Form1)
               Assert.True(Form1.Visible)
               Risposta = DialogResult.Yes
               Form1.Close()
               Assert.Equal(2, Messaggi.Count)
               ' Answering Yes asks once more and then removes the tray icon.
               Assert.Null(TimbraCam.Module1.nfiIcona)
           End Sub)
    End Sub

    <Fact>
    Public Sub ChiusuraConPassUscitaRiavviaIlProgramma()
        Ambiente.Avvia()
        ' With the settings left as they are, closing shows no message and the program starts a
        ' new copy of itself.
        UI(Sub() Form1.Close())
        ' The program starts itself again: a new Timbracam.exe process.
        Dim nuovo As Integer = 0
        Dim limite As DateTime = Now.AddSeconds(15)
        While nuovo = 0 And Now < limite
            ' Each numeric folder in /proc is a process id, and its cmdline holds the command
            ' line; this looks for another process running Timbracam.exe from Cartella, every 200
            ' ms for up to 15 seconds.
            For Each d As String In Directory.GetDirectories("/proc")
                Dim pid As Integer
                If Integer.TryParse(Path.GetFileName(d), pid) AndAlso pid <> Process.GetCurrentProcess().Id Then
                    ' A process can exit between the listing and the read, so failed reads are
                    ' skipped.
                    Try
                        If File.ReadAllText(Path.Combine(d, "cmdline")).Contains(Path.Combine(Cartella, "Timbracam.exe")) Then nuovo = pid
                    Catch ex As Exception
                    End Try
                End If
            Next
            Threading.Thread.Sleep(200)
        End While
        Assert.NotEqual(0, nuovo)
        ' The restarted copy is killed so it doesn't outlive the test.
        Process.GetProcessById(nuovo).Kill()
        Assert.Empty(Messaggi)
    End Sub
End Class
