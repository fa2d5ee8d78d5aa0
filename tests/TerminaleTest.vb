Public Class TerminaleTest
    Public Sub New()
        Ambiente.Nuovo()
    End Sub

    <Fact>
    Public Sub PrimoAvvioCreaLeTabelle()
        Ambiente.Avvia()
        UI(Sub()
               Assert.True(Form1.Visible)
               Assert.Equal(0, Tabella("SELECT * FROM [Elenco]", "DB.s3db").Rows.Count)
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
               Assert.Matches("^ABC123;\d\d:\d\d:\d\d\r?$", File.ReadAllLines(FileOggi)(0))
               Timbra("ABC123")
               Assert.Equal("Uscita Mario Rossi", Form1.Label3.Text)
               Assert.Matches("^ABC123;\d\d:\d\d:\d\d;\d\d:\d\d:\d\d$", File.ReadAllLines(FileOggi)(0))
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
               Assert.False(File.Exists(FileOggi))
           End Sub)
    End Sub
End Class
