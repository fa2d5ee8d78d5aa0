Imports System.Data.SQLite

''' <summary>
''' Wraps SQLite access. Each query helper opens its own connection from a database path, then runs
''' one statement or fills a DataSet. Depending on the helper, an error is swallowed, returned,
''' logged, retried or thrown. occupa and libera write "Occupato" or "Libero" to a shared
''' verification file through a short one-shot timer, and controlla(file) polls that file with a
''' second timer until it reads "Libero" or gives up. The module fields FileVerifica, stato, cont
''' and risultato are shared by these entry points and their Tick handlers, so a later call
''' overwrites the path and state of an earlier one.
''' </summary>
Module GestioneDB

    Friend FileVerifica As String

    Friend WithEvents Timer11 As Timer

    ''' <summary>
    ''' Counts Timer11 ticks since the last controlla(file) call.
    ''' </summary>
    Dim cont As Integer

    Friend WithEvents Timer12 As Timer

    ''' <summary>
    ''' 0 while waiting or after occupa, 1 once controlla has read "Libero", 2 when it gave up on
    ''' the fifteenth tick.
    ''' </summary>
    Dim risultato As Short

    ''' <summary>
    ''' Text that Timer12 writes as the only line of FileVerifica; occupa or libera sets it before
    ''' starting the timer.
    ''' </summary>
    Dim stato As String

