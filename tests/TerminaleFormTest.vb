''' <summary>
''' Checks the job-order (Commesse) flow, the personal-password screen and the on-screen keypad by
''' driving the forms inside UI and reading labels, lists and the CSV files written. The constructor
''' sets a zero tolerance, starts the environment and registers two employees, only one of them with
''' a password, so every test starts from the same people. Jobs are inserted into the Commesse table
''' first. A Form14 handler registered with QuandoAperto then supplies the personal code when typing
''' the job code brings that form up. Each job gets its own file under Dati\Commesse, with one row
''' per person: code;date;entry, plus an exit time once the person leaves.
''' </summary>
Public Class TerminaleFormTest
    Inherits ProvaTimbraCam

    Public Sub New()
        ' Zero minutes lets the same code stamp an entry and then an exit straight away, as the
        ' first test needs; the file is written before Avvia so the start reads it.
        File.WriteAllText(Path.Combine(Cartella, "Tolleranza.txt"), "0")
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi", "PWD111")
        Dipendente("111222", "Luca Bianchi")
    End Sub

    <Fact>
    Public Sub CommessaApertaDaCodiceEChiusaDallUscita()
        Sql("INSERT INTO [Commesse] VALUES ('JOB001', 'Montaggio', '')", "DB.s3db")
        Dim fileCommessa As String = Path.Combine(Dati, "Commesse", "JOB001.csv")
        UI(Sub()
               Timbra("ABC123")
               ' Registered before the job code is typed, so the handler is already waiting when
               ' Form14 opens.
               QuandoAperto(Of TimbraCam.Form14)(Sub(f) f.TextBox1.Text = "ABC123")
               Form1.TextBox1.Text = "JOB001"
               Assert.Equal("JOB001", Form1.primaCommessa)
               Assert.Contains("Commessa JOB001 registrata per Mario Rossi", Messaggi)
               Assert.Equal("", Form1.TextBox1.Text)
               ' A single row for the person, with only the opening time and no closing field yet.
               Assert.Matches("^ABC123;" & Today.ToString("dd/MM/yyyy") & ";\d\d:\d\d:\d\d$", File.ReadAllLines(fileCommessa)(0))
               Assert.Contains("Mario Rossi - Montaggio", Form1.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString))
               ' Mario is already in from the earlier stamp, so this stamp is an exit, and it must
               ' also close his open row in the job file.
               Timbra("ABC123")
               Assert.Equal("Uscita Mario Rossi", Form1.Label3.Text)
               Assert.Matches("^ABC123;" & Today.ToString("dd/MM/yyyy") & ";\d\d:\d\d:\d\d;\d\d:\d\d:\d\d$", File.ReadAllLines(fileCommessa)(0))
           End Sub)
    End Sub

    <Fact>
    Public Sub CommessaInListaSenzaIlFileDiOggi()
        ' Only yesterday's file: both are still in from last night, Mario Rossi on a job.
        Dim ieri As Date = Today.AddDays(-1)
        Directory.CreateDirectory(Path.Combine(Dati, ieri.ToString("yyyy-MM")))
        ' Rows with only an entry time mean both people are still in.
        File.WriteAllText(Path.Combine(Dati, ieri.ToString("yyyy-MM"), ieri.Day & ".csv"), "ABC123;22:00:00" & vbCrLf & "111222;22:00:00" & vbCrLf)
        Sql("INSERT INTO [Commesse] VALUES ('JOB001', 'Montaggio', '')", "DB.s3db")
        Directory.CreateDirectory(Path.Combine(Dati, "Commesse"))
        ' First the row of a code no longer in Elenco.
        File.WriteAllText(Path.Combine(Dati, "Commesse", "JOB001.csv"), "ZZZ999;" & Today.ToString("dd/MM/yyyy") & ";08:00:00" & vbCrLf & "ABC123;" & Today.ToString("dd/MM/yyyy") & ";08:00:00" & vbCrLf)
        UI(Sub()
               Form1.popolalista()
               ' The list shows a person with the job description when the job file has an open
               ' row for their code. ZZZ999's row must be skipped without breaking the list. Luca
               ' has no job row, so only his name appears.
               Assert.Equal({"Mario Rossi - Montaggio", "Luca Bianchi"}, Form1.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString))
           End Sub)
    End Sub

    <Fact>
    Public Sub DuePersoneApronoDueCommesseUnaDopoLAltra()
        Sql("INSERT INTO [Commesse] VALUES ('JOB001', 'Montaggio', '')", "DB.s3db")
        Sql("INSERT INTO [Commesse] VALUES ('JOB002', 'Collaudo', '')", "DB.s3db")
        UI(Sub()
               For Each commessa As String() In {New String() {"JOB001", "ABC123"}, New String() {"JOB002", "111222"}}
                   ' Typed as a user does: after what the box holds, up to its 6 characters.
                   QuandoAperto(Of TimbraCam.Form14)(Sub(f)
                                                         ' A new form's empty box gives just the code: "" &
                                                         ' "111222" is "111222". Had the box kept the first
                                                         ' person's text, "ABC123111222" would be cut to
                                                         ' "ABC123", and JOB002 would open under the wrong
                                                         ' code.
                                                         f.TextBox1.Text = (f.TextBox1.Text & commessa(1)).Substring(0, 6)
                                                         ' Closed only if it is still shown, since the typed
                                                         ' code may already have closed it.
                                                         If f.Visible Then f.Close()
                                                     End Sub)
                   Form1.TextBox1.Text = commessa(0)
               Next
           End Sub)
        ' Each job file's first row belongs to the person who opened that job.
        Assert.StartsWith("ABC123;", File.ReadAllLines(Path.Combine(Dati, "Commesse", "JOB001.csv"))(0))
        Assert.StartsWith("111222;", File.ReadAllLines(Path.Combine(Dati, "Commesse", "JOB002.csv"))(0))
    End Sub

    <Fact>
    Public Sub CommessaConCodicePersonaleErratoNonScriveNulla()
        Sql("INSERT INTO [Commesse] VALUES ('JOB001', 'Montaggio', '')", "DB.s3db")
        UI(Sub()
               QuandoAperto(Of TimbraCam.Form14)(Sub(f)
                                                     f.TextBox1.Text = "ZZZ999"
                                                     f.Close()
                                                 End Sub)
               Form1.TextBox1.Text = "JOB001"
               Assert.Contains("Codice personale errato", Messaggi)
               ' A wrong personal code must leave no job file at all, not even an empty one.
               Assert.False(File.Exists(Path.Combine(Dati, "Commesse", "JOB001.csv")))
           End Sub)
    End Sub

    <Fact>
    Public Sub PasswordPersonaleMostraLeTimbratureDellUltimoMese()
        For Each giorni As Integer In {0, 10, 40}
            Dim g As Date = Today.AddDays(-giorni)
            Directory.CreateDirectory(Path.Combine(Dati, g.ToString("yyyy-MM")))
            ' The minute digit is giorni Mod 10, which is 0 for 0, 10 and 40, so every Mario row
            ' reads 08:00:00. The 111222 rows in the same files must not reach his list.
            File.AppendAllText(Path.Combine(Dati, g.ToString("yyyy-MM"), g.Day & ".csv"), "111222;07:00:00" & vbCrLf & "ABC123;08:0" & (giorni Mod 10) & ":00;12:00:00" & vbCrLf)
        Next
        Dim nome As String = Nothing
        Dim righe As List(Of String) = Nothing
        UI(Sub()
               QuandoAperto(Of TimbraCam.Form16)(Sub(f)
                                                     nome = f.Label1.Text
                                                     righe = f.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList()
                                                     f.Close()
                                                 End Sub)
               ' Typing the personal password opens Form16 with that person's name and stamps
               ' instead of stamping.
               Form1.TextBox1.Text = "PWD111"
               Assert.Equal("", Form1.TextBox1.Text)
           End Sub)
        Assert.Equal("Mario Rossi", nome)
        ' Only the rows from 10 days ago and today, oldest first; the file from 40 days ago falls
        ' outside the month shown.
        Assert.Equal(New List(Of String) From {
            Today.AddDays(-10).ToString("dd/MM/yyyy") & "   08:00:00 - 12:00:00",
            Today.ToString("dd/MM/yyyy") & "   08:00:00 - 12:00:00"}, righe)
        ' The password itself must never be written as a stamp in today's file.
        Assert.False(File.Exists(FileOggi) AndAlso File.ReadAllText(FileOggi).Contains("PWD111"))
    End Sub

    <Fact>
    Public Sub TastierinoScriveIlCodiceETimbra()
        UI(Sub()
               Form1.Button2.PerformClick()
               Assert.True(Form20.Visible)
               Form20.Button1.PerformClick()
               Form20.Button2.PerformClick()
               ' C clears what was typed: "12" becomes "".
               Form20.ButtonC.PerformClick()
               Assert.Equal("", Form1.TextBox1.Text)
               Form1.Timer1.Stop()
               For Each tasto As Button In {Form20.Button1, Form20.Button1, Form20.Button1, Form20.Button2, Form20.Button2}
                   tasto.PerformClick()
               Next
               ' Five presses give "11122", one short of the six-character code, so nothing has
               ' been stamped yet.
               Assert.Equal("11122", Form1.TextBox1.Text)
               ' Kept because the sixth press stamps and closes the keypad, and Form20 read after
               ' that would be VB's default instance, which can be a fresh form.
               Dim tastierino As TimbraCam.Form20 = Form20
               tastierino.Button2.PerformClick()
               ' The stamp has finished once Timer3 is off and the code box accepts input again.
               Attendi(Function() Not Form1.Timer3.Enabled AndAlso Not Form1.TextBox1.ReadOnly)
               Assert.Equal("Entrata Luca Bianchi", Form1.Label3.Text)
               Assert.True(tastierino.IsDisposed)
           End Sub)
    End Sub
End Class
