Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms for the tests: one UI thread for all of them (VB default form
''' instances belong to the thread that made them), a fresh program folder for each test,
''' and a timer that answers the modal message boxes and forms the program opens.
''' </summary>
Public Module Ambiente
    Private ReadOnly coda As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private WithEvents risponditore As System.Windows.Forms.Timer
    Public ReadOnly Messaggi As New List(Of String)
    ' How the message boxes are answered.
    Public Risposta As DialogResult = DialogResult.Yes
    ' Actions to run on a form once it is open, by the name of the form's type.
    Private ReadOnly reazioni As New List(Of KeyValuePair(Of String, Action(Of Form)))
    Private amminOriginale As String

    Public ReadOnly Property Cartella As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public ReadOnly Property Dati As String
        Get
            Return Path.Combine(Cartella, "GiorniPresenze")
        End Get
    End Property

    ' The program's default form instances (they live in the program's My.Forms).
    Public ReadOnly Property Form1 As TimbraCam.Form1
        Get
            Return TimbraCam.My.MyProject.Forms.Form1
        End Get
    End Property

    Public ReadOnly Property Form2 As TimbraCam.Form2
        Get
            Return TimbraCam.My.MyProject.Forms.Form2
        End Get
    End Property

    Public ReadOnly Property Form3 As TimbraCam.Form3
        Get
            Return TimbraCam.My.MyProject.Forms.Form3
        End Get
    End Property

    Public ReadOnly Property Form4 As TimbraCam.Form4
        Get
            Return TimbraCam.My.MyProject.Forms.Form4
        End Get
    End Property

    Public ReadOnly Property Form5 As TimbraCam.Form5
        Get
            Return TimbraCam.My.MyProject.Forms.Form5
        End Get
    End Property

    Public ReadOnly Property Form6 As TimbraCam.Form6
        Get
            Return TimbraCam.My.MyProject.Forms.Form6
        End Get
    End Property

    Public ReadOnly Property Form7 As TimbraCam.Form7
        Get
            Return TimbraCam.My.MyProject.Forms.Form7
        End Get
    End Property

    Public ReadOnly Property Form8 As TimbraCam.Form8
        Get
            Return TimbraCam.My.MyProject.Forms.Form8
        End Get
    End Property

    Public ReadOnly Property Form9 As TimbraCam.Form9
        Get
            Return TimbraCam.My.MyProject.Forms.Form9
        End Get
    End Property

    Public ReadOnly Property Form10 As TimbraCam.Form10
        Get
            Return TimbraCam.My.MyProject.Forms.Form10
        End Get
    End Property

    Public ReadOnly Property Form12 As TimbraCam.Form12
        Get
            Return TimbraCam.My.MyProject.Forms.Form12
        End Get
    End Property

    Public ReadOnly Property Form13 As TimbraCam.Form13
        Get
            Return TimbraCam.My.MyProject.Forms.Form13
        End Get
    End Property

    Public ReadOnly Property Form14 As TimbraCam.Form14
        Get
            Return TimbraCam.My.MyProject.Forms.Form14
        End Get
    End Property

    Public ReadOnly Property Form16 As TimbraCam.Form16
        Get
            Return TimbraCam.My.MyProject.Forms.Form16
        End Get
    End Property

    Public ReadOnly Property Form17 As TimbraCam.Form17
        Get
            Return TimbraCam.My.MyProject.Forms.Form17
        End Get
    End Property

    Public ReadOnly Property Form18 As TimbraCam.Form18
        Get
            Return TimbraCam.My.MyProject.Forms.Form18
        End Get
    End Property

    Public ReadOnly Property Form20 As TimbraCam.Form20
        Get
            Return TimbraCam.My.MyProject.Forms.Form20
        End Get
    End Property

    Public ReadOnly Property Form21 As TimbraCam.Form21
        Get
            Return TimbraCam.My.MyProject.Forms.Form21
        End Get
    End Property

    Public ReadOnly Property Form26 As TimbraCam.Form26
        Get
            Return TimbraCam.My.MyProject.Forms.Form26
        End Get
    End Property

    Public ReadOnly Property Form27 As TimbraCam.Form27
        Get
            Return TimbraCam.My.MyProject.Forms.Form27
        End Get
    End Property

    Public ReadOnly Property Form28 As TimbraCam.Form28
        Get
            Return TimbraCam.My.MyProject.Forms.Form28
        End Get
    End Property

    Public ReadOnly Property Form30 As TimbraCam.Form30
        Get
            Return TimbraCam.My.MyProject.Forms.Form30
        End Get
    End Property

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Sub UI(ByVal azione As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Ciclo)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim errore As Exception = Nothing
        Dim fatto As New ManualResetEventSlim(False)
        coda.Add(Sub()
                     Try
                         azione()
                     Catch ex As Exception
                         errore = ex
                     End Try
                     fatto.Set()
                 End Sub)
        If Not fatto.Wait(TimeSpan.FromSeconds(120)) Then Throw New TimeoutException("UI bloccata")
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
    End Sub

    Private Sub Ciclo()
        risponditore = New System.Windows.Forms.Timer()
        risponditore.Interval = 100
        risponditore.Start()
        While True
            Dim azione As Action = Nothing
            If coda.TryTake(azione, 20) Then azione()
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Pumps the UI until the condition holds (on the UI thread).</summary>
    Public Function Attendi(ByVal condizione As Func(Of Boolean), Optional ByVal secondi As Integer = 15) As Boolean
        Dim limite As DateTime = DateTime.Now.AddSeconds(secondi)
        While DateTime.Now < limite
            If condizione() Then Return True
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condizione()
    End Function

    ''' <summary>When a form whose type has this name (e.g. a toolkit dialog) is open, runs the action on it once.</summary>
    Public Sub QuandoApertoNome(ByVal tipo As String, ByVal azione As Action(Of Form))
        reazioni.Add(New KeyValuePair(Of String, Action(Of Form))(tipo, azione))
    End Sub

    ''' <summary>When a form of type T is open, runs the action on it once.</summary>
    Public Sub QuandoAperto(Of T As Form)(ByVal azione As Action(Of T))
        QuandoApertoNome(GetType(T).Name, Sub(f) azione(CType(f, T)))
    End Sub

    Private Sub risponditore_Tick(sender As Object, e As EventArgs) Handles risponditore.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messaggi.Add(CStr(campo.GetValue(f)))
                f.DialogResult = Risposta
                f.Close()
                Exit For
            End If
            For Each r In reazioni.ToList()
                If r.Key = f.GetType().Name AndAlso f.Visible Then
                    reazioni.Remove(r)
                    ' Run outside the tick, so that a message box it opens is answered too.
                    f.BeginInvoke(r.Value, f)
                End If
            Next
        Next
    End Sub

    Public Const PortaInOut As Integer = 18180
    Public Const PortaSntp As Integer = 18223
    Private servizio As Process

    ''' <summary>The InOut stand-in's folder (what it is given, and the stamps it stores).</summary>
    Public ReadOnly Property InOut As String
        Get
            Return Path.Combine(Cartella, "inout")
        End Get
    End Property

    ''' <summary>Starts the online services' stand-in once; the program reaches it through http_proxy.</summary>
    Private Sub AvviaServizio()
        If servizio IsNot Nothing Then Return
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & PortaInOut)
        Directory.CreateDirectory(InOut)
        Dim info As New ProcessStartInfo("mono", "InOutServer.exe --porta " & PortaInOut & " --porta-sntp " & PortaSntp & " --cartella " & InOut)
        info.UseShellExecute = False
        info.WorkingDirectory = Cartella
        info.RedirectStandardOutput = True
        servizio = Process.Start(info)
        servizio.BeginOutputReadLine()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(o, e) servizio.Kill()
        Thread.Sleep(1500)
    End Sub

    ''' <summary>Closes every form and drops the default instances, as after the program ends.</summary>
    Public Sub Chiudi()
        UI(Sub()
               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                   f.Dispose()
               Next
               Dim f1 As TimbraCam.Form1 = TimbraCam.My.MyProject.Forms.m_Form1
               If f1 IsNot Nothing Then
                   Dim th As Thread = CType(GetType(TimbraCam.Form1).GetField("decodingThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f1), Thread)
                   th.Abort()
               End If
               For Each p As PropertyInfo In GetType(TimbraCam.My.MyProject.MyForms).GetProperties()
                   If p.CanWrite Then p.SetValue(TimbraCam.My.MyProject.Forms, Nothing)
               Next
               Messaggi.Clear()
               reazioni.Clear()
               Risposta = DialogResult.Yes
           End Sub)
    End Sub

    ''' <summary>A fresh program folder: shipped files only, no settings, no forms open.</summary>
    Public Sub Nuovo()
        AvviaServizio()
        Chiudi()
        For Each f As String In Directory.GetFiles(InOut)
            File.Delete(f)
        Next
        Environment.SetEnvironmentVariable("TIMBRACAM_SNTP_HOST", Nothing)
        Environment.SetEnvironmentVariable("TIMBRACAM_SNTP_PORT", Nothing)
        If amminOriginale Is Nothing Then amminOriginale = File.ReadAllText(Path.Combine(Cartella, "Ammin.txt"))
        File.WriteAllText(Path.Combine(Cartella, "Ammin.txt"), amminOriginale)
        File.WriteAllText(Path.Combine(Cartella, "sb.txt"), "")
        For Each nome As String In {"dest.txt", "Impostazioni.txt", "luncod.txt", "Tolleranza.txt", "Camma.txt", "Display.txt", "OpCommessa.txt", "TimbraturaPercorso.txt", "TimbraturaPers.txt", "foto.txt", "è64.txt"}
            File.Delete(Path.Combine(Cartella, nome))
        Next
        If Directory.Exists(Path.Combine(Cartella, "webcam")) Then Directory.Delete(Path.Combine(Cartella, "webcam"), True)
        If Directory.Exists(Dati) Then Directory.Delete(Dati, True)
        Directory.CreateDirectory(Dati)
        File.WriteAllText(Path.Combine(Dati, "PW.txt"), "123456")
        File.WriteAllText(Path.Combine(Dati, "Elenco.csv"), "")
        TimbraCam.Module2.PresentiOnline = ""
        ' The stamps already sent today, as a new start of the program knows them: none.
        GetType(TimbraCam.Form1).Assembly.GetType("TimbraCam.Module2").GetField("GiàControllati", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, "*")
    End Sub

    ''' <summary>Ends the program and starts it again on the same files.</summary>
    Public Sub Riavvia()
        Chiudi()
        Avvia()
    End Sub

    ''' <summary>Starts the terminal as Module1.Main does (tray icon, then Form1).</summary>
    Public Sub Avvia()
        UI(Sub()
               GetType(TimbraCam.Form1).Assembly.GetType("TimbraCam.Module1").GetMethod("Init", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
               TimbraCam.Module1.nfiIcona.Visible = True
               Form1.Show()
               Attendi(Function() Form1.Visible, 5)
           End Sub)
    End Sub

    ''' <summary>Adds employees to Elenco (DB.s3db) and Elenco.csv, as Form9 leaves them.</summary>
    Public Sub Dipendente(ByVal codice As String, ByVal nome As String, Optional ByVal password As String = "", Optional ByVal alternativo As String = "")
        Sql("INSERT INTO [Elenco] (Codice, Nominativo, Password, CodiceFiscale) VALUES (@p0, @p1, @p2, @p3)", "DB.s3db", codice, nome, password, alternativo)
        File.AppendAllText(Path.Combine(Dati, "Elenco.csv"), codice & ";" & nome & vbCrLf)
    End Sub

    Public Sub Sql(ByVal query As String, ByVal db As String, ByVal ParamArray valori() As Object)
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(Dati, db))
            conn.Open()
            Dim cmd As New System.Data.SQLite.SQLiteCommand(query, conn)
            For i As Integer = 0 To valori.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valori(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Tabella(ByVal query As String, ByVal db As String) As DataTable
        Return TimbraCam.GestioneDB.SelezionaParametri(query, Path.Combine(Dati, db)).Tables(0)
    End Function

    ''' <summary>Types a code into the main window's code box and waits for the stamp to finish.</summary>
    Public Sub Timbra(ByVal codice As String)
        ' Timer1 turns the window back to orange and clears the message: stopped, the result stays.
        Form1.Timer1.Stop()
        Form1.TextBox1.Text = ""
        Form1.Label3.Text = ""
        Form1.TextBox1.Text = codice
        Attendi(Function() Not Form1.Timer3.Enabled AndAlso Not Form1.TextBox1.ReadOnly, 15)
    End Sub

    Public ReadOnly Property FileOggi As String
        Get
            Return Path.Combine(Dati, Today.ToString("yyyy-MM"), Today.Day & ".csv")
        End Get
    End Property

End Module

Public Module Amministrazione
    ''' <summary>An Amministratore menu entry through the password gate (Form6), as a user does it.</summary>
    Public Sub Amministra(ByVal voce As ToolStripMenuItem, Optional ByVal password As String = "ASDFGH")
        voce.PerformClick()
        Form6.TextBox1.Text = password
        Form6.Button1.PerformClick()
    End Sub
End Module

''' <summary>Each test starts on a fresh program folder and ends with the program closed.</summary>
Public MustInherit Class ProvaTimbraCam
    Implements IDisposable

    Protected Sub New()
        Ambiente.Nuovo()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ambiente.Chiudi()
    End Sub
End Class
