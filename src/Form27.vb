Imports System.IO
Public Class Form27

    Private Sub Form27_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        ComboBox1.Items.Clear()
        Dim ds As DataSet = SelezionaParametri("SELECT * FROM [Elenco] ORDER BY Nominativo", Form1.destinazione & "\DB.s3db")
        For Each r As DataRow In ds.Tables(0).Rows
            ComboBox1.Items.Add(r(0).ToString & " - " & r(1).ToString)
        Next
        DateTimePicker1.Value = Today
        DateTimePicker2.Value = Now
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If ComboBox1.Text = "" Then
            MsgBox("Selezionare una persona")
            Exit Sub
        End If
        Dim codice As String = ComboBox1.Text.Split(" "c)(0)
        Dim giorno As Date = DateTimePicker1.Value.Date
        Dim sep As String = Form1.separatoree
        Dim orario As String = DateTimePicker2.Value.ToString("HH") & sep & DateTimePicker2.Value.ToString("mm") & sep & DateTimePicker2.Value.ToString("ss")
        Dim cartella As String = Form1.destinazione & Path.DirectorySeparatorChar & giorno.ToString("yyyy-MM")
        If Not Directory.Exists(cartella) Then Directory.CreateDirectory(cartella)
        Dim file As String = cartella & Path.DirectorySeparatorChar & giorno.Day & ".csv"
        Dim righe As New List(Of String)
        If IO.File.Exists(file) Then
            For Each r As String In IO.File.ReadAllLines(file)
                If r.Length > 1 Then righe.Add(r)
            Next
        End If
        Dim trovata As Boolean = False
        For i As Integer = 0 To righe.Count - 1
            Dim campi As New List(Of String)(righe(i).Split(";"c))
            If campi(0) = codice Then
                ' Gli orari della riga restano in ordine.
                Dim orari As List(Of String) = campi.GetRange(1, campi.Count - 1).FindAll(Function(o) o <> "")
                orari.Add(orario)
                orari.Sort(StringComparer.Ordinal)
                righe(i) = codice & ";" & String.Join(";", orari)
                trovata = True
                Exit For
            End If
        Next
        If Not trovata Then righe.Add(codice & ";" & orario)
        Dim sw As New StreamWriter(file, False)
        For Each r As String In righe
            sw.Write(r & vbNewLine)
        Next
        sw.Close()
        MsgBox("Timbratura aggiunta correttamente")
        Me.Close()
    End Sub

    Private Sub Form27_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form6.Close()
        Form1.riparti()
    End Sub
End Class
