Public Class Form14

    Private Sub Form14_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        Dim ds As DataSet = SelezionaParametri("SELECT * FROM [Commesse] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", Form1.primaCommessa)
        If ds.Tables(0).Rows.Count > 0 Then
            Label1.Text = "Commessa " & Form1.primaCommessa & " - " & ds.Tables(0).Rows(0)(1).ToString
        Else
            Label1.Text = "Commessa " & Form1.primaCommessa
        End If
        TextBox1.Focus()
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text.Length <> 6 Then Exit Sub
        Dim codice As String = TextBox1.Text.ToUpper
        Dim ds As DataSet = SelezionaParametri("SELECT * FROM [Elenco] WHERE Codice = @p0", Form1.destinazione & "\DB.s3db", codice)
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Codice personale errato")
            TextBox1.Text = ""
            Exit Sub
        End If
        Form1.aggcommessa(Form1.primaCommessa, codice)
        MsgBox("Commessa " & Form1.primaCommessa & " registrata per " & ds.Tables(0).Rows(0)(1).ToString)
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Form14_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        TextBox1.Text = ""
        Form1.TextBox1.Text = ""
        Form1.popolalista()
        Form1.riparti()
    End Sub
End Class
