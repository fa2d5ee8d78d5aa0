Imports System.Reflection

''' <summary>
''' Each test starts from the environment the constructor prepares. Most tests then turn InOut on
''' through ConfiguraInOut and check the local databases (DB.s3db, InOut.s3db, Salvati.s3db) and the
''' files exchanged in the InOut folder.
''' </summary>
Public Class InOutTest
    Inherits ProvaTimbraCam

    Public Sub New()
        ' The list is written before Ambiente.Avvia so that the start finds it. Fields are
        ' separated by semicolons, and the second row leaves its third field empty.
        File.WriteAllText(Path.Combine(InOut, "elenco.csv"), "ABC123;Mario Rossi;RSSMRA80A01H501U" & vbCrLf & "DEF456;Luca Bianchi;" & vbCrLf)
        Ambiente.Avvia()
    End Sub

    ''' <summary>The InOut ID and options saved with Impostazioni (Form8), then a new start.</summary>
    Private Sub ConfiguraInOut()
        UI(Sub()
               ' The InOut ID is for licensed copies: the test stands behind that check.
               Form1.Versione = "1"
               Form8.Show()
               Form8.TextBox1.Text = "42"
               Form8.ComboBox3.Text = "Si"
               Form8.ComboBox9.Text = "immediato"
               Form8.ComboBox11.Text = "Si"
               Form8.cmbDevice.Text = "Webcam cartella"
               ' Button1 saves the options. The saved values are only checked after the restart
               ' below, so they must come back through the start path and not from the still open
               ' form.
               Form8.Button1.PerformClick()
               Assert.Contains("Impostazioni modificate correttamente", Messaggi)
           End Sub)
        Ambiente.Riavvia()
    End Sub

    <Fact>
    Public Sub ElencoSincronizzatoAllAvvio()
        ConfiguraInOut()
        UI(Sub()
               Assert.True(Form1.InOut)
               Assert.Equal("42", Form1.InOutID)
           End Sub)
        ' Both rows come back sorted by Codice, so row 0 is ABC123 and its third field keeps the
        ' value from the list.
        Dim elenco As DataTable = Tabella("SELECT Codice, Nominativo, CodiceFiscale FROM [Elenco] ORDER BY Codice", "DB.s3db")
        Assert.Equal(2, elenco.Rows.Count)
        Assert.Equal("RSSMRA80A01H501U", elenco.Rows(0)(2).ToString)
        ' The Elenco.csv copy in Dati keeps only code and name, so the third field is dropped for
        ' both rows.
        Assert.Equal({"ABC123;Mario Rossi", "DEF456;Luca Bianchi"}, File.ReadAllLines(Path.Combine(Dati, "Elenco.csv")))
    End Sub

    <Fact>
    Public Sub TimbraturaInviataEConfermata()
        ConfiguraInOut()
        UI(Sub()
               Form1.Versione = "1"
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
               ' The row in Salvati appears only once the send is confirmed. Attendi polls the
               ' condition until it holds or the limit of 15 runs out, and the assertion fails if
               ' the limit runs out.
               Assert.True(Attendi(Function() Tabella("SELECT * FROM [Salvati]", "Salvati.s3db").Rows.Count = 1, 15))
           End Sub)
        Dim riga As DataRow = Tabella("SELECT * FROM [Timbrature]", "InOut.s3db").Rows(0)
        Assert.Equal("ABC123", riga("CodDip"))
        Assert.Equal("I", riga("IO"))
        ' The confirmation is tied to the stamp by ID: the Salvati row carries the same ID as the
        ' Timbrature row.
        Assert.Equal(riga("ID"), Tabella("SELECT * FROM [Salvati]", "Salvati.s3db").Rows(0)("ID"))
        Assert.StartsWith("42;ABC123;Mario Rossi;GMT1;I;" & Today.ToString("dd/MM/yyyy"), File.ReadAllLines(Path.Combine(InOut, "timbrature.csv"))(0))
    End Sub

    <Fact>
    Public Sub TimbraturaNonConfermataInviataDiNuovo()
        ConfiguraInOut()
        ' The service confirmed the second stamp but not the first; the third keeps its time with dots.
        Dim oggi As String = Today.ToString("dd/MM/yyyy") & If(Now.Hour < 12, " 23", " 00")
        Dim inserisci As String = "INSERT INTO [Timbrature] (CodDip, Nome, GMT, IO, DataOra, locale) VALUES (@p0, @p1, 'GMT1', @p2, '0', @p3)"
        Sql(inserisci, "InOut.s3db", "ABC123", "Mario Rossi", "I", oggi & ":00:01")
        Sql(inserisci, "InOut.s3db", "ABC123", "Mario Rossi", "O", oggi & ":00:02")
        ' ID 2 is marked as confirmed, so only the first and third seeded rows are still pending.
        Sql("INSERT INTO [Salvati] (ID) VALUES (2)", "Salvati.s3db")
        Sql(inserisci, "InOut.s3db", "DEF456", "Luca Bianchi", "I", oggi & ".00.03")
        UI(Sub()
               Form1.Versione = "1"
               Timbra("ABC123")
               ' Four rows means the pre-existing ID 2, plus the first and third seeded rows, plus
               ' the new stamp: 1 + 2 + 1.
               Assert.True(Attendi(Function() Tabella("SELECT * FROM [Salvati]", "Salvati.s3db").Rows.Count = 4, 15))
           End Sub)
        Dim inviate() As String = File.ReadAllLines(Path.Combine(InOut, "timbrature.csv"))
        ' Three lines: the two pending rows and the new stamp. The confirmed second row is not
        ' sent again.
        Assert.Equal(3, inviate.Length)
        Assert.Contains("42;ABC123;Mario Rossi;GMT1;I;" & oggi & ":00:01", inviate)
        ' The third row was stored with dots in its time, but it is sent as 00:03 with colons.
        Assert.Contains("42;DEF456;Luca Bianchi;GMT1;I;" & oggi & ":00:03", inviate)
    End Sub

    <Fact>
    Public Sub TimbraturaNonRegistrataPerInOutSegnalata()
        ConfiguraInOut()
        ' Renaming the table makes the InOut insert fail. The assertions below check that the
        ' stamp is still shown and that the SQLite error text is written to Errore.txt.
        Sql("ALTER TABLE [Timbrature] RENAME TO [Vecchie]", "InOut.s3db")
        UI(Sub()
               Form1.Versione = "1"
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
           End Sub)
        Assert.Contains("no such table: Timbrature", File.ReadAllText(Path.Combine(Dati, "Errore.txt")))
    End Sub

    <Fact>
    Public Sub PresentiEAvvisoDalServizio()
        ' Both employees enter at 00:00:01 today, so after the start the presence list contains
        ' both.
        File.WriteAllText(Path.Combine(InOut, "timbrature.csv"), "42;DEF456;Luca Bianchi;GMT1;I;" & Today.ToString("dd/MM/yyyy") & " 00:00:01" & vbCrLf & "42;ABC123;Mario Rossi;GMT1;I;" & Today.ToString("dd/MM/yyyy") & " 00:00:01" & vbCrLf)
        File.WriteAllText(Path.Combine(InOut, "avviso.txt"), "Riunione alle 15")
        ConfiguraInOut()
        UI(Sub()
               Assert.True(Form1.Button4.Visible)
               Assert.Equal("Riunione alle 15", Form1.RichTextBox1.Text)
               Assert.Contains("Luca Bianchi", Form1.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString))
               ' An exit line for DEF456 is added while the form is open. Button4 then reads the
               ' file again.
               File.AppendAllText(Path.Combine(InOut, "timbrature.csv"), "42;DEF456;Luca Bianchi;GMT1;O;" & Today.ToString("dd/MM/yyyy") & " 00:00:02" & vbCrLf)
               ' The tolerance is set to zero before the refresh, so the exit one second after the
               ' entry is not held back by a tolerance window.
               Form1.TolleranzaMinuti = 0
               Form1.Button4.PerformClick()
               Assert.Equal({"Mario Rossi"}, Form1.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString))
               ' The exit shows up in the day's file as a second time on DEF456's line, after the
               ' entry time.
               Assert.Matches("^DEF456;\d\d:\d\d:\d\d;\d\d:\d\d:\d\d$", File.ReadAllLines(FileOggi).First(Function(r) r.StartsWith("DEF456")))
           End Sub)
    End Sub

    <Fact>
    Public Sub NuovaVersioneScaricataDalDesktop()
        Dim desktop As String = Path.Combine(Cartella, "Desktop")
        Directory.CreateDirectory(desktop)
        ' The old setup file is removed first, so its presence at the end can only come from the
        ' click.
        File.Delete(Path.Combine(desktop, "Setup TimbraCam.exe"))
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        ' Version 1.1 is above the running 1.0 that MenuTest expects on the information form, so
        ' the link must appear.
        File.WriteAllText(Path.Combine(InOut, "versione.txt"), "1.1")
        ' Any binary serves as the setup: the check at the end compares the two files byte for
        ' byte.
        File.Copy(Path.Combine(Cartella, "xunit.console.exe"), Path.Combine(InOut, "setup.exe"), True)
        Ambiente.Riavvia()
        UI(Sub()
               Assert.True(Attendi(Function() Form1.LinkLabel2.Visible, 10))
               Assert.Equal("Nuova versione disponibile clicca per aggiornare", Form1.LinkLabel2.Text)
               Form1.PassUscita = "No"
               ' LinkLabel raises LinkClicked only from its protected OnLinkClicked, so the method
               ' is called through reflection with the label's first link.
               Dim clic As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
               clic.Invoke(Form1.LinkLabel2, {New LinkLabelLinkClickedEventArgs(Form1.LinkLabel2.Links(0))})
           End Sub)
        Assert.Equal(File.ReadAllBytes(Path.Combine(InOut, "setup.exe")), File.ReadAllBytes(Path.Combine(desktop, "Setup TimbraCam.exe")))
    End Sub

    <Fact>
    Public Sub NessunaNuovaVersione()
        File.WriteAllText(Path.Combine(InOut, "versione.txt"), "1.0")
        Ambiente.Riavvia()
        UI(Sub()
               ' The result of Attendi is ignored. It only gives the version check up to 3 to show
               ' the link before the label is asserted hidden.
               Attendi(Function() Form1.LinkLabel2.Visible, 3)
               Assert.False(Form1.LinkLabel2.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub OrologioAggiornatoPrimaDellaTimbratura()
        ' AgOr is changed in the database and is only picked up on the restart that follows.
        Sql("UPDATE [AgOr] SET Val = 'Si'", "DB.s3db")
        Ambiente.Riavvia()
        Dipendente("ABC123", "Mario Rossi")
        Dipendente("DEF456", "Luca Bianchi")
        ' The environment variables send the time query to the local test server on PortaSntp.
        ' After one stamp its log holds exactly one line.
        Environment.SetEnvironmentVariable("TIMBRACAM_SNTP_HOST", "127.0.0.1")
        Environment.SetEnvironmentVariable("TIMBRACAM_SNTP_PORT", PortaSntp.ToString)
        UI(Sub()
               Assert.Equal("Si", Form1.AgOr)
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
           End Sub)
        Assert.Single(File.ReadAllLines(Path.Combine(InOut, "sntp.log")))
        ' No time server answering: the stamp still goes through.
        Environment.SetEnvironmentVariable("TIMBRACAM_SNTP_PORT", "9")
        UI(Sub()
               Timbra("DEF456")
               Assert.Equal("Entrata Luca Bianchi", Form1.Label3.Text)
           End Sub)
        ' Two lines in the day's file, one per employee, so the second stamp was recorded even
        ' though nothing answered.
        Assert.Equal(2, File.ReadAllLines(FileOggi).Length)
    End Sub
End Class
