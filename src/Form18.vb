''' <summary>
''' Lets the user choose a value in ComboBox1 that is kept as the first line of Display.txt in the
''' startup folder. Loading refills the box from that file, and saving overwrites it and then calls
''' Form1.aggiustaMonitor. Every close, including the one after saving, calls Form1.riparti.
''' </summary>
Public Class Form18
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim SW As System.IO.StreamWriter
        SW = New System.IO.StreamWriter(Application.StartupPath & "\Display.txt")
        SW.WriteLine(ComboBox1.Text)
        ' Closing the writer first flushes the new line to disk before Form1 is called.
        SW.Close()
        Form1.aggiustaMonitor()
        Me.Close()
    End Sub

    Private Sub Form18_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.riparti()
    End Sub

    Private Sub Form18_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        If IO.File.Exists(Application.StartupPath & "\Display.txt") Then
            Dim sr As System.IO.StreamReader = New IO.StreamReader(Application.StartupPath & "\Display.txt")
            Dim [dim] As String = sr.ReadLine
            sr.Close()
            ComboBox1.Text = [dim]
        End If
    End Sub
End Class
