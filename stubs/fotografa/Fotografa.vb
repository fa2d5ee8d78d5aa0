' Stand-in for fotografaXp.exe / fotografa.exe (outside programs that can't be had here).
' Reads foto.txt beside the program (the path TimbraCam wants the photo at), takes one frame
' from the camera stand-in (stubs/AForgeDirectShow.vb) and saves it there, as bmp or jpg as
' the extension says. No frame within a few seconds: no photo.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading
Imports AForge.Video
Imports AForge.Video.DirectShow

Module Fotografa

    Function Main() As Integer
        ' The folder of this program, also when it is started by a path joined with a backslash.
        Dim cartella As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("TIMBRACAM_WEBCAM")) Then
            Environment.SetEnvironmentVariable("TIMBRACAM_WEBCAM", Path.Combine(cartella, "webcam"))
        End If
        Dim destinazione As String = File.ReadAllLines(Path.Combine(cartella, "foto.txt"))(0).Trim()
        Dim foto As Bitmap = Nothing
        Dim arrivata As New ManualResetEvent(False)
        Dim dispositivi As New FilterInfoCollection(FilterCategory.VideoInputDevice)
        Dim camera As New VideoCaptureDevice(dispositivi(0).MonikerString)
        AddHandler camera.NewFrame, Sub(sender As Object, e As NewFrameEventArgs)
                                        If foto Is Nothing Then foto = CType(e.Frame.Clone(), Bitmap)
                                        arrivata.Set()
                                    End Sub
        camera.Start()
        Dim ok As Boolean = arrivata.WaitOne(2500)
        camera.SignalToStop()
        If Not ok Then Return 1
        Dim formato As ImageFormat = ImageFormat.Bmp
        If destinazione.ToLowerInvariant().EndsWith(".jpg") Then formato = ImageFormat.Jpeg
        foto.Save(destinazione.Replace("\"c, Path.DirectorySeparatorChar), formato)
        Return 0
    End Function

End Module
