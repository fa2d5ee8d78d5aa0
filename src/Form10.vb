Imports System.Globalization
Public Class Form10
    ''' <summary>
    ''' Holds the causale character of the previous record passed to esegui, so the night-shift rule
    ''' in esegui depends on records being processed in file order.
    ''' </summary>
    Dim causPrec As String = ""
    ''' <summary>
    ''' Rebuilds every month folder under Form1.destinazione from Riepilogo.txt. It does nothing if
    ''' that file is missing. Otherwise it deletes all existing subfolders recursively, decodes each
    ''' line, replays the records one by one through esegui while advancing PB1, and then closes the
    ''' form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim riga As String
        Dim righeAll() As String

        Dim subdirs() As String
        Dim indSubD As Integer

        Dim Riepilogo As String
        Riepilogo = Form1.destinazione & System.IO.Path.DirectorySeparatorChar & "Riepilogo.txt"
        If IO.File.Exists(Riepilogo) Then
            Dim righe As IO.StreamReader
            righe = New IO.StreamReader(Riepilogo)
            ReDim righeAll(0)
            Dim indRighe As Integer = 0
            'cancello le cartelle
            subdirs = IO.Directory.GetDirectories(Form1.destinazione) 'Array delle subdir
            For indSubD = 0 To UBound(subdirs)
                IO.Directory.Delete(subdirs(indSubD), True)
            Next
            Dim solorighe As String
            Dim Mese, Giorno, Anno As String
            ' Reads before testing EndOfStream. Empty lines are skipped through Salta2, so they
            ' never take a slot in righeAll.
            Do
                riga = righe.ReadLine()
                If riga = "" Then
                    GoTo Salta2
                End If
                ' Each stored line is encrypted separately and must be decrypted before its
                ' fixed-position fields can be read.
                riga = RijndaelSimple.Decrypt(riga, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
                Mese = riga.Substring(12, 2)
                Giorno = riga.Substring(10, 2)
                Anno = riga.Substring(14, 4)
                ' Reorders the date from day-month-year to year-month-day and keeps five trailing
                ' characters. For example, "XXXX123456" + "05032012" + "08301" becomes
                ' "XXXX123456201203050830" + "1". The result has 23 characters, with the causale
                ' at index 22, which is the layout esegui expects.
                solorighe = riga.Substring(0, 10) & Anno & Mese & Giorno & riga.Substring(18, 5)
                ReDim Preserve righeAll(indRighe)
                righeAll(indRighe) = solorighe
                indRighe += 1
Salta2:
            Loop While Not righe.EndOfStream
            righe.Close()

            Dim righeRid As String = ""

            For indice As Integer = 1 To UBound(righeAll)
                If righeAll(indice - 1).Substring(22, 1) = "0" Then
                    If righeAll(indice).Substring(22, 1) = "0" Then
                        righeRid = righeRid & righeAll(indice - 1) & "*;"
                    End If
                Else
                    If righeAll(indice).Substring(22, 1) = "1" Then
                        righeRid = righeRid & righeAll(indice) & "*;"
                    End If
                End If
            Next
            ' Maximum equals the last index, so setting Value to indice stays in range for every
            ' record.
            PB1.Maximum = UBound(righeAll)
            For indice As Integer = 0 To UBound(righeAll)
                PB1.Value = indice
                Call esegui(righeAll(indice))
            Next
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the semicolon-separated fields of the first Elenco.csv line whose first field equals
    ''' cod. If no line matches, it returns {"niente","niente"}. If reading fails, it shows the
    ''' message and returns Nothing; esegui checks for both of these results.
    ''' </summary>
    Public Function elen(ByVal cod As String) As String()
        Try
            Dim campiRighe() As String
            Dim dirname As String = Form1.destinazione
            Dim elenco As IO.StreamReader = New IO.StreamReader(dirname & System.IO.Path.DirectorySeparatorChar & "Elenco.csv")
            Dim codici As String = ""
            Dim returnArr As Boolean = False
            Do
                codici = elenco.ReadLine
                campiRighe = codici.Split(";"c)
                If campiRighe(0) = cod Then
                    returnArr = True
                    Exit Do
                End If
            Loop While Not elenco.EndOfStream
            elenco.Close()
            If returnArr = True Then
                Return campiRighe
            End If
            codici = "niente;niente"
            campiRighe = codici.Split(";"c)
            Return campiRighe
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return Nothing
    End Function
    Public Sub esegui(ByVal rigaBadge As String)
        'scorapolamento 
        Try
            Dim dirname As String = Form1.destinazione

            ' The offsets follow the 23-character layout built in Button1_Click. oraMarc takes the
            ' four-digit year, and Tempo takes HHMM.
            Dim ID As String = rigaBadge.Substring(4, 6)
            Dim oraMarc As String = rigaBadge.Substring(10, 4)
            Dim DataMese As String = rigaBadge.Substring(14, 2)
            Dim DataGiorn As String = rigaBadge.Substring(16, 2)
            Dim Tempo As String = rigaBadge.Substring(18, 4)
            Dim causale As String = rigaBadge.Substring(22, 1)
            ' Writes the time with the separator of the installed UI culture. Ore2Double2 accepts
            ' either "." or ":", so both forms can be read back from the CSV files.
            Dim separTipoOra As Boolean = CultureInfo.InstalledUICulture.DateTimeFormat.TimeSeparator.ToString = "."

            If separTipoOra = True Then
                Tempo = Tempo.Substring(0, 2) & "." & Tempo.Substring(2, 2) & ".00"
            Else
                Tempo = Tempo.Substring(0, 2) & ":" & Tempo.Substring(2, 2) & ":00"
            End If

            ' The date string is built as day/month/year, so how CDate interprets it depends on
            ' the current culture's date order.
            Dim DataMarc As Date = CDate(DataGiorn & "/" & DataMese & "/" & oraMarc)
            ' Each day gets its own file, for example dirname\2012-03\5.csv. The month is two
            ' digits; the day is not padded.
            Dim filename As String = dirname & System.IO.Path.DirectorySeparatorChar & DataMarc.Year & "-" & DataMese & System.IO.Path.DirectorySeparatorChar & DataMarc.Day & ".csv"

            Dim DatiDaCerc As Date = DataMarc.AddDays(-1)
            Dim MeseDaCerc As String = DatiDaCerc.Month
            If MeseDaCerc.Length = 1 Then
                MeseDaCerc = "0" & MeseDaCerc
            End If
            Dim filenameCerc As String = dirname & System.IO.Path.DirectorySeparatorChar & DataMarc.AddDays(-1).Year & "-" & MeseDaCerc & System.IO.Path.DirectorySeparatorChar & DataMarc.AddDays(-1).Day & ".csv"
            Dim campi() As String = elen(ID)
            Dim Esistente, Salvato As Boolean
            Dim rigaVar As String = ""

            Dim rigaID As String
            Dim oraRoot As String = ""

            If campi Is Nothing Then
                Exit Sub
            End If

            ' An ID missing from Elenco.csv writes nothing, but it still reaches Salta, where
            ' causPrec is updated.
            If campi(0) = "niente" Then
                GoTo Salta
            End If

            If campi(0) = ID Then
                oraRoot = campi(1).ToString
            End If

            If Not IO.Directory.Exists(dirname & System.IO.Path.DirectorySeparatorChar & DataMarc.Year & "-" & DataMese) Then
                IO.Directory.CreateDirectory(dirname & System.IO.Path.DirectorySeparatorChar & DataMarc.Year & "-" & DataMese)
            End If

            Dim righe() As String
            Dim indice As Integer
            Dim Daticontrollo() As String
            Dim scorrimento As Integer
            Dim scorrim As Integer
            Dim orePrec As Double
            Dim orePreccalc As Double
            If IO.File.Exists(filenameCerc) Then
                Dim rowPrec As String
                Dim readerPrec As IO.StreamReader = New IO.StreamReader(filenameCerc)
                rowPrec = readerPrec.ReadToEnd()
                readerPrec.Close()
                ' Rows are written ending in CR LF, so splitting on CR leaves a leading LF on
                ' later rows, which Trim removes. The last piece holds only the trailing LF, so
                ' the loop stops one piece early.
                righe = rowPrec.Split(vbCr(0))
                Esistente = False
                For indice = 0 To righe.Length - 2
                    rigaVar = righe(indice).ToString
                    rigaID = rigaVar.Substring(0, rigaVar.IndexOf(";"))
                    If rigaID.Trim = ID Then
                        Esistente = True
                        Exit For
                    End If
                Next
                If Esistente Then
                    Dim Salta2 As Boolean = False
                    Daticontrollo = rigaVar.Split(";"c)
                    ' A punch within one minute (60 seconds) either side of any time already in
                    ' yesterday's row counts as a repeat and is ignored.
                    For scorrimento = 1 To Daticontrollo.Length - 1
                        orePreccalc = Ore2Double2(Tempo) - Ore2Double2(Daticontrollo(scorrimento))
                        orePrec = orePreccalc / 60
                        If orePrec <= 1 And orePrec >= -1 Then
                            Salta2 = True
                            Exit For
                        End If
                    Next
                    If Salta2 Then
                        scorrim = 0
                    Else
                        ' When the loop finishes without exiting, scorrimento equals
                        ' Daticontrollo.Length. Daticontrollo(scorrimento - 1) is therefore the
                        ' last time in the row, and scorrim is 1 plus the number of times already
                        ' stored.
                        scorrim = scorrimento
                        orePreccalc = Ore2Double2(Tempo) - Ore2Double2(Daticontrollo(scorrimento - 1))
                        Dim orePreccalcT As Short = CShort(orePreccalc / 3600)
                        ' Converts the gap to whole hours and wraps it across midnight. For
                        ' example, last time 22:00:00 and now 02:00:00 gives (7200 - 79200) / 3600
                        ' = -20, plus 24 = 4.
                        orePreccalcT = orePreccalcT + 24
                        'febbraio 2012 mette uscita coop in lavoro supplementare
                        If (scorrim = 2 Or scorrim = 4 Or scorrim = 6) And causale = "1" And causPrec = "0" And If(orePreccalcT < 20, True, False) Then
                            rowPrec = rowPrec.Replace(rigaVar, rigaVar & ";" & Tempo)
                            Dim lavDatiW As IO.StreamWriter = New IO.StreamWriter(filenameCerc)
                            lavDatiW.Write(rowPrec)
                            lavDatiW.Close()
                            Salvato = True
                        Else
                            scorrim = 0
                        End If
                    End If
                End If
            End If
            ' The first record for a day creates its file with a single ID;Tempo row.
            If Not IO.File.Exists(filename) And Not Salvato Then
                Dim lavDatiW As IO.StreamWriter = New IO.StreamWriter(filename)
                lavDatiW.Write(ID & ";" & Tempo & vbNewLine)
                lavDatiW.Close()
                scorrim = 1
            Else
                If Not Salvato Then
                    Dim row As String
                    Dim lavDatistr As IO.StreamReader = New IO.StreamReader(filename)
                    row = lavDatistr.ReadToEnd()
                    lavDatistr.Close()
                    righe = row.Split(vbCr(0))
                    Esistente = False
                    For indice = 0 To righe.Length - 2
                        rigaVar = righe(indice).ToString
                        rigaID = rigaVar.Substring(0, rigaVar.IndexOf(";"))
                        If rigaID.Trim = ID Then
                            Esistente = True
                            Exit For
                        End If
                    Next

                    If Esistente Then
                        Dim Salta2 As Boolean = False

                        Daticontrollo = rigaVar.Split(";"c)
                        For scorrimento = 1 To Daticontrollo.Length - 1
                            orePreccalc = Ore2Double2(Tempo) - Ore2Double2(Daticontrollo(scorrimento))
                            orePrec = orePreccalc / 60
                            ' For today's file only the upper bound is checked. The time is
                            ' skipped if it comes no more than one minute after any stored time,
                            ' including any stored time that is later than it.
                            If orePrec <= 1 Then
                                Salta2 = True
                                Exit For
                            End If
                        Next
                        If Salta2 Then
                            scorrim = 0
                        Else
                            ' Replace appends the new time to the end of this ID's row, then the
                            ' whole file is rewritten.
                            row = row.Replace(rigaVar, rigaVar & ";" & Tempo)
                            Dim lavDatiW As IO.StreamWriter = New IO.StreamWriter(filename)
                            lavDatiW.Write(row)
                            lavDatiW.Close()
                            scorrim = scorrimento
                        End If
                    Else
                        ' An ID not yet present in today's file gets a new row appended after the
                        ' existing content.
                        Dim riga As IO.StreamWriter = New IO.StreamWriter(filename)
                        riga.Write(row & ID & ";" & Tempo & vbNewLine)
                        riga.Close()
                        scorrim = 1
                    End If
                End If
            End If
