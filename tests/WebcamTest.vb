''' <summary>
''' Tests stamping by QR code through the "Webcam cartella" device and the photo taken at each
''' stamp. QrNellaWebcam writes the QR pictures with Form9's button into a webcam folder under
''' Cartella. The first test waits for the stamp, then checks that a frame is shown and that the
''' frame replaced is released. The second turns photos on with immag.txt and lafacciamo, then
''' expects exactly one picture file named after the person and today's date.
''' </summary>
Public Class WebcamTest
    Inherits ProvaTimbraCam

    ''' <summary>The QR pictures the way a user makes them: Form9's button for all employees.</summary>
    Private Sub QrNellaWebcam()
        Dim webcam As String = Path.Combine(Cartella, "webcam")
        Directory.CreateDirectory(webcam)
        UI(Sub()
               Form9.Show()
               Form9.TextBox1.Text = webcam
               Form9.Button8.PerformClick()
               Assert.Contains("Operazione Terminata", Messaggi)
               Form9.Close()
           End Sub)
        Assert.True(File.Exists(Path.Combine(webcam, "ABC123-Mario Rossi.jpg")))
    End Sub

    <Fact>
    Public Sub CodiceQrMostratoAllaWebcamTimbra()
        File.WriteAllText(Path.Combine(Cartella, "Camma.txt"), "Webcam cartella")
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        QrNellaWebcam()
        UI(Sub()
               Assert.True(Attendi(Function() File.Exists(FileOggi), 20))
               Attendi(Function() Not Form1.Timer3.Enabled AndAlso Not Form1.TextBox1.ReadOnly)
               Assert.StartsWith("ABC123;", File.ReadAllLines(FileOggi)(0))
               Assert.NotNull(Form1.PictureBox1.Image)
               ' Each new frame releases the one it replaces.
               Dim primo As Image = Form1.PictureBox1.Image
               Assert.True(Attendi(Function() Form1.PictureBox1.Image IsNot primo, 5))
               ' A disposed Image throws ArgumentException when Width is read, which proves the
               ' earlier frame was released.
               Assert.Throws(Of ArgumentException)(Function() primo.Width)
           End Sub)
    End Sub

    <Fact>
    Public Sub FotoAOgniTimbratura()
        Ambiente.Avvia()
        Dipendente("ABC123", "Mario Rossi")
        QrNellaWebcam()
        File.WriteAllText(Path.Combine(Dati, "immag.txt"), "Si")
        UI(Sub()
               Form1.lafacciamo = True
               Timbra("ABC123")
               Assert.Equal("Entrata Mario Rossi", Form1.Label3.Text)
           End Sub)
        Dim foto() As String = Directory.GetFiles(Path.Combine(Dati, "foto"))
        Assert.Single(foto)
        Assert.StartsWith("Mario Rossi" & Today.ToString("yyyyMMdd"), Path.GetFileName(foto(0)))
        ' Opening the photo as a Bitmap shows it is a readable picture, not an empty file.
        Using img As New Bitmap(foto(0))
            Assert.True(img.Width > 0)
        End Using
    End Sub
End Class
