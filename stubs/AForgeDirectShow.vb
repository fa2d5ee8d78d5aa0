' Stand-in for AForge.Video.DirectShow (a DirectShow webcam that can't be had here).
' It offers one video input device whose frames are the image files of one folder:
' the folder named by the environment setting TIMBRACAM_WEBCAM, by default "webcam"
' beside the program. The images are raised as Bitmaps in name order, in a loop, a few
' a second, on the device's own thread from Start until SignalToStop. No folder or no
' images: no frames.
Imports System.IO
Imports System.Threading
Imports AForge.Video

Namespace AForge.Video.DirectShow

    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As Guid = New Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86")
    End Class

    Public Class FilterInfo
        Private ReadOnly _name As String
        Private ReadOnly _moniker As String

        Public Sub New(ByVal name As String, ByVal moniker As String)
            _name = name
            _moniker = moniker
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property MonikerString As String
            Get
                Return _moniker
            End Get
        End Property
    End Class

    Public Class FilterInfoCollection
        Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of FilterInfo)

        Public Sub New(ByVal category As Guid)
            MyBase.New(New List(Of FilterInfo) From {New FilterInfo("Webcam cartella", CartellaFrame())})
        End Sub

        Friend Shared Function CartellaFrame() As String
            Dim cartella As String = Environment.GetEnvironmentVariable("TIMBRACAM_WEBCAM")
            If String.IsNullOrEmpty(cartella) Then cartella = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "webcam")
            Return cartella
        End Function
    End Class

    Public Class VideoCaptureDevice
        Private ReadOnly _cartella As String
        Private _thread As Thread
        Private _stop As Boolean

        Public Event NewFrame As NewFrameEventHandler

        Public Sub New(ByVal deviceMoniker As String)
            _cartella = deviceMoniker
        End Sub

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return _thread IsNot Nothing AndAlso _thread.IsAlive
            End Get
        End Property

        Public Sub Start()
            If IsRunning Then Return
            _stop = False
            _thread = New Thread(AddressOf Gira)
            _thread.IsBackground = True
            _thread.Start()
        End Sub

        Public Sub SignalToStop()
            _stop = True
        End Sub

        Private Sub Gira()
            Dim i As Integer = 0
            While Not _stop
                Dim fotogrammi As String() = Immagini()
                If fotogrammi.Length > 0 Then
                    Dim file As String = fotogrammi(i Mod fotogrammi.Length)
                    i += 1
                    Try
                        Using frame As New Bitmap(file)
                            RaiseEvent NewFrame(Me, New NewFrameEventArgs(frame))
                        End Using
                    Catch ex As Exception
                    End Try
                End If
                Thread.Sleep(250)
            End While
        End Sub

        Private Function Immagini() As String()
            If Not Directory.Exists(_cartella) Then Return New String() {}
            Dim elenco As New List(Of String)
            For Each f As String In Directory.GetFiles(_cartella)
                Select Case Path.GetExtension(f).ToLowerInvariant()
                    Case ".jpg", ".jpeg", ".png", ".bmp", ".gif"
                        elenco.Add(f)
                End Select
            Next
            elenco.Sort(StringComparer.Ordinal)
            Return elenco.ToArray()
        End Function
    End Class

End Namespace
