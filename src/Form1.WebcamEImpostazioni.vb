Imports ZXing
Imports System.IO
Imports System.Data.SQLite
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defaults to False.
    ''' </summary>
    Friend GestioneLimiteIngressi As Boolean = False
    Dim okag As Boolean = False
    Dim ultimoPresenti As String = ""
    Friend NotaCommessa As String = ""
    Friend tipoAgg As Short = 2
    ''' <summary>
    ''' Compared by ControllaVersione after the dots are removed, so "1.0" is read as the integer
    ''' 10.
    ''' </summary>
    Friend VersioneProgramma As String = "1.0"
    Friend contro As Boolean = False
    ''' <summary>
    ''' Read by controllaSeparator: ":" turns dots into colons in the monthly CSV files, and any
    ''' other value turns colons into dots.
    ''' </summary>
    Friend separatoree As String = ""
    Friend contimbratura As Boolean = False
    Friend ImprontaOK As Boolean = False
    Dim opzioneX As String = ""
    Dim MT As Boolean = False
    Friend AgEl As String = "Si"
    ''' <summary>
    ''' PWAmmin holds the first line of Ammin.txt as read by pwAmm. pwAmm2 decrypts it; it is never
    ''' compared in that stored form.
    ''' </summary>
    Friend FingerOp1 As String = "No", FingerOp2 As String = "No", FingerOp3 As String = "No", PWAmmin As String, menuNascosto As String = "No", AgOr As String = "No"
    Friend idtronics As Boolean = False
    Friend suElenco As Boolean = False
    ''' <summary>
    ''' Set only by chiuditi. FormClosed returns early when it is True, but only after its prova and
    ''' PassUscita branches have been checked.
    ''' </summary>
    Private chiusura As Boolean = False
    Friend CommessaLunga As Boolean = False
    Dim tastierino As Boolean = False
    Friend nienteRitardo As Boolean = False
    Friend primaCommessa As String = ""
    Friend NumCaratteri As Short = 6
    Friend TolleranzaMinuti As Short = 1
    Friend lafacciamo As Boolean = False
    Friend LunCodAlt As Short = 16
    ''' <summary>
    ''' Becomes True in decriptaImpostazioni only when inout.txt decrypts to a non-empty value. When
    ''' True, FormClosed writes CH.txt after the user confirms closing.
    ''' </summary>
    Friend InOut As Boolean = False
    ''' <summary>
    ''' The decrypted content of inout.txt, posted as the IDAzienda form field by
    ''' AggiornaElencoInOut.
    ''' </summary>
    Friend InOutID As String = ""
    Friend TimbraturaPers As Boolean = False
    Dim FormatoPers As String = "", FormatoIO As String = ""
    Dim testone As String = ""
    ''' <summary>
    ''' destinazione is the data folder decrypted from dest.txt; DB.s3db, Elenco.csv, Errore.txt,
    ''' CH.txt, inout.txt and the monthly folders are all built from it. PrimoPiano "Si" restores
    ''' TopMost in riparti, and PassUscita "Si" makes FormClosed relaunch the program.
    ''' </summary>
    Friend destinazione As String = "", PrimoPiano As String = "", PassUscita As String = "", VisuPers As String = "", Rompi As String = ""
    Friend UA1 As String = "", UA2 As String = "", UA3 As String = "", UA4 As String = ""
    ''' <summary>
    ''' Matched by exact string equality against device names in IdentificaCam.
    ''' </summary>
    Friend CamScelta As String = ""

    ''' <summary>
    ''' The decoding thread starts here, before any camera is selected. It just polls
    ''' currentBitmapForDecoding until IdentificaCam starts frames flowing into it.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        camDevices = New AForgeDemo.CameraDevices()
        ' One thread serves the whole form. DecodeBarcode loops forever, and only the Abort in
        ' OnClosing ends it.
        decodingThread = New Threading.Thread(New Threading.ThreadStart(AddressOf DecodeBarcode))
        ' Note: it's enough to create only one thread, which will take new frame and try to decode barcode:
        decodingThread.Start()
        ' hook to dispaly decoding result:
        AddHandler PictureBox1.Paint, AddressOf Me.pictureBox1_Paint
        ' create pen which will be used to draw result rectangle:
        resultRectPen = New Pen(Color.Green, 10)
    End Sub
    ''' <summary>
    ''' Draws the bounding box of the last decoded result's points, which are in image pixels. That
    ''' is why the note above requires SizeMode Normal.
    ''' </summary>
    Private Sub pictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' To use PictureBox shift its SizeMode from "StretchImage" to "Normal".
        ' Otherwise we should recalculate scale coefficients between Image's coordinate and Control coordinate.
        If currentResult Is Nothing Then Return
        If currentResult.ResultPoints Is Nothing OrElse currentResult.ResultPoints.Length <= 0 Then Return
        Dim resultPoints As ResultPoint() = currentResult.ResultPoints
        ' Starts as a 1x1 box at the first point, and the loop grows it. For points (10,20) and
        ' (50,5): X 50 is past Right 11, so Width becomes 40; Y 5 is above Top 20, so Y becomes 5
        ' and Height becomes 1+20-5=16. The result is (10,5,40,16).
        Dim area As Rectangle = New Rectangle(CInt((resultPoints(0).X)), CInt(resultPoints(0).Y), 1, 1)
        For Each resultPoint As ResultPoint In resultPoints
            If resultPoint.X < area.Left Then
                area = New Rectangle(CInt(resultPoint.X), area.Y, area.Width + area.X - CInt(resultPoint.X), area.Height)
            End If
            If resultPoint.X > area.Right Then
                area = New Rectangle(area.X, area.Y, CInt(resultPoint.X) - area.X, area.Height)
            End If
            If resultPoint.Y < area.Top Then
                area = New Rectangle(area.X, CInt(resultPoint.Y), area.Width, area.Height + area.Y - CInt(resultPoint.Y))
            End If
            If resultPoint.Y > area.Bottom Then
                area = New Rectangle(area.X, area.Y, area.Width, CInt(resultPoint.Y) - area.Y)
            End If
        Next resultPoint
        ' Draws on a new Graphics obtained from the control rather than on e.Graphics, and
        ' disposes it at the end of the Using block.
        Using g As Graphics = Me.PictureBox1.CreateGraphics()
            g.DrawRectangle(Me.resultRectPen, area)
        End Using

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call runs first so that Closing handlers can set e.Cancel. The cleanup below
        ' only runs for a close that is not cancelled.
        MyBase.OnClosing(e)
        ' don't forget kill decoding thread:
        If Not e.Cancel Then
            Me.decodingThread.Abort()
            If Not Me.camDevices.Current Is Nothing Then
                ' unhook event handler
                RemoveHandler Me.camDevices.Current.NewFrame, New AForge.Video.NewFrameEventHandler(AddressOf Me.Current_NewFrame)
                If Me.camDevices.Current.IsRunning Then
                    ' SignalToStop asks the video source to stop without waiting for its thread to
                    ' finish.
                    Me.camDevices.Current.SignalToStop()
                End If
            End If
        End If
    End Sub

    Private Sub LoadDevicesToCombobox()
        ' Indexes of elencoCam line up with camDevices.Devices. With zero devices, ReDim to -1
        ' gives an empty array.
        ReDim elencoCam(camDevices.Devices.Count - 1)
        For i As Integer = 0 To camDevices.Devices.Count - 1
            elencoCam(i) = camDevices.Devices(i).Name
        Next
    End Sub

    ''' <summary>
    ''' Detaches and stops the current source, selects the device named CamScelta, then hooks
    ''' NewFrame and starts it. The loop does not break, so if several names match, the last one is
    ''' selected. If none matches, SelectCamera is never called.
    ''' </summary>
    Private Sub IdentificaCam()
        ' Stop camera first:
        If Not Me.camDevices.Current Is Nothing Then
            RemoveHandler Me.camDevices.Current.NewFrame, New AForge.Video.NewFrameEventHandler(AddressOf Me.Current_NewFrame)
            If Me.camDevices.Current.IsRunning Then
                Me.camDevices.Current.SignalToStop()
            End If
        End If
        ' Select index of device selected by user:
        For i As Integer = 0 To camDevices.Devices.Count - 1
            If camDevices.Devices(i).Name = CamScelta Then camDevices.SelectCamera(i)
        Next
        ' hook to event
        AddHandler camDevices.Current.NewFrame, New AForge.Video.NewFrameEventHandler(AddressOf Me.Current_NewFrame)
        ' start camera
        camDevices.Current.Start()
    End Sub

    ''' <summary>
    ''' Runs on the camera's thread. The frame is cloned because it belongs to the video source. A
    ''' copy is handed to the decoder only when its slot is empty, so frames that arrive during a
    ''' decode are shown but not decoded.
    ''' </summary>
    Private Sub Current_NewFrame(ByVal sender As Object, ByVal eventArgs As AForge.Video.NewFrameEventArgs)
        If IsDisposed Then Exit Sub
        Try
            ' copy current frame to be used by decodingThread:
            If currentBitmapForDecoding Is Nothing Then currentBitmapForDecoding = CType(eventArgs.Frame.Clone(), Bitmap)
            ' invoke method for update picture form to show current frame:
            Invoke(New Action(Of Bitmap)(AddressOf ShowFrame), eventArgs.Frame.Clone())
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' Takes ownership of the cloned frame and disposes the image it replaces, so only one
    ''' displayed bitmap is alive at a time.
    ''' </summary>
    Private Sub ShowFrame(ByVal frame As Bitmap)
        ' Show new frame into picturebox, and release the one it replaces:
        Dim precedente As Image = PictureBox1.Image
        PictureBox1.Image = frame
        If precedente IsNot Nothing Then precedente.Dispose()
    End Sub

    ''' <summary>
    ''' Polls every 200 ms. Each pass decodes the pending bitmap at most once, then disposes it and
    ''' clears the field.
    ''' </summary>
    Private Sub DecodeBarcode()
        Dim barcodeReader As New BarcodeReader()
        While True
            Dim result As Result
            If Not currentBitmapForDecoding Is Nothing Then
                result = barcodeReader.Decode(currentBitmapForDecoding)
                If Not result Is Nothing Then
                    ' ShowResult touches controls, so it is marshalled to the UI thread.
                    Invoke(New Action(Of Result)(AddressOf ShowResult), result)
                End If
                ' Release the bitmap for decoding:
                currentBitmapForDecoding.Dispose()
                ' Clearing the field is the signal Current_NewFrame waits for before it supplies
                ' the next frame.
                currentBitmapForDecoding = Nothing
            End If
            ' Sleep to avoid starving other therads:

            System.Threading.Thread.Sleep(200)
        End While
    End Sub

    ''' <summary>
    ''' Debounces repeated reads. A new code is always written to TextBox1, but the same code is
    ''' written again only when the HHmm minute has changed. For example, "A" read at 09:15 is
    ''' shown, read again at 09:15 it is ignored, and at 09:16 it is shown again, even if only one
    ''' second has passed.
    ''' </summary>
    Private Sub ShowResult(ByVal result As Result)
        ' Prevents: Invalid cross-thread access:
        Me.currentResult = result
        Dim times As String
        times = Now.ToString("HHmm")
        If Not result.Text = ultimoCodice Then
            ultimoCodice = result.Text
            ultimatimbr = Now.ToString("HHmm")
            Me.TextBox1.Text = result.Text
        Else
            If Not ultimatimbr = times Then
                ultimoCodice = result.Text
                ultimatimbr = Now.ToString("HHmm")
                Me.TextBox1.Text = result.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Posts the InOutID and rebuilds the Elenco table from the reply. The reply is split on "*";
    ''' its second part holds "+"-separated records, each with ";"-separated fields: 0 code, 1 name,
    ''' 3 fiscal code. Elenco.csv is then regenerated, and any exception is appended to Errore.txt.
    ''' </summary>
    Public Sub AggiornaElencoInOut()
        Try
            Dim uriString As String, res As String
            uriString = "http://www.inoutpresenze.com/it/AggEl.aspx"
            res = ""
            Dim PostBytes As Byte()
            Dim PostStream As Stream
            Dim request As System.Net.WebRequest
            Dim response As System.Net.WebResponse
            Dim reader As StreamReader
            Dim Id_Azienda As String = "IDAzienda=" & InOutID
            ' Disables the "Expect: 100-continue" handshake, so the form body goes out with the
            ' headers.
            System.Net.ServicePointManager.Expect100Continue = False
            request = System.Net.WebRequest.Create(uriString)
            request.Method = "POST"
            request.Timeout = 7000
            PostBytes = System.Text.Encoding.UTF8.GetBytes(Id_Azienda)
            request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the UTF-8 byte count, not the character count.
            request.ContentLength = PostBytes.Length
            PostStream = request.GetRequestStream()
            PostStream.Write(PostBytes, 0, PostBytes.Length)
            PostStream.Close()
            response = request.GetResponse()
            PostStream = response.GetResponseStream()
            reader = New StreamReader(PostStream)
            Dim answer As String = reader.ReadToEnd()
            reader.Close()
            PostStream.Close()
            response.Close()

            Dim MydataS As String = answer
            Dim MydatArray() As String = MydataS.Split("*")
            Dim pickfileData() As String = MydatArray(1).Split("+")
            Dim indice As Short
            ' The upper bound skips the last element, which is the empty piece after a trailing
            ' "+". For "r1+r2+" the split yields three items and the loop visits indexes 0 and 1.
            For indice = 0 To UBound(pickfileData) - 1
                Dim cliente() As String = pickfileData(indice).Split(";")
                ' An empty fiscal code skips the duplicate check and goes straight to the
                ' code-based upsert.
                If cliente(3) = "" Then GoTo va2
                Dim ssql As String = "SELECT * FROM [Elenco] WHERE CodiceFiscale = '" & cliente(3).Replace("'", "''") & "'"
                Dim ds As DataSet = GestioneDB.Seleziona(ssql, destinazione & "\DB.s3db", "")
                If ds Is Nothing Then GoTo va2
                If ds.Tables.Count = 0 Then GoTo va2
                If ds.Tables(0).Rows.Count = 0 Then GoTo va2
                ' A single row with this fiscal code that already has the same code (column 0) and
                ' name (column 1) means there is nothing to do, so the record is skipped. Several
                ' rows, or any difference, lead to deleting all of them, and the upsert below
                ' recreates the row.
                If (ds.Tables(0).Rows.Count = 1 And ds.Tables(0).Rows(0).Item(0) = cliente(0) And ds.Tables(0).Rows(0).Item(1) = cliente(1)) Then GoTo va1
                GestioneDB.Aggiorna("DELETE FROM [Elenco] WHERE CodiceFiscale = '" & cliente(3).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
' Upsert keyed on Codice: insert if missing, otherwise update the name and fiscal code when either
' differs. Column 3 is read as CodiceFiscale and column 1 as Nominativo by position.
va2:            Dim sql As String = "SELECT * FROM [Elenco] WHERE Codice = '" & cliente(0).Replace("'", "''") & "'"
                Dim ds2 As New DataSet
                ds2 = GestioneDB.Seleziona(sql, destinazione & "\DB.s3db", "")
                If ds2.Tables(0).Rows.Count = 0 Then
                    ' The name goes through Rimpiazza here, while the other values use quote
                    ' doubling.
                    GestioneDB.Aggiorna("INSERT INTO [Elenco] (Codice, Nominativo, password, CodiceFiscale) VALUES ('" & cliente(0).Replace("'", "''") & "', '" & Rimpiazza(cliente(1)) & "', '', '" & cliente(3).Replace("'", "''") & "')", destinazione & "\DB.s3db", "")
                Else
                    If ds2.Tables(0).Rows(0).Item(3) <> cliente(3) Or ds2.Tables(0).Rows(0).Item(1) <> cliente(1) Then
                        GestioneDB.Aggiorna("UPDATE [Elenco] SET Nominativo = '" & cliente(1).Replace("'", "''") & "', CodiceFiscale = '" & cliente(3).Replace("'", "''") & "' WHERE Codice = '" & cliente(0).Replace("'", "''") & "'", destinazione & "\DB.s3db", "")
                    End If
                End If
va1:        Next
            ' Overwrites Elenco.csv with one "code;name" line per row, taken from columns 0 and 1
            ' of the full table.
            Dim ds1 As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco]", destinazione & "\DB.s3db", "")
            Dim righeElenco As Integer = ds1.Tables(0).Rows.Count
            Dim swElenco As New StreamWriter(destinazione & "\Elenco.csv")
            Dim i As Short
            For i = 0 To righeElenco - 1
                swElenco.WriteLine(ds1.Tables(0).Rows(i).Item(0) & ";" & ds1.Tables(0).Rows(i).Item(1))
            Next
            swElenco.Close()
        Catch ex As Exception
            ' Opened in append mode, so errors accumulate across runs.
            Dim sw As StreamWriter = New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)
            sw.WriteLine("Errore in aggiorna elenco InOut - " & ex.ToString)
            sw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the server reports a higher version. Any network or parse failure
    ''' leaves the result True. Both sides are compared as integers with the dots stripped: a reply
    ''' of "1.2" gives 12 &gt; 10, so the result is False.
    ''' </summary>
    Public Function ControllaVersione() As Boolean
        ControllaVersione = True
        Dim res As String
        Try
            Dim uriString As String
            uriString = "http://updates.example/Versioni/timbracam.aspx"
            res = uriString
            uriString = res
            res = ""
            Dim PostBytes As Byte()
            Dim PostStream As Stream
            Dim request As System.Net.WebRequest
            Dim response As System.Net.WebResponse
            Dim reader As StreamReader
            Dim Id_Azienda As String = "IDAzienda=1"
            System.Net.ServicePointManager.Expect100Continue = False
            request = System.Net.WebRequest.Create(uriString)
            request.Method = "POST"
            request.Timeout = 5000
            PostBytes = System.Text.Encoding.UTF8.GetBytes(Id_Azienda)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = PostBytes.Length
            PostStream = request.GetRequestStream()
            PostStream.Write(PostBytes, 0, PostBytes.Length)
            PostStream.Close()
            response = request.GetResponse()
            PostStream = response.GetResponseStream()
            reader = New StreamReader(PostStream)
            Dim answer As String = reader.ReadToEnd()
            reader.Close()
            PostStream.Close()
            response.Close()
            res = answer
            Dim MydataS As String = answer
            Dim MydatArray() As String = MydataS.Split("*")
            ' The version is the second "*"-separated part of the reply. A reply with no "*"
            ' throws, and the catch keeps True.
            If CInt(MydatArray(1).Replace(".", "")) > CInt(VersioneProgramma.Replace(".", "")) Then ControllaVersione = False
        Catch ex As Exception
            res = ex.ToString
        End Try
    End Function
    Public Sub chiuditi()
        chiusura = True
        ' Close raises FormClosed, which reads chiusura.
        Close()
    End Sub
    ''' <summary>
    ''' Reads only the first line of Ammin.txt from the startup folder. A missing file throws to the
    ''' caller, because there is no Try here.
    ''' </summary>
    Public Sub pwAmm()
        Dim sr As New StreamReader(Application.StartupPath & "\Ammin.txt")
        Dim testo As String = sr.ReadLine
        sr.Close()
        PWAmmin = testo
    End Sub
    ''' <summary>
    ''' Decrypts PWAmmin using the supplied value as the pass phrase, and returns True only when the
    ''' result equals TextBox1.Text. Any decryption exception returns False.
    ''' </summary>
    Function pwAmm2(ByVal valorepw As String) As Boolean
        Try
            plainText = valorepw
            passPhrase = valorepw    ' can be any string
            saltValue = "SALT_PLACEHOLDER"        ' can be any string
            hashAlgorithm = "SHA1"             ' can be "MD5"
            passwordIterations = 2                  ' can be any number
            initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
            keySize = 256                ' can be 192 or 128
            controlla = RijndaelSimple.Decrypt(PWAmmin, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            If TextBox1.Text = controlla Then
                pwAmm2 = True
            Else
                pwAmm2 = False
            End If
        Catch ex As Exception
            pwAmm2 = False
        End Try
    End Function
    ''' <summary>
    ''' Order matters: prova "1" exits at once; otherwise PassUscita "Si" starts Timbracam.exe again
    ''' and exits; otherwise chiusura returns silently; otherwise the user is asked to confirm.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If prova = "1" Then
            ' The tray icon is hidden before exiting so that it leaves the notification area right
            ' away.
            nfiIcona.Visible = False
            nfiIcona = Nothing
            Application.Exit()
            Exit Sub
        Else
            If PassUscita = "Si" Then
                Dim percorso As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "Timbracam.exe"
                System.Diagnostics.Process.Start(percorso)
                nfiIcona.Visible = False
                nfiIcona = Nothing
                Application.Exit()
                Exit Sub
            End If
        End If
        If chiusura = True Then Exit Sub
        If (MsgBox("Vuoi chiudere l'applicativo?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
            ' CH.txt is overwritten with "SI" only when InOut is set and the user confirmed.
            If InOut Then
                Dim sw As New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "CH.txt", False)
                sw.WriteLine("SI")
                sw.Close()
            End If
            Try
                nfiIcona.Visible = False
                nfiIcona = Nothing
            Catch ex As Exception

            End Try
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Centres the control horizontally, but never further left than 232 px. "/" is floating
    ''' division, and assigning to Integer rounds half to even: width 801 and control 200 give
    ''' 300.5, so pos is 300. Width 600 gives 200, which is clamped to 232.
    ''' </summary>
    Public Sub centra(ByVal controllo As Control)
        Dim wd As Integer, pos As Integer
        wd = controllo.Width
        pos = (Me.Width - wd) / 2
        If pos < 232 Then pos = 232
        controllo.Location = New Point(pos, controllo.Location.Y)
    End Sub
    ''' <summary>
    ''' Same centring, with the minimum left position chosen by the caller.
    ''' </summary>
    Public Sub centra(ByVal controllo As Control, ByVal posmin As Short)
        Dim wd As Integer, pos As Integer
        wd = controllo.Width
        pos = (Me.Width - wd) / 2
        If pos < posmin Then pos = posmin
        controllo.Location = New Point(pos, controllo.Location.Y)
    End Sub
    ''' <summary>
    ''' Restarts Timer1 and restores TopMost when PrimoPiano is "Si".
    ''' </summary>
    Public Sub riparti()
        Timer1.Start()
        If PrimoPiano = "Si" Then TopMost = True
    End Sub
    ''' <summary>
    ''' Decrypts the first line of dest.txt into destinazione. If the file is missing, destinazione
    ''' keeps its previous value (initially ""). Every data path is built on it, so this must run
    ''' before decriptaImpostazioni and the database methods.
    ''' </summary>
    Public Sub decripta()
        Dim startup As String = Application.StartupPath
        If File.Exists(startup & System.IO.Path.DirectorySeparatorChar & "dest.txt") Then
            Dim sr As New StreamReader(startup & System.IO.Path.DirectorySeparatorChar & "dest.txt")
            destinazione = sr.ReadLine
            sr.Close()
            testone = destinazione
            passPhrase = "PASSPHRASE_PLACEHOLDER_1"        ' can be any string
            saltValue = "SALT_PLACEHOLDER"       ' can be any string
            hashAlgorithm = "SHA1"             ' can be "MD5"
            passwordIterations = 2                  ' can be any number
            initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
            keySize = 256               ' can be 192 or 128
            controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            destinazione = controlla
        End If
    End Sub
    ''' <summary>
    ''' Impostazioni.txt holds one encrypted value per line: PrimoPiano, PassUscita and, optionally,
    ''' VisuPers, each with its own pass phrase. inout.txt is then read from destinazione, so
    ''' decripta has to run first.
    ''' </summary>
    Public Sub decriptaImpostazioni()
        Dim startup As String = Application.StartupPath
        If File.Exists(startup & System.IO.Path.DirectorySeparatorChar & "Impostazioni.txt") Then
            Dim sr As New StreamReader(startup & System.IO.Path.DirectorySeparatorChar & "Impostazioni.txt")
            PrimoPiano = sr.ReadLine
            testone = PrimoPiano
            passPhrase = "PASSPHRASE_PLACEHOLDER_1"        ' can be any string
            saltValue = "SALT_PLACEHOLDER"       ' can be any string
            hashAlgorithm = "SHA1"             ' can be "MD5"
            passwordIterations = 2                  ' can be any number
            initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
            keySize = 256               ' can be 192 or 128
            controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            PrimoPiano = controlla
            PassUscita = sr.ReadLine
            testone = PassUscita
            ' Only the pass phrase changes; salt, hash, iterations, IV and key size carry over
            ' from the assignments above.
            passPhrase = "PASSPHRASE_PLACEHOLDER_2"        ' can be any string
            controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            PassUscita = controlla
            ' The third line is optional. When it is absent, VisuPers keeps its previous value.
            If sr.EndOfStream Then
            Else
                VisuPers = sr.ReadLine
                sr.Close()
                testone = VisuPers
                passPhrase = "PASSPHRASE_PLACEHOLDER_3"        ' can be any string
                controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                VisuPers = controlla
            End If
            sr.Close()
        End If
        '---------------------
        If File.Exists(destinazione & System.IO.Path.DirectorySeparatorChar & "inout.txt") Then
            Dim sr As New StreamReader(destinazione & System.IO.Path.DirectorySeparatorChar & "inout.txt")
            InOutID = sr.ReadLine
            sr.Close()
            testone = InOutID
            ' Uses the same pass phrase as the VisuPers line. It relies on the other crypto
            ' parameters still holding the values assigned above or by decripta.
            passPhrase = "PASSPHRASE_PLACEHOLDER_3"        ' can be any string
            controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            InOutID = controlla
            sr.Close()
            ' An empty decrypted ID leaves InOut unchanged, so the online features stay off.
            If controlla = "" Then Exit Sub
            InOut = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the length of column 0 of the first Elenco row; a code "000123" gives 6. An empty
    ''' table or any error returns 6 (NumCaratteri's initial value), and the error is appended to
    ''' Errore.txt.
    ''' </summary>
    Public Function controllaCaratteri() As Short
        controllaCaratteri = 6
        Try
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [Elenco]", destinazione & "\DB.s3db", "")
            controllaCaratteri = ds.Tables(0).Rows.Item(0).Item(0).ToString.Length
        Catch ex As Exception
            Dim sw As StreamWriter = New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & "Errore.txt", True)
            sw.WriteLine(ex.ToString)
            sw.Close()
        End Try
    End Function
    Public Sub Handler_SessionEnding(sender As Object, e As SessionEndingEventArgs)

        ' Both session-ending reasons, logoff and shutdown, lead to the same call.
        If e.Reason = SessionEndReasons.Logoff Then
            timbrachiusura()
        ElseIf e.Reason = SessionEndReasons.SystemShutdown Then
            timbrachiusura()
        End If

    End Sub
    Public Sub timbrachiusura()
        If timbrachiu Then
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the current month's day files (destinazione\yyyy-MM\1.csv to 31.csv; month 3 gives
    ''' "03", and the day names are not padded). Every dot becomes a colon, or the reverse,
    ''' according to separatoree. The replacement covers the whole file text, and files with nothing
    ''' to change are not rewritten.
    ''' </summary>
    Public Sub controllaSeparator()
        Try
            Dim annoo As String = Today.Year
            Dim mesee As String = Today.Month
            If mesee.Length = 1 Then mesee = "0" & mesee
            If Directory.Exists(destinazione & System.IO.Path.DirectorySeparatorChar & annoo & "-" & mesee) Then
                For i As Short = 1 To 31
                    If My.Computer.FileSystem.FileExists(destinazione & System.IO.Path.DirectorySeparatorChar & annoo & "-" & mesee & "\" & i & ".csv") Then
                        Dim sr As New StreamReader(destinazione & System.IO.Path.DirectorySeparatorChar & annoo & "-" & mesee & "\" & i & ".csv")
                        Dim testo As String
                        testo = sr.ReadToEnd
                        sr.Close()
                        If separatoree = ":" Then
                            If Not testo.IndexOf(".") = -1 Then
                                testo = testo.Replace(".", ":")
                            Else
                                ' Skips the write when the file already has no separator to
                                ' replace.
                                GoTo va1
                            End If
                        Else
                            If Not testo.IndexOf(":") = -1 Then
                                testo = testo.Replace(":", ".")
                            Else
                                GoTo va1
                            End If
                        End If
                        Dim sw As New StreamWriter(destinazione & System.IO.Path.DirectorySeparatorChar & annoo & "-" & mesee & "\" & i & ".csv")
                        sw.Write(testo)
                        sw.Close()
va1:                End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Public entry point that restarts capture with the device named in CamScelta.
    ''' </summary>
    Public Sub ide2()
        IdentificaCam()
    End Sub



End Class
