Imports AForge.Video.DirectShow

Namespace AForgeDemo
    ''' <summary>
    ''' Le webcam (dispositivi di acquisizione video) presenti e quella scelta.
    ''' </summary>
    Public Class CameraDevices
        ''' <summary>
        ''' Filled once by the constructor with every DirectShow video input device; SelectCamera
        ''' picks from it by position.
        ''' </summary>
        Public Property Devices As FilterInfoCollection
        ''' <summary>
        ''' Stays Nothing until SelectCamera succeeds.
        ''' </summary>
        Public Property Current As VideoCaptureDevice

        Public Sub New()
            Devices = New FilterInfoCollection(FilterCategory.VideoInputDevice)
        End Sub

        Public Sub SelectCamera(ByVal index As Integer)
            ' With two cameras, an index of 2 throws here before any device object is made.
            If index >= Devices.Count Then Throw New ArgumentOutOfRangeException("index")
            ' Each call builds a new device from the chosen entry's moniker string and replaces
            ' Current.
            Current = New VideoCaptureDevice(Devices(index).MonikerString)
        End Sub
    End Class
End Namespace
