Public Class Form3

    Private Sub Form3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        Label2.Text = "Versione " & Form1.VersioneProgramma
        If Form1.Versione = "1" Then
            Label3.Text = "Versione registrata"
        Else
            Label3.Text = "Versione Free (massimo 3 dipendenti e 5 commesse)"
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form3_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