#Region "Database"

    ' FUNZIONE AGGIORNA
    Public Function Aggiorna22(ByVal querystring As String, ByVal database As String, ByVal file As String) As String

        ' An empty string means the statement ran; on any failure the caller gets the full
        ' exception text instead, and nothing is thrown.
        Aggiorna22 = ""

        Try

            Using conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

            conn.Open()

            Dim comando As New SQLiteCommand(querystring, conn)

            Dim ris As Integer
            ris = comando.ExecuteNonQuery


            conn.Close()
            End Using

        Catch ex As Exception

            Aggiorna22 = ex.ToString

        End Try

    End Function
    'NUOVO CODICE 22/01/2013 Controllo se il file di verifica esiste'


    Public Sub controlla(ByVal file As String)

        FileVerifica = file

        ' Resetting here keeps an earlier timeout or success from carrying over into this poll.
        cont = 0
        risultato = 0

        ' Assigning a new timer to the WithEvents field attaches Timer11_Tick to it. At 317 ms per
        ' tick, ticks 1 to 14 read the file and tick 15, about 4.8 seconds after the start, gives
        ' up.
        Timer11 = New System.Windows.Forms.Timer()

        Timer11.Interval = 317

        Timer11.Start()
    End Sub

    Public Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer11.Tick

        Try

            cont = cont + 1

            ' A read that threw still used up a tick, because the empty Catch leaves the timer
            ' running.
            If cont >= 15 Then
                risultato = 2
                Timer11.Stop()
                MsgBox("Attenzione il Database potrebbe non essere Aggiornato correttamente")
            Else


                Dim letturaFile As New System.IO.StreamReader(FileVerifica)
                ' This local stato hides the module field, so reading the file never alters the
                ' value a pending Timer12 write will store.
                Dim stato As String
                stato = letturaFile.ReadLine
                letturaFile.Close()
                ' Only the first line is compared, exactly: "libero" or a trailing space keeps the
                ' poll going.
                If stato = "Libero" Then
                    risultato = 1
                    Timer11.Stop()
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Sub Timer12_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer12.Tick
        Try
            ' The StreamWriter overwrites the file, leaving just the state line. If opening or
            ' writing throws, for instance while another process holds the file, Stop is skipped
            ' and the timer retries every 133 ms until a write succeeds.
            Dim scrittura As New System.IO.StreamWriter(FileVerifica)
            scrittura.WriteLine(stato)
            scrittura.Close()
            Timer12.Stop()
        Catch ex As Exception
        End Try


    End Sub

    Public Sub occupa(ByVal file As String)

        FileVerifica = file

        stato = "Occupato"

        risultato = 0

        ' A timer still pending from an earlier call is stopped: the new one writes the latest state.
        If Timer12 IsNot Nothing Then Timer12.Stop()
        ' Assigning the WithEvents field moves the Tick handler to this timer; the write happens
        ' about 133 ms later on the message loop.
        Timer12 = New System.Windows.Forms.Timer()

        Timer12.Interval = 133

        Timer12.Start()

    End Sub

    Public Sub libera(ByVal file As String)

        FileVerifica = file

        ' The same delayed write as occupa but with "Libero"; risultato is left unchanged here.
        stato = "Libero"

        If Timer12 IsNot Nothing Then Timer12.Stop()
        Timer12 = New System.Windows.Forms.Timer()

        Timer12.Interval = 133

        Timer12.Start()

    End Sub

    ' FUNZIONE SELEZIONE'
    Public Function Seleziona(ByVal querystring As String, ByVal database As String, ByVal file As String) As DataSet

        Try


            ' Fill opens the closed connection itself and closes it afterwards. On any error the
            ' function returns Nothing, since Seleziona is never assigned.
            Dim conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)


            Dim adattatore As New SQLiteDataAdapter(querystring, conn)

            Dim dt As New DataSet


            adattatore.Fill(dt)

            Seleziona = dt

        Catch ex As Exception

        End Try


    End Function
    Public Function Seleziona(ByVal querystring As String, ByVal database As String, ByVal file As String, ByVal senzaerrore As Boolean) As DataSet

        Try


            ' The same steps as the three-argument overload, also returning Nothing on failure.
            Dim conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)


            Dim adattatore As New SQLiteDataAdapter(querystring, conn)

            Dim dt As New DataSet


            adattatore.Fill(dt)

            Seleziona = dt

        Catch ex As Exception

        End Try


    End Function

    ' SELEZIONE CON PARAMETRI: i valori prendono il posto di @p0, @p1, ...
    Public Function SelezionaParametri(ByVal querystring As String, ByVal database As String, ByVal ParamArray valori() As Object) As DataSet
        Dim dt As New DataSet
        ' There is no Try here, so a bad query or database throws to the caller.
        Dim conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)
        Dim comando As New SQLiteCommand(querystring, conn)
        ' Values bind by position: with ("SELECT * FROM t WHERE a=@p0 AND b=@p1", db, 5, "x"), 5
        ' goes to @p0 and "x" to @p1.
        For i As Integer = 0 To valori.Length - 1
            comando.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        Dim adattatore As New SQLiteDataAdapter(comando)
        adattatore.Fill(dt)
        Return dt
    End Function

    ' FUNZIONI DI AGGIORNAMENTO 
    Public Sub Aggiorna(ByVal querystring As String, ByVal database As String, ByVal file As String)
        Try

            Using conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

            conn.Open()

            Dim comando As New SQLiteCommand(querystring, conn)

            Dim ris As Integer
            ris = comando.ExecuteNonQuery

            conn.Close()
            End Using
        Catch ex As Exception
            ' The failure is appended (second argument True) to Errore.txt in Form1.destinazione
            ' and not rethrown, so callers can't tell the update failed.
            Dim scrittura As New System.IO.StreamWriter(Form1.destinazione & IO.Path.DirectorySeparatorChar & "Errore.txt", True)
            scrittura.WriteLine(ex.ToString)
            scrittura.Close()

        End Try
    End Sub

    Public Sub Aggiorna2(ByVal querystring As String, ByVal database As String, ByVal file As String)


        Dim contatore As Short = 0

        ' There are at most four attempts, counter 0 to 3, and Exit For stops at the first
        ' success. Thread.Sleep blocks the calling thread for 357 ms between attempts.
        For contatore = 0 To 3
            Try

                Using conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

                conn.Open()

                Dim comando As New SQLiteCommand(querystring, conn)

                Dim ris As Integer
                ris = comando.ExecuteNonQuery

                conn.Close()
                End Using
                Exit For
            Catch ex As Exception
                ' After the fourth attempt the caller is told that nothing was saved (its log walks
                ' the stack frames, which the library's own frames don't all name).
                If contatore = 3 Then Throw New Exception(ex.Message, ex)
                Threading.Thread.Sleep(357)
            End Try
        Next
    End Sub


    ' FUNZIONE DA CHIAMARE PER AGGIORNARE IL NOME FOTO IN RIC
    Public Sub AggiornaSenzaBlocco(ByVal querystring As String, ByVal database As String)

        ' Unlike Aggiorna and Aggiorna2, this has no Try, so any error reaches the caller. It also
        ' never touches the verification file.
        Using conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)

        conn.Open()

        Dim comando As New SQLiteCommand(querystring, conn)

        Dim ris As Integer
        ris = comando.ExecuteNonQuery


        conn.Close()
        End Using

    End Sub


    ' FUNZIONI PER INSERIRE IL NUOVO ORDINAMENTO 
    Public Function nuovo(ByVal dt As DataSet) As Integer

        Dim rls As Integer = 0
        Dim x As Integer

        ' Finds the first missing value of a 1-based sequence in column 0, with rows assumed
        ' sorted ascending. With 1, 2, 4 the loop stops at x = 2 (4 ≠ 3) and returns 3. With 1, 2,
        ' 3 the loop ends with x = 3 and returns 4. An empty table returns 1.
        For x = 0 To dt.Tables(0).Rows.Count - 1
            rls = dt.Tables(0).Rows(x).Item(0)
            If rls <> x + 1 Then Exit For
        Next

        rls = x + 1

        nuovo = rls

    End Function
    Public Function cègià(ByVal dt As DataSet, ByVal indice As Integer) As Boolean
        Dim lRis As Boolean = False
        Dim x As Integer
        ' A linear scan of column 0 that returns False for an empty table or no match; a null or
        ' non-numeric cell makes CInt throw to the caller.
        For x = 0 To dt.Tables(0).Rows.Count - 1
            If CInt(dt.Tables(0).Rows(x).Item(0)) = indice Then
                lRis = True
                Exit For
            End If
        Next
        Return lRis
    End Function

    Public Function cègià2(ByVal dt As DataSet, ByVal indice2 As Integer, ByVal indice As String) As Boolean
        Try
            Dim lRis As Boolean = False
            Dim x As Short
            For x = 0 To dt.Tables(0).Rows.Count - 1
                ' And doesn't short-circuit, so both cells are read on every row. A table with
                ' fewer than ten columns, or a null cell, throws and becomes False through the
                ' Catch.
                If dt.Tables(0).Rows(x).Item(0) = indice And dt.Tables(0).Rows(x).Item(9) = indice2 Then
                    lRis = True
                    Exit For
                End If
            Next
            Return lRis
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the query only to see whether it succeeds. The rows are discarded, and any error, such
    ''' as a missing table or bad syntax, returns False.
    ''' </summary>
    Public Function controlla(ByVal querystring As String, ByVal database As String) As Boolean

        Try

            Dim conn As SQLiteConnection = New SQLiteConnection("Providername=System.Data.SQLite;Data Source=" & database)


            Dim adattatore As New SQLiteDataAdapter(querystring, conn)

            Dim dt As New DataSet


            adattatore.Fill(dt)

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

#End Region
End Module
