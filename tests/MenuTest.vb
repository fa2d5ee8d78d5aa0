''' <summary>
''' These tests drive Form1's menus and the forms they open (information, registration, password,
''' shifts, webcam photo, added stamps, InOut stamps, tray icon), and check the message list, form
''' state and the files or tables written. Each MenuTest starts from an environment launched in its
''' constructor, and settings saved through a form are checked again after Ambiente.Riavvia. The
''' second class has no constructor. It writes the custom stamp files, marks the copy as licensed
''' and registers an answer for Form21 with QuandoAperto, and only then calls Ambiente.Avvia,
''' because Form21 opens during the start.
''' </summary>
Public Class MenuTest
    Inherits ProvaTimbraCam

    Public Sub New()
        Ambiente.Avvia()
    End Sub

    <Fact>
    Public Sub InformazioniMostraVersioneELicenza()
        UI(Sub()
               Form1.ToolStripMenuItem1.PerformClick()
               Assert.True(Form3.Visible)
               ' An unlicensed copy shows the free-version limits. After Versione is set to "1",
               ' reopening the form shows the registered text.
               Assert.Equal("Versione 1.0", Form3.Label2.Text)
               Assert.Equal("Versione Free (massimo 3 dipendenti e 5 commesse)", Form3.Label3.Text)
               Form3.Close()
               Form1.Versione = "1"
               Form1.ToolStripMenuItem1.PerformClick()
               Assert.Equal("Versione registrata", Form3.Label3.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub RegistrazioneRifiutaUnCodiceErrato()
        UI(Sub()
               Form1.SingolaToolStripMenuItem.PerformClick()
               ' Label2 shows creaCodice of the program folder's creation time. Typing "1" in
               ' TextBox6 switches it to the Dati folder's creation time.
               Assert.Equal(creaCodice(My.Computer.FileSystem.GetDirectoryInfo(Cartella).CreationTime.ToString), Form4.Label2.Text)
               Form4.TextBox6.Text = "1"
               Assert.Equal(creaCodice(My.Computer.FileSystem.GetDirectoryInfo(Dati).CreationTime.ToString), Form4.Label2.Text)
               Form4.TextBox1.Text = "1234567890"
               ' A wrong code keeps the form open, leaves Versione and the DatiCriptati item
               ' unchanged, leaves sb.txt in Cartella empty and creates none in Dati.
               Form4.Button1.PerformClick()
               Assert.Contains("Codice di registrazione errato", Messaggi)
               Assert.True(Form4.Visible)
               Assert.NotEqual("1", Form1.Versione)
               Assert.False(Form1.DatiCriptatiToolStripMenuItem.Visible)
           End Sub)
        Assert.Equal("", File.ReadAllText(Path.Combine(Cartella, "sb.txt")))
        Assert.False(File.Exists(Path.Combine(Dati, "sb.txt")))
    End Sub

    <Fact>
    Public Sub PasswordAmministratoreCambiata()
        UI(Sub()
               Form1.ModificaPasswordToolStripMenuItem1.PerformClick()
               Form7.TextBox1.Text = "QWERTY"
               Form7.TextBox2.Text = "ZXCVBN"
               ' Three attempts in a row: a wrong old password is refused, then a correct old one
               ' with an empty new one is refused for length, then a six-letter new one is
               ' accepted.
               Form7.Button1.PerformClick()
               Assert.Contains("Password vecchia errata", Messaggi)
               Form7.TextBox1.Text = "ASDFGH"
               Form7.TextBox2.Text = ""
               Form7.Button1.PerformClick()
               Assert.Contains("La nuova password deve essere di 6 caratteri", Messaggi)
               Form7.TextBox2.Text = "ZXCVBN"
               Form7.Button1.PerformClick()
               Assert.Contains("Password modificata correttamente", Messaggi)
               ' The typed administrator code and the gate take the new one, not the old one.
               Form1.TextBox1.Text = "ASDFGH"
               Assert.True(Form1.MenuStrip1.Visible)
               Form1.TextBox1.Text = ""
               Form1.TextBox1.Text = "ZXCVBN"
               Assert.False(Form1.MenuStrip1.Visible)
               Form1.TextBox1.Text = "ZXCVBN"
               ' Amministra with the old password is refused with a message, and Form8 stays
               ' closed.
               Amministra(Form1.ImpostazioniToolStripMenuItem, "ASDFGH")
               Assert.Contains("password errata", Messaggi)
               Assert.False(Form8.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub TurniSalvatiERilettiAllAvvio()
        UI(Sub()
               Form1.TurniToolStripMenuItem.PerformClick()
               ' Shifts start off. Saving "Si" sets Form1.Turni at once, and the restart checks
               ' that the value is read back at start.
               Assert.Equal("No", Form12.ComboBox1.Text)
               Form12.ComboBox1.Text = "Si"
               Form12.Button1.PerformClick()
               Assert.True(Form1.Turni)
           End Sub)
        Ambiente.Riavvia()
        UI(Sub() Assert.True(Form1.Turni))
    End Sub

    <Fact>
    Public Sub FotoConWebcamSalvataERilettaAllAvvio()
        UI(Sub()
               Amministra(Form1.FotoConWebcamToolStripMenuItem)
               Assert.True(Form17.Visible)
               Form17.ComboBox1.Text = "Si"
               Form17.Button1.PerformClick()
               Assert.True(Form1.lafacciamo)
           End Sub)
        ' The choice is stored as the first line of immag.txt in Dati. The restart checks that
        ' lafacciamo is set from it.
        Assert.Equal("Si", File.ReadAllLines(Path.Combine(Dati, "immag.txt"))(0))
        Ambiente.Riavvia()
        UI(Sub() Assert.True(Form1.lafacciamo))
    End Sub

    <Fact>
    Public Sub AggiuntaTimbraturaInOrdineNellaRigaDellaPersona()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        Dim giorno As Date = Today.AddDays(-3)
        ' Day files live in a yyyy-MM folder and are named by the day number without padding, so
        ' the 5th of a month gives 5.csv.
        Dim fileGiorno As String = Path.Combine(Dati, giorno.ToString("yyyy-MM"), giorno.Day & ".csv")
        Directory.CreateDirectory(Path.GetDirectoryName(fileGiorno))
        File.WriteAllText(fileGiorno, "ABC123;08:00:00;17:00:00" & vbCrLf)
        UI(Sub()
               Amministra(Form1.AggiuntaTimbraturaToolStripMenuItem)
               Assert.True(Form27.Visible)
               Form27.ComboBox1.SelectedIndex = Form27.ComboBox1.Items.IndexOf("ABC123 - Mario Rossi")
               Form27.DateTimePicker1.Value = giorno
               ' The date comes from DateTimePicker1 and only the time of DateTimePicker2 matters
               ' here: 12:30.
               Form27.DateTimePicker2.Value = giorno.AddHours(12).AddMinutes(30)
               Form27.Button1.PerformClick()
               Amministra(Form1.AggiuntaTimbraturaToolStripMenuItem)
               Form27.ComboBox1.SelectedIndex = Form27.ComboBox1.Items.IndexOf("DEF456 - Luca Bianchi")
               Form27.DateTimePicker1.Value = giorno
               Form27.DateTimePicker2.Value = giorno.AddHours(9)
               Form27.Button1.PerformClick()
           End Sub)
        ' 12:30 is placed between 08:00 and 17:00 on ABC123's line, and DEF456, who had no line,
        ' gets a new one at the end.
        Assert.Equal({"ABC123;08:00:00;12:30:00;17:00:00", "DEF456;09:00:00"}, File.ReadAllLines(fileGiorno))
    End Sub

    <Fact>
    Public Sub TimbratureOdierneDaInOut()
        Dim oggi As String = Today.ToString("dd/MM/yyyy")
        Sql("INSERT INTO [Timbrature] (CodDip, Nome, GMT, IO, DataOra, locale) VALUES ('ABC123', 'Mario Rossi', 'GMT1', 'I', '0', @p0)", "InOut.s3db", oggi & " 08:00:00")
        ' Yesterday's exit must not appear, because only today's rows are listed.
        Sql("INSERT INTO [Timbrature] (CodDip, Nome, GMT, IO, DataOra, locale) VALUES ('ABC123', 'Mario Rossi', 'GMT1', 'O', '0', @p0)", "InOut.s3db", Today.AddDays(-1).ToString("dd/MM/yyyy") & " 17:00:00")
        UI(Sub()
               Amministra(Form1.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem)
               Dim griglia As DataTable = CType(Form28.DataGridView1.DataSource, DataTable)
               Assert.Equal(1, griglia.Rows.Count)
               ' The grid keeps one row: code, name, direction, today's time, and an empty last
               ' column.
               Assert.Equal({"ABC123", "Mario Rossi", "I", oggi & " 08:00:00", ""}, griglia.Rows(0).ItemArray.Select(Function(o) o.ToString))
               Form28.Close()
               ' Closing Form28 must not leave Form6 showing.
               Assert.False(Form6.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub IconaApreLaFinestra()
        UI(Sub()
               ' nascondi hides Form1. The mnuCont1 item of Module1's tray menu must show it
               ' again.
               nascondi()
               Assert.False(Form1.Visible)
               TimbraCam.Module1.mnuCont1.PerformClick()
               Assert.True(Form1.Visible)
           End Sub)
    End Sub
End Class

''' <summary>
''' This class has no constructor that starts the environment, so the test can write its files and
''' register its dialog handler before Ambiente.Avvia.
''' </summary>
Public Class PercorsoFileAlternativoTest
    Inherits ProvaTimbraCam

    <Fact>
    Public Sub TimbraturaNelFileAlternativoNelFormatoSalvato()
        Dim percorso As String = Path.Combine(Dati, "personalizzato.txt")
        ' The first line is the template used to build each record. The assertion at the end
        ' expects the code, day and month as ddMM, four digits of time, and I, separated by
        ' semicolons.
        File.WriteAllText(Path.Combine(Cartella, "TimbraturaPers.txt"), "*cod*;*gg**mm*;*oo**mi*;*io*" & vbCrLf & "IU" & vbCrLf)
        ' Licensed copies only: the test stands behind the check, as controllaPassword2 leaves a licensed copy.
        UI(Sub() Form1.Versione = "1")
        ' With no path saved yet, the start asks for it (Form21).
        QuandoAperto(Of TimbraCam.Form21)(Sub(f)
                                              ' The first click with the box empty is refused. The
                                              ' path is then typed and the second click saves it.
                                              ' Messaggi later holds the three messages in the
                                              ' order they appeared.
                                              f.Button2.PerformClick()
                                              f.TextBox1.Text = percorso
                                              f.Button2.PerformClick()
                                          End Sub)
        ' The handler is registered before the start because Form21 is opened while the start
        ' runs.
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        UI(Sub()
               Assert.Equal({"Inserire il percorso del file di timbratura personalizzato", "Selezionare il file di timbratura personalizzato", "Percorso modificato correttamente"}, Messaggi)
               Assert.True(Form1.Menu2.Visible)
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               ' A repeat within the tolerance is refused: nothing in the custom file either.
               Form1.TolleranzaMinuti = 5
               Timbra("ABC123")
               Assert.Equal(Color.Red, Form1.BackColor)
           End Sub)
        ' The chosen path is saved as the first line of TimbraturaPercorso.txt in the program
        ' folder.
        Assert.Equal(percorso, File.ReadAllLines(Path.Combine(Cartella, "TimbraturaPercorso.txt"))(0))
        Assert.Matches("^ABC123;" & Today.ToString("ddMM") & ";\d{4};I$", Assert.Single(File.ReadAllLines(percorso)))
    End Sub
End Class
