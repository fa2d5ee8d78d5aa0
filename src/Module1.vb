Imports System.Security.Cryptography
Imports System.Text
Imports System.IO


''' <summary>
''' Starts the tray application and holds shared helpers. Main exits when another Timbracam process
''' is running. Otherwise it builds the notify icon and its context menu, shows Form1 and runs a
''' message loop with no main form. The menu handler chooses by item text whether to open Form6 or
''' Form1, depending on Form1.FingerOp2. creaCodice turns a date-time string into a numeric code,
''' and controllaPassword checks a typed code against the one built from a folder's creation time,
''' while RijndaelSimple pairs string encryption and decryption.
''' </summary>
Module Module1

    Public Const SWP_FRAMECHANGED As Integer = &H20
    Public Const HWND_TOP As Integer = 0
    Public Const HWND_TOPMOST As Integer = -1
    Public Const HWND_NOTOPMOST As Integer = -2
    Public Const SWP_DRAWFRAME As Integer = &H20
    Public Const SWP_HIDEWINDOW As Integer = &H80
    Public Const SWP_NOACTIVATE As Integer = &H10
    Public Const SWP_NOCOPYBITS As Integer = &H100
    Public Const SWP_NOMOVE As Integer = &H2
    Public Const SWP_NOOWNERZORDER As Integer = &H200
    Public Const SWP_NOREDRAW As Integer = &H8
    Public Const SWP_NOREPOSITION As Integer = &H200
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const SWP_NOZORDER As Integer = &H4
    Public Const SWP_SHOWWINDOW As Integer = &H40

    Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hwnd As IntPtr, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As IntPtr

    Friend Chiave As String
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As Long) As Long

    Friend WithEvents nfiIcona As NotifyIcon
    Friend WithEvents MenuContestuale As ContextMenu
    Friend WithEvents mnuCont1 As MenuItem
    Friend WithEvents mnuCont2 As MenuItem
    Friend WithEvents mnuCont3 As MenuItem
    Friend WithEvents mnuContSep0 As MenuItem
    Friend WithEvents mnuContEsci As MenuItem

    Friend VersTot As String ' Determinare la versione per il rilascio massivo
    Public Sub FormOnTop(ByVal frm As Form, ByVal VF As Boolean)

        ' Imposta la finestra al primo piano

        'Discriminazioni per VF: True oppure False
        Select Case VF
            Case False ' Solo al NO
                ' Both branches keep the window's position and size (SWP_NOMOVE, SWP_NOSIZE),
                ' don't activate it and show it; only the insert-after handle differs.
                SetWindowPos(frm.Handle, HWND_NOTOPMOST, 0, 0, 0, 0, (SWP_NOMOVE Or SWP_NOSIZE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW))
            Case True ' Solo al SI
                SetWindowPos(frm.Handle, HWND_TOPMOST, 0, 0, 0, 0, (SWP_NOMOVE Or SWP_NOSIZE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW))
        End Select
    End Sub


    Public Sub chiudpr()
        Try ''CHIUDO PROCESSO PER NON CREARE CONFLITTI
            Dim els() As Process
            ' Kills every process with this name. A failing Kill jumps to the empty Catch, so the
            ' remaining processes in the array are not tried.
            els = Process.GetProcessesByName("InOutAgg")
            For Each el As Process In els
                el.Kill()
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub mnuMenuContestuale(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles mnuCont1.Click, mnuCont3.Click, mnuContEsci.Click
        ' Dispatch is on the item's Text, so these strings must match those set in Init exactly,
        ' ampersand included.
        Select Case CType(sender, MenuItem).Text
            Case "&Apri Timbracam"
                If Form1.FingerOp2 = "Si" Then
                    Form6.Show()
                    Form6.TextBox2.Text = "888"
                Else
                    Form1.Visible = True
                End If

            ' This case does nothing.
            Case "&Invia sms"

        End Select

    End Sub

    Public Sub riapri()
        Form1.Show()
        Form1.Visible = True
    End Sub


    Private Sub Init()
        nfiIcona = New NotifyIcon

        ' The icon is loaded from the start-up folder, so a missing file throws here before the
        ' tray icon exists.
        nfiIcona.Icon = New System.Drawing.Icon((Application.StartupPath & "\" & "IconaTimbracam.ico"))
        nfiIcona.Text = "Timbracam"
        MenuContestuale = New ContextMenu
        mnuCont1 = New MenuItem
        mnuCont2 = New MenuItem
        mnuCont3 = New MenuItem
        mnuContSep0 = New MenuItem
        mnuContEsci = New MenuItem

        mnuCont1.Text = "&Apri Timbracam"
        mnuCont2.Text = "-"
        mnuCont3.Text = "&Invia sms"

        ' Only mnuCont1 goes into the menu; the other items get text but are never added.
        MenuContestuale.MenuItems.AddRange(New MenuItem() {mnuCont1})
        nfiIcona.ContextMenu = MenuContestuale
    End Sub
    Public Sub nascondi()

        Form1.Show()
        Form1.Visible = False

    End Sub
    Public Sub Main()

        Dim ns() As Process
        ns = Process.GetProcessesByName("Timbracam")
        Dim np As Int16
        ' UBound is the count minus one, so np ≥ 1 means at least two Timbracam processes, this
        ' one and another. A lone instance gives 0.
        np = UBound(ns)
        If np >= 1 Then
            MsgBox("Il programma risulta già aperto")
            Application.Exit()
        Else
            Init()
            nfiIcona.Visible = True
            Form1.Show()
            ' Run without a form keeps the loop alive while Form1 is hidden or closed; the program
            ' ends only through Application.Exit elsewhere.
            Application.Run()
        End If


    End Sub

    'QUI LA FUNZIONE DI CREAZIONE CODICE
    Public Function creaCodice(ByVal testo As String) As String

        ' Spaces, dots, dashes and colons all become slashes, so the date-time text splits into
        ' numeric fields on a single separator.
        testo = testo.Replace(" ", "/")
        testo = testo.Replace(".", "/")
        testo = testo.Replace("-", "/")
        testo = testo.Replace(":", "/")

        Dim codice As Long = 1
        Dim varia1, indice As Integer
        Dim vettore() As String
        Try
            vettore = testo.Split("/"c)
            For indice = 0 To vettore.Length - 1
                varia1 = vettore(indice)
                ' A zero field counts as 1 so that a time like 10:05:00 doesn't zero the product.
                ' For "12/03/2020 10:05:00" the product is 12 × 3 × 2020 × 10 × 5 × 1 = 3,636,000,
                ' and the result is 3,636,000 × 2507 = 9,115,452,000.
                If varia1 = 0 Then varia1 = 1

                codice = codice * varia1
            Next

        Catch ex As Exception
            ' A non-numeric field such as an AM/PM marker, an empty field, or a Long overflow
            ' lands here; the fixed value is still multiplied by 2507 below.
            codice = 243130080
        End Try

        codice = codice * 2507

        Return codice.ToString

    End Function

    Public Function controllaPassword(ByVal password As String, ByVal cartella As String) As String

        Try

            Dim primo As String
            Dim cont As Integer
            Dim provvisorio As String


            ' Two characters are stripped from each end, and the middle digits M are compared two
            ' ways with pwd = product × 2507. The function returns "1" when M × 1253.5 equals pwd,
            ' that is M = 2 × product, and "2" when M × 2507 equals pwd, that is M = product. With
            ' product 3,636,000, xx7272000yy gives "1" and xx3636000yy gives "2".
            primo = password
            password = password.Remove(0, 2)
            cont = password.Length - 2
            password = password.Remove(cont, 2)
            password = CLng(password) * 1253.5

            provvisorio = primo
            provvisorio = provvisorio.Remove(0, 2)
            provvisorio = provvisorio.Remove(cont, 2)
            provvisorio = CLng(provvisorio) * 2507

            Dim codice As String
            Dim pwd As Long

            ' The creation time is formatted with the current culture's settings, so the expected
            ' code depends on both the folder and the regional format.
            codice = My.Computer.FileSystem.GetDirectoryInfo(cartella).CreationTime.ToString

            pwd = creaCodice(codice)

            If CLng(password) = pwd Then
                Return "1"
            End If

            If CLng(provvisorio) = pwd Then
                Return "2"
            End If

            Return ""

        Catch ex As Exception
            ' In a String function False becomes "False", which matches neither "1" nor "2". Codes
            ' under five characters or with a non-numeric middle end here.
            Return False
        End Try

    End Function

    Public Class RijndaelSimple

        ''' <summary>
        ''' Salt and IV are read as ASCII and the text as UTF-8. The key is keySize / 8 bytes from
        ''' PasswordDeriveBytes, so 256 gives 32. With RijndaelManaged's default 128-bit block the
        ''' IV must be 16 bytes. The output is Base64, and any failure returns an empty string.
        ''' </summary>
        Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
            Try
                Dim initVectorBytes As Byte()
                initVectorBytes = Encoding.ASCII.GetBytes(initVector)

                Dim plainTextBytes As Byte()
                Dim saltValueBytes As Byte()
                saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

                plainTextBytes = Encoding.UTF8.GetBytes(plainText)

                Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

                Dim keyBytes As Byte()
                keyBytes = password.GetBytes(keySize / 8)

                Dim symmetricKey As New RijndaelManaged
                symmetricKey.Mode = CipherMode.CBC

                Dim encryptor As ICryptoTransform
                encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

                Dim memoryStream As MemoryStream
                memoryStream = New MemoryStream

                Dim cryptoStream As CryptoStream
                cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
                cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
                ' FlushFinalBlock writes the padded last block; without it the final bytes would
                ' be missing from memoryStream.
                cryptoStream.FlushFinalBlock()

                Dim cipherTextBytes As Byte()
                cipherTextBytes = memoryStream.ToArray()

                memoryStream.Close()
                cryptoStream.Close()

                Dim cipherText As String
                cipherText = Convert.ToBase64String(cipherTextBytes)

                Return cipherText
            Catch ex As Exception
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Needs the same passphrase, salt, hash name, iterations, IV and key size as Encrypt; a
        ''' mismatch normally fails the padding check and returns an empty string.
        ''' </summary>
        Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
            Try
                Dim initVectorBytes As Byte()
                initVectorBytes = Encoding.ASCII.GetBytes(initVector)

                Dim saltValueBytes As Byte()
                saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

                Dim cipherTextBytes As Byte()
                cipherTextBytes = Convert.FromBase64String(cipherText)

                Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

                Dim keyBytes As Byte()
                keyBytes = password.GetBytes(keySize / 8)

                Dim symmetricKey As New RijndaelManaged
                symmetricKey.Mode = CipherMode.CBC

                Dim decryptor As ICryptoTransform
                decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

                Dim memoryStream As MemoryStream
                memoryStream = New MemoryStream(cipherTextBytes)

                Dim cryptoStream As CryptoStream
                cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

                Dim plainTextBytes As Byte()
                ' ReDim gives Length + 1 elements, enough because padded CBC output is never
                ' shorter than its plaintext. decryptedByteCount then limits decoding to the bytes
                ' actually produced.
                ReDim plainTextBytes(cipherTextBytes.Length)

                Dim decryptedByteCount As Integer
                decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

                memoryStream.Close()
                cryptoStream.Close()

                Dim plainText As String
                plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

                Return plainText
            Catch ex As Exception
                Return ""
            End Try

        End Function

    End Class 'RijndaelSimple


End Module
