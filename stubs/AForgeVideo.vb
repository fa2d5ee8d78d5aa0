' Stand-in for the AForge.Video library (a webcam is a device that can't be had here).
' Only the members TimbraCam calls: the frame event and its arguments.
Namespace AForge.Video

    Public Class NewFrameEventArgs
        Inherits EventArgs

        Private ReadOnly _frame As Bitmap

        Public Sub New(ByVal frame As Bitmap)
            _frame = frame
        End Sub

        Public ReadOnly Property Frame As Bitmap
            Get
                Return _frame
            End Get
        End Property
    End Class

    Public Delegate Sub NewFrameEventHandler(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)

End Namespace
