Public Class Form28

    Private Sub Form28_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        ' Le timbrature di oggi: locale contiene data e ora della timbratura (gg/mm/aaaa hh:mm:ss).
        Dim ds As DataSet = SelezionaParametri("SELECT CodDip AS Codice, Nome, IO, locale AS Orario, Note FROM [Timbrature] WHERE locale LIKE @p0 ORDER BY ID", Form1.destinazione & "\InOut.s3db", Today.ToString("dd/MM/yyyy") & "%")
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub Form28_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form6.Close()
        Form1.riparti()
    End Sub
End Class
