''' <summary>
''' Maintains the list of people in the Elenco table of DB.s3db under Form1.destinazione and keeps
''' it in step with Elenco.csv in the same folder. On load it reads an exit password from PW.txt,
''' adds the Password and CodiceFiscale columns when the probe through controlla returns False,
''' imports CSV lines not yet in the table, and fills the grid through aggiorna; on closing it
''' writes the table back to the CSV and hands control back to Form1.riparti. The anniset field
''' holds the last query result and is shared by the import, the CSV export, the save checks and the
''' grid. Text boxes are tied to grid columns by the name pattern header plus "TextBox", so
''' selecting a row fills them and the SQL builders read them back. Codes can also be written as QR
''' code images into a chosen folder.
''' </summary>
Public Class Form9
    Dim anniset As DataSet ' questo dataset conterrà tutte le informazioni
    Dim nomeTabella As String ' in cui metteremo il nome di nostra tabella
    Public MyVar As String
    ''' <summary>
    ''' Exit password from the first line of PW.txt; it stays Nothing when the file cannot be read,
    ''' and Button4 refuses a code or password equal to it.
    ''' </summary>
    Dim pwuscita As String


    Private Sub Form9_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The CSV is rewritten before Form1 is told the list is closed, so Form1.riparti runs
        ' after Elenco.csv reflects the edits made here.
        DaDBaCSV()
        Form1.suElenco = False
        Form1.riparti()
    End Sub

    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        nomeTabella = "Elenco" ' scegliamo il nome della nostro tabella
        ' Stays True while this form is open; FormClosing sets it back to False.
        Form1.suElenco = True

        Try

            ' A missing or unreadable PW.txt is swallowed by the empty Catch, leaving pwuscita
            ' unset.
            Dim lettore2 As New IO.StreamReader(Form1.destinazione & System.IO.Path.DirectorySeparatorChar & "PW.txt")
            pwuscita = lettore2.ReadLine
            lettore2.Close()
        Catch ex As Exception

        End Try

        ' Button4 requires a non-empty code fiscale to have exactly this length.
        CodiceFiscaleTextBox.MaxLength = Form1.LunCodAlt

        Dim instruzione As String
        ' When selecting the Password column fails the probe, both newer columns are added:
        ' Password up to 6 characters and CodiceFiscale up to 16.
        If controlla("SELECT Password FROM [Elenco]", Form1.destinazione & "\DB.s3db") Then



        Else
            instruzione = "ALTER TABLE Elenco ADD Password vARCHAR(6) NULL;"
            GestioneDB.Aggiorna(instruzione, Form1.destinazione & "\DB.s3db", "")

            instruzione = "ALTER TABLE Elenco ADD CodiceFiscale VARCHAR(16) NULL;"
            GestioneDB.Aggiorna(instruzione, Form1.destinazione & "\DB.s3db", "")

        End If
        ' The import must follow the schema step because four-field CSV lines insert into Password
        ' and CodiceFiscale; aggiorna runs last so the grid and anniset hold the full table rather
        ' than the import's last lookup.
        DaCSVaDB()
        aggiorna()

    End Sub

    ''' <summary>
    ''' Reloads every row into anniset and binds its first table to the grid; any exception is
    ''' reported as a wrong database path.
    ''' </summary>
    Public Sub aggiorna()
        Try
            ' Questa è l'istruzione che vogliamo eseguire
            anniset = Seleziona("SELECT * FROM [" & nomeTabella & "]", Form1.destinazione & "\DB.s3db", "")
            ' ora tutte le righe della tabella [NOMETABELLA] sono contenute nel DataSet ANNI
            DataGridView1.DataSource = anniset.Tables(0)
            DataGridView1.AutoResizeColumns()
        Catch ex As Exception
            MsgBox("Il percorso del database è errato")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal: the apostrophe and each listed
    ''' apostrophe-like character become two apostrophes, a caret becomes a double quote, and " &lt;
    ''' " and " &gt; " are removed together with their spaces. Example: O’Neil becomes O''Neil,
    ''' which the database reads as O'Neil.
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Rimpiazza = Replace(newtesto, "'", "''", , , CompareMethod.Binary)
        Rimpiazza = Replace(Rimpiazza, "`", "''", , , CompareMethod.Binary)
        Rimpiazza = Replace(Rimpiazza, "ˆ", "''", , , CompareMethod.Binary)
        Rimpiazza = Replace(Rimpiazza, "‘", "''", , , CompareMethod.Binary)
        Rimpiazza = Replace(Rimpiazza, "’", "''", , , CompareMethod.Binary)

        Rimpiazza = Replace(Rimpiazza, "^", Chr(34), , , CompareMethod.Binary)
        Rimpiazza = Replace(Rimpiazza, " < ", "", , , CompareMethod.Text)
        Rimpiazza = Replace(Rimpiazza, " > ", "", , , CompareMethod.Text)

    End Function

    ''' <summary>
    ''' Imports Elenco.csv line by line, split on semicolons with field 0 as Codice. A line is
    ''' inserted only when no row has that Codice; two fields fill Codice and Nominativo, four fill
    ''' all four columns, any other count is skipped. Example: "AB1234;Rossi" gives UBound 1 and a
    ''' two-column insert. Any exception, such as a missing file, is shown in full.
    ''' </summary>
    Public Sub DaCSVaDB()

        Try
            Dim dest As String = Form1.destinazione
            Dim lettore As New IO.StreamReader(dest & System.IO.Path.DirectorySeparatorChar & "Elenco.csv")
            Dim riga As String = ""


            Do
                riga = lettore.ReadLine()
                If riga = Nothing Then
                Else


                    ' Empty lines and lines without a semicolon carry no record and are passed
                    ' over.
                    If Not riga = "" And Not riga.IndexOf(";") = -1 Then
                        Dim parole() As String = riga.Split(";"c)

                        anniset = Seleziona("SELECT * FROM [" & nomeTabella & "] WHERE Codice = '" & Rimpiazza(parole(0)) & "'", Form1.destinazione & "\DB.s3db", "")

                        ' An existing row with this Codice means the line is skipped, so reading
                        ' the same CSV on every load does not add people twice.
                        If anniset.Tables(0).Rows.Count = 1 Then
                        Else



                            If UBound(parole) = 1 Then
                                GestioneDB.Aggiorna("INSERT INTO [" & nomeTabella & "] (Codice, Nominativo) VALUES ('" & Rimpiazza(parole(0)) & "', '" & Rimpiazza(parole(1)) & "')", Form1.destinazione & "\DB.s3db", "")
                            Else

                                If UBound(parole) = 3 Then
                                    GestioneDB.Aggiorna("INSERT INTO [" & nomeTabella & "] (Codice, Nominativo, Password, CodiceFiscale) VALUES ('" & Rimpiazza(parole(0)) & "', '" & Rimpiazza(parole(1)) & "',  '" & Rimpiazza(parole(2)) & "',  '" & Rimpiazza(parole(3)) & "')", Form1.destinazione & "\DB.s3db", "")

                                End If
                            End If
                        End If
                    End If
                End If
            Loop While Not lettore.EndOfStream
            lettore.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites Elenco.csv with the first two columns of each row, "Codice;Nominativo"; Password
    ''' and CodiceFiscale stay only in the database, and the next import finds those codes already
    ''' present.
    ''' </summary>
    Public Sub DaDBaCSV()
        ' Without the list read from the database, Elenco.csv is left as it is.
        If anniset Is Nothing Then Exit Sub
        Dim scrittore As New IO.StreamWriter(Form1.destinazione & "\Elenco.csv")
        For i = 0 To anniset.Tables(0).Rows.Count - 1
            scrittore.WriteLine(anniset.Tables(0).Rows(i)(0) & ";" & anniset.Tables(0).Rows(i)(1))
        Next
        scrittore.Close()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        nuovo()
    End Sub

    ''' <summary>
    ''' Also called after each successful save so the boxes are ready for the next entry.
    ''' </summary>
    Public Sub nuovo()
        CodiceTextBox.Text = ""
        NominativoTextBox.Text = ""
        PasswordTextBox.Text = ""
        CodiceFiscaleTextBox.Text = ""

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim linea As String
        Try
            ' The key comes from the text box matching the first column, not from the selected
            ' row, so it deletes whatever Codice is currently loaded or typed; failures are
            ' silently ignored.
            linea = "DELETE FROM [" & nomeTabella & "] WHERE ([" & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "')"
            GestioneDB.Aggiorna(linea, Form1.destinazione & "\DB.s3db", "")
            aggiorna()
            If Form1.InOut Then
                MsgBox("ATTENZIONE: ricordarsi di aggiornare anche l'elenco InOut Presenze.")
            End If
        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Validates then saves: Codice must be exactly 6 characters, a code fiscale must be empty or
    ''' LunCodAlt long, neither code nor password may match pwuscita, and a password, when given,
    ''' must be LunCodAlt long if LunCodAlt is under 6 and 6 long otherwise. Example: LunCodAlt 4
    ''' needs a 4-character password, 8 needs 6. Any failure jumps to uscita with nothing written.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        If CodiceTextBox.Text.Length <> 6 Then
            MsgBox("Il codice deve essere composto da 6 caratteri")
            GoTo uscita
        End If
        If Not CodiceFiscaleTextBox.Text = "" Then
            If Not CodiceFiscaleTextBox.Text.Length = Form1.LunCodAlt Then
                MsgBox("Il codice fiscale deve essere di " & Form1.LunCodAlt & " caratteri")
                GoTo uscita
            End If
        End If

        If PasswordTextBox.Text = pwuscita Or CodiceTextBox.Text = pwuscita Then
            MsgBox("Il codice e la password devone essere diversi dalla password di uscita(" & pwuscita & ")")
            GoTo uscita

        End If

        'verifica lunghezza caratteri password
        If Not PasswordTextBox.Text = "" Then
            If Form1.LunCodAlt < 6 Then
                If Not PasswordTextBox.Text.Length = Form1.LunCodAlt Then
                    MsgBox("la password deve essere di " & Form1.LunCodAlt & " caratteri")
                    GoTo uscita
                End If
            Else
                If PasswordTextBox.Text.Length <> 6 Then
                    MsgBox("la password deve essere di 6 caratteri")
                    GoTo uscita
                End If

            End If

        End If

        ' Upper-casing comes after the length checks and before the comparisons with stored rows,
        ' so matching is done on upper-case text.
        CodiceTextBox.Text = CodiceTextBox.Text.ToUpper 'This will make everything typed in to the texfield upper case
        PasswordTextBox.Text = PasswordTextBox.Text.ToUpper 'This will make everything typed in to the texfield upper case
        CodiceFiscaleTextBox.Text = CodiceFiscaleTextBox.Text.ToUpper


        If Not PasswordTextBox.Text = "" Then
            If PasswordTextBox.Text = CodiceTextBox.Text Then
                MsgBox("Il codice e la password devono essere diversi")
                GoTo uscita
            End If
        End If
        Dim essiste As Boolean = False
        Dim alternativo As Int16 = 0

        ' Marks essiste when a row has the same Codice, and counts a conflict when another row's
        ' column 3 holds the same non-empty code fiscale, stopping the scan there. Exceptions from
        ' comparing column 3 are swallowed, leaving that row out of the conflict check.
        For i As Int16 = 0 To anniset.Tables(0).Rows.Count - 1 Step 1

            If anniset.Tables(0).Rows(i).Item(0) = CodiceTextBox.Text Then
                essiste = True
            End If


            Try
                If anniset.Tables(0).Rows(i).Item(3) = CodiceFiscaleTextBox.Text And Not CodiceFiscaleTextBox.Text = "" Then
                    If anniset.Tables(0).Rows(i).Item(0) <> CodiceTextBox.Text Then
                        alternativo = alternativo + 1

                        Exit For
                    End If
                End If


            Catch ex As Exception

            End Try

        Next

        If alternativo >= 1 Then
            MsgBox("Attenzione il codice alternativo è già stato assegnato ad un altro nominativo")
            GoTo uscita
        End If

        If Form1.InOut Then
            MsgBox("ATTENZIONE: ricordarsi di aggiornare anche l'elenco InOut Presenze.")
        End If

        ' A known Codice is updated; a new one is inserted only while the row count is below
        ' Form1.maxDip. Example: maxDip 3 with three rows refuses the insert.
        If essiste = True Then
            GestioneDB.Aggiorna(stringaUpdate(), Form1.destinazione & "\DB.s3db", "")
            MsgBox("Dati aggiornati correttamente")
            aggiorna()
        Else
            Dim maxDipIns As Int16 = anniset.Tables(0).Rows.Count
            Dim maxI As Int16 = Form1.maxDip
            If anniset.Tables(0).Rows.Count >= Form1.maxDip Then
                MsgBox("Il numero massimo di persone che è possibile inserire nella versione Free del programma è 3.")
                GoTo uscita
            Else

                GestioneDB.Aggiorna(stringaInsert(), Form1.destinazione & "\DB.s3db", "")
                MsgBox("Dati aggiornati correttamente")
                aggiorna()
            End If
        End If
        nuovo()

uscita:
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        inserisci3()
    End Sub

    ''' <summary>
    ''' Copies each cell of the first selected row into the box named after its column header;
    ''' exceptions such as no selected row or a cell with no value are swallowed, so the boxes keep
    ''' what they had.
    ''' </summary>
    Public Sub inserisci3()
        ' metodo che permette di inserire automaticamente le righe al click del mouse
        Try

            For i As Int16 = 0 To DataGridView1.ColumnCount - 1
                ins1(DataGridView1.Columns(i).HeaderText, DataGridView1.SelectedRows(0).Cells(i).Value.ToString)
            Next i
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Only direct children of the form are searched, and the first TextBox or MaskedTextBox with
    ''' the matching name receives the text.
    ''' </summary>
    Public Sub ins1(ByVal nome As String, ByVal testo As String)
        'metodo per inserire il testo nei controls
        For Each c As Control In Me.Controls

            If TypeOf c Is TextBox And c.Name = nome & "TextBox" Then
                c.Text = testo
                Exit For
            End If
            If TypeOf c Is MaskedTextBox And c.Name = nome & "TextBox" Then
                c.Text = testo
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists every grid column in header order, each in brackets, then the matching box values
    ''' passed through Rimpiazza; a column with no box gets ''. Example: headers Codice and
    ''' Nominativo give INSERT INTO [Elenco] ([Codice], [Nominativo]) VALUES ('X', 'Y').
    ''' </summary>
    Function stringaInsert() As String
        Dim Lineainsert As String

        Lineainsert = "INSERT INTO [" & nomeTabella & "] ("

        For i As Int16 = 0 To DataGridView1.ColumnCount - 1

            If i = DataGridView1.ColumnCount - 1 Then
                Lineainsert = Lineainsert & "[" & DataGridView1.Columns(i).HeaderText & "]) VALUES ("
            Else
                Lineainsert = Lineainsert & "[" & DataGridView1.Columns(i).HeaderText & "], "
            End If
        Next

        For i As Int16 = 0 To DataGridView1.ColumnCount - 1
            If i = DataGridView1.ColumnCount - 1 Then
                Lineainsert = Lineainsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "') "

            Else
                Lineainsert = Lineainsert & "'" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "

            End If
        Next


        Return Lineainsert

    End Function

    ''' <summary>
    ''' Returns an empty string when no top-level control has the name testo plus "TextBox".
    ''' </summary>
    Function TrovaText(ByVal testo As String) As String
        TrovaText = ""

        For Each c As Control In Me.Controls

            If TypeOf c Is TextBox And c.Name = testo & "TextBox" Then
                TrovaText = c.Text
                Exit For
            End If
            If TypeOf c Is MaskedTextBox And c.Name = testo & "TextBox" Then
                TrovaText = c.Text
                Exit For
            End If
        Next
        Return TrovaText
    End Function

    ''' <summary>
    ''' Sets columns 1 onward from their boxes and keys the WHERE on column 0, e.g. UPDATE [Elenco]
    ''' SET [Nominativo] = 'Y', [Password] = 'P', [CodiceFiscale] = 'F' WHERE [Codice] = 'X'.
    ''' </summary>
    Function stringaUpdate() As String
        Dim lineaUpdate As String

        lineaUpdate = "UPDATE [" & nomeTabella & "] SET"
        For i As Int16 = 1 To DataGridView1.ColumnCount - 1

            If i = DataGridView1.ColumnCount - 1 Then
                lineaUpdate = lineaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "' WHERE ["
            Else
                lineaUpdate = lineaUpdate & " [" & DataGridView1.Columns(i).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(i).HeaderText)) & "', "
            End If
        Next

        lineaUpdate = lineaUpdate & DataGridView1.Columns(0).HeaderText & "] = '" & Rimpiazza(TrovaText(DataGridView1.Columns(0).HeaderText)) & "'"


        Return lineaUpdate

    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MsgBox("E' il codice che verrà usato per timbrare.")

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MsgBox("Tale password permette alla persona di vedere le proprie timbrature dell'ultimo mese.")

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The chosen path is stored in TextBox1, which both QR exports read as their destination.
        FBD1.ShowDialog()
        TextBox1.Text = FBD1.SelectedPath
    End Sub

    ''' <summary>
    ''' For each selected row, encodes the upper-cased first cell as a QR code and saves it as
    ''' code-name.jpg, name taken from the second cell.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selezionare almeno un nominativo")
            Exit Sub
        End If

        'creo dei QRcode
        Try
            Dim generataQR As New ZXing.BarcodeWriter()
            generataQR.Format = ZXing.BarcodeFormat.QR_CODE


            If TextBox1.Text = "" Then
                MsgBox("Selezionare una Cartella di destinazione")
                Exit Sub
            End If

            For i = 0 To DataGridView1.SelectedRows.Count - 1
                Dim stringamaiuscola As String = DataGridView1.SelectedRows(i).Cells(0).Value.ToString
                stringamaiuscola = stringamaiuscola.ToUpper


                Dim generatedCode As System.Drawing.Bitmap = generataQR.Write(stringamaiuscola)
                ' The previous bitmap is disposed before being replaced, so each iteration
                ' releases the image from the one before.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = generatedCode
                Dim nomefile As String = stringamaiuscola & "-" & DataGridView1.SelectedRows(i).Cells(1).Value.ToString

                PictureBox1.Image.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomefile & ".jpg")
            Next
            MsgBox("Operazione Terminata")
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Same export over every grid row instead of the selection, with the code image set to 360 by
    ''' 360.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selezionare almeno un nominativo")
            Exit Sub
        End If

        'creo dei QRcode
        Try
            Dim generataQR As New ZXing.BarcodeWriter()
            generataQR.Format = ZXing.BarcodeFormat.QR_CODE
            generataQR.Options.Height = 360
            generataQR.Options.Width = 360

            If TextBox1.Text = "" Then
                MsgBox("Selezionare una Cartella di destinazione")
                Exit Sub
            End If

            For i = 0 To DataGridView1.Rows.Count - 1
                Dim stringamaiuscola As String = DataGridView1.Rows(i).Cells(0).Value.ToString
                stringamaiuscola = stringamaiuscola.ToUpper


                Dim generatedCode As System.Drawing.Bitmap = generataQR.Write(stringamaiuscola)
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = generatedCode
                Dim nomefile As String = stringamaiuscola & "-" & DataGridView1.Rows(i).Cells(1).Value.ToString
                PictureBox1.Image.Save(TextBox1.Text & IO.Path.DirectorySeparatorChar & nomefile & ".jpg")
            Next
            MsgBox("Operazione Terminata")
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
End Class
