Imports System.IO
Public Class Form12

    Private Sub Form12_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        If Form1.Turni Then
            ComboBox1.Text = "Si"
        Else
            ComboBox1.Text = "No"
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim sw As New StreamWriter(Form1.destinazione & "\turni.txt", False)
        sw.WriteLine(ComboBox1.Text)
        sw.Close()
        Form1.Turni = (ComboBox1.Text = "Si")
        MsgBox("Impostazioni modificate correttamente")
        Me.Close()
    End Sub

    Private Sub Form12_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
