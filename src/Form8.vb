Imports System
Imports System.IO

''' <summary>
''' Settings form for Form1. Load copies Form1's current state and two database values into the
''' controls. Button1 validates the choices and writes them to text files, encrypted lines and
''' database tables. It then pushes the new values back into Form1's shared fields. Every close,
''' whether after saving or not, calls Form1.riparti.
''' </summary>
Public Class Form8
    ''' <summary>
    ''' plainText and passPhrase change before each Encrypt call in Button1_Click, while the salt,
    ''' hash name, iteration count, IV and key size set below stay the same for every call.
    ''' </summary>
    Dim plainText As String
    ''' <summary>
    ''' controlla, controlla1 and controlla2 hold the encrypted outputs; controlla2 is reused later
    ''' for the InOut ID after Impostazioni.txt has already been written.
    ''' </summary>
    Dim controlla As String
    Dim controlla1 As String
    Dim controlla2 As String
    Dim passPhrase As String
    Dim saltValue As String
    Dim hashAlgorithm As String
    Dim passwordIterations As Integer
    Dim initVector As String
    Dim keySize As Integer
    Dim testone As String = ""

    ''' <summary>
    ''' Saves in a fixed order: three validated choices are encrypted and written, then luncod.txt,
    ''' inout.txt and Tolleranza.txt. Only after the webcam check are Form1's fields, the database
    ''' tables and the closing of the forms updated.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim destinazione As String
        ' The trailing separator lets the file name be appended directly; the later writes instead
        ' add a literal backslash themselves.
        destinazione = Application.StartupPath + System.IO.Path.DirectorySeparatorChar

        plainText = ComboBox1.Text
        ' Each combo is encrypted with its own passphrase but the same salt, IV, SHA1 derivation,
        ' 2 iterations and 256-bit key, so each line of Impostazioni.txt needs the matching
        ' passphrase to be read back.
        passPhrase = "PASSPHRASE_PLACEHOLDER_1"
        saltValue = "SALT_PLACEHOLDER"
        hashAlgorithm = "SHA1"
        passwordIterations = 2
        initVector = "IV_PLACEHOLDER16"
        keySize = 256


        ' Any value other than "Si" or "No", empty text included, ends the save silently; at this
        ' point nothing has been written yet.
        If ComboBox1.Text = "Si" Or ComboBox1.Text = "No" Then
            controlla = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Else
            Exit Sub

        End If

        plainText = ComboBox2.Text
        passPhrase = "PASSPHRASE_PLACEHOLDER_2"
        If ComboBox2.Text = "Si" Or ComboBox2.Text = "No" Then
            controlla1 = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Else
            Exit Sub
        End If


        plainText = ComboBox3.Text
        passPhrase = "PASSPHRASE_PLACEHOLDER_3"
        ' The third choice also accepts "Con timbratura", which later enables both the GroupBox
        ' and contimbratura.
        If ComboBox3.Text = "Si" Or ComboBox3.Text = "No" Or ComboBox3.Text = "Con timbratura" Then
            controlla2 = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Else
            Exit Sub

        End If
        Dim file As System.IO.StreamWriter
        ' Opening with only a path overwrites the file, so it always holds exactly three lines, in
        ' the order ComboBox1, ComboBox2, ComboBox3.
        file = New System.IO.StreamWriter(destinazione + "Impostazioni.txt")
        file.WriteLine(controlla)
        file.WriteLine(controlla1)
        file.WriteLine(controlla2)
        file.Close()
        Dim file4 As System.IO.StreamWriter
        file4 = New System.IO.StreamWriter(Application.StartupPath & "\luncod.txt", False)
        file4.WriteLine(Num.Value)
        file4.Close()
        ' Num.Value is a Decimal; Convert.ToInt16 rounds it and throws OverflowException above
        ' 32767.
        Form1.LunCodAlt = Convert.ToInt16(Num.Value)
        plainText = TextBox1.Text
        ' This reuses the third passphrase; overwriting controlla2 here no longer affects
        ' Impostazioni.txt, which is already closed.
        passPhrase = "PASSPHRASE_PLACEHOLDER_3"

        ' A non-empty ID is saved and enabled only when Form1.Versione is "1"; otherwise only a
        ' message appears and the InOut state is left as it was. An empty ID disables InOut and
        ' clears the file.
        If TextBox1.Text <> "" Then

            If Form1.Versione = "1" Then
                controlla2 = RijndaelSimple.Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                Dim file5 As System.IO.StreamWriter
                file5 = New System.IO.StreamWriter(Form1.destinazione + "\inout.txt", False)
                file5.WriteLine(controlla2)
                file5.Close()
                Form1.InOut = True
                ' Form1 keeps the ID as plain text, while inout.txt holds the encrypted form.
                Form1.InOutID = TextBox1.Text
            Else
                MsgBox("Attenzione per utilizzare il servizio InOut presenze è necessario utilizzare la versione Pro del Timbracam")


            End If


        Else
            Form1.InOut = False
            Form1.InOutID = ""
            Dim file5 As System.IO.StreamWriter
            file5 = New System.IO.StreamWriter(Form1.destinazione + "\inout.txt", False)
            file5.WriteLine("")
            file5.Close()
        End If


        Dim file6 As System.IO.StreamWriter
        Dim file7 As System.IO.StreamWriter
        ' The tolerance file is written before the webcam check, so it persists even if the save
        ' stops there.
        file6 = New System.IO.StreamWriter(Application.StartupPath & "\Tolleranza.txt", False)
        file6.WriteLine(NumericUpDown1.Value)
        file6.Close()


        ' Without a webcam the method stops here: the text files are already written, but Form1's
        ' fields, the database tables and the closing of the forms are skipped.
        If cmbDevice.Text = "" Then
            MsgBox("Selezionare una webcam")
            Exit Sub
        Else

            file7 = New System.IO.StreamWriter(Application.StartupPath & "\Camma.txt", False)
            file7.WriteLine(cmbDevice.Text)
            file7.Close()
            Form1.CamScelta = cmbDevice.Text
            ' CamScelta is set before ide2 is called.
            Form1.ide2()
            Form1.TolleranzaMinuti = Convert.ToInt16(NumericUpDown1.Value)
            MsgBox("Impostazioni modificate correttamente")
            Form1.PrimoPiano = ComboBox1.Text
            Form1.PassUscita = ComboBox2.Text
            ' contimbratura is reset first so that only "Con timbratura" leaves it True; "Si" just
            ' shows the GroupBox and any other value hides it.
            Form1.contimbratura = False
            If ComboBox3.Text = "Si" Then
                Form1.GroupBox1.Visible = True
            ElseIf ComboBox3.Text = "Con timbratura" Then
                Form1.GroupBox1.Visible = True
                Form1.contimbratura = True
            Else
                Form1.GroupBox1.Visible = False
            End If


            ' Only "No" changes MinimizeBox; "Si" leaves its current value.
            If ComboBox1.Text = "No" Then
                Form1.MinimizeBox = True
            End If

            Dim stringa As String

            ' Doubling single quotes keeps the text a valid SQL literal, e.g. O'Neil becomes
            ' 'O''Neil'. There is no WHERE, so every row of Sede is updated; Load creates the
            ' table with one row.
            stringa = "UPDATE [Sede] SET Codice = '" & TextBox3.Text.Replace("'", "''") & "'"

            Aggiorna(stringa, Form1.destinazione + "\InOut.s3db", "")

            ' TipoAgg is touched only when a frequency is chosen: "ogni 2 minuti" gives tipoAgg 2,
            ' any other text gives 1.
            If ComboBox9.Text <> "" Then
                stringa = "UPDATE [TipoAgg] SET Codice = '" & ComboBox9.Text & "'"
                Aggiorna(stringa, Form1.destinazione + "\InOut.s3db", "")

                If ComboBox9.Text = "ogni 2 minuti" Then
                    Form1.tipoAgg = 2
                Else
                    Form1.tipoAgg = 1
                End If

            End If
            ' Each option has its own Try, so a failing update skips that option's Form1 change
            ' and moves on to the next.
            Try
                stringa = "UPDATE [MN] SET Val = '" & ComboBox7.Text.Replace("'", "''") & "' WHERE Codice = '01'"
                Aggiorna(stringa, Form1.destinazione + "\DB.s3db", "")

                ' "Si" hides the menu and calls pwAmm; any other value shows the menu and stores
                ' "No".
                If ComboBox7.Text = "Si" Then
                    Form1.MenuStrip1.Visible = False
                    Form1.menuNascosto = "Si"
                    Form1.pwAmm()

                Else
                    Form1.MenuStrip1.Visible = True
                    Form1.menuNascosto = "No"
                End If


            Catch ex As Exception

            End Try
            Try
                stringa = "UPDATE [AgOr] SET Val = '" & ComboBox8.Text.Replace("'", "''") & "' WHERE Codice = '01'"
                Aggiorna(stringa, Form1.destinazione + "\DB.s3db", "")

                If ComboBox8.Text = "Si" Then
                    Form1.AgOr = "Si"

                Else
                    Form1.AgOr = "No"
                End If


            Catch ex As Exception

            End Try
            Try
                stringa = "UPDATE [AgEl] SET Val = '" & ComboBox11.Text.Replace("'", "''") & "' WHERE Codice = '01'"
                Aggiorna(stringa, Form1.destinazione + "\DB.s3db", "")

                If ComboBox11.Text = "Si" Then
                    Form1.AgEl = "Si"

                Else
                    Form1.AgEl = "No"
                End If


            Catch ex As Exception

            End Try

            ' Closing this form raises FormClosed, which restarts Form1 through riparti.
            Form6.Close()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, whether after a save or a plain dismissal.
    ''' </summary>
    Private Sub Form8_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form1.riparti()
    End Sub

    ''' <summary>
    ''' Prepares the form: closes Form5, lists the cameras from Form1.elencoCam, copies Form1's
    ''' settings into the controls, and reads or creates the Sede table and reads TipoAgg.
    ''' </summary>
    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = Color.Orange
        Form5.Close()
        cmbDevice.Items.Clear()
        ' UBound gives the last index, so every element of elencoCam from 0 is added.
        For i = 0 To UBound(Form1.elencoCam)

            cmbDevice.Items.Add(Form1.elencoCam(i))

        Next
        ComboBox1.Text = Form1.PrimoPiano
        ComboBox2.Text = Form1.PassUscita
        ComboBox3.Text = Form1.VisuPers
        ' Assigning a NumericUpDown value outside its Minimum–Maximum throws
        ' ArgumentOutOfRangeException.
        Num.Value = Form1.LunCodAlt
        TextBox1.Text = Form1.InOutID

        ComboBox7.Text = Form1.menuNascosto
        ComboBox8.Text = Form1.AgOr
        ComboBox11.Text = Form1.AgEl
        NumericUpDown1.Value = Form1.TolleranzaMinuti
        ' When Sede can be queried, the first cell of the first row fills TextBox3; any read error
        ' leaves TextBox3 unchanged.
        If GestioneDB.controlla("SELECT * FROM [Sede]", Form1.destinazione + "\InOut.s3db") = True Then
            Try
                Dim dsRec As DataSet = Seleziona("SELECT * FROM [Sede]", Form1.destinazione + "\InOut.s3db", "")
                TextBox3.Text = dsRec.Tables(0).Rows(0)(0).ToString
            Catch ex As Exception

            End Try
        Else

            Dim stringa As String
            ' Creating the table with one empty row gives the later UPDATE without WHERE a row to
            ' change.
            stringa = "CREATE TABLE [Sede] ([Codice] vARCHAR(10)  NULL PRIMARY KEY);"
            Aggiorna(stringa, Form1.destinazione + "\InOut.s3db", "")
            stringa = "INSERT INTO [Sede] (Codice) VALUES ('')"
            Aggiorna(stringa, Form1.destinazione + "\InOut.s3db", "")


        End If

        Dim testoQuery As String = "SELECT * FROM [TipoAgg]"
        ' Unlike Sede, this is read with no existence check and no Try, taking the first cell of
        ' the first row.
        Dim dsRec1 As DataSet = Seleziona("SELECT * FROM [TipoAgg]", Form1.destinazione + "\InOut.s3db", "")
        ComboBox9.Text = dsRec1.Tables(0).Rows(0)(0).ToString

    End Sub

    ''' <summary>
    ''' The handlers from here to the end only show a help message for the matching setting and
    ''' change no state.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("E' il codice ID del servizio InOut disponibile nell'area amministrativa, inserendo tale codice ed eseguendo il download del plug-in InOutAgg è possibile salvare le timbrature anche online")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MsgBox("E' possibile modificare la lunghezza del codice alternativo per la timbratura")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        MsgBox("Se impostato a Si verrà visualizzato l'elenco dei lavoratori presenti in azienda, se impostato su 'Con timbratura' verrà inoltre aggiunto l'orario dell'ultima timbratura eseguita")
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Indicare Si se si vuole utilizzare un lettore di tessere RFID e utilizzare il programma in modalità 'poco invasiva', vale a dire attivo con una piccola finestra posizionata in basso a destra dello schermo.")
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questo box permette di inserire per quanti secondi verrà attivato il circuito collegato al lettore di tessere RFID, se non si vuole utilizzare tale funzionalità lasciare il campo vuoto")
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Selezionare il tipo di lettore a disposizione")
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Selezionare la porta a cui è connesso il lettore RFID, se questo non è inserito in alcuna porta NON SALVARE le impostazioni o ciò potrebbe creare dei problemi.")
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        MsgBox("E' possibile(ma non obbligatorio) inserire un codice che identifica la sede di timbratura, in questo modo sarà possibile risalire al luogo di timbratura nell'area amministrativa di InOut Presenze")
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        MsgBox("E' possibile fare in modo che il menu venga nascosto(per una maggiore sicurezza dei dati), per riattivarlo basterà timbrare con la password amministrativa(di default ASDFGH)")
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        MsgBox("Questa opzione settata su 'SI' pone il programma sempre in primo piano, utilizzarla solo se effettivamente necessaria")
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        MsgBox("Questa opzione settata su 'SI' chiude il programma solo se viene eseguita una timbratura con la password di uscita(di default 123456), utilizzarla solo se effettivamente necessaria")
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        MsgBox("Questa opzione settata su 'SI' aggiorna l'orario del pc tramite un server web prima di registrare ogni timbratura, l'ora sarà quindi sempre corretta. Attenzione però per eseguire una timbratura ci vorranno dai 3 agli 8 secondi(tempo necessario per l'aggiornamento online)")
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        MsgBox("L'aggiornamento immediato carica i dati immediatamente sul server ed è adatto a situazioni in cui ci sono pochi utenti che timbrono(5-6 persone), l'aggiornamento dilazionato è invece indicato quanto gli utenti che timbrano sono molti")
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Settando su SI la finestra principale del programma rimarrà aperta consentendo una visione migliore ed eventualmente anche la timbratura tramite codice da tastiera.")
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        MsgBox("Settando su SI l'elenco delle persone presenti verrà aggiornato con i dati del server InOut e non con quelli presenti sul pc.")
    End Sub

End Class
