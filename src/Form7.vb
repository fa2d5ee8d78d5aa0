Imports System.IO
Public Class Form7

    Private Sub Form7_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim percorso As String = Application.StartupPath & Path.DirectorySeparatorChar & "Ammin.txt"
        Dim sr As New StreamReader(percorso)
        Dim salvata As String = sr.ReadLine
        sr.Close()
        ' Stesso controllo di Form6: la password decripta se stessa.
        Dim controlla As String = RijndaelSimple.Decrypt(salvata, TextBox1.Text, "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
        If TextBox1.Text = "" Or controlla <> TextBox1.Text Then
            MsgBox("Password vecchia errata")
            Exit Sub
        End If
        If TextBox2.Text.Length <> 6 Then
            MsgBox("La nuova password deve essere di 6 caratteri")
            Exit Sub
        End If
        Dim nuova As String = TextBox2.Text
        Dim sw As New StreamWriter(percorso, False)
        sw.WriteLine(RijndaelSimple.Encrypt(nuova, nuova, "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256))
        sw.Close()
        Form1.pwAmm()
        MsgBox("Password modificata correttamente")
        Me.Close()
    End Sub

    Private Sub Form7_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
End Class
