' Startup for the main form: it reads local marker and settings files, picks branding and limits,
' wires optional camera, RFID, custom clock-in formats and the InOut helper, and then makes sure
' the SQLite databases under destinazione hold every table and column later code queries. Files
' read from Application.StartupPath belong to the program folder; files read from destinazione
' belong to the data folder, which must be settled first. For each table, GestioneDB.controlla is
' used as an existence test: when it returns True the stored flag is read, otherwise the table is
' created and given a default row. aggiustaMonitor moves controls for a fixed screen size, and
' elenco looks up the code typed in TextBox1 in a semicolon-separated list.
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Drawing.Bitmap
Imports System.Drawing.Drawing2D
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports ZXing
Imports ZXing.Common
Imports System.Data.SQLite
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the data folder is resolved before any file under destinazione is read,
    ''' limits are set before the client override raises them, and the database tables are checked
    ''' before the flags stored in them are used.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts as "No" so that AgEl only becomes "Si" when the AgEl table row holds "Si".
        AgEl = "No"
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf Me.Handler_SessionEnding
        usernome = System.Environment.UserName
        chiusura = False
        pwAmm()
        saltValue = "SALT_PLACEHOLDER"
        hashAlgorithm = "SHA1"
        passwordIterations = 2
        initVector = "IV_PLACEHOLDER16"
        keySize = 256
        decripta()
        Dim AA As Integer
        Dim CC, LunCod, LunCar1, LunCar2, Letto As String
        Dim a = Application.StartupPath
        ' destinazione may already hold a value when this runs; an empty value, or one naming a
        ' folder that does not exist, falls back to GiorniPresenze under the startup folder.
        If destinazione = "" Then destinazione = a & System.IO.Path.DirectorySeparatorChar & "GiorniPresenze"
        If Directory.Exists(destinazione) Then
        Else
            destinazione = a & System.IO.Path.DirectorySeparatorChar & "GiorniPresenze"
        End If
        decriptaImpostazioni()
        ' Missing settings default to "Si", so by default the form is shown without a border and
        ' not given a minimize box.
        If PrimoPiano = "" Then PrimoPiano = "Si"
        If PassUscita = "" Then PassUscita = "Si"
        If PrimoPiano <> "Si" Then
            MinimizeBox = True
        Else
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
        End If
        centra(Label2)
        centra(Label3)
        centra(PictureBox1)
        centra(Panel1)
        centra(GroupBox2)
        ' Heights follow the form height, e.g. a form 768 high gives GroupBox1 698 and ListBox1
        ' 672.
        AA = Me.Height
        GroupBox1.Height = AA - 70
        ListBox1.Height = AA - 96
        ListBox1.DrawMode = DrawMode.OwnerDrawFixed
        Label3.Text = ""
        maxComm = 5
        controllaPassword2()
        ' ":" is the default separator before controllaSeparator runs; it is also the separator
        ' used to build oravilla further down, e.g. "06:37:00".
        separatoree = ":"
        controllaSeparator()
        ' maxDip caps how many lines elenco reads from Elenco.csv: 5000 when Versione is "1",
        ' otherwise 3.
        If Versione = "1" Then
            maxDip = 5000
            maxComm = 10000
        Else
            maxDip = 3
        End If

        ' The presence of this file alone makes TextBox1 show the typed characters instead of
        ' masking them.
        If IO.File.Exists(Application.StartupPath & "\colata.txt") Then
            TextBox1.PasswordChar = Nothing
        End If
        If IO.File.Exists(Application.StartupPath & "\Villa.txt") Then
            opzioneX = "Villa"
            oggiX = Today.ToString
        End If
        ' Checked after Villa.txt, so if both files exist opzioneX ends as "bari" while oggiX
        ' keeps the date set by the Villa branch.
        If IO.File.Exists(Application.StartupPath & "\bari.txt") Then
            opzioneX = "bari"
        End If
        ' Only the first line of Op.txt is used; it is kept in OpzioneCliente and selects a
        ' client-specific logo, menu visibility, limit or flag.
        If IO.File.Exists(Application.StartupPath & "\Op.txt") Then
            Dim fp As New StreamReader(Application.StartupPath & "\Op.txt")
            CC = fp.ReadLine
            OpzioneCliente = CC
            fp.Close()
            If CC = "Prinonia" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & "\TECNO.jpg")
                centra(PictureBox1)
                MenuStrip1.Visible = False
                maxComm = 30000
                Rompi = "Prinonia"
            ElseIf CC = "Gianni" Then
                PictureBox1.Image = New Bitmap(Application.StartupPath & "\Logo_gianni.jpg")
                centra(PictureBox1)
            ElseIf CC = "MT" Then
                MT = True
            End If
        End If
        ' The custom clock-in format needs both the marker file and Versione "1"; its first two
        ' lines become FormatoPers and FormatoIO.
        If IO.File.Exists(Application.StartupPath & "\TimbraturaPers.txt") And Versione = "1" Then
            TimbraturaPers = True
            Dim fpp As New StreamReader(Application.StartupPath & "\TimbraturaPers.txt")
            FormatoPers = fpp.ReadLine
            FormatoIO = fpp.ReadLine
            fpp.Close()
            Menu2.Visible = True
            If IO.File.Exists(Application.StartupPath & "\TimbraturaPercorso.txt") Then
                Dim fc As New StreamReader(Application.StartupPath & "\TimbraturaPercorso.txt")
                FormatoFile = fc.ReadLine
                fc.Close()
            Else
                ' With no saved path, loading pauses on a modal Form21 until the user closes it.
                MsgBox("Inserire il percorso del file di timbratura personalizzato")
                Form21.ShowDialog()
            End If
        Else
            Menu2.Visible = False
        End If
        ' Checked after the client branches, so a generic Logo.jpg replaces any client logo loaded
        ' above.
        If IO.File.Exists(Application.StartupPath & "\Logo.jpg") Then
            PictureBox1.Image = New Bitmap(Application.StartupPath & "\Logo.jpg")
            centra(PictureBox1)
        End If
        If IO.File.Exists(Application.StartupPath & "\Tolleranza.txt") Then
            Dim ftol As New StreamReader(Application.StartupPath & "\Tolleranza.txt")
            Dim tollerate As String = ftol.ReadLine
            ftol.Close()
            ' The first line must be a whole number of minutes, e.g. "10" gives TolleranzaMinuti =
            ' 10.
            TolleranzaMinuti = CInt(tollerate)
        End If
        ' The device list is loaded before the saved camera name is read; IdentificaCam is called
        ' only for a non-empty name.
        LoadDevicesToCombobox()
        If IO.File.Exists(Application.StartupPath & "\Camma.txt") Then
            Dim fc As New StreamReader(Application.StartupPath & "\Camma.txt")
            CamScelta = fc.ReadLine
            fc.Close()
            If CamScelta <> "" Then
                IdentificaCam()
            End If
        End If

        If IO.File.Exists(Application.StartupPath & "\RFID.txt") Then
            Dim fr As New StreamReader(Application.StartupPath & "\RFID.txt")
            PortaRFID = fr.ReadLine
            fr.Close()
            ' idtronics is set only when both RFID.txt and PenRFID.txt exist, and PortaIDT is read
            ' only inside that case.
            If IO.File.Exists(Application.StartupPath & "\PenRFID.txt") Then
                idtronics = True
                If IO.File.Exists(Application.StartupPath & "\PortaIDT.txt") Then
                    Dim fid As New StreamReader(Application.StartupPath & "\PortaIDT.txt")
                    PortaIDT = fid.ReadLine
                    fid.Close()
                End If
            End If
        End If

        ' Read from the data folder; Turni is True only when the first line is exactly "Si", and
        ' False for any other text or a missing file.
        If IO.File.Exists(destinazione & "\turni.txt") Then
            Dim fturni As New StreamReader(destinazione & "\turni.txt")
            Dim valoreTurni As String = fturni.ReadLine
            fturni.Close()
            If valoreTurni = "Si" Then
                Turni = True
            Else
                Turni = False
            End If
        Else
            Turni = False
        End If

        ' A line that cannot be converted is ignored by the empty Catch, leaving LunCodAlt at its
        ' previous value.
        If IO.File.Exists(Application.StartupPath & "\luncod.txt") Then
            Try
                Dim fluncod As New StreamReader(Application.StartupPath & "\luncod.txt")
                LunCod = fluncod.ReadLine
                fluncod.Close()
                LunCodAlt = CInt(LunCod)
            Catch ex As Exception

            End Try

        End If
        If IO.File.Exists(Application.StartupPath & "\OpCommessa.txt") Then
            Try
                Dim fcom As New StreamReader(Application.StartupPath & "\OpCommessa.txt")
                Dim cominte As String = fcom.ReadLine
                fcom.Close()
                ' CBool accepts text such as "True", "False" or a number ("0" is False, any other
                ' number True); other text leaves CommessaLunga unchanged.
                CommessaLunga = CBool(cominte)
            Catch ex As Exception

            End Try
        End If

        ' A notice file in the data folder is loaded after the local one and replaces it when both
        ' exist; a load error is shown as its text in the box.
        If IO.File.Exists(Application.StartupPath & "\avvisi.rtf") Then
            Try
                RichTextBox1.LoadFile(Application.StartupPath & "\avvisi.rtf")
            Catch ex As Exception
                RichTextBox1.Text = ex.ToString
            End Try
        End If

        If IO.File.Exists(destinazione & "\avvisi.rtf") Then
            Try
                RichTextBox1.LoadFile(destinazione & "\avvisi.rtf")
            Catch ex As Exception
                RichTextBox1.Text = ex.ToString
            End Try
        End If


        If IO.File.Exists(destinazione & "\immag.txt") Then
            Dim ff As New StreamReader(destinazione & "\immag.txt")
            Letto = ff.ReadLine
            ff.Close()
            ' lafacciamo changes only when immag.txt exists; then only "Si" makes it True.
            If Letto = "Si" Then
                lafacciamo = True
            Else
                lafacciamo = False
            End If
        End If

        Try
            If IO.File.Exists(destinazione & "\inout.txt") Then
                Dim ff As New StreamReader(destinazione & "\inout.txt")
                Letto = ff.ReadLine
                ff.Close()
                ' ReadLine returns Nothing for an empty file, and VB compares Nothing equal to "",
                ' so an empty inout.txt sets InOut to False.
                If Letto <> "" Then
                    Dim myProcessarray() As Process
                    myProcessarray = Process.GetProcessesByName("InOutAgg")
                    ' The helper InOutAgg.exe is started from the data folder only when no process
                    ' of that name is running and the file exists; when one is running, CH.txt is
                    ' overwritten with "NO" instead.
                    If myProcessarray.Length = 0 Then
                        Dim prcs As New Process()
                        Dim CartellaAgg As String = destinazione & "\InOutAgg.exe"
                        prcs.StartInfo.FileName = CartellaAgg
                        If IO.File.Exists(CartellaAgg) Then prcs.Start()
                    Else
                        Dim swCH As New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "CH.txt", False)
                        swCH.WriteLine("NO")
                        swCH.Close()
                    End If
                    ' Any exception in this block skips the assignments, leaving InOut at its
                    ' previous value.
                    InOut = True
                    AggiornaElencoInOut()
                Else
                    InOut = False
                End If
            End If
        Catch ex As Exception

        End Try

        ' VisuPers chooses the staff list: "Si" shows it, "Con timbratura" shows it and also sets
        ' contimbratura, and any other value hides it.
        If VisuPers = "Si" Then
            GroupBox1.Visible = True
            popolalista()
        ElseIf VisuPers = "Con timbratura" Then
            GroupBox1.Visible = True
            contimbratura = True
            popolalista()
        Else
            GroupBox1.Visible = False
        End If

        NumCaratteri = controllaCaratteri()
        ' Timer1 only gets its one-second interval here; Timer2 and Timer5 are the timers started
        ' at this point.
        Timer1.Interval = 1000
        Timer2.Start()

        Timer5.Start()
        riparti()
        TextBox1.Focus()
        prova = ""
        Try
            oravilla = "06" & separatoree & "37" & separatoree & "00"
        Catch ex As Exception
        End Try

        'azioni db sqlite -----------------------------------------------------------------------------------------------------
        Try
            ' Each base table is created only when controlla reports it missing, so repeated
            ' starts leave existing data alone.
            If GestioneDB.controlla("SELECT * FROM [Elenco]", destinazione & "\DB.s3db") Then
            Else
                ' The Timbrature definition already includes locale and Note, so the ALTER steps
                ' further down only touch databases created before those columns existed.
                LunCar2 = "CREATE TABLE [Elenco] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Nominativo] vARCHAR(40)  NULL, [Password] vARCHAR(6) NULL, [CodiceFiscale] vARCHAR(16) NULL);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            End If
            If GestioneDB.controlla("SELECT * FROM [Timbrature]", destinazione & "\InOut.s3db") Then
            Else
                LunCar2 = "CREATE TABLE [Timbrature] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [CodDip] vARCHAR(20)  NULL, [Nome] vARCHAR(40)  NULL, [GMT] vARCHAR(10)  NULL, [IO] vARCHAR(2)  NULL, [DataOra] vARCHAR(30)  NULL, [locale] vARCHAR(30) NULL, [Note] vARCHAR(50) NULL);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
            End If
            If GestioneDB.controlla("SELECT * FROM [Salvati]", destinazione & "\Salvati.s3db") Then
            Else
                LunCar2 = "CREATE TABLE [Salvati] ([ID] INTEGER  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\Salvati.s3db", "")
            End If
        Catch ex As Exception

        End Try
        Try
            If GestioneDB.controlla("SELECT * FROM [FinPri]", destinazione & "\DB.s3db") Then
                LunCar1 = "SELECT * FROM [FinPri]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                ' The stored value is read from the first column of the first row; on a new
                ' database the row 'No' is inserted, but FinPri is not assigned in that branch.
                FinPri = dsRec.Tables(0).Rows(0)(0)
            Else
                LunCar2 = "CREATE TABLE [FinPri] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
                LunCar2 = "INSERT INTO [FinPri] (Codice) VALUES ('No')"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            End If

        Catch ex As Exception

        End Try

        aggiustaMonitor()

        Try
            If GestioneDB.controlla("SELECT * FROM [Sede]", destinazione & "\InOut.s3db") Then

            Else
                'db aggiornato
                LunCar2 = "CREATE TABLE [Sede] ([Codice] vARCHAR(10)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
                ' Sede gets one row with an empty code so later reads find a row.
                LunCar2 = "INSERT INTO [Sede] (Codice) VALUES ('')"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
            End If
        Catch ex As Exception

        End Try
        Try
            If GestioneDB.controlla("SELECT * FROM [TipoAgg]", destinazione & "\InOut.s3db") Then
                LunCar1 = "SELECT * FROM [TipoAgg]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\InOut.s3db", "")
                ' tipoAgg is 2 only when the stored text is exactly "ogni 2 minuti" and 1 for any
                ' other text; a new table gets that text, but tipoAgg is not set in that branch.
                If dsRec.Tables(0).Rows(0)(0) = "ogni 2 minuti" Then
                    tipoAgg = 2
                Else
                    tipoAgg = 1
                End If
            Else
                'db aggiornato
                LunCar2 = "CREATE TABLE [TipoAgg] ([Codice] vARCHAR(20)  NULL PRIMARY KEY);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
                LunCar2 = "INSERT INTO [TipoAgg] (Codice) VALUES ('ogni 2 minuti')"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
            End If
        Catch ex As Exception

        End Try

        Try
            If GestioneDB.controlla("SELECT * FROM [UsciteAuto]", destinazione & "\DB.s3db") Then
                LunCar1 = "SELECT * FROM [UsciteAuto]"
                Dim usciteauto = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                ' Columns 1 to 4 follow the CREATE order below: Ora1, Uscita1, Ora2, Uscita2
                ' become UA1 to UA4; column 0 is Codice.
                UA1 = usciteauto.Tables(0).Rows(0)(1)
                UA2 = usciteauto.Tables(0).Rows(0)(2)
                UA3 = usciteauto.Tables(0).Rows(0)(3)
                UA4 = usciteauto.Tables(0).Rows(0)(4)
            Else
                'db aggiornato
                LunCar2 = "CREATE TABLE [UsciteAuto] ([Codice] vARCHAR(20)  NULL PRIMARY KEY, [Ora1] vARCHAR(40)  NULL, [Uscita1] vARCHAR(40)  NULL, [Ora2] vARCHAR(40)  NULL, [Uscita2] vARCHAR(40)  NULL);"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
                LunCar2 = "INSERT INTO [UsciteAuto] (Codice, Ora1, Uscita1, Ora2, Uscita2) VALUES ('1', '', '', '', '')"
                GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            End If
        Catch ex As Exception

        End Try
        If GestioneDB.controlla("SELECT * FROM [Commesse]", destinazione & "\DB.s3db") Then
            ' non faccio nulla
        Else
            'db aggiornato
            LunCar2 = "CREATE TABLE [Commesse] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Descrizione] vARCHAR(40)  NULL, [CodiceAlternativo] vARCHAR(16) NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        ' MN, AgOr, GestioneLimite and AgEl share one layout: a row ('01', value) where only a Val
        ' of "Si" turns the feature on, and a new table gets 'No'.
        If GestioneDB.controlla("SELECT * FROM [MN]", destinazione & "\DB.s3db") Then
            Try
                LunCar1 = "SELECT * FROM [MN]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                If dsRec.Tables(0).Rows(0)(1) = "Si" Then
                    menuNascosto = "Si"
                    ' A hidden menu overrides the earlier visibility choice for MenuStrip1.
                    MenuStrip1.Visible = False
                End If
            Catch ex As Exception

            End Try
        Else
            LunCar2 = "CREATE TABLE [MN] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            LunCar2 = "INSERT INTO [MN] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        If GestioneDB.controlla("SELECT * FROM [AgOr]", destinazione & "\DB.s3db") Then
            Try
                LunCar1 = "SELECT * FROM [AgOr]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                If dsRec.Tables(0).Rows(0)(1) = "Si" Then
                    AgOr = "Si"
                End If
            Catch ex As Exception

            End Try
        Else
            LunCar2 = "CREATE TABLE [AgOr] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            LunCar2 = "INSERT INTO [AgOr] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If


        ' Selecting the column is used as the test; when controlla reports False the column is
        ' added to an existing table.
        If GestioneDB.controlla("SELECT locale FROM [Timbrature]", destinazione & "\InOut.s3db") Then
            ' non faccio nulla
        Else
            LunCar2 = "ALTER TABLE Timbrature ADD locale vARCHAR(20) NULL;"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
        End If

        If GestioneDB.controlla("SELECT CodiceAlternativo FROM [Commesse]", destinazione & "\DB.s3db") Then
            ' non faccio nulla
        Else
            LunCar2 = "ALTER TABLE Commesse ADD CodiceAlternativo vARCHAR(16) NULL;"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        If GestioneDB.controlla("SELECT * FROM [ElencoGT]", destinazione & "\DB.s3db") Then
            ' non faccio nulla
        Else
            LunCar2 = "CREATE TABLE [ElencoGT] ([Codice] vARCHAR(6)  NULL PRIMARY KEY, [Nominativo] vARCHAR(40)  NULL, DataLimite vARCHAR(10) NULL, EntrateLimite INTEGER NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        If GestioneDB.controlla("SELECT * FROM [GestioneLimite]", destinazione & "\DB.s3db") Then
            Try
                LunCar1 = "SELECT * FROM [GestioneLimite]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                If dsRec.Tables(0).Rows(0)(1) = "Si" Then
                    GestioneLimiteIngressi = True
                End If
            Catch ex As Exception

            End Try
        Else
            LunCar2 = "CREATE TABLE [GestioneLimite] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            LunCar2 = "INSERT INTO [GestioneLimite] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        If GestioneDB.controlla("SELECT * FROM [AgEl]", destinazione & "\DB.s3db") Then
            Try
                LunCar1 = "SELECT * FROM [AgEl]"
                Dim dsRec = GestioneDB.Seleziona(LunCar1, destinazione & "\DB.s3db", "")
                If dsRec.Tables(0).Rows(0)(1) = "Si" Then
                    AgEl = "Si"
                End If
            Catch ex As Exception

            End Try
        Else
            LunCar2 = "CREATE TABLE [AgEl] ([Codice] vARCHAR(2)  NULL, [Val] vARCHAR(2)  NULL);"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
            LunCar2 = "INSERT INTO [AgEl] ([Codice], [Val]) VALUES ('01', 'No')"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\DB.s3db", "")
        End If

        ' The combined refresh runs only when InOut, the staff list and AgEl are all on; TextBox1
        ' is read-only while aggInOutEl and popolalista run and is writable again afterwards.
        If InOut = True And VisuPers = "Si" And AgEl = "Si" Then
            Button4.Visible = True
            Timer8.Start()
            TextBox1.ReadOnly = True
            aggInOutEl("")
            popolalista()
            TextBox1.ReadOnly = False
        ElseIf InOut = True Then
            aggInOutEl("")
        End If

        If GestioneDB.controlla("SELECT Note FROM [Timbrature]", destinazione & "\InOut.s3db") Then
            ' non faccio nulla
        Else
            LunCar2 = "ALTER TABLE Timbrature ADD Note vARCHAR(50) NULL;"
            GestioneDB.Aggiorna(LunCar2, destinazione & "\InOut.s3db", "")
        End If
        '-----------------------------------------------------------------------------------------------------------------------
        Timer7.Start()

    End Sub
    ''' <summary>
    ''' Only the first line of Display.txt matters; "800x600" moves controls to fixed Y positions
    ''' and narrows GroupBox1, and any other value or a missing file leaves the layout unchanged.
    ''' </summary>
    Public Sub aggiustaMonitor()
        If IO.File.Exists(Application.StartupPath & "\Display.txt") Then
            Dim fd As New StreamReader(Application.StartupPath & "\Display.txt")
            Dim ris As String = fd.ReadLine
            fd.Close()
            If ris = "800x600" Then
                Panel1.Location = New System.Drawing.Point(Panel1.Location.X, 202)
                Label2.Location = New System.Drawing.Point(Label2.Location.X, 279)
                Label3.Location = New System.Drawing.Point(Label3.Location.X, 351)
                GroupBox2.Location = New System.Drawing.Point(GroupBox2.Location.X, 382)
                centra(Label2, 132)
                centra(Label3, 132)
                centra(PictureBox1, 132)
                centra(Panel1, 132)
                centra(GroupBox2, 132)
                ' The list height is recomputed from the form height, as in Form1_Load, e.g. 600
                ' gives 530.
                Dim xd As Integer = Me.Height
                GroupBox1.Height = xd - 70
                GroupBox1.Width = 130
                ListBox1.DrawMode = DrawMode.OwnerDrawFixed
            ElseIf ris = "1024x768" Then

            Else

            End If


        End If

    End Sub
    ''' <summary>
    ''' Reads Elenco.csv in the data folder line by line and returns the semicolon-separated fields
    ''' of the first line whose first field, upper-cased, equals TextBox1.Text.
    ''' </summary>
    Public Function elenco() As String()
        Try
            Dim whereIsFile As String = destinazione
            Dim fi As New StreamReader(whereIsFile & System.IO.Path.DirectorySeparatorChar & "Elenco.csv")
            Dim riga As String = ""
            Dim q As Short = 0
            Dim campi() As String
            Dim trovato As Boolean
            Do
                q = q + 1
                riga = fi.ReadLine
                campi = riga.Split(";")
                ' Only the file side is upper-cased, so a typed "a12" does not match a line
                ' starting "A12" while "A12" does.
                If campi(0).ToUpper = TextBox1.Text Then
                    trovato = True
                    Exit Do
                End If
            Loop While (Not fi.EndOfStream) And q <> maxDip
            fi.Close()
            If trovato = True Then
                Return campi
            Else
                ' No match gives the two-item array {"niente", "niente"}, so callers always
                ' receive at least two fields.
                riga = "niente;niente"
                campi = riga.Split(";")
                Return campi
            End If
        Catch ex As Exception

        End Try
        ' Reached only after an exception, such as a missing file or an empty one (ReadLine
        ' returns Nothing and Split then throws), so callers must handle Nothing.
        Return Nothing
    End Function
End Class
