' Keeps per-person entry limits, a limit date and a limit count, in the ElencoGT table of the
' DB.s3db file under Form1.destinazione. On load it copies new code/name pairs from Elenco.csv
' into that table, shows the table in the grid and reads the on/off switch from GestioneLimite.
' Selecting a grid row copies each cell into the text box named after its column header plus
' "TextBox". The buttons write the limit fields back for one code, for every code, or for the
' people listed in a chosen file. After each write, aggiorna reloads anniset and the grid.
Imports System.Data.Sql
Imports Microsoft.SqlServer
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Public Class Form30
    ''' <summary>
    ''' Shared by aggiorna, DaCSVaDB and the button handlers. DaCSVaDB overwrites it with
    ''' single-code lookups, so only a call to aggiorna restores the full table that the handlers
    ''' scan.
    ''' </summary>
    Dim anniset As DataSet
    ''' <summary>
    ''' Set once in Load; every query on ElencoGT in this form builds its table name from this
    ''' field.
    ''' </summary>
    Dim nomeTabella As String

    Public MyVar As String

    Private Sub Form30_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form1.riparti()
    End Sub

    Dim pwuscita As String
    Private Sub Form30_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange

        nomeTabella = "ElencoGT"

        Form1.suElenco = True

        Try
            ' Only the first line of PW.txt is kept. A missing or unreadable file is swallowed,
            ' which leaves pwuscita as Nothing.
            Dim lettore As New System.IO.StreamReader(Form1.destinazione & Path.DirectorySeparatorChar & "PW.txt")

            pwuscita = lettore.ReadLine
            lettore.Close()

        Catch ex As Exception

        End Try

        EntrateLimiteTextBox.MaxLength = Form1.LunCodAlt


        ' The import must run before aggiorna, so the grid shows the imported rows and anniset
        ' holds the whole table again rather than the last lookup.
        DaCSVaDB()

        aggiorna()

        Dim sqlLimite As String = "SELECT * FROM [GestioneLimite]"
        Dim aziendeset As DataSet = GestioneDB.Seleziona(sqlLimite, Form1.destinazione & "\DB.s3db", "")
        ' Reads column 1 of the first row, whatever its Codice. Only the exact text "Si" counts as
        ' active. An empty table makes Rows(0) throw here, because this step is outside any Try.
        If aziendeset.Tables(0).Rows(0)(1) = "Si" Then
            ComboBox1.Text = "Attivo"
        Else
            ComboBox1.Text = "Non attivo"
        End If

    End Sub

    ''' <summary>
    ''' Reloads the whole table into anniset and binds it to the grid. Binding can change the
    ''' selection, which in turn refills the edit boxes through inserisci3.
    ''' </summary>
    Sub aggiorna()
        Try
            anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "]", Form1.destinazione & "\DB.s3db", "")
            DataGridView1.DataSource = anniset.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
            MsgBox("Il percorso del database è errato")
        End Try
    End Sub


    ''' <summary>
    ''' Turns every apostrophe-like character into two straight quotes and a caret into a double
    ''' quote. It drops "&lt;" and "&gt;" only when a space sits on each side, so "O'Neil" becomes
    ''' "O''Neil" and "a &lt; b" becomes "ab".
    ''' </summary>
    Function Rimpiazza(ByVal newtesto As String) As String
        Dim risultato As String = Replace(newtesto, "'", "''")
        risultato = Replace(risultato, "`", "''")
        risultato = Replace(risultato, "ˆ", "''")
        risultato = Replace(risultato, "‘", "''")
        risultato = Replace(risultato, "’", "''")
        risultato = Replace(risultato, "^", """")
        risultato = Replace(risultato, " < ", "", 1, -1, CompareMethod.Text)
        risultato = Replace(risultato, " > ", "", 1, -1, CompareMethod.Text)
        Return risultato
    End Function

    ''' <summary>
    ''' Each line that contains ";" is split: field 0 is Codice and field 1 is Nominativo. For
    ''' example, "A12;Rossi Mario" is inserted only if the lookup does not return exactly one row
    ''' for A12.
    ''' </summary>
    Sub DaCSVaDB()
        Try


            Dim filetesto As String = Form1.destinazione

            Dim letto As StreamReader = New StreamReader(filetesto & Path.DirectorySeparatorChar & "Elenco.csv")
            Dim riga As String = ""
            Dim arr() As String
            Do
                riga = letto.ReadLine
                ' In VB, comparing a string to Nothing is also true for an empty line. Continue Do
                ' jumps to the EndOfStream test, so the loop still ends at the end of the file.
                If riga = Nothing Then Continue Do
                If riga <> "" And riga.IndexOf(";") <> -1 Then
                    arr = riga.Split(";")

                    anniset = GestioneDB.Seleziona("SELECT * FROM [" & nomeTabella & "] WHERE Codice = '" & arr(0).Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")

                    ' Only a count of exactly one skips the line. A code that is missing, or
                    ' already present more than once, gets a new row.
                    If anniset.Tables(0).Rows.Count = 1 Then
                        Continue Do
                    End If

                    GestioneDB.Aggiorna("INSERT INTO [" & nomeTabella & "] (Codice, Nominativo) VALUES ('" & arr(0).Replace("'", "''") & "', '" & arr(1).Replace("'", "''") & "')", Form1.destinazione & "\DB.s3db", "")

                End If
            Loop Until letto.EndOfStream = True

            letto.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        nuovo()

    End Sub

    ''' <summary>
    ''' Empties the four edit boxes. It touches neither the grid nor the database.
    ''' </summary>
    Sub nuovo()
        CodiceTextBox.Text = ""
        NominativoTextBox.Text = ""
        DataLimiteTextBox.Text = ""
        EntrateLimiteTextBox.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ' The key column is the grid's first column, and its value is read from the matching
            ' text box, so the delete targets whatever code is currently shown there. Any failure
            ' is swallowed without a message.
            Dim SQL As String = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & TrovaText(DataGridView1.Columns(0).HeaderText).Replace("'", "''") & "')"
            GestioneDB.Aggiorna(SQL, Form1.destinazione & "\DB.s3db", "")
            aggiorna()
            If Form1.InOut Then
                MsgBox("ATTENZIONE: ricordarsi di aggiornare anche l'elenco InOut Presenze.")
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' The mask's empty text "  /  /" counts as "no date" and passes. Any other text that is
        ' not a date stops the save.
        If IsDate(DataLimiteTextBox.Text) Then
        ElseIf DataLimiteTextBox.Text <> "  /  /" Then
            MsgBox("La data limite non è corretta")
            Exit Sub
        End If

        ' An empty count passes. Non-numeric text stops the save.
        If IsNumeric(EntrateLimiteTextBox.Text) Then
        ElseIf EntrateLimiteTextBox.Text <> "" Then
            MsgBox("Il limite numerico non è corretto")
            Exit Sub
        End If

        ' Uppercasing happens before the lookup, and the comparison below is exact. A code stored
        ' in lower case is therefore never found, and then nothing is saved and no message
        ' appears.
        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper

        Dim riga As Boolean = False
        Dim indice As Short = 0
        For x As Short = 0 To anniset.Tables(0).Rows.Count - 1
            If anniset.Tables(0).Rows(x)(0) = CodiceTextBox.Text Then
                riga = True
            End If
        Next

        If riga Then
            ' Removing the mask placeholder stores an empty date as ''. A filled date such as
            ' "05/03/2024" is stored as typed.
            GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] = '" & CodiceTextBox.Text.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            aggiorna()
        End If


    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()

    End Sub


    ''' <summary>
    ''' Copies every cell of the selected row into its box. With no selected row, or a cell whose
    ''' Value is Nothing, the exception ends the loop silently, and any boxes not yet reached keep
    ''' their previous text.
    ''' </summary>
    Sub inserisci3()
        Try


            For x As Short = 0 To DataGridView1.ColumnCount - 1
                ins1(DataGridView1.Columns(x).HeaderText, DataGridView1.SelectedRows(0).Cells(x).Value.ToString)
            Next
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Searches only the form's direct child controls, not controls inside containers. It stops at
    ''' the first TextBox or MaskedTextBox whose name is the header plus "TextBox", and does nothing
    ''' if none matches.
    ''' </summary>
    Sub ins1(ByVal nome As String, ByVal testo As String)
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = nome & "TextBox" Then

                ctrl.Text = testo


                Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = nome & "TextBox" Then

                ctrl.Text = testo


                Exit For
            End If

        Next
    End Sub



    ''' <summary>
    ''' The column list and value list come from the same grid headers in the same order, so they
    ''' stay aligned. With columns Codice and Nominativo the result is INSERT INTO [ElencoGT]
    ''' ([Codice], [Nominativo]) VALUES ('A12', 'Rossi').
    ''' </summary>
    Function stringaInsert() As String
        Dim SQL As String = "INSERT INTO [" & nomeTabella & "] ("
        For x As Short = 0 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                SQL &= "[" & DataGridView1.Columns(x).HeaderText & "]) VALUES ("
            Else
                SQL &= "[" & DataGridView1.Columns(x).HeaderText & "], "
            End If

        Next

        For x As Short = 0 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                SQL &= "'" & Rimpiazza(TrovaText(DataGridView1.Columns(x).HeaderText)) & "') "
            Else
                SQL &= "'" & Rimpiazza(TrovaText(DataGridView1.Columns(x).HeaderText)) & "', "
            End If

        Next

        Return SQL
    End Function

    ''' <summary>
    ''' Uses the same name rule as ins1, and returns "" when no matching box exists.
    ''' </summary>
    Function TrovaText(ByVal testo As String) As String
        Dim valore As String = ""

        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox And ctrl.Name = testo & "TextBox" Then
                valore = ctrl.Text
                Exit For
            ElseIf TypeOf ctrl Is MaskedTextBox And ctrl.Name = testo & "TextBox" Then
                valore = ctrl.Text
                Exit For
            End If

        Next

        Return valore
    End Function

    ''' <summary>
    ''' Columns 1 onward go into SET, and column 0 becomes the WHERE key. For Codice, Nominativo the
    ''' result is UPDATE [ElencoGT] SET [Nominativo] = 'Rossi' WHERE [Codice] = 'A12'.
    ''' </summary>
    Function stringaUpdate() As String
        Dim SQL As String = "UPDATE [" & nomeTabella & "] SET"
        For x As Short = 1 To DataGridView1.ColumnCount - 1
            If x = DataGridView1.ColumnCount - 1 Then
                SQL &= " [" & DataGridView1.Columns(x).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(x).HeaderText)) & "' WHERE ["
            Else
                SQL &= " [" & DataGridView1.Columns(x).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(x).HeaderText)) & "', "
            End If
        Next

        SQL &= DataGridView1.Columns(0).HeaderText & "] = '" & TrovaText(DataGridView1.Columns(0).HeaderText) & "'"
        Return SQL
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("E' il codice che verrà usato per timbrare.")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("Tale password permette alla persona di vedere le proprie timbrature dell'ultimo mese.")

    End Sub

    ''' <summary>
    ''' Applies the typed limit date and count to every person listed one per line in a chosen file.
    ''' Each line may be a code, a name or a fiscal code.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim percorso As String = Nothing

        If IsDate(DataLimiteTextBox.Text) Then
        ElseIf DataLimiteTextBox.Text <> "  /  /" Then
            MsgBox("La data limite non è corretta")
            Exit Sub
        End If

        If IsNumeric(EntrateLimiteTextBox.Text) Then
        ElseIf EntrateLimiteTextBox.Text <> "" Then
            MsgBox("Il limite numerico non è corretto")
            Exit Sub
        End If

        If OFD1.ShowDialog() <> DialogResult.OK Then Exit Sub

        If OFD1.FileName = "" Then
            Exit Sub
        Else
            percorso = OFD1.FileName
        End If

        Dim letto As StreamReader = New StreamReader(percorso)
        Dim riga As String

        Do
            riga = letto.ReadLine
            ' ReadLine returns Nothing at end of file, so an empty file leaves the loop at once.
            If riga Is Nothing Then Exit Do


            Dim trovato As Boolean = False
            Dim indice As Short = 0
            Dim codiceDB As String = ""
            For x As Short = 0 To anniset.Tables(0).Rows.Count - 1
                ' A code must match exactly, while a name matches ignoring case. Because Or
                ' evaluates both sides, ToString turns a null name into "" instead of failing.
                If anniset.Tables(0).Rows(x)(0) = riga Or anniset.Tables(0).Rows(x)(1).ToString.ToLower = riga.ToLower Then
                    trovato = True
                    codiceDB = anniset.Tables(0).Rows(x)(0)
                    Exit For
                End If
            Next

            If Not trovato Then
                ' Lines with no code or name match are looked up by CodiceFiscale in the Elenco
                ' table. Column 0 of that row supplies the code, and only a single matching row is
                ' accepted.
                Dim dsCodFisc As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE CodiceFiscale='" & riga.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")
                Try
                    If dsCodFisc.Tables(0).Rows.Count = 1 Then
                        codiceDB = dsCodFisc.Tables(0).Rows(0)(0)
                        trovato = True
                    End If
                Catch ex As Exception

                End Try

            End If


            If trovato Then
                GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] = '" & codiceDB.Replace("'", "''") & "'", Form1.destinazione & "\DB.s3db", "")
            End If


        Loop Until letto.EndOfStream = True

        letto.Close()

        ' The message appears even when no line matched anything.
        MsgBox("Dati aggiornati correttamente")
        aggiorna()


    End Sub

    ''' <summary>
    ''' The typed code only gates the action: it must exist in anniset. The update then applies to
    ''' every row with a non-empty Codice.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        If IsDate(DataLimiteTextBox.Text) Then
        ElseIf DataLimiteTextBox.Text <> "  /  /" Then
            MsgBox("La data limite non è corretta")
            Exit Sub
        End If

        If IsNumeric(EntrateLimiteTextBox.Text) Then
        ElseIf EntrateLimiteTextBox.Text <> "" Then
            MsgBox("Il limite numerico non è corretto")
            Exit Sub
        End If

        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper

        Dim riga As Boolean = False
        Dim indice As Short = 0
        For x As Short = 0 To anniset.Tables(0).Rows.Count - 1
            If anniset.Tables(0).Rows(x)(0) = CodiceTextBox.Text Then
                riga = True
            End If
        Next

        If riga Then
            GestioneDB.Aggiorna("UPDATE [" & nomeTabella & "] SET [DataLimite] = '" & DataLimiteTextBox.Text.Replace("  /  /", "") & "', [EntrateLimite] = '" & EntrateLimiteTextBox.Text & "' WHERE [Codice] <> ''", Form1.destinazione & "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            aggiorna()
        End If

    End Sub

    ''' <summary>
    ''' Writes "Si" or "No" into the GestioneLimite row whose Codice is '01', and mirrors the choice
    ''' in Form1.GestioneLimiteIngressi so Form1 sees it without rereading the database.
    ''' </summary>
    Private Sub Salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salva.Click
        If ComboBox1.Text = "Attivo" Then
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = '" & "Si" & "' WHERE [Codice] = '" & "01" & "'", Form1.destinazione & "\DB.s3db", "")
            Form1.GestioneLimiteIngressi = True
            MsgBox("Dati aggiornati correttamente")
        Else
            GestioneDB.Aggiorna("UPDATE [GestioneLimite] SET [Val] = '" & "No" & "' WHERE [Codice] = '" & "01" & "'", Form1.destinazione & "\DB.s3db", "")
            Form1.GestioneLimiteIngressi = False
            MsgBox("Dati aggiornati correttamente")
        End If

    End Sub
End Class
