Imports System.IO
Public Class Form21

    Private Sub Form21_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        TextBox1.Text = Form1.FormatoFile
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        SaveFileDialog1.FileName = TextBox1.Text
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = SaveFileDialog1.FileName
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Then
            MsgBox("Selezionare il file di timbratura personalizzato")
            Exit Sub
        End If
        Dim sw As New StreamWriter(Application.StartupPath & "\TimbraturaPercorso.txt", False)
        sw.WriteLine(TextBox1.Text)
        sw.Close()
        Form1.FormatoFile = TextBox1.Text
        MsgBox("Percorso modificato correttamente")
        Me.Close()
    End Sub

    Private Sub Form21_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
