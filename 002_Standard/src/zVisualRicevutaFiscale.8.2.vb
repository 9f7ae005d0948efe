' Lists fiscal receipts from the RicevuteFiscali table in DataGridView4, optionally limited to the
' year chosen in ComboBox10, and lets a left click on a row load that receipt through
' caricadatifattura. riempiGRIGLIAfatture first counts the matching rows and pre-sizes the grid.
' It then reads the rows newest first and, for each one, looks up the customer name in
' ClienteRicevutaFiscale. The form-level connections objConnection and objConnectionbis are opened
' on demand and closed before returning. Errors show a message box and append a line to Error.log
' in the startup folder.
Imports System.Web
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempiGRIGLIAfatture()
        Dim objSQLCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim condizione As String
        Dim RRR As Integer
        On Error GoTo Errore_gestito
        'svuòto la datagrid
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The year is passed as a parameter; when ComboBox10's selection is empty the WHERE is
        ' dropped and every year is listed. The same text is reused in the second query, where its
        ' trailing space keeps ORDER BY apart.
        condizione = " WHERE ANNO=@anno "
        If ComboBox10.SelectedItem = "" Then condizione = ""
        'creo la query
        Dim strSQL = "SELECT Count(*) FROM RicevuteFiscali" & condizione
        objSQLCommand = New MySqlCommand(strSQL, objConnection)
        If condizione <> "" Then objSQLCommand.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
        objDataReader = objSQLCommand.ExecuteReader()
        objDataReader.Read()
        RRR = CType(objDataReader(0), Integer)
        objDataReader.Close()
        ' The count sizes the grid in a single Rows.Add call; with zero matches the method jumps
        ' straight to C_Uscito and the grid stays empty.
        If RRR = 0 Then
            GoTo C_Uscito
        End If
        ' RIEMPIO 
        DataGridView4.Rows.Add(RRR)
        ' A second connection is needed because the name lookups run on objConnection while
        ' objDataReader2 is still open, and MySqlClient allows only one open reader per
        ' connection.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        strSQL = "SELECT * FROM RicevuteFiscali " & condizione & "ORDER BY Anno DESC,Numero DESC"
        Dim objSQLCommand2 As MySqlCommand
        Dim objDataReader2 As MySqlDataReader
        objSQLCommand2 = New MySqlCommand(strSQL, objConnectionbis)
        If condizione <> "" Then objSQLCommand2.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
        objDataReader2 = objSQLCommand2.ExecuteReader()

        ' Grid rows are filled by index from 0 to RRR - 1, one reader row per grid row.
        For iii As Integer = 0 To RRR - 1
            objDataReader2.Read()
            'IMPOSTO I DATI
            DataGridView4.Rows(iii).Cells(0).Value = (objDataReader2(4)).ToString
            DataGridView4.Rows(iii).Cells(1).Value = (objDataReader2(3)).ToString
            DataGridView4.Rows(iii).Cells(2).Value = (objDataReader2(2)).ToString

            DataGridView4.Rows(iii).Cells(3).Value = (objDataReader2(1)).ToString
            'recupero nominativo della fattura
            strSQL = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura = @fattura"
            Dim objSQLCommand10 As MySqlCommand
            Dim objDataReader10 As MySqlDataReader
            objSQLCommand10 = New MySqlCommand(strSQL, objConnection)
            objSQLCommand10.Parameters.AddWithValue("@fattura", objDataReader2(0))
            objDataReader10 = objSQLCommand10.ExecuteReader()
            If objDataReader10.Read() Then

            ' A record flagged "R" in column 12, or with both columns 2 and 3 empty, shows column
            ' 1 alone; otherwise columns 2 and 3 are joined, so "X" and "Y" give "X Y". With no
            ' matching customer, cell 4 stays blank.
            If (objDataReader10(12)).ToString = "R" Or ((objDataReader10(2)).ToString = "" And (objDataReader10(3)).ToString = "") Then
                DataGridView4.Rows(iii).Cells(4).Value = (objDataReader10(1)).ToString
            Else
                DataGridView4.Rows(iii).Cells(4).Value = (objDataReader10(2)).ToString & " " & (objDataReader10(3)).ToString
            End If
            End If

            objDataReader10.Close()


        Next
        objDataReader2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
C_Uscito:

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' On the normal path Err.Number is 0, so the handler body runs only when On Error jumps to
        ' Errore_gestito.
        If Err.Number <> 0 Then
Errore_gestito:
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each log entry records the day, month, year, hour and minute, plus the error number,
            ' Erl, form name and description.
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString &
                " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute &
                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub DataGridView4_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo Errore_gestito
        If e.Button = MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ' Cells 0, 1 and 3 hold receipt columns 4, 3 and 1. Setting ComboBox7.Text raises
            ' ComboBox7_TextChanged, so caricadatifattura can run once from that handler and again
            ' on the call below.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value

            caricadatifattura()
        End If

        If Err.Number <> 0 Then
Errore_gestito:
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString &
                " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute &
                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub ComboBox7_TextChanged(sender As Object, e As EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Changing the year rebuilds the grid from the database.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub
End Class
