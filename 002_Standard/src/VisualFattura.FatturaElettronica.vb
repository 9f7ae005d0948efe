' Manages one electronic invoice on the VisualFattura form: picking a year, saving the invoice to
' a local OleDb database, clearing a remote MySQL flag when the form is shown, and building a
' padded progressive number. Button2 runs GeneraFatturaElettronicaPrivato, which checks the number
' (ComboBox7) and year (ComboBox1) and then calls VisualizzazioneXML and SAVEDOCUMENTO.
' SAVEDOCUMENTO looks for a matching DocFtPAPR12 row, asks for confirmation, and then calls
' SalvaDOC and SalvaFtPR. Each method shares the form-level objConnection and opens it only when
' it is closed, while SalvaDOC and SAVEDOCUMENTO close it after writing.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

#Region "Gestione combo Anno Doc. e Mese"

    ''' <summary>
    ''' Marks every keystroke as handled, so the year can only be chosen from the list, never typed.
    ''' </summary>
    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A new year clears the chosen invoice number and year before the list is filtered and the
    ''' grid reloaded, so nothing from the old year is kept.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ComboBox1.Text = "Selezionare"
        ComboBox9.Text = "Selezionare"
        ComboBox7.Text = ""
        cancellafattura()
        filtroanno()
        riempiGRIGLIAfatture()
    End Sub
