Imports System.IO
Public Class Form4

    ' TextBox6 = "1": registrazione Globale, legata alla cartella dei dati invece che a quella del programma.
    Function cartella() As String
        If TextBox6.Text = "1" Then Return Form1.destinazione
        Return Application.StartupPath
    End Function

    Sub mostraCodice()
        Dim cre As String = My.Computer.FileSystem.GetDirectoryInfo(cartella()).CreationTime.ToString
        Label2.Text = creaCodice(cre)
    End Sub

    Private Sub Form4_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        mostraCodice()
    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged
        mostraCodice()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim risposta As String = controllaPassword(TextBox1.Text, cartella())
        If risposta <> "1" And risposta <> "2" Then
            MsgBox("Codice di registrazione errato")
            Exit Sub
        End If
        Dim sw As New StreamWriter(cartella() & Path.DirectorySeparatorChar & "sb.txt", False)
        sw.WriteLine(TextBox1.Text)
        sw.Close()
        If risposta = "1" Then
            Form1.maxComm = 30000
            Form1.Versione = "1"
            Form1.DatiCriptatiToolStripMenuItem.Visible = True
        Else
            Form1.Versione = "2"
            Form1.DatiCriptatiToolStripMenuItem.Visible = False
        End If
        Form1.prova = ""
        MsgBox("Registrazione effettuata correttamente")
        Me.Close()
    End Sub

    Private Sub Form4_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
