' Fills the invoice-editing form's material fields and saves the edited invoice. Choosing an
' internal code in ComboBox5 looks up the matching Materiale row and copies two of its columns
' into TextBox11 and TextBox12. Button6 saves through emettifattura, then refreshes the accounting
' numbering. When online invoicing is on, it also syncs and closes the form. The lookup opens the
' shared objConnection itself and closes it on both exits.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo wronghappened
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Cerca As String
        Dim datareader As MySqlDataReader  'definisce un datareader come direttamente dentro db dove si specifica la query 
        Dim mysqlcom As MySqlCommand
        Dim tastino As String

        tastino = ComboBox5.Text

        ' The parameter carries the combo text, so the code is matched as a literal value.
        Cerca = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        mysqlcom = New MySqlCommand(Cerca, objConnection)
        mysqlcom.Parameters.AddWithValue("@CodInterno", tastino)
        datareader = mysqlcom.ExecuteReader

        ' If no row matches, reading Item raises an error that jumps to the handler below.
        datareader.Read()
        ' Column positions follow the order of the Materiale table's columns.
        TextBox11.Text = datareader.Item(1).ToString 'a che riga poi faccio arrivare i risultati
        TextBox12.Text = datareader.Item(3).ToString
        datareader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
wronghappened:
        ' The reader is Nothing if the failure came before ExecuteReader.
        If datareader IsNot Nothing AndAlso Not datareader.IsClosed Then
            datareader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then


            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile6 As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(sLogFile6, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & (DateTime.Now.Hour) & ":" & (DateTime.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()

        ' Any nonzero value in Principale.TextBoxFOL turns on the online steps.
        If (Principale.TextBoxFOL.Text <> 0) Then
            UpFatturaOnLine()
        End If

        MsgBox("Fattura modificata")

        NumerazioniDateContabilità.ricerca()

        If (Principale.TextBoxFOL.Text <> 0) Then
            ' Online invoices are unlocked only when neither the insert nor the delete invoice
            ' form is open.
            If (Not InsFattura.Visible And Not DelFattura.Visible) Then
                SbloccaFattureOnline()
            End If
            Me.Close()
        End If

    End Sub


End Class
