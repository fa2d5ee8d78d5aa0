Imports Microsoft.VisualBasic
Imports System
Imports System.Security.Cryptography
Imports System.IO

''' <summary>
''' Lets the user pick the data folder, saves that path encrypted into dest.txt in the startup
''' folder, and updates Form1.destinazione so the rest of the program uses the new folder.
''' </summary>
Public Class Form5

    Dim plainText As String
    Dim controlla As String
    Dim passPhrase As String        ' can be any string
    Dim saltValue As String        ' can be any string
    Dim hashAlgorithm As String        ' can be "MD5"
    Dim passwordIterations As Integer                  ' can be any number
    Dim initVector As String        ' must be 16 bytes
    Dim keySize As Integer                ' can be 192 or 128
    Dim testone As String = ""

    Private Sub Form5_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form also closes Form6. Form6's FormClosing then calls Form1.riparti unless
        ' its code box holds "888".
        Form6.Close()
    End Sub


    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = Color.Orange
        ' Starts from the destination currently held by Form1, so confirming without browsing
        ' re-saves the same path.
        TextBox1.Text = Form1.destinazione
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        FolderBrowserDialog1.ShowDialog()
        ' Accepts any path that contains "GiorniPresenze" anywhere, with case mattering. For
        ' example, "D:\Dati\GiorniPresenze2" passes. A path missing that text only shows the
        ' message and leaves TextBox1 unchanged.
        If FolderBrowserDialog1.SelectedPath.IndexOf("GiorniPresenze") <> -1 Then

            TextBox1.Text = FolderBrowserDialog1.SelectedPath

        Else
            MsgBox("Il percorso selezionato non è corretto. Selezionare la cartella 'GiorniPresenze'.")
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Ends with a separator so that file names can be appended directly, as with "dest.txt"
        ' below.
        Dim percorsodef As String = Application.StartupPath & IO.Path.DirectorySeparatorChar
        plainText = TextBox1.Text
        ' Salt, hash name, iteration count, IV and key size are the same values Form6 uses. Only
        ' the passphrase differs: here it is fixed, there it is typed.
        passPhrase = "PASSPHRASE_PLACEHOLDER_1"                ' che sono poi la password e il salt di default.
        saltValue = "SALT_PLACEHOLDER"
        hashAlgorithm = "SHA1"
        passwordIterations = 2
        initVector = "IV_PLACEHOLDER16"
        keySize = 256


        Dim objWrite2 As System.IO.StreamWriter


        ' With an empty box nothing is encrypted or written, and the form stays open.
        If TextBox1.Text <> "" Then

            controlla = RijndaelSimple.Encrypt(plainText, _
                                     passPhrase, _
                                     saltValue, _
                                     hashAlgorithm, _
                                     passwordIterations, _
                                   initVector, _
                                     keySize)

            ' This StreamWriter constructor replaces any existing dest.txt, so the file only ever
            ' holds the latest path.
            objWrite2 = New System.IO.StreamWriter(percorsodef & "dest.txt")
            objWrite2.Write(controlla)
            objWrite2.Close()

            MsgBox("Percorso modificato correttamente")
            ' Form1's in-memory destination changes only after the file has been written, so both
            ' hold the same path.
            Form1.destinazione = TextBox1.Text


            If Form1.Versione = "1" And Form1.destinazione <> (percorsodef & IO.Path.DirectorySeparatorChar & "GiorniPresenze") Then
            Else

            End If

            ' Form6 closes first, which runs its FormClosing handler, and then this form closes.
            Form6.Close()
            Me.Close()

        Else

        End If

    End Sub

End Class
