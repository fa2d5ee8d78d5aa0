Imports Microsoft.VisualBasic
Imports System
Imports System.Security.Cryptography
Imports System.IO


''' <summary>
''' Password gate that reads the stored admin value on load, checks the typed password against it,
''' and on success opens the form chosen by the code typed in TextBox2.
''' </summary>
Public Class Form6

    Dim plainText As String
    Dim controlla As String
    Dim passPhrase As String        ' can be any string
    Dim saltValue As String        ' can be any string
    Dim hashAlgorithm As String        ' can be "MD5"
    Dim passwordIterations As Integer                  ' can be any number
    Dim initVector As String        ' must be 16 bytes
    Dim keySize As Integer                ' can be 192 or 128
    ''' <summary>
    ''' Holds the first line of Ammin.txt. When it is empty, Button1 does nothing.
    ''' </summary>
    Dim testone As String = ""

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        plainText = TextBox1.Text        ' original plaintext
        ' The typed password is both the passphrase and the expected plaintext. The check passes
        ' only when Ammin.txt holds that password encrypted with itself under the parameters
        ' below.
        passPhrase = TextBox1.Text                ' can be any string
        saltValue = "SALT_PLACEHOLDER"        ' can be any string
        hashAlgorithm = "SHA1"             ' can be "MD5"
        passwordIterations = 2                  ' can be any number
        initVector = "IV_PLACEHOLDER16"        ' must be 16 bytes
        keySize = 256                ' can be 192 or 128

        ' Leaves without any message, so no form is opened.
        If testone = "" Then
            Exit Sub
        Else
            controlla = RijndaelSimple.Decrypt(testone, _
                                               passPhrase, _
                                               saltValue, _
                                                hashAlgorithm, _
                                                passwordIterations, _
                                                initVector, _
                                                keySize)
            ' An empty decryption result counts as a wrong password, the same as a mismatch.
            If controlla = "" Then
                MsgBox("password errata")
                Exit Sub
            ElseIf controlla = TextBox1.Text Then
                MsgBox("password corretta")
                Chiave = TextBox1.Text
                ' Hidden rather than closed, so FormClosing does not run yet and TextBox2 stays
                ' readable until the form is really closed.
                Me.Visible = False
            Else
                MsgBox("password errata")
                Exit Sub
            End If

        End If



        ' The code in TextBox2 picks the next form. "2" opens Form8 modally, so this handler waits
        ' for Form8 to close. "888" shows Form1 again. Any other code opens nothing and leaves
        ' this form hidden.
        If TextBox2.Text = "1" Then
            Form5.Show()
        ElseIf TextBox2.Text = "2" Then
            Form8.ShowDialog()
        ElseIf TextBox2.Text = "3" Then
            Form9.Show()
        ElseIf TextBox2.Text = "4" Then
            Form10.Show()
        ElseIf TextBox2.Text = "9" Then

            Form17.Show()
        ElseIf TextBox2.Text = "888" Then


            Form1.Visible = True
        ElseIf TextBox2.Text = "69" Then
            Form27.Visible = True


        ElseIf TextBox2.Text = "12" Then
            Form26.Show()
        ElseIf TextBox2.Text = "13" Then
            Form28.Show()
        ElseIf TextBox2.Text = "18" Then
            Form30.Show()

        End If

    End Sub

    Private Sub Form6_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With "888", Form1 has already been made visible, so riparti is skipped. Any other code,
        ' including an empty box, calls it.
        If TextBox2.Text <> "888" Then


            Form1.riparti()
        End If
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.Orange
        TextBox1.Text = ""
        ' Only the first line is read. An empty file gives Nothing, which VB treats as equal to
        ' "", so later clicks simply exit. A missing file throws here during load.
        Dim objReader4 As New System.IO.StreamReader(Application.StartupPath & "\Ammin.txt")

        testone = objReader4.ReadLine
        objReader4.Close()
    End Sub
End Class
