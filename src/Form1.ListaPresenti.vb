' Rebuilds the attendance list shown in ListBox1. It reads today's presence CSV, or yesterday's if
' today's is missing, and looks each worker code up in the Elenco table to get a name. It then
' scans the job CSVs in the Commesse folder and adds a job description to each name that has a row
' for today. When the right flags are set, it then brings the list in line with PresentiOnline,
' calling esegui for each name added or removed, and writes the entry count to TextBox2.
Imports ZXing
Imports AForge.Video.DirectShow
Imports AForge.Video

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the file stage and the online sync stage one after the other. An error in the first
    ''' stage does not stop the second.
    ''' </summary>
    Sub popolalista()
        ' Any exception, such as a missing ';' that makes Substring fail, ends the whole file
        ' stage silently with a partial list.
        Try
            ListBox1.Items.Clear()
            Dim path As String = destinazione
            ' Despite its name, this holds yesterday's month, so on the first of a month
            ' yesterday's path points to the previous month's folder.
            Dim giornoAttuale As String = Today.AddDays(-1).Month
            Dim meseAttuale As String = Today.Month

            If meseAttuale.Length = 1 Then meseAttuale = "0" & meseAttuale
            If giornoAttuale.Length = 1 Then giornoAttuale = "0" & giornoAttuale

            Dim commesse(), xxx(), percorso, percorso2, contenuto As String
            Dim sr As System.IO.StreamReader
            Dim i, j, ji As Short
            Dim riga() As String
            Dim codice As String
            Dim campi As Short
            Dim ds As DataSet
            Dim errssi As Boolean = False


            ' Only the month is zero-padded. For example, month 3 and day 5 give
            ' destinazione\<year>-03\5.csv.
            percorso = path + System.IO.Path.DirectorySeparatorChar & Today.Year & "-" & meseAttuale & System.IO.Path.DirectorySeparatorChar & Today.Day & ".csv"
            If System.IO.File.Exists(percorso) Then
                GoTo C
            Else
                percorso2 = path + System.IO.Path.DirectorySeparatorChar & Today.AddDays(-1).Year & "-" & giornoAttuale & System.IO.Path.DirectorySeparatorChar & Today.AddDays(-1).Day & ".csv"
                ' With neither file there is nobody to list; the job files are still read.
                If Not System.IO.File.Exists(percorso2) Then GoTo D
                sr = New System.IO.StreamReader(percorso2)
                contenuto = sr.ReadToEnd
                sr.Close()
                ' Splits on CR only, and the loop stops at Length - 2, so the piece after the last
                ' CR is never read.
                commesse = contenuto.Split(Chr(13))
                errssi = False
                For i = 0 To commesse.Length - 2

                    riga = commesse(i).ToString.Split(";")

                    ' The worker code is the text before the first ';'.
                    codice = commesse(i).ToString.Substring(0, (commesse(i).ToString.IndexOf(";")))
                    campi = UBound(riga)

                    ' UBound is the field count minus one, so only rows with 2, 4, 6, 8 or 10
                    ' fields are listed.
                    If (campi = 3 Or campi = 1 Or campi = 5 Or campi = 7 Or campi = 9) Then
                        errssi = True
                        ' If lines end in CR LF, every piece after the first starts with LF, so a
                        ' 7-character code loses its first character and becomes 6.
                        If codice.Length = 7 Then codice = codice.Substring(1)
                        ' Single quotes are doubled so the code stays inside the SQL string
                        ' literal.
                        ds = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & codice.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                        ' Codes with no Elenco row add nothing. Column 1 of the first match is
                        ' used as the display name.
                        If ds.Tables.Count = 0 Or ds.Tables(0).Rows.Count = 0 Then

                        Else

                            If contimbratura = True Then
                                ' With contimbratura set, the last field of the row is appended
                                ' after the name.
                                ListBox1.Items.Add(ds.Tables(0).Rows(0).Item(1).ToString & "-" & riga(campi))
                            Else
                                ListBox1.Items.Add(ds.Tables(0).Rows(0).Item(1).ToString)
                            End If
                        End If
                    End If

                Next
                ' Today's file does not exist yet: only yesterday's rows are listed.
                GoTo D
            End If

            '###############################################################
        C:
            ' Same processing as yesterday's file. Here j walks the lines and i holds the field
            ' upper bound.
            sr = New System.IO.StreamReader(percorso)
            contenuto = sr.ReadToEnd
            sr.Close()
            commesse = contenuto.Split(Chr(13))
            errssi = False
            For j = 0 To commesse.Length - 2

                riga = commesse(j).ToString.Split(";")
                codice = commesse(j).ToString.Substring(0, (commesse(j).ToString.IndexOf(";")))
                i = UBound(riga)
                If (i = 3 Or i = 1 Or i = 5 Or i = 7 Or i = 9) Then
                    errssi = True
                    If codice.Length = 7 Then codice = codice.Substring(1)
                    ds = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice = '" & codice.ToUpper.Replace("'", "''") & "'", destinazione & "\DB.s3db", "", True)
                    If ds.Tables.Count = 0 Or ds.Tables(0).Rows.Count = 0 Then

                    Else
                        If contimbratura = True Then
                            ListBox1.Items.Add(ds.Tables(0).Rows(0).Item(1).ToString & "-" & riga(i))
                        Else
                            ListBox1.Items.Add(ds.Tables(0).Rows(0).Item(1).ToString)
                        End If
                    End If
                End If
            Next
            '##########################################################
        D:


            ' The folder is created if absent, so GetFiles below returns an empty array instead of
            ' throwing.
            If System.IO.Directory.Exists(path & "\Commesse") Then
            Else
                System.IO.Directory.CreateDirectory(path & "\Commesse")
            End If
            percorso = path & "\Commesse"
            ' Each file is treated as one job, and its file name without .csv is the job code
            ' looked up at 127.
            xxx = System.IO.Directory.GetFiles(percorso)
            For i = 0 To UBound(xxx)
                sr = New System.IO.StreamReader(xxx(i))
                contenuto = sr.ReadToEnd
                sr.Close()
                commesse = contenuto.Split(Chr(13))
                errssi = False
                For j = 0 To commesse.Length - 2
                    ' Only rows whose text contains today's date, converted to a string, are
                    ' considered.
                    If (commesse(j).IndexOf(Today.Date) <> -1) Then
                        riga = commesse(j).ToString.Split(";")
                        ' Only rows with an odd number of fields are matched to list entries.
                        If OddOrEven(riga.Length) <> "pari" Then

                            For ji = 0 To (ListBox1.Items.Count - 1)
                                If riga(0).Length <> 6 Then riga(0) = riga(0).Substring(1)
                                ds = GestioneDB.Seleziona("SELECT * FROM [Elenco] WHERE Codice ='" & riga(0).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                                ' A code no longer in Elenco has no entry in the list.
                                If ds.Tables(0).Rows.Count = 0 Then Exit For
                                Dim nome As String = ds.Tables(0).Rows(0).Item(1).ToString
                                ' Matching is by substring, so any entry that contains the name is
                                ' rewritten as "name - job description".
                                If ListBox1.Items(ji).IndexOf(nome) <> -1 Then

                                    Dim commessa As String = My.Computer.FileSystem.GetName(xxx(i))
                                    commessa = commessa.Replace(".csv", "")
                                    Dim dsd As DataSet = GestioneDB.Seleziona("SELECT * FROM [Commesse] WHERE Codice ='" & commessa.Replace("'", "''") & "'", destinazione & "\DB.s3db", "")

                                    ' A job file whose job is no longer in Commesse leaves the entry as it is.
                                    If dsd.Tables(0).Rows.Count <> 0 Then ListBox1.Items(ji) = nome & " - " & dsd.Tables(0).Rows(0).Item(1).ToString
                                End If

                            Next
                        End If
                    End If
                Next

            Next

        Catch ex As Exception

        End Try


        ' Syncs with PresentiOnline only when InOut is on, AgEl is "Si" and the online text
        ' changed since the last sync.
        If InOut = True And ultimoPresenti <> PresentiOnline And AgEl = "Si" Then
            ' TextBox1 is locked while entries are added and removed.
            TextBox1.ReadOnly = True
            Try
                Dim RSplit() As String = PresentiOnline.Split(";")
                ' An empty first element means the online list is empty, and then nothing is added
                ' or removed.
                If RSplit(0) <> "" Then
                    ' Each online name not found inside any entry is added and passed to esegui.
                    For s As Short = 0 To UBound(RSplit)
                        Dim trovato As Boolean = False
                        For i As Short = 0 To ListBox1.Items.Count - 1
                            If ListBox1.Items(i).ToString.IndexOf(RSplit(s)) <> -1 Then trovato = True : Exit For
                        Next
                        If trovato = False Then
                            ListBox1.Items.Add(RSplit(s))
                            esegui(True, RSplit(s))
                        End If
                    Next
                    ' Walks backwards so that RemoveAt does not shift entries that have not been
                    ' checked yet.
                    For i As Short = ListBox1.Items.Count - 1 To 0 Step -1
                        Dim trovato As Boolean = False
                        For s As Short = 0 To UBound(RSplit)
                            If ListBox1.Items(i).ToString.IndexOf(RSplit(s)) <> -1 Then trovato = True : Exit For
                        Next
                        If trovato = False Then
                            ' An entry that contains no online name is passed to esegui before it
                            ' is removed.
                            esegui(True, ListBox1.Items(i).ToString)
                            ListBox1.Items.RemoveAt(i)
                        End If
                    Next
                End If

            Catch ex As Exception

            End Try
            TextBox1.ReadOnly = False
            ' Storing the processed text makes the next call skip the sync until PresentiOnline
            ' changes.
            ultimoPresenti = PresentiOnline
        End If

        ' Shows how many entries the list holds after both stages.
        TextBox2.Text = ListBox1.Items.Count
    End Sub

    Public Function OddOrEven(TheNumber As Long) As String
        If TheNumber Mod 2 = 0 Then
            Return "pari"
        End If
        Return "dispari"
    End Function
End Class
