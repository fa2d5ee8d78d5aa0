' Maintains the job list ("Commesse") in the SQLite file DB.s3db inside Form1.destinazione and
' shows it in a grid. On load the table and its CodiceAlternativo column are created if needed,
' then aggiorna fills the grid and the anniset copy. Selecting a grid row copies its cells into
' text boxes whose names are the column header plus "TextBox". The save, delete and SQL-building
' methods read those same boxes by header name, so the grid columns and the box names must stay in
' step.
Imports System.Data.SQLite
Imports System.IO

Public Class Form13
    ''' <summary>
    ''' Last table read by aggiorna; Button4 uses it for the existence check and row count, so it
    ''' must be reloaded after each write.
    ''' </summary>
    Dim anniset As DataSet
    Dim nomeTabella As String
    Public MyVar As String
    Private Sub Form13_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs Form1.riparti every time this form closes.
        Form1.riparti()

    End Sub
    Private Sub Form13_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange

        nomeTabella = "Commesse"
        CodiceAlternativoTextBox.MaxLength = Form1.LunCodAlt
        ' When this check on the table returns False, the table is created with Codice as its
        ' six-character key, matching the length check in Button4.
        Dim s3 As Boolean = GestioneDB.controlla("SELECT * FROM [Commesse]", Form1.destinazione + "\DB.s3db")
        If s3 = True Then
            
        Else
            Dim insc As String = "CREATE TABLE [Commesse] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Descrizione] vARCHAR(40)  NULL, [CodiceAlternativo] vARCHAR(16) NULL);"
            GestioneDB.Aggiorna(insc, Form1.destinazione + "\DB.s3db", "")
        End If
        ' Older tables may lack CodiceAlternativo, so a False check adds that column.
        s3 = GestioneDB.controlla("SELECT CodiceAlternativo FROM [Commesse]", Form1.destinazione + "\DB.s3db")
        If s3 = True Then
        Else
            Dim insc As String = "ALTER TABLE Commesse ADD CodiceAlternativo vARCHAR(16) NULL;"
            GestioneDB.Aggiorna(insc, Form1.destinazione + "\DB.s3db", "")
        End If
        aggiorna()
        CheckBox1.Checked = Form1.CommessaLunga
    End Sub

    Sub aggiorna()
        Try
            ' Reloads the whole table; on any failure a message is shown and the grid keeps its
            ' old data.
            anniset = GestioneDB.Seleziona("SELECT * FROM [" + nomeTabella + "]", Form1.destinazione + "\DB.s3db", "")
            DataGridView1.DataSource = anniset.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
            MsgBox("Il percorso del database è errato")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal: the apostrophe and its look-alikes become two
    ''' apostrophes, a caret becomes a double quote, and " &lt; " and " &gt; " are removed with
    ''' their spaces. For example "l'anno" becomes "l''anno" and "a &lt; b" becomes "ab".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim oldtesto As String = Replace(newtesto, "'", "''")
        oldtesto = Replace(oldtesto, "`", "''")
        oldtesto = Replace(oldtesto, "ˆ", "''")
        oldtesto = Replace(oldtesto, "‘", "''")
        oldtesto = Replace(oldtesto, "’", "''")
        oldtesto = Replace(oldtesto, "^", """")
        oldtesto = Replace(oldtesto, " < ", "", 1, -1, CompareMethod.Text)
        oldtesto = Replace(oldtesto, " > ", "", 1, -1, CompareMethod.Text)
        Return oldtesto
    End Function
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        CodiceTextBox.Text = ""
        DescrizioneTextBox.Text = ""
        CodiceAlternativoTextBox.Text = ""
    End Sub
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        Try
            Dim ins As String
            ' Deletes the row whose first grid column (the key) equals the key text box; any error
            ' is ignored silently.
            ins = "DELETE FROM [" + nomeTabella + "] WHERE ([" + DataGridView1.Columns(0).HeaderText + "] = '" + Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) + "')"
            GestioneDB.Aggiorna(ins, Form1.destinazione + "\DB.s3db", "")
            aggiorna()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' The code must be exactly 6 characters, matching the VARCHAR(6) key.
        If CodiceTextBox.Text.Length <> 6 Then
            MsgBox("Il codice deve essere composto da 6 caratteri")
            Return
        End If
        ' Uppercased before the lookup so it matches stored codes that were saved uppercased here.
        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper
        Dim salto As Boolean = False
        ' An existing key leads to an UPDATE; a new key leads to an INSERT, which is refused once
        ' the row count reaches Form1.maxComm.
        For i As Int16 = 0 To anniset.Tables(0).Rows.Count - 1
            If anniset.Tables(0).Rows(i).Item(0) = CodiceTextBox.Text Then
                salto = True
                Exit For
            End If
        Next
        If salto = True Then
            GestioneDB.Aggiorna(stringaUpdate(), Form1.destinazione + "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            aggiorna()
        Else
            Dim numrighe As Int16 = anniset.Tables(0).Rows.Count
            Dim maxrighe As Int16 = Form1.maxComm

            If anniset.Tables(0).Rows.Count >= Form1.maxComm Then
                MsgBox("Il numero massimo di commesse che è possibile inserire con questa versione del programma è 5.")
                Return
            End If
            GestioneDB.Aggiorna(stringaInsert(), Form1.destinazione + "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            aggiorna()
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()
    End Sub
    Public Sub inserisci3()
        Try
            ' Fills each matching text box from the selected row. With no row selected,
            ' SelectedRows(0) throws, and the Catch leaves the boxes unchanged.
            For i As Int16 = 0 To DataGridView1.ColumnCount - 1
                ins1(DataGridView1.Columns(i).HeaderText, Convert.ToString(DataGridView1.SelectedRows(0).Cells(i).Value))
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Sub ins1(ByVal nome As String, ByVal testo As String)

        For Each ctrl As Control In Me.Controls
            ' A control matches when its name is the column header plus "TextBox". The first
            ' TextBox or MaskedTextBox that matches is filled.
            If TypeOf ctrl Is TextBox And ctrl.Name = nome + "TextBox" Then
                ctrl.Text = testo
                Exit For
            End If
            If TypeOf ctrl Is MaskedTextBox And ctrl.Name = nome + "TextBox" Then
                ctrl.Text = testo
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Lists every grid column in order, then one quoted value per column taken from its box. With
    ''' columns Codice, Descrizione, CodiceAlternativo this gives INSERT INTO [Commesse] ([Codice],
    ''' [Descrizione], [CodiceAlternativo]) VALUES ('ABC123', 'x', 'y').
    ''' </summary>
    Public Function stringaInsert() As String
        Dim ins As String = ("INSERT INTO [" + nomeTabella + "] (")
        For i As Int16 = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                ins = (ins & "[" + DataGridView1.Columns(i).HeaderText + "]) VALUES (")
            Else
                ins = (ins & "[" + DataGridView1.Columns(i).HeaderText + "], ")
            End If
        Next
        For i As Int16 = 0 To DataGridView1.ColumnCount - 1

            If i = DataGridView1.ColumnCount - 1 Then
                ins = (ins & "'" + Rimpiazza(Me.TrovaText(DataGridView1.Columns(i).HeaderText)) + "') ")
            Else
                ins = (ins & "'" + Rimpiazza(Me.TrovaText(DataGridView1.Columns(i).HeaderText)) + "', ")
            End If
        Next
        Return ins
    End Function
    ''' <summary>
    ''' Returns an empty string when no box matches, so a column with no box is written as ''.
    ''' </summary>
    Public Function TrovaText(ByVal testo As String) As String
        Dim risultato As String = ""
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = testo + "TextBox" Then
                risultato = ctrl.Text
                Exit For
            End If
            If TypeOf ctrl Is MaskedTextBox And ctrl.Name = testo + "TextBox" Then
                risultato = ctrl.Text
                Exit For
            End If
        Next
        Return risultato
    End Function
    ''' <summary>
    ''' Column 0 is treated as the key. It is skipped in SET and closes the statement as the WHERE
    ''' condition. For example: UPDATE [Commesse] SET [Descrizione] = 'x', [CodiceAlternativo] = 'y'
    ''' WHERE [Codice] = 'ABC123'.
    ''' </summary>
    Public Function stringaUpdate() As String
        Dim ins As String = "UPDATE [" & nomeTabella & "] SET"
        For i As Int16 = 1 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                ins = (ins & " [" + DataGridView1.Columns(i).HeaderText + "] = '" + Rimpiazza(Me.TrovaText(DataGridView1.Columns(i).HeaderText)) + "' WHERE [")


            Else
                ins = (ins & " [" + DataGridView1.Columns(i).HeaderText + "] = '" + Rimpiazza(Me.TrovaText(DataGridView1.Columns(i).HeaderText)) + "', ")
            End If
        Next
        ins = (ins & DataGridView1.Columns(0).HeaderText + "] = '" + Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) + "'")
        Return ins
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim docs As String = Application.StartupPath + IO.Path.DirectorySeparatorChar
        ' Saves the check box as "True" or "False" in OpCommessa.txt in the program folder,
        ' overwriting the file. Form1.CommessaLunga is then set so the change takes effect without
        ' rereading the file.
        Dim sw As New StreamWriter(docs & "OpCommessa.txt")
        sw.WriteLine(CheckBox1.Checked)
        sw.Close()

        Form1.CommessaLunga = CheckBox1.Checked
    End Sub
End Class
