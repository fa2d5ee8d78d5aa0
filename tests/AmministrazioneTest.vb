''' <summary>
''' Drives the administrator functions through the program's own forms as a user would, each test on
''' the fresh folder the base class builds, with the main window opened by the constructor. Steps
''' run on the shared UI thread through UI; every message box they raise is answered and its text
''' kept in Messaggi, which is how most refusals and confirmations are checked. A typical test saves
''' a setting, calls Ambiente.Riavvia to close and reopen the program on the same files, then reads
''' the main form's fields or queries DB.s3db, InOut.s3db or the text files.
''' </summary>
Public Class AmministrazioneTest
    Inherits ProvaTimbraCam

    Public Sub New()
        ' Runs after the base constructor, so the main window opens on the reset folder; tests
        ' that need employees add them afterwards with Dipendente.
        Ambiente.Avvia()
    End Sub

    <Fact>
    Public Sub CancelloPasswordRifiutaEApre()
        UI(Sub()
               ' Amministra clicks the menu entry, types the given password into Form6 and presses
               ' its button; with QWERTY the gate refuses and Form26 stays closed.
               Amministra(Form1.UsciteAutomaticheToolStripMenuItem, "QWERTY")
               Assert.Contains("password errata", Messaggi)
               Assert.False(Form26.Visible)
               ' Form6 is still open after the refusal, so the same gate is retried with ASDFGH,
               ' the password Amministra uses by default.
               Form6.TextBox1.Text = "ASDFGH"
               Form6.Button1.PerformClick()
               Assert.Contains("password corretta", Messaggi)
               Assert.True(Form26.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub PasswordUscitaCambiata()
        Dipendente("ABC123", "Mario Rossi")
        UI(Sub()
               ' No password gate here: the exit password is changed straight from the menu,
               ' starting from the 123456 that Nuovo writes into PW.txt.
               Form1.ModificaPasswordToolStripMenuItem.PerformClick()
               Form2.TextBox1.Text = "111111"
               Form2.TextBox2.Text = "654321"
               Form2.Button1.PerformClick()
               Assert.Contains("Password vecchia errata", Messaggi)
               ' The right old password with an empty new one is refused as well, so both checks
               ' must pass before the change.
               Form2.TextBox1.Text = "123456"
               Form2.TextBox2.Text = ""
               Form2.Button1.PerformClick()
               Assert.Contains("Inserire una nuova password", Messaggi)
               Form2.TextBox2.Text = "654321"
               Form2.Button1.PerformClick()
               Assert.Contains("Password modificata correttamente", Messaggi)
               ' Kept in a local because the default-instance property gives a new Form1 once this
               ' one is disposed, so only the old object can show that the stamp closed it.
               Dim terminale As TimbraCam.Form1 = Form1
               ' Typing the new exit password into the code box ends the terminal, which shows the
               ' running main form uses the new password at once.
               Timbra("654321")
               Assert.True(terminale.IsDisposed)
           End Sub)
    End Sub

    <Fact>
    Public Sub PercorsoTimbratureUsatoAlProssimoAvvio()
        ' A second data folder set up like the one Nuovo makes, with the same PW.txt and an empty
        ' Elenco.csv.
        Dim altrove As String = Path.Combine(Dati, "Altrove", "GiorniPresenze")
        Directory.CreateDirectory(altrove)
        File.WriteAllText(Path.Combine(altrove, "PW.txt"), "123456")
        File.WriteAllText(Path.Combine(altrove, "Elenco.csv"), "")
        UI(Sub()
               Amministra(Form1.ModificaPercorsoToolStripMenuItem)
               ' Form5 starts out showing the folder in use.
               Assert.Equal(Dati, Form5.TextBox1.Text)
               ' The folder dialog answers with the folder it was given.
               For Each scelta As String In {Cartella, altrove}
                   ' A reaction runs only once, so each click gets its own; the first pass offers
                   ' the program folder, which is not a GiorniPresenze folder and is refused, and
                   ' the second offers altrove, which is taken.
                   QuandoApertoNome("DialogForm", Sub(f) f.Close())
                   Form5.FolderBrowserDialog1.SelectedPath = scelta
                   Form5.Button1.PerformClick()
               Next
               Assert.Contains("Il percorso selezionato non è corretto. Selezionare la cartella 'GiorniPresenze'.", Messaggi)
               Assert.Equal(altrove, Form5.TextBox1.Text)
               ' Button2 saves the chosen folder, which the program reads again at the restart
               ' below.
               Form5.Button2.PerformClick()
               Assert.Contains("Percorso modificato correttamente", Messaggi)
           End Sub)
        Ambiente.Riavvia()
        ' Sql joins its path to Dati, but Path.Combine returns a rooted second argument unchanged,
        ' so this row goes into the database in altrove.
        Sql("INSERT INTO [Elenco] (Codice, Nominativo) VALUES ('ABC123', 'Mario Rossi')", Path.Combine(altrove, "DB.s3db"))
        File.WriteAllText(Path.Combine(altrove, "Elenco.csv"), "ABC123;Mario Rossi" & vbCrLf)
        UI(Sub()
               ' destinazione holds the data folder the restarted program read, and the stamp
               ' below lands there.
               Assert.Equal(altrove, Form1.destinazione)
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
           End Sub)
        ' The stamp file sits under altrove in a yyyy-MM folder and is named by the day number
        ' without a leading zero, as FileOggi builds it for Dati.
        Assert.True(File.Exists(Path.Combine(altrove, Today.ToString("yyyy-MM"), Today.Day & ".csv")))
    End Sub

    <Fact>
    Public Sub ImpostazioniSalvateERiletteAllAvvio()
        UI(Sub()
               ' Registered before the menu click because the messages checked after Amministra
               ' come from Form8's Button1, so the form has to be filled and saved from the timer
               ' while Amministra is still running.
               QuandoAperto(Of TimbraCam.Form8)(Sub(f)
                                                    f.ComboBox1.Text = "No"
                                                    f.ComboBox2.Text = "No"
                                                    f.ComboBox3.Text = "Con timbratura"
                                                    f.Num.Value = 10
                                                    f.NumericUpDown1.Value = 3
                                                    f.TextBox1.Text = "42"
                                                    f.TextBox3.Text = "SEDE1"
                                                    f.ComboBox7.Text = "Si"
                                                    f.ComboBox8.Text = "Si"
                                                    f.ComboBox9.Text = "immediato"
                                                    f.ComboBox11.Text = "Si"
                                                    f.cmbDevice.Text = "Webcam cartella"
                                                    f.Button1.PerformClick()
                                                End Sub)
               Amministra(Form1.ImpostazioniToolStripMenuItem)
               ' The free version keeps no InOut ID.
               Assert.Contains("Attenzione per utilizzare il servizio InOut presenze è necessario utilizzare la versione Pro del Timbracam", Messaggi)
               Assert.Contains("Impostazioni modificate correttamente", Messaggi)
           End Sub)
        ' Nothing for InOut is written into the data folder, in line with the free-version warning
        ' above.
        Assert.False(File.Exists(Path.Combine(Dati, "inout.txt")))
        ' The restart reads the saved settings again, so every value checked below comes from the
        ' stored files and database, not from Form8.
        Ambiente.Riavvia()
        UI(Sub()
               Assert.Equal("No", Form1.PrimoPiano)
               Assert.Equal("No", Form1.PassUscita)
               Assert.Equal("Con timbratura", Form1.VisuPers)
               Assert.True(Form1.contimbratura)
               Assert.Equal(10, Form1.LunCodAlt)
               Assert.Equal(3, Form1.TolleranzaMinuti)
               Assert.Equal("Webcam cartella", Form1.CamScelta)
               Assert.Equal("Si", Form1.menuNascosto)
               ' With menuNascosto at Si, the restarted main window hides its menu bar.
               Assert.False(Form1.MenuStrip1.Visible)
               Assert.Equal("Si", Form1.AgOr)
               Assert.Equal("Si", Form1.AgEl)
               ' The update choice immediato is kept as the number 1 in tipoAgg.
               Assert.Equal(1, Form1.tipoAgg)
               Assert.False(Form1.InOut)
           End Sub)
        ' SEDE1, typed into TextBox3, is stored in the first column of the first row of Sede in
        ' InOut.s3db, although InOut itself stays off.
        Assert.Equal("SEDE1", Tabella("SELECT * FROM [Sede]", "InOut.s3db").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ElencoPersonaleAggiuntaModificaCancellazione()
        UI(Sub()
               Amministra(Form1.ModificaElencoPersonaleToolStripMenuItem)
               ' Fills the four boxes and presses Button4, so each call is one attempt at adding
               ' or changing a person.
               Dim prova = Sub(codice As String, nome As String, password As String, alternativo As String)
                               Form9.CodiceTextBox.Text = codice
                               Form9.NominativoTextBox.Text = nome
                               Form9.PasswordTextBox.Text = password
                               Form9.CodiceFiscaleTextBox.Text = alternativo
                               Form9.Button4.PerformClick()
                           End Sub
               ' Each refused attempt is checked only through its message; the table read at the
               ' end shows that none of them was stored.
               prova("AB12", "Corto", "", "")
               Assert.Contains("Il codice deve essere composto da 6 caratteri", Messaggi)
               prova("ABC123", "Mario Rossi", "", "RSSMRA")
               Assert.Contains("Il codice fiscale deve essere di 16 caratteri", Messaggi)
               prova("ABC123", "Mario Rossi", "123456", "")
               ' A personal password equal to the exit password 123456 from PW.txt is refused.
               Assert.Contains("Il codice e la password devone essere diversi dalla password di uscita(123456)", Messaggi)
               prova("ABC123", "Mario Rossi", "PW1", "")
               Assert.Contains("la password deve essere di 6 caratteri", Messaggi)
               ' Accepted: the lower-case code is stored as ABC123, as the first row of the table
               ' shows below.
               prova("abc123", "Mario Rossi", "PWD111", "RSSMRA80A01H501U")
               ' This has the same 16-character alternative code as ABC123, so it is refused, and
               ' DEF456 is added only by the next call, without one.
               prova("DEF456", "Luca Bianchi", "", "RSSMRA80A01H501U")
               Assert.Contains("Attenzione il codice alternativo è già stato assegnato ad un altro nominativo", Messaggi)
               prova("DEF456", "Luca Bianchi", "", "")
               prova("GHI789", "Anna Verdi", "", "")
               ' ABC123, DEF456 and GHI789 already fill the free version's three places, so a
               ' fourth code is refused.
               prova("LMN012", "Quarto Dipendente", "", "")
               Assert.Contains("Il numero massimo di persone che è possibile inserire nella versione Free del programma è 3.", Messaggi)
               ' An existing code changes that person's name instead of adding a person, so the
               ' limit of three does not stop it.
               prova("DEF456", "Luca Neri", "", "")
               Form9.CodiceTextBox.Text = "GHI789"
               ' Button5 deletes the person whose code is in the box, which leaves two rows.
               Form9.Button5.PerformClick()
               Form9.Close()
           End Sub)
        Dim elenco As DataTable = Tabella("SELECT * FROM [Elenco] ORDER BY Codice", "DB.s3db")
        Assert.Equal({"ABC123", "Mario Rossi", "PWD111", "RSSMRA80A01H501U"}, elenco.Rows(0).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal({"DEF456", "Luca Neri", "", ""}, elenco.Rows(1).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal(2, elenco.Rows.Count)
        ' Elenco.csv is rewritten as code;name lines, without passwords or alternative codes.
        Assert.Equal({"ABC123;Mario Rossi", "DEF456;Luca Neri"}, File.ReadAllLines(Path.Combine(Dati, "Elenco.csv")))
        ' The database can't be read: the form says so, and Elenco.csv stays as it is.
        File.WriteAllText(Path.Combine(Dati, "DB.s3db"), "non è un database")
        UI(Sub()
               Amministra(Form1.ModificaElencoPersonaleToolStripMenuItem)
               Form9.Close()
               ' The form is closed before the check, so the message was raised while the list was
               ' being opened.
               Assert.Contains("Il percorso del database è errato", Messaggi)
           End Sub)
        Assert.Equal({"ABC123;Mario Rossi", "DEF456;Luca Neri"}, File.ReadAllLines(Path.Combine(Dati, "Elenco.csv")))
    End Sub

    <Fact>
    Public Sub QrDelleSolePersoneSelezionate()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        Dim cartellaQr As String = Path.Combine(Dati, "qr")
        Directory.CreateDirectory(cartellaQr)
        UI(Sub()
               Amministra(Form1.ModificaElencoPersonaleToolStripMenuItem)
               ' TextBox1 names the folder the QR images are written to.
               Form9.TextBox1.Text = cartellaQr
               ' Clearing first leaves only row 1, DEF456, selected, so Button7 writes one image
               ' and ABC123 gets none.
               Form9.DataGridView1.ClearSelection()
               Form9.DataGridView1.Rows(1).Selected = True
               Form9.Button7.PerformClick()
           End Sub)
        ' Each image is named code-name.jpg, and only the selected rows produce one.
        Assert.Equal({"DEF456-Luca Bianchi.jpg"}, Directory.GetFiles(cartellaQr).Select(Function(f) Path.GetFileName(f)))
        Using qr As New Bitmap(Path.Combine(cartellaQr, "DEF456-Luca Bianchi.jpg"))
            ' Decoding with ZXing gives back the code alone, without the name.
            Assert.Equal("DEF456", New ZXing.BarcodeReader().Decode(qr).Text)
        End Using
    End Sub

    <Fact>
    Public Sub DimensioniMonitor800x600()
        UI(Sub()
               ' Form18 is filled and confirmed from the timer once the menu entry opens it; this
               ' entry has no password gate.
               QuandoAperto(Of TimbraCam.Form18)(Sub(f)
                                                     f.ComboBox1.Text = "800x600"
                                                     f.Button1.PerformClick()
                                                 End Sub)
               Form1.DimensioniMonitorToolStripMenuItem.PerformClick()
               ' For 800x600 the main form moves Panel1 to y 202 and GroupBox2 to y 382.
               Assert.Equal(202, Form1.Panel1.Location.Y)
               Assert.Equal(382, Form1.GroupBox2.Location.Y)
           End Sub)
        ' The choice is kept as the first line of Display.txt in the program folder, and the
        ' restart reads it back to lay Panel1 out at 202 again.
        Assert.Equal("800x600", File.ReadAllLines(Path.Combine(Cartella, "Display.txt"))(0))
        Ambiente.Riavvia()
        UI(Sub() Assert.Equal(202, Form1.Panel1.Location.Y))
    End Sub

    <Fact>
    Public Sub UsciteAutomaticheControllateESalvate()
        UI(Sub()
               Amministra(Form1.UsciteAutomaticheToolStripMenuItem)
               ' 2570 reads as 25:70, with both the hour and the minute out of range, so the save
               ' is refused and Form1.UA1 stays empty.
               Form26.MTB1.Text = "2570"
               Form26.MTB2.Text = "1800"
               Form26.Button1.PerformClick()
               Assert.Contains("Errore di inserimento orario", Messaggi)
               Assert.Equal("", Form1.UA1)
               Form26.MTB1.Text = "1900"
               Form26.MTB2.Text = "1800"
               Form26.Button1.PerformClick()
               ' The digits are saved with a colon added, as 19:00 and 18:00.
               Assert.Contains("Dati aggiornati correttamente", Messaggi)
           End Sub)
        ' UsciteAuto holds a row whose first column is 1, followed by the two times and two empty
        ' columns.
        Assert.Equal({"1", "19:00", "18:00", "", ""}, Tabella("SELECT * FROM [UsciteAuto]", "DB.s3db").Rows(0).ItemArray.Select(Function(o) o.ToString))
        Ambiente.Riavvia()
        UI(Sub()
               ' After the restart the main form loads both times from UsciteAuto.
               Assert.Equal("19:00", Form1.UA1)
               Assert.Equal("18:00", Form1.UA2)
           End Sub)
    End Sub

    <Fact>
    Public Sub LimitiTimbratureSalvatiEApplicati()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        Dipendente("GHI789", "Anna Verdi")
        UI(Sub()
               Amministra(Form1.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem)
               ' The limit feature starts off; Salva switches it on in the running main form
               ' straight away.
               Assert.Equal("Non attivo", Form30.ComboBox1.Text)
               Form30.ComboBox1.Text = "Attivo"
               Form30.Salva.PerformClick()
               Assert.True(Form1.GestioneLimiteIngressi)
               Form30.CodiceTextBox.Text = "DEF456"
               ' 31/02/2020 has the right shape, but February has no 31st, so the date is refused.
               Form30.DataLimiteTextBox.Text = "31/02/2020"
               Form30.Button4.PerformClick()
               Assert.Contains("La data limite non è corretta", Messaggi)
               Form30.DataLimiteTextBox.Text = ""
               ' A count written in words is refused as well.
               Form30.EntrateLimiteTextBox.Text = "uno"
               Form30.Button4.PerformClick()
               Assert.Contains("Il limite numerico non è corretto", Messaggi)
               ' A limit for everybody, then one person's own.
               Form30.EntrateLimiteTextBox.Text = "5"
               ' Button6 writes the count 5 for every person, as ABC123's row shows below.
               Form30.Button6.PerformClick()
               Form30.CodiceTextBox.Text = "DEF456"
               Form30.EntrateLimiteTextBox.Text = "0"
               ' Button4 then gives DEF456 a limit of its own, 0, which replaces the 5 just set
               ' for everybody.
               Form30.Button4.PerformClick()
               ' From a file of names, codes or alternative codes, chosen in the file dialog.
               File.WriteAllText(Path.Combine(Dati, "limiti.txt"), "anna verdi" & vbCrLf & "XYZ999")
               ' The date can be typed without separators: 01012020 is stored as 01/01/2020.
               Form30.DataLimiteTextBox.Text = "01012020"
               Form30.EntrateLimiteTextBox.Text = ""
               ' The file dialog is driven through private fields of the toolkit's FileDialog: the
               ' path goes into its name box and its open button is pressed.
               QuandoApertoNome("DialogForm", Sub(f)
                                                  Dim campo = Function(nome As String) GetType(FileDialog).GetField(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form30.OFD1)
                                                  CType(campo("fileNameComboBox"), ComboBox).Text = Path.Combine(Dati, "limiti.txt")
                                                  CType(campo("openSaveButton"), Button).PerformClick()
                                              End Sub)
               ' The lower-case name anna verdi still matches GHI789, which receives the date
               ' limit, as the query below shows.
               Form30.Button3.PerformClick()
               ' The dialog cancelled: the file chosen before is not applied again.
               Form30.DataLimiteTextBox.Text = "02022020"
               ' Closing the dialog cancels it; GHI789 still has 01/01/2020 below, not 02/02/2020.
               QuandoApertoNome("DialogForm", Sub(f) f.Close())
               Form30.Button3.PerformClick()
               Form30.Close()
           End Sub)
        Dim limiti As DataTable = Tabella("SELECT Codice, EntrateLimite FROM [ElencoGT] ORDER BY Codice", "DB.s3db")
        Assert.Equal({"ABC123", "5"}, limiti.Rows(0).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal({"DEF456", "0"}, limiti.Rows(1).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal("01/01/2020", Tabella("SELECT DataLimite FROM [ElencoGT] WHERE Codice = 'GHI789'", "DB.s3db").Rows(0)(0))
        Ambiente.Riavvia()
        UI(Sub()
               Assert.True(Form1.GestioneLimiteIngressi)
               ' DEF456 has an entry limit of 0, so its very first stamp is already over it.
               Timbra("DEF456")
               Assert.Equal("Superato il limite di entrate", Form1.Label3.Text)
               ' GHI789's date limit lies before today, so its stamp is refused too.
               Timbra("GHI789")
               Assert.Equal("Superato il limite di entrate", Form1.Label3.Text)
               ' ABC123 is still within its limit of 5 and stamps in as usual.
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub CommesseAggiuntaModificaCancellazione()
        UI(Sub()
               ' The job list opens straight from the menu, with no password gate.
               Form1.GestioneCommesseToolStripMenuItem.PerformClick()
               Dim prova = Sub(codice As String, descrizione As String)
                               Form13.CodiceTextBox.Text = codice
                               Form13.DescrizioneTextBox.Text = descrizione
                               Form13.CodiceAlternativoTextBox.Text = ""
                               Form13.Button4.PerformClick()
                           End Sub
               prova("JOB1", "Corta")
               Assert.Contains("Il codice deve essere composto da 6 caratteri", Messaggi)
               ' Six codes, job001 to job006: the first five are stored upper-case, and the sixth
               ' is refused by the limit of 5.
               For i As Integer = 1 To 6
                   prova("job00" & i, "Commessa " & i)
               Next
               Assert.Contains("Il numero massimo di commesse che è possibile inserire con questa versione del programma è 5.", Messaggi)
               ' An existing code only changes its description, so the limit does not apply.
               prova("JOB001", "Montaggio")
               Form13.CodiceTextBox.Text = "JOB002"
               Form13.Button5.PerformClick()
               ' CheckBox1 with Button1 sets CommessaLunga on the running main form at once and
               ' writes True as the first line of OpCommessa.txt.
               Form13.CheckBox1.Checked = True
               Form13.Button1.PerformClick()
               Assert.True(Form1.CommessaLunga)
               Form13.Close()
           End Sub)
        Dim commesse As DataTable = Tabella("SELECT Codice, Descrizione FROM [Commesse] ORDER BY Codice", "DB.s3db")
        ' JOB002 was deleted and JOB006 was never stored, which leaves four jobs.
        Assert.Equal({"JOB001", "JOB003", "JOB004", "JOB005"}, commesse.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Equal("Montaggio", commesse.Rows(0)(1))
        Assert.Equal("True", File.ReadAllLines(Path.Combine(Cartella, "OpCommessa.txt"))(0))
        Ambiente.Riavvia()
        UI(Sub() Assert.True(Form1.CommessaLunga))
        ' A row without an alternative code (NULL) shows an empty box, not the previous row's code.
        Sql("UPDATE [Commesse] SET CodiceAlternativo = 'ALT001' WHERE Codice = 'JOB001'", "DB.s3db")
        Sql("UPDATE [Commesse] SET CodiceAlternativo = NULL WHERE Codice = 'JOB003'", "DB.s3db")
        UI(Sub()
               Form1.GestioneCommesseToolStripMenuItem.PerformClick()
               ' Finds a grid row by the code in its first cell, whatever order the grid shows.
               Dim riga = Function(codice As String) Form13.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = codice)
               ' Setting CurrentCell changes the current row and fills the boxes from it; going to
               ' JOB001 first puts ALT001 into the box, so an empty box for JOB003 shows that the
               ' NULL cleared it.
               Form13.DataGridView1.CurrentCell = riga("JOB001").Cells(0)
               Assert.Equal("ALT001", Form13.CodiceAlternativoTextBox.Text)
               Form13.DataGridView1.CurrentCell = riga("JOB003").Cells(0)
               ' The code box proves the boxes did move to JOB003 before the empty alternative
               ' code is checked.
               Assert.Equal("JOB003", Form13.CodiceTextBox.Text)
               Assert.Equal("", Form13.CodiceAlternativoTextBox.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub RicreaTimbratureDaRiepilogo()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        UI(Sub()
               ' The two stamps fill today's file, which becomes the reference for the rebuild.
               Timbra("ABC123")
               Timbra("DEF456")
           End Sub)
        ' The rebuilt lines carry no seconds: each line's last three characters are replaced by
        ' :00, so a line ending 08:15:42 is expected as 08:15:00.
        Dim attese() As String = File.ReadAllLines(FileOggi).Select(Function(r) r.Substring(0, r.Length - 3) & ":00").ToArray()
        ' Deleting the file leaves the rebuild as the only source of the lines checked below.
        File.Delete(FileOggi)
        UI(Sub()
               ' Licensed copies only: the test stands behind the check, as controllaPassword2 leaves a licensed copy.
               Form1.Versione = "1"
               Form1.DatiCriptatiToolStripMenuItem.Visible = True
               Amministra(Form1.RicreaTimbratureToolStripMenuItem)
               Form10.Button1.PerformClick()
           End Sub)
        ' The same lines in the same order as the deleted file, apart from the seconds.
        Assert.Equal(attese, File.ReadAllLines(FileOggi))
        ' Without the staff list nothing can be rebuilt, and the user is told.
        File.Delete(Path.Combine(Dati, "Elenco.csv"))
        UI(Sub()
               Amministra(Form1.RicreaTimbratureToolStripMenuItem)
               Form10.Button1.PerformClick()
               ' The message only has to mention Elenco.csv somewhere in its text.
               Assert.Contains(Messaggi, Function(m) m.Contains("Elenco.csv"))
           End Sub)
    End Sub
End Class
