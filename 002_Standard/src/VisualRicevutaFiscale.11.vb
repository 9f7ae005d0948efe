' Sets up a receipt-list form by filling a four-row rate grid and a one-row totals grid with zero
' amounts, loading codes from the ARTIVA table into ComboBox6, zeroing several total fields and
' choosing a text length limit and window caption from a flag on the main form. The database
' helpers share the form-level objConnection and open it only when it is closed. riempiartiva
' closes it again when done, while NumeroClienti leaves it open. Errors are shown in a message box
' and appended to Error.log in the application's startup folder.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim indice As Integer
        Dim elencoMesi As String() = {"Gennaio", "Febbraio", "Marzo", "Aprile", "Maggio", "Giugno", "Luglio", "Agosto", "Settembre", "Ottobre", "Novembre", "Dicembre"}
        Try
            ' One row per rate shown on the main form: rows 0 to 3 take their label from IVA1 to
            ' IVA4 in the Select below, with "%" appended.
            DataGridView2.Rows.Add(4)
            For indice = 0 To 3
                ' Amounts are stored as text with a comma decimal separator, so every cell starts
                ' as "0,00" rather than a number.
                DataGridView2.Rows(indice).Cells(0).Value = "0,00"
                Select Case indice
                    Case 0
                        DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA1.Text & "%"
                    Case 1
                        DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA2.Text & "%"
                    Case 2
                        DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA3.Text & "%"
                    Case 3
                        DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA4.Text & "%"
                End Select
                DataGridView2.Rows(indice).Cells(2).Value = "0,00"
                DataGridView2.Rows(indice).Cells(3).Value = "0,00"
            Next
            DataGridView3.Rows.Add(1)
            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"
            ' riempiartiva leaves objConnection closed, so any later helper that needs the
            ' database must open it again.
            riempiartiva()
            filtroanno()
            riempiGRIGLIAfatture()

            TextBox12.Text = "0,00"
            TextBox14.Text = "0,00"
            TextBox10.Text = "1"
            TextBox15.Text = "0,00"
            TextBox16.Text = "0,00"
            TextBox17.Text = "0,00"

            Call controllomoduloPLUS()
            ' The same report as in the Catch block; it exits only when the Err object carries a
            ' nonzero number.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' Day, month, hour and minute are not zero-padded, so a time of 9:07 is logged as
                ' "Ora:9:7".
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Counts the Anagrafica records and returns the count. The return type is left implicit, so
    ''' callers receive an Object. The connection is opened if needed but is not closed here.
    ''' </summary>
    Function NumeroClienti()
        Dim strnum As Integer = 0


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSel As Object = "SELECT Count(*) FROM Anagrafica" 'cerco il totale dei record presenti

        Dim counter As New OleDbCommand(strSel, objConnection)
        Dim datareader As OleDbDataReader = counter.ExecuteReader

        datareader.Read()
        ' The first column of the single result row is converted to Integer on assignment.
        strnum = datareader.Item(0)
        datareader.Close()

        Return strnum

    End Function

    Private Sub controllomoduloPLUS()
        ' Only the exact texts "SI" and "NO" are handled; any other value leaves both MaxLength
        ' and the caption unchanged.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Text = "Lista Ricevute Fiscali Plus"
        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Text = "Lista Ricevute Fiscali"
        End If
    End Sub

    Private Sub riempiartiva()
        Dim myComando As OleDbCommand
        Dim myComando2 As OleDbCommand
        Dim reader As OleDbDataReader
        Dim reader2 As OleDbDataReader
        Dim sql As Object
        Dim sql2 As Object

        Dim codice As String
        Dim cont As Integer
        Dim Appoggio As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The row count is read first, and the loop below calls Read exactly that many times. With
        ' an empty table, nothing is added to ComboBox6.
        sql2 = "SELECT count(*) FROM ARTIVA "
        myComando2 = New OleDbCommand(sql2, objConnection)
        reader2 = myComando2.ExecuteReader
        reader2.Read()
        cont = reader2.Item(0)
        reader2.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "
        myComando = New OleDbCommand(sql, objConnection)
        reader = myComando.ExecuteReader
        If cont > 0 Then
            For Appoggio = 0 To cont - 1
                reader.Read()
                codice = reader(0).ToString
                ComboBox6.Items.Add(codice)

            Next
            reader.Close()
        End If

        ' Closing here means that callers such as the load routine find the connection closed
        ' afterwards.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Its only work is to call riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()


    End Sub
End Class