Salta:
            causPrec = causale
            ID = ""

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the time of day as fractional hours, for example 08:30:00 gives 8.5.
    ''' </summary>
    Public Function Ore2Double(ByVal tempo As Date) As Double
        Dim D As Double

        D = Val(DatePart("h", tempo))
        D = D + Val(DatePart("n", tempo)) / 60
        D = D + Val(DatePart("s", tempo)) / 3600

        Return D
    End Function
    ''' <summary>
    ''' Returns seconds since midnight from "HH:MM:SS" or "HH.MM.SS". Each field is weighted 3600,
    ''' then 60, then 1, so "08:30:00" gives 30600.
    ''' </summary>
    Public Function Ore2Double2(ByVal tempo As String) As Double
        Dim split() As String
        If tempo.IndexOf(".") = -1 Then
            split = tempo.Split(":"c)
        Else
            split = tempo.Split("."c)
        End If

        Dim ore2 As Double
        Dim trasformatore As Double = 3600
        Dim scorrimento As Short
        For scorrimento = 0 To UBound(split)
            ore2 = ore2 + (CInt(split(scorrimento)) * trasformatore)
            trasformatore = trasformatore / 60
        Next

        Return ore2

    End Function
    Private Sub Form10_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing this form also closes Form6.
        Form6.Close()
    End Sub

    Private Sub Form10_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
