''' <summary>
''' Edits four time values held on Form1 (UA1 to UA4) as two pairs. It checks each value, copies the
''' accepted ones back to Form1, and writes them to the UsciteAuto row in DB.s3db under
''' Form1.destinazione. Closing the form by any route calls Form1.riparti.
''' </summary>
Public Class Form26

    Private Sub Form26_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form26_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = Color.Orange
        MTB1.Text = Form1.UA1
        MTB2.Text = Form1.UA2
        MTB3.Text = Form1.UA3
        MTB4.Text = Form1.UA4
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim Ora1 As String = MTB1.Text
            Dim USC1 As String = MTB2.Text
            Dim Ora2 As String = MTB3.Text
            Dim USC2 As String = MTB4.Text

            ' A 5-character value such as "08:30" is converted to Date, and an invalid time throws
            ' into the Catch. A 3-character value is stored as empty. A full first time is
            ' rejected unless its partner is also 5 characters long.
            If Ora1.Length = 5 And USC1.Length = 5 Then
                Dim d1 As Date = Ora1
            ElseIf Ora1.Length = 3 Then
                Ora1 = ""
            Else
                MsgBox("Errore di inserimento orario")
                Exit Sub
            End If

            If USC1.Length = 5 Then
                Dim d2 As Date = USC1
            ElseIf USC1.Length = 3 Then
                USC1 = ""
            Else
                MsgBox("Errore di inserimento orario")
                Exit Sub
            End If

            ' The second pair follows the same rules as the first.
            If Ora2.Length = 5 And USC2.Length = 5 Then
                Dim d3 As Date = Ora2
            ElseIf Ora2.Length = 3 Then
                Ora2 = ""
            Else
                MsgBox("Errore di inserimento orario")
                Exit Sub
            End If

            If USC2.Length = 5 Then
                Dim d4 As Date = USC2
            ElseIf USC2.Length = 3 Then
                USC2 = ""
            Else
                MsgBox("Errore di inserimento orario")
                Exit Sub
            End If
            ' Form1 is updated before the database write, so it keeps the new values even if
            ' Aggiorna throws.
            Form1.UA1 = Ora1
            Form1.UA2 = USC1
            Form1.UA3 = Ora2
            Form1.UA4 = USC2
            Dim Query = ""
            ' Only the row with Codice '1' is updated.
            Query = "UPDATE [UsciteAuto] SET Ora1 = '" & Ora1 & "', Uscita1 = '" & USC1 & "', Ora2 = '" & Ora2 & "', Uscita2 = '" & USC2 & "' WHERE Codice = '1'"
            GestioneDB.Aggiorna(Query, Form1.destinazione & "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            Me.Close()
        Catch ex As Exception
            MsgBox("Errore di inserimento orario")
        End Try
    End Sub
End Class
