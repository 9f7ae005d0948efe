' Fills this form's combo boxes and text boxes from MySQL tables: distinct years of
' RicevuteFiscali, CodInterno codes from Materiale, customers from Anagrafica, and a
' caller-supplied list of four VAT values. All database routines share objConnection, opening it
' only if closed and closing it before returning. Each runs a count query first and then reads
' exactly that many rows. riempicomboclienti fills ComboBox8 and the CLIENTE array in the same
' order, so riempidaticlienti must run after it. riempidaticlienti uses ComboBox8.SelectedIndex to
' pick the customer and the ComboBox7 and ComboBox1 texts to find the receipt.
#Region "Imports"

Imports System.IO
Imports MySql.Data.MySqlClient

#End Region

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region


#Region "Functions"


    ''' <summary>
    ''' Loads the distinct Anno values of RicevuteFiscali into ComboBox1; when there are none, the
    ''' box is disabled and shows a notice instead. For example, with two distinct years tot is 2,
    ''' the loop runs for i = 0 and 1, and the box gets two items.
    ''' </summary>
    Private Sub riempianni()
        Try
            Dim objCommand As MySqlCommand
            Dim objReader As MySqlDataReader
            Dim arrsql As String
            Dim i As Int32
            Dim tot As Int32
            Dim objCmd As New MySqlCommand
            Dim arrSqlString As String
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader


            ' Opening only when closed lets callers invoke this with the connection in either
            ' state; the close near the end returns it to closed.
            If objConnection.State = ConnectionState.Closed Then

                objConnection.Open()
            End If
            objCmd.Connection = objConnection
            arrSqlString = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) AS Anni"
            objCommand = New MySqlCommand(arrSqlString, objConnection)
            objReader = objCommand.ExecuteReader
            objReader.Read()

            tot = objReader.Item(0)

            ' The count reader is closed before the second command runs, because a MySqlConnection
            ' allows only one open reader at a time.
            objReader.Close()
            ' Cleared before both branches, so years from an earlier call never remain alongside
            ' the new ones.
            ComboBox1.Items.Clear()
            If Not tot = 0 Then
                arrSqlString = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) AS Anni"
                objCommand2 = New MySqlCommand(arrSqlString, objConnection)
                objReader2 = objCommand2.ExecuteReader
                ' The loop runs from the count query's result, not until Read returns False, so
                ' tot decides how many items are added.
                For i = 0 To tot - 1
                    objReader2.Read()
                    ComboBox1.Items.Add(objReader2.Item(0))
                Next
                objReader2.Close()
                ' This prompt stays as the box text until a year is chosen, and riempidaticlienti
                ' passes ComboBox1.Text as the Anno parameter.
                ComboBox1.Text = "Selezionare un Anno."
                ComboBox1.Enabled = True
            Else
                ComboBox1.Text = "Nessuna Ricevuta Fiscale emessa"
                ComboBox1.Enabled = False
            End If


            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The log line puts the date as day/month/year and the time without zero padding, so 9
            ' hours and 5 minutes is written as "Ora:9:5".
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception
            ' The message box and log entry appear only when Err.Number is nonzero; otherwise the
            ' exception is swallowed silently.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5, in the order the server returns them;
    ''' with zero rows the box is simply left empty and stays enabled.
    ''' </summary>
    Private Sub riempicodici()
        Try
            Dim objCommand As MySqlCommand
            Dim objReader As MySqlDataReader
            Dim arrsql As String
            Dim i As Int32
            Dim tot As Int32
            Dim arrSqlString As String
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader


            ' Cleared before the connection is opened, so the box ends up empty even if opening or
            ' counting fails.
            ComboBox5.Items.Clear()
            If objConnection.State = ConnectionState.Closed Then

                objConnection.Open()
            End If
            arrSqlString = "SELECT count(*) FROM Materiale"
            objCommand = New MySqlCommand(arrSqlString, objConnection)
            objReader = objCommand.ExecuteReader
            objReader.Read()
            tot = objReader.Item(0)

            objReader.Close()
            If tot > 0 Then
                arrSqlString = "SELECT CodInterno FROM Materiale"
                objCommand2 = New MySqlCommand(arrSqlString, objConnection)
                objReader2 = objCommand2.ExecuteReader
                For i = 0 To tot - 1
                    objReader2.Read()
                    ComboBox5.Items.Add(objReader2.Item(0))
                Next
                objReader2.Close()
            End If


            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts four values into ComboBox3 in the order given and copies them into FIVA1 to FIVA4, so
    ''' item index 0 to 3 corresponds to FIVA1 to FIVA4. The box is cleared first, so repeated calls
    ''' do not accumulate items, and duplicate values are added as separate items.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    ''' <summary>
    ''' Builds one display label per Anagrafica row in ComboBox8 and stores that row's ID in CLIENTE
    ''' at the same index, sorted by RagioneSociale, Cognome and Nome.
    ''' </summary>
    Private Sub riempicomboclienti()
        Try
            Dim objCommand As MySqlCommand
            Dim objReader As MySqlDataReader
            Dim arrsql As String
            Dim i As Int32
            Dim tot As Int32
            Dim arrSqlString As String
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader


            ComboBox8.Items.Clear()

            If objConnection.State = ConnectionState.Closed Then

                objConnection.Open()
            End If
            arrSqlString = "SELECT count(*) FROM Anagrafica"
            objCommand = New MySqlCommand(arrSqlString, objConnection)
            objReader = objCommand.ExecuteReader
            objReader.Read()
            tot = objReader.Item(0)

            objReader.Close()

            If tot > 0 Then
                arrSqlString = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
                objCommand2 = New MySqlCommand(arrSqlString, objConnection)
                objReader2 = objCommand2.ExecuteReader
                For i = 0 To tot - 1
                    objReader2.Read()
                    ' Label rules: with both RagioneSociale "Alfa" and Cognome "Beta" (Nome
                    ' "Gamma") the label is "Alfa (Beta Gamma)"; with only Cognome it is "Beta
                    ' Gamma"; otherwise it is RagioneSociale alone, which is an empty string when
                    ' both are blank.
                    If objReader2.Item(1).ToString <> "" And objReader2.Item(2).ToString <> "" Then
                        ComboBox8.Items.Add(objReader2.Item(1).ToString & " (" & objReader2.Item(2).ToString & " " & objReader2.Item(3).ToString & ")")
                    ElseIf objReader2.Item(1).ToString = "" And objReader2.Item(2).ToString <> "" Then
                        ComboBox8.Items.Add(objReader2.Item(2).ToString & " " & objReader2.Item(3).ToString)
                    Else
                        ComboBox8.Items.Add(objReader2.Item(1).ToString)
                    End If
                    ' Exactly one combo item is added per row, so CLIENTE(i) holds the ID for
                    ' ComboBox8 item i.
                    CLIENTE(i) = objReader2.Item(0)
                Next
                objReader2.Close()
            End If


            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the customer text boxes for the ComboBox8 selection, then sets the radio buttons from
    ''' the Intestazione of the receipt chosen by number and year. The three queries run one after
    ''' another on the same connection, each reader closed before the next.
    ''' </summary>
    Private Sub riempidaticlienti()
        Try
            Dim objCommand As MySqlCommand
            Dim objReader As MySqlDataReader
            Dim arrSqlString As String


            If objConnection.State = ConnectionState.Closed Then

                objConnection.Open()
            End If
            ' With no customer selected SelectedIndex is -1, so indexing CLIENTE raises an
            ' exception that the Catch block handles.
            arrSqlString = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objCommand = New MySqlCommand(arrSqlString, objConnection)
            objReader = objCommand.ExecuteReader
            objReader.Read()

            ' Columns are read by ordinal position from SELECT *, so this mapping depends on the
            ' column order of Anagrafica; reordering or inserting columns shifts every text box.
            TextBox20.Text = objReader.Item(1).ToString
            TextBox19.Text = objReader.Item(2).ToString
            TextBox21.Text = objReader.Item(3).ToString
            TextBox5.Text = objReader.Item(7).ToString
            TextBox4.Text = objReader.Item(8).ToString
            TextBox3.Text = objReader.Item(9).ToString
            TextBox7.Text = objReader.Item(10).ToString
            TextBox18.Text = objReader.Item(11).ToString
            TextBox8.Text = objReader.Item(17).ToString
            TextBox9.Text = objReader.Item(4).ToString
            ' The ID shown here comes from CLIENTE, not from the reader, so it matches the combo
            ' selection even after the reader is closed.
            TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
            TextBox22.Text = objReader.Item(31).ToString
            objReader.Close()

            Dim objCmd2 As MySqlCommand
            Dim objReader2 As MySqlDataReader
            Dim objCmd3 As MySqlCommand
            Dim objReader3 As MySqlDataReader
            Dim Codice As Int32

            ' The receipt is looked up with parameters taken from the ComboBox7 and ComboBox1
            ' texts; its ID becomes Codice, which matches the Fattura column in the next query.
            arrSqlString = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
            objCmd2 = New MySqlCommand(arrSqlString, objConnection)
            objCmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            objCmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objReader2 = objCmd2.ExecuteReader
            ' When no receipt matches, Read returns False and reading Item(0) raises an exception,
            ' which ends the routine through the Catch block.
            objReader2.Read()
            Codice = objReader2.Item(0)
            objReader2.Close()

            arrSqlString = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" + Codice.ToString + ""
            objCmd3 = New MySqlCommand(arrSqlString, objConnection)
            objReader3 = objCmd3.ExecuteReader
            objReader3.Read()

            ' Only the exact value "R" selects RadioButton1; any other value, including an empty
            ' one, selects RadioButton2.
            If objReader3.Item(0).ToString = "R" Then
                RadioButton1.Checked = True
            Else
                RadioButton2.Checked = True
            End If
            objReader3.Close()


            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Finally
            ' Finally runs even after Exit Sub in the Catch block, so the connection is closed on
            ' the error path too.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

#End Region

End Class
