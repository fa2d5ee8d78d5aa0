Imports System
Imports System.Data
Imports System.IO.Ports
Imports System.IO
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer3 retries the stamp. Each tick with fatto still False calls esegui and counts one
    ''' attempt. esegui sets fatto to True only when it runs to its end, so the next tick clears the
    ''' flag, reopens TextBox1 and stops the timer.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        If fatto = False Then
            esegui(False, "")
            tentativi = tentativi + 1
        Else
            fatto = False
            tentativi = 0
            TextBox1.ReadOnly = False
            Timer3.Stop()
        End If

        ' The limit is checked after the increment, so the timer gives up on the 21st unfinished
        ' attempt: tentativi goes 1, 2, ... 21, and 21 > 20 resets the input and shows the error
        ' message.
        If tentativi > 20 Then
            Timer3.Stop()
            tentativi = 0
            Timer1.Interval = 2000

            TextBox1.ReadOnly = False
            TextBox1.Text = ""
            codiceDaCodFisc = ""
            Label3.Text = "Errore rifare la timbratura"
            centra(Label3)

        End If
    End Sub

    ''' <summary>
    ''' Every menu handler here stops Timer1 and clears TopMost before showing another form, so that
    ''' form can come in front of this one.
    ''' </summary>
    Private Sub ModificaElencoPersonaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaElencoPersonaleToolStripMenuItem.Click
        Timer1.Stop()

        TopMost = False
        ' Form6 is shown first and then given a mode value in TextBox2; each menu entry that opens
        ' Form6 writes its own value.
        Form6.Show()

        Form6.TextBox2.Text = "3"
    End Sub

    Private Sub RicreaTimbratureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RicreaTimbratureToolStripMenuItem.Click
        Timer1.Stop()

        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "4"
    End Sub

    Private Sub SingolaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingolaToolStripMenuItem.Click
        Timer1.Stop()
        TopMost = False
        Form4.Show()


    End Sub

    Private Sub GlobaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobaleToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False
        ' Form4 gets "1" in TextBox6 here, while the single-item entry above opens it without
        ' setting that box.
        Form4.Show()
        Form4.TextBox6.Text = "1"
    End Sub

    ''' <summary>
    ''' Timer4 is a one-shot delay: it stops itself, locks and uppercases the typed code, then hands
    ''' over to Timer3, which calls esegui with that text.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Timer4.Stop()
        TextBox1.ReadOnly = True
        TextBox1.Text = TextBox1.Text.ToUpper
        Timer3.Start()


    End Sub

    Private Sub TurniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TurniToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False

        Form12.Show()
    End Sub

    Private Sub GestioneCommesseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneCommesseToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False

        Form13.Show()
    End Sub

    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Try

            ' The list is refreshed on each tick unless the folder is the GiorniPresenze folder
            ' under the startup path and InOut is on. questaSi asks for one extra refresh and is
            ' cleared as it is used.
            If destinazione <> Application.StartupPath & IO.Path.DirectorySeparatorChar & "GiorniPresenze" Or InOut = False Then
                popolalista()
            End If

            If questaSi = True Then
                questaSi = False
                popolalista()
            End If


            ' mm.txt holds a minute of the day (hours * 60 + minutes). When the current minute is
            ' more than 60 away in either direction, the file is rewritten with the current minute
            ' and the helper executable moves the cursor to 250,250 and clicks. For example,
            ' stored 480 (08:00) with now 09:05 gives 545 - 480 = 65, so the click runs; across
            ' midnight, stored 1430 with now 00:10 gives 10 - 1430 = -1420, which also triggers
            ' it.
            If IO.File.Exists(Application.StartupPath & "\mm.txt") Then
                Dim sr As New IO.StreamReader(Application.StartupPath & "\mm.txt")

                Dim dp As Short = CInt(sr.ReadLine)
                sr.Close()

                Dim n As Short = Now.Hour * 60 + Now.Minute
                Dim diff As Short = n - dp
                If diff > 60 Or diff < -60 Then
                    Dim swa As New IO.StreamWriter(Application.StartupPath & "\mm.txt")
                    swa.Write(n)
                    swa.Close()
                    Process.Start(Application.StartupPath & "\nircmd.exe", "setcursor 250 250")

                    Process.Start(Application.StartupPath & "\nircmd.exe", "sendmouse left click")
                End If
            Else
                ' With no file yet, 0 is written, so the next tick compares against midnight.
                Dim sw As New IO.StreamWriter(Application.StartupPath & "\mm.txt")
                sw.Write(0)
                sw.Close()
            End If


        Catch ex As Exception
        End Try

    End Sub


    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem

        ' Items containing " - " are drawn in red and all others in black. When the list is empty,
        ' e.Index is -1, Items throws, and the empty Catch leaves the row undrawn.
        Try
            e.DrawBackground()
            If ListBox1.Items(e.Index).ToString.IndexOf(" - ") = -1 Then

                e.Graphics.DrawString(CType(sender, ListBox).Items(e.Index).ToString(), _
                                    e.Font, _
                                    Brushes.Black, _
                                    e.Bounds)

            Else


                e.Graphics.DrawString(CType(sender, ListBox).Items(e.Index).ToString(), _
                                   e.Font, _
                                   Brushes.Red, _
                                   e.Bounds)

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FotoConWebcamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FotoConWebcamToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "9"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("Per inserire un avviso è sufficiente salvare il testo in un file con nome 'avvisi.rtf' e copiare tale file nella cartella del programma(solitamente 'C:\TimbraCam').")


    End Sub


    Private Sub DimensioniMonitorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DimensioniMonitorToolStripMenuItem.Click
        Timer1.Stop()

        TopMost = False

        Form18.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' tastierino records whether Form20 is open, so each click closes or shows it in turn.
        If tastierino = True Then
            Form20.Close()
            tastierino = False
        Else
            tastierino = True

            Form20.Show()

        End If
    End Sub

    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick

        Dim cod As String = TextBox1.Text.ToUpper.Substring(6)
        Dim cp As String = ""


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        popolalista()

    End Sub


    Private Sub Menu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu2.Click

        Timer1.Stop()


        TopMost = False

        Form21.Show()


    End Sub

    ''' <summary>
    ''' The marker file è642.txt is created on first use, so later clicks skip reading è64.txt and
    ''' jump straight to the disab label.
    ''' </summary>
    Private Sub ImpronteDigitaliMemorizzazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpronteDigitaliMemorizzazioneToolStripMenuItem.Click
        Timer1.Stop()


        If IO.File.Exists(Application.StartupPath & "\è642.txt") = True Then
            GoTo disab
        End If

        Dim sr As New IO.StreamReader(Application.StartupPath & "\è64.txt")
        Dim line As String
        line = sr.ReadLine
        sr.Close()
        Dim sw As New IO.StreamWriter(Application.StartupPath & "\è642.txt")
        sw.WriteLine("ok")
        sw.Close()
        If line = "vero" Then


        End If


disab:
        TopMost = False

        Form6.Show()

        Form6.TextBox2.Text = "8"
    End Sub

    Private Sub ImpronteDigitaliOpzioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpronteDigitaliOpzioniToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "88"
    End Sub

    Private Sub AggiuntaTimbraturaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiuntaTimbraturaToolStripMenuItem.Click
        Timer1.Stop()

        ' With InOut on, the handler shows the message and returns before Form6 opens.
        If InOut = True Then
            MsgBox("Attenzione questa funzione è disabilitata per gli utenti del servizio InOut. Nel caso di utilizzo di tale servizio utilizzare le apposite funzioni presenti nell'area amministrativa del sito per aggiungere/modificare/cancellare le timbrature")
            Exit Sub

        End If

        TopMost = False

        Form6.Show()
        Form6.TextBox2.Text = "69"
    End Sub

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal. Apostrophes are doubled first, so the ''
    ''' inserted for backticks, ˆ and curly quotes is not doubled again. ^ becomes a double quote,
    ''' and " &lt; " and " &gt; " are removed together with their spaces. For example, "D'Amico &lt;
    ''' x" becomes "D''Amicox".
    ''' </summary>
    Public Function Rimpiazza(ByVal newtesto As String) As String
        Dim newtesto3 As String
        newtesto3 = Replace(newtesto, "'", "''")
        newtesto3 = Replace(newtesto3, "`", "''")
        newtesto3 = Replace(newtesto3, "ˆ", "''")
        newtesto3 = Replace(newtesto3, "‘", "''")
        newtesto3 = Replace(newtesto3, "’", "''")
        newtesto3 = Replace(newtesto3, "^", """")
        newtesto3 = Replace(newtesto3, " < ", "", 1, -1, CompareMethod.Text)
        newtesto3 = Replace(newtesto3, " > ", "", 1, -1, CompareMethod.Text)


        Rimpiazza = newtesto3
    End Function

    ''' <summary>
    ''' One-shot: the download link is shown, centred, only when ControllaVersione returns False.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick

        Timer7.Stop()


        If ControllaVersione() = True Then
            Exit Sub
        End If
        LinkLabel2.Visible = True
        centra(LinkLabel2)

    End Sub

    ''' <summary>
    ''' Any failure creating or connecting the SNTP client is ignored, so the caller continues
    ''' either way.
    ''' </summary>
    Public Sub AggiorniamoLOra()
        Try

            Dim sntp As InternetTime.SNTPClient = New InternetTime.SNTPClient("ntp1.inrim.it")
            sntp.Connect(True)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub UsciteAutomaticheToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsciteAutomaticheToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "12"
    End Sub


    ''' <summary>
    ''' Closes open rows in today's file at a fixed time: UA2 when prima is True, UA4 otherwise.
    ''' </summary>
    Public Sub timbraUscita(ByVal prima As Boolean)
        Dim uuid As String = TextBox1.Text
        Dim percorso As String = destinazione

        Dim N2 As String = Today.Month

        If N2.Length = 1 Then N2 = "0" & N2

        ' The month is zero-padded but the day is not, matching the path esegui writes to, for
        ' example "<year>-03\5.csv".
        Dim percorsofile As String = percorso & IO.Path.DirectorySeparatorChar & Today.Year & "-" & N2 & IO.Path.DirectorySeparatorChar & Today.Day & ".csv"
        Dim sr As New IO.StreamReader(percorsofile)
        Dim dacambiare As String = ""
        Dim line As String
        Do While True
            line = sr.ReadLine
            If line Is Nothing Then Exit Do
            If line.IndexOf(";") <> -1 Then
                Dim arr() As String = line.Split(";"c)
                ' Only rows for which OddOrEven returns "pari" on the field count are touched; the
                ' last field is the latest stamp.
                If OddOrEven(arr.Length) = "pari" Then

                    If prima Then

                        Dim arrA() As String = UA2.Split(separatoree)
                        Dim arrU() As String = arr(arr.Length - 1).Split(separatoree)

                        ' Times are compared in minutes since midnight. For example, UA2 "13:00"
                        ' gives A = 780 and a last stamp "08:00:00" gives U = 480; since 480 <
                        ' 780, the row gains UA2 plus separatoree and "00" as seconds. A last
                        ' stamp at or after the fixed time leaves the row as it is.
                        Dim A As Short = CInt(arrA(0)) * 60 + CInt(arrA(1))
                        Dim U As Short = CInt(arrU(0)) * 60 + CInt(arrU(1))

                        If U < A Then
                            line = line & ";" & UA2 & separatoree & "00"
                        End If


                    Else
                        Dim arrA() As String = UA4.Split(separatoree)
                        Dim arrU() As String = arr(arr.Length - 1).Split(separatoree)

                        Dim A As Short = CInt(arrA(0)) * 60 + CInt(arrA(1))
                        Dim U As Short = CInt(arrU(0)) * 60 + CInt(arrU(1))

                        If U < A Then
                            line = line & ";" & UA4 & separatoree & "00"
                        End If
                    End If

                End If

            End If


            ' Reading stops at the first line of one character or less, and lines after it are not
            ' written back.
            If line.Length <= 1 Then Exit Do

            dacambiare &= line & vbNewLine

            If sr.EndOfStream = True Then Exit Do
        Loop
        sr.Close()
        ' The rebuilt text goes through verificaRiga before it replaces the file, and the list is
        ' refreshed afterwards.
        dacambiare = verificaRiga(dacambiare)

        Dim sw As New IO.StreamWriter(percorsofile)
        sw.Write(dacambiare)
        sw.Close()
        popolalista()
    End Sub

    Private Sub TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Click
        Timer1.Stop()

        TopMost = False
        Form6.Show()
        Form6.TextBox2.Text = "13"
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ApriSito()
    End Sub

    Public Sub ApriSito()
        Dim client As New System.Net.WebClient

        Dim url As String = "http://www.updates-vendor.example/Download/Setup%20Rilevatore%20Virtuale.exe"

        ' The installer is saved to the user's desktop and started, then chiusura is set before
        ' the application exits.
        client.DownloadFile(url, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Setup TimbraCam.exe")

        Dim p As New Process

        Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Setup TimbraCam.exe")

        p.Close()

        chiusura = True

        Application.Exit()
    End Sub

    Private Sub GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Click
        Timer1.Stop()


        TopMost = False
        Form6.Show()

        Form6.TextBox2.Text = "18"
    End Sub

    ''' <summary>
    ''' Returns the entries left for a code: 9999 means no limit and 0 means blocked, which is how
    ''' esegui reads it. A non-empty date in column 2 that is already past gives 0, and a date not
    ''' yet past returns 9999 without looking at column 3.
    ''' </summary>
    Public Function ControllaLimite(ByVal cod As String) As Short
        Dim LimiteTessera As Short = 9999


        Dim sqlTessera As String = "SELECT * FROM [ElencoGT] WHERE Codice = '" & Replace(cod, "'", "''") & "'"
        Dim nu As Data.DataSet = GestioneDB.Seleziona(sqlTessera, destinazione & "\DB.s3db", "")


        Dim dataDiScadenza As Date

        ' A missing row or an unreadable date throws into the empty Catch, and the value set so
        ' far is returned, 9999 if none.
        Try

            If nu.Tables.Item(0).Rows(0).Item(2).ToString <> "" Then

                dataDiScadenza = nu.Tables.Item(0).Rows(0).Item(2).ToString


                If Today > dataDiScadenza Then
                    LimiteTessera = 0
                End If
            Else
                ' With no date, column 3 decides: empty gives 9999, "0" gives 0, and any other
                ' value is returned as the count. For example, "5" gives 5, and esegui then stores
                ' 4 after an entry.
                If nu.Tables.Item(0).Rows(0).Item(3).ToString = "" Then
                    LimiteTessera = 9999
                Else
                    If nu.Tables.Item(0).Rows(0).Item(3).ToString = "0" Then
                        LimiteTessera = 0
                    Else
                        LimiteTessera = nu.Tables.Item(0).Rows(0).Item(3)
                    End If
                End If

            End If

        Catch ex As Exception

        End Try
        Return LimiteTessera
    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        ' TextBox1 stays read-only while aggInOutEl and popolalista run, so no code can be entered
        ' during the refresh.
        Label3.Text = "Aggiornamento dati in corso.."
        TextBox1.ReadOnly = True

        aggInOutEl("")

        popolalista()
        TextBox1.ReadOnly = False
        Label3.Text = ""

    End Sub

    ''' <summary>
    ''' esegui restarts Timer8 after each InOut insert when VisuPers and AgEl are "Si". The tick
    ''' does not stop the timer, so the refresh keeps repeating at its interval.
    ''' </summary>
    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        TextBox1.ReadOnly = True
        aggInOutEl("")

        popolalista()
        TextBox1.ReadOnly = False


    End Sub
End Class
