Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient


Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "Menu Personalizza"
#End Region

#Region "Menu Carichi attiva cancellazioen ordini"

#End Region

#Region "Menu Carichi senza attiva cancellazioen ordini"
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Audio("Click")
        Call ControlloPermesso()

        If controlli() = 0 Then
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then Exit Sub
            ' In this menu the choice of form follows TextBoxiContabilità, not TextBoxiMerce.
            If TextBoxiContabilità.Text = "0" Then
                CaricoMerceConFattura.MdiParent = Me
                CaricoMerceConFattura.Show()
            Else

                zCaricoMerceConFattura.MdiParent = Me
                zCaricoMerceConFattura.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0
    End Sub
#End Region

#Region "Menu Inserimento Fatture"
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        Audio("Click")
        ' Here the integrity check runs before the permission check. A failure leaves before
        ' anything else runs.
        If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then Exit Sub
        Call ControlloPermesso()

        ' "1" selects the online path, which checks the connection, takes the shared lock and
        ' syncs before opening. Any other value opens the form directly with no lock.
        If TextBoxFOL.Text = "1" Then
            Try


                Call ConnessioneInternet()
                ' Invoice entry continues only when InternetCheck is 1, Connessione is True and
                ' StatoInternet is 81, 18, 82 or 86. Any other combination shows the no-connection
                ' message.
                If InternetCheck = 1 And Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    ' This must run before the lock test, because it loads BloccoFatture from the
                    ' Blocco column. If the circuit has no row, BloccoFatture is not refreshed and
                    ' keeps its earlier value.
                    ControlloNMaxFatture()


                    ' The lock is free when Blocco is 0, or already held by this terminal when it
                    ' equals this shop number. Otherwise another terminal holds it and the handler
                    ' leaves without syncing. A non-numeric shop number throws here and ends in
                    ' the Catch below.
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        Call BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    ' The sync runs after the lock is written, so other terminals see the function
                    ' as busy while it runs.
                    Call AggiornamentoFatture()

                    FattureINS.Text = "Menu"
                    If controlli() = 0 Then
                        If TextBoxiContabilità.Text = "0" Then
                            InsFattura.MdiParent = Me
                            InsFattura.Show()
                        Else
                            zInsFattura.MdiParent = Me
                            zInsFattura.Show()
                        End If
                    Else
                        MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                    End If

                    ReFunControlli = 0
                Else
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If


            Catch ex As Exception
                ' Err is filled from the caught exception. Err.Erl is 0 unless the code carries
                ' line labels.
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim myFile As String = Application.StartupPath & "\Error.log"
                ' The date is written as day/month/year with no leading zeros.
                File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
            End Try
        Else
            FattureINS.Text = "Menu"

            If controlli() = 0 Then
                If TextBoxiContabilità.Text = "0" Then
                    InsFattura.MdiParent = Me
                    InsFattura.Show()
                Else
                    zInsFattura.MdiParent = Me
                    zInsFattura.Show()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If

            ReFunControlli = 0
        End If

    End Sub

#Region "Controllo N° massimo Fatture"
    ''' <summary>
    ''' Reads MaxNegozi into TextBoxNMaxFatture and Blocco into BloccoFatture from the circuit's row
    ''' in TABBloccoFatture. The count comes first, so Read is never used on an empty result. Errors
    ''' are shown and logged but not rethrown, so the caller goes on with the previous
    ''' BloccoFatture.
    ''' </summary>
    Private Sub ControlloNMaxFatture()


        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try

            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If
            'Conto i negozi.
            StringaSQLFatture = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            ' With several rows for the same circuit, only the first row read is used.
            If VarTemp > 0 Then

                'Prendo il numero massimo di negozi abilitati.
                StringaSQLFatture = "SELECT MaxNegozi,Blocco FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
                cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
                cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                dtrFatture = cmdResFatture.ExecuteReader
                dtrFatture.Read()
                TextBoxNMaxFatture.Text = dtrFatture(0)
                BloccoFatture = dtrFatture(1)
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                objConnectionMySql.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End Try
    End Sub

#End Region

#Region "Funzione Occupato"
    ''' <summary>
    ''' Writes this shop number into Blocco for every row of the circuit, marking the function as
    ''' taken. With no row for the circuit nothing is written, and the caller still goes on. Errors
    ''' are logged, not rethrown.
    ''' </summary>
    Private Sub BloccaFatture()


        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try

            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If
            'Conto i negozi.
            StringaSQLFatture = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            If VarTemp > 0 Then


                StringaSQLFatture = "UPDATE `TABBloccoFatture` SET `Blocco`=@Blocco WHERE `Circuito`=@Circuito "
                cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
                cmdResFatture.Parameters.AddWithValue("@Blocco", TextBoxNegozioFatture.Text)
                cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                Dim DTres As OleDbDataAdapter
                DTres = cmdResFatture.ExecuteScalar()
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                objConnectionMySql.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End Try
    End Sub
#End Region

#Region "Aggiornamento Fatture"
    ''' <summary>
    ''' Counts the circuit's invoices whose per-shop column differs from this shop's number, then
    ''' syncs and removes them. If the count is zero, nothing is called and no message appears.
    ''' Errors are logged, not rethrown, so the invoice form still opens.
    ''' </summary>
    Private Sub AggiornamentoFatture()

        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try


            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If

            'Conto le fatture da sincronizzare.
            StringaSQLFatture = "SELECT count(*) FROM `Fatture` WHERE `Circuito`=@Circuito AND `Negozio" & TextBoxNegozioFatture.Text.Replace("`", "``") & "`<>@Negozio"
            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            cmdResFatture.Parameters.AddWithValue("@Negozio", TextBoxNegozioFatture.Text)
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            If VarTemp > 0 Then

                ' The message is modal, so the sync starts only after the user presses OK.
                MsgBox("E' necessario sincronizzare '" & VarTemp & "' fatture del DataBase." & vbCrLf & "Premere 'OK' ed attendere il termine dell'operazione.", MsgBoxStyle.Information)
                Call SincronizzaFatture()
                ' Elimination runs after sync, so invoices are removed only once the sync call has
                ' returned.
                Call EliminaFattureSincronizzate()
                MsgBox("Sincronizzazione delle fatture terminata.", MsgBoxStyle.Information)
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                ' The connection stays open for the whole sync and is closed only at the end of
                ' the Try.
                objConnectionMySql.Close()
            End If

        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))

        End Try

    End Sub
#End Region

#End Region


    ''' <summary>
    ''' Libera il blocco delle fatture online del circuito (TABBloccoFatture.Blocco = 0).
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim ConOnline As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            If ConOnline.State = ConnectionState.Closed Then ConOnline.Open()
            Dim SQLLv As String = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CmdIdTot As New MySqlCommand(SQLLv, ConOnline)
            CmdIdTot.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            Dim ReadIdTot As MySqlDataReader = CmdIdTot.ExecuteReader()
            ReadIdTot.Read()
            Dim esisteRiga As Integer = CInt(ReadIdTot(0))
            ReadIdTot.Close()
            If esisteRiga > 0 Then
                SQLLv = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim CmdSblocca As New MySqlCommand(SQLLv, ConOnline)
                CmdSblocca.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                Dim ReadSblocca As MySqlDataAdapter = CmdSblocca.ExecuteScalar()
            End If
            If ConOnline.State = ConnectionState.Open Then ConOnline.Close()
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
    End Sub

    Private Sub SincronizzaFatture()
    End Sub

    Private Sub EliminaFattureSincronizzate()
    End Sub
End Class
