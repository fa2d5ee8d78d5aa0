Imports System.IO
Public Class Form2

    Private Sub Form2_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Fires on any close, whether or not the password was changed.
        Form1.riparti()
    End Sub

    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Only a TextBox1 that matches the first line of PW.txt, together with a non-empty TextBox2,
    ''' overwrites the file and restarts Form1.Timer1.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim percorso As String = Form1.destinazione
        Dim SR As System.IO.StreamReader
        ' If PW.txt is missing, the constructor throws and nothing changes.
        SR = New StreamReader(percorso & IO.Path.DirectorySeparatorChar & "PW.txt")
        Dim pword As String
        pword = SR.ReadLine()
        SR.Close()
        ' For an empty file ReadLine gives Nothing, which VB compares as an empty string, so an
        ' empty TextBox1 then matches.
        If TextBox1.Text <> pword Then
            MsgBox("Password vecchia errata")
        Else
            If TextBox2.Text = "" Then
                MsgBox("Inserire una nuova password")
            Else
                Dim SW As System.IO.StreamWriter
                SW = New StreamWriter(percorso & IO.Path.DirectorySeparatorChar & "PW.txt")
                ' Write adds no line break, so ReadLine reads the whole saved value back.
                SW.Write(TextBox2.Text)
                SW.Close()
                MsgBox("Password modificata correttamente")
                Form1.Timer1.Start()
                Me.TopMost = True
                Me.Close()
            End If
        End If

    End Sub
End Class