#End Region

    Private Sub SbloccaFattureOnline()

        ' The server, database, user and password are read from text boxes on the Principale form
        ' each time the method runs. The connection is only used inside this method.
        Dim cn As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            Dim Selezione As Object
            Dim cm As MySqlCommand
            Dim dr As MySqlDataReader
            ' Counting first means the UPDATE runs only when a row for this circuit exists. With
            ' no match, nothing is written.
            Selezione = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            cm = New MySqlCommand(Selezione, cn)
            cm.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            dr = cm.ExecuteReader()
            dr.Read()
            Dim indiceFM As Integer
            indiceFM = dr(0)
            dr.Close()
            If indiceFM > 0 Then
                ' Sets the Blocco flag to '0' on every row that shares the circuit value.
                Selezione = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim cm1 As New MySqlCommand(Selezione, cn)
                cm1.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim da1 As MySqlDataAdapter = cm1.ExecuteScalar
            End If
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            ' Any failure is shown to the user and appended as one line to Error.log in the
            ' application's startup folder. The exception is not rethrown, so the form stays open.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Finally
            ' Closing the connection also closes a reader left open by an error.
            If cn.State <> ConnectionState.Closed Then cn.Close()
        End Try
    End Sub

    Private Sub VisualFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' VB converts the text for the comparison with 0, so the unlock runs only when that box
        ' holds a nonzero number.
        If Principale.TextBoxFOL.Text <> 0 Then
            SbloccaFattureOnline()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GeneraFatturaElettronicaPrivato()
    End Sub

    Private Sub GeneraFatturaElettronicaPrivato()

        Dim ValoreTest As Integer
        ' Both fields must parse as integers. The parsed value is thrown away, because this check
        ' only prevents the CInt calls in SAVEDOCUMENTO and SalvaDOC from failing.
        If Not Integer.TryParse(ComboBox7.Text, ValoreTest) OrElse Not Integer.TryParse(ComboBox1.Text, ValoreTest) Then
            MsgBox("Selezionare il numero e l'anno della fattura.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The XML step runs before the save prompt, so it runs even when the invoice turns out to
        ' be saved already.
        VisualizzazioneXML()
        SAVEDOCUMENTO()

    End Sub

    Private Sub SAVEDOCUMENTO()

        Dim Selezione As Object
        Dim cm As OleDbCommand = Nothing
        Dim dr As OleDbDataReader = Nothing
        Dim Controllo As Integer
        Dim Accettazione As Integer
        Dim PROGR As String = "PR12"
        Dim PROGR1 As String = "PA"

        '**************************CODICE PROGRESSIVO*****************************
        Dim Segnale As String
        Segnale = ComboBox11.Text

        Segnale = Segnale.Replace(" ", "")
        If Segnale <> "" Then
            PROGR1 = "P" & ComboBox11.Text
        Else
            PROGR1 = "PA"

        End If

        '**************************CODICE PROGRESSIVO*****************************

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The table name is DocFtPA plus PROGR, which gives DocFtPAPR12. This is the same table
        ' SalvaDOC inserts into, so this count is what stops a second insert for the same number
        ' and year.
        Selezione = "SELECT Count(*) FROM DocFtPA" & PROGR & _
        " WHERE Numero=?" & _
        " AND Anno=?" & ""


        cm = New OleDbCommand(Selezione, objConnection)
        ' ComboBox7 and ComboBox1 must hold integer text. After a year change they are "" and
        ' "Selezionare", so GeneraFatturaElettronicaPrivato stops before the XML until both are chosen.
        cm.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        ' OleDb binds "?" parameters by position, so Numero must be added before Anno to match the
        ' WHERE clause.
        cm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dr = cm.ExecuteReader()
        dr.Read()
        Controllo = dr(0)
        dr.Close()
        If Controllo > 0 Then
            MsgBox("La Fattura è già stata Generata in formato Elettronico.", MsgBoxStyle.Information)

        Else


            Accettazione = MsgBox("Salvare il documento Fttura Elettronica N°:" & ComboBox7.Text & ", Anno:" & ComboBox1.Text & "?", MsgBoxStyle.YesNo)
            ' Only a Yes answer saves anything. SalvaDOC inserts the number/year row first, then
            ' SalvaFtPR runs.
            If Accettazione = vbYes Then
                SalvaDOC()
                SalvaFtPR()

                MsgBox("La Fattura è stata Generata in formato Elettronico.", MsgBoxStyle.Information)
                ' SalvaDOC has already closed the connection, so this close acts only if the
                ' connection was opened again after it.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If


            End If
        End If

    End Sub


    Private Sub SalvaDOC()

        'Private sub per il salvataggio della Fttura Elettronica

        Dim Selezione As Object
        Dim cm As OleDbCommand = Nothing
        Dim da As OleDbDataAdapter = Nothing
        Dim PROGR As String = "PR12"

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If



        ' Positional parameters again: the first value fills Numero and the second fills Anno.
        Selezione = "INSERT INTO DocFtPA" & PROGR & _
    " (Numero,Anno) VALUES (" & _
    "?,?)"
        cm = New OleDbCommand(Selezione, objConnection)
        cm.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        cm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        da = cm.ExecuteScalar

        ' Closes the shared connection even though SAVEDOCUMENTO goes on to call SalvaFtPR right
        ' after.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns the next progressive number as a string padded with zeros. It is one more than the
    ''' total row count of FattureElettronichePA12 and FattureElettronichePR12 across all years.
    ''' </summary>
    Public Function CalcolaProgressivo()
        '*******************************************************
        'Funzione di calcolo automatico del contatore

        'Variabili di servizio

        Dim ProgressivoCALC As Object
        Dim ZERI4 As String
        Dim ZERI3 As String
        Dim ZERI2 As String
        Dim ZERI1 As String
        Dim ANNO As String
        Dim cm3 As OleDbCommand

        Dim dr3 As OleDbDataReader
        Dim Indice3 As Integer


        Dim IndiceFMES As Integer
        Dim cmFMES As OleDbCommand
        Dim drFMES As OleDbDataReader

        Dim Indice2 As Integer

        Dim Indice As Integer
        Dim IndiceFM As Integer
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim SelezioneAcquisito As String

        Dim Data1 As Date = Date.Today

        ' The year defaults to the current year and is replaced by ComboBox1 when that box is not
        ' empty. CInt is applied to it later, so the text must be numeric.
        ANNO = Data1.Year

        If ComboBox1.Text <> "" Then
            ANNO = ComboBox1.Text
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SelezioneAcquisito = "SELECT count(*) FROM FattureElettronichePA12 WHERE Anno=?"


        cm = New OleDbCommand(SelezioneAcquisito, objConnection)
        cm.Parameters.AddWithValue("?", CInt(ANNO))
        dr = cm.ExecuteReader()
        dr.Read()
        Indice = dr(0)
        dr.Close()

        ' max(numero) is read only when the year has rows, because MAX over no rows returns NULL
        ' and cannot be stored in an Integer.
        If Indice = 0 Then

            IndiceFM = Indice

        Else
            '***********MODIFICA COMPRESSIONE ANNO SU 4 CIFRE**************
            SelezioneAcquisito = "SELECT max(numero) FROM FattureElettronichePA12 WHERE Anno=?"


            cm = New OleDbCommand(SelezioneAcquisito, objConnection)
            cm.Parameters.AddWithValue("?", CInt(ANNO))
            dr = cm.ExecuteReader()
            dr.Read()
            IndiceFM = dr(0)
            dr.Close()
        End If

        SelezioneAcquisito = "SELECT count(*) FROM FattureElettronichePR12 WHERE Anno=?"


        cm = New OleDbCommand(SelezioneAcquisito, objConnection)
        cm.Parameters.AddWithValue("?", CInt(ANNO))
        dr = cm.ExecuteReader()
        dr.Read()
        Indice2 = dr(0)
        dr.Close()

        If Indice2 = 0 Then

            IndiceFMES = Indice2

        Else
            '***********MODIFICA COMPRESSIONE ANNO SU 4 CIFRE**************
            SelezioneAcquisito = "SELECT max(numero) FROM FattureElettronichePR12 WHERE Anno=?"


            cm = New OleDbCommand(SelezioneAcquisito, objConnection)
            cm.Parameters.AddWithValue("?", CInt(ANNO))
            dr = cm.ExecuteReader()
            dr.Read()
            IndiceFMES = dr(0)
            dr.Close()
        End If

        Dim IndiceDEFIN As Integer
        IndiceDEFIN = IndiceFM
        ' Keeps the larger of the two per-year highest numbers.
        If IndiceFMES > IndiceDEFIN Then
            IndiceDEFIN = IndiceFMES
        End If


        Dim IndiceCALC As Integer
        IndiceCALC = 0


        ' These counts have no year filter, so the progressive keeps growing across years instead
        ' of restarting each year.
        SelezioneAcquisito = "SELECT count(*) FROM FattureElettronichePA12"


        cm3 = New OleDbCommand(SelezioneAcquisito, objConnection)
        dr3 = cm3.ExecuteReader()
        dr3.Read()
        Indice3 = dr3(0)
        dr3.Close()

        SelezioneAcquisito = "SELECT count(*) FROM FattureElettronichePR12"


        cmFMES = New OleDbCommand(SelezioneAcquisito, objConnection)
        drFMES = cmFMES.ExecuteReader()
        drFMES.Read()
        ' IndiceFMES is reused here: the per-year maximum read earlier is overwritten by the total
        ' row count of the PR12 table.
        IndiceFMES = drFMES(0)
        drFMES.Close()

        ' For example, 4 PA12 rows and 7 PR12 rows give 12.
        IndiceCALC = Indice3 + IndiceFMES + 1

        '*********************MODIFICA*******************************
        ZERI4 = "0"
        ZERI3 = "0"
        ZERI2 = "0"
        ZERI1 = "0"
        ' Each threshold drops one leading zero, so the result is five characters long up to
        ' 99999. For example, 12 gives "00012", 5 gives "00005" and 10000 gives "10000". Numbers
        ' above 99999 are returned without padding.
        If IndiceCALC > 9 Then
            ZERI1 = ""
        End If

        If IndiceCALC > 99 Then
            ZERI2 = ""
        End If

        If IndiceCALC > 999 Then
            ZERI3 = ""
        End If

        If IndiceCALC > 9999 Then
            ZERI4 = ""
        End If

        ProgressivoCALC = ZERI4 & ZERI3 & ZERI2 & ZERI1 & IndiceCALC

        Return ProgressivoCALC


    End Function

End Class
