Imports System.Web
Imports System.IO
Imports System.Drawing.Printing.PrinterSettings
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ' One summary row per configured VAT rate, IVA1 to IVA4, so each row index matches its
        ' rate slot in Principale.
        DataGridView2.Rows.Add(4)
        For CONTARIGHEIVA = 0 To 3
            ' Amounts are seeded as strings with a comma decimal separator, matching the other
            ' "0,00" fields on this form.
            DataGridView2.Rows(CONTARIGHEIVA).Cells(0).Value = "0,00"
            Select Case CONTARIGHEIVA
                Case 0
                    ' Only the first slot turns a rate of "0" into "Esente". The other slots
                    ' always show the text followed by "%".
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(CONTARIGHEIVA).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(CONTARIGHEIVA).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(CONTARIGHEIVA).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(CONTARIGHEIVA).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(CONTARIGHEIVA).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(CONTARIGHEIVA).Cells(2).Value = "0,00"
            DataGridView2.Rows(CONTARIGHEIVA).Cells(3).Value = "0,00"
        Next
        ' A single totals row, with both cells starting at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempiartiva()

        numerofattura()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Day and month are not zero-padded, so the 5th of March gives "5/3/" followed by the
        ' year.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        controllomoduloPLUS()
' This label is also reached after a normal load, so the Err.Number test is what tells an error
' apart from success.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile1 As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(sFile1, System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Opens the shared connection if needed and leaves it open afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NumeroCliente As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQLNumero As Object
        strSQLNumero = "SELECT Count(*) FROM Anagrafica"
        Dim objCommandnumero As New MySqlCommand(strSQLNumero, objConnection)
        Dim objReadernumero As MySqlDataReader
        objReadernumero = objCommandnumero.ExecuteReader()
        objReadernumero.Read()
        NumeroCliente = objReadernumero.Item(0)
        ' The reader is closed before returning because the connection allows only one open reader
        ' at a time.
        objReadernumero.Close()
        Return NumeroCliente
    End Function

    ''' <summary>
    ''' Only "SI" and "NO" are handled. Any other value leaves MaxLength and the window title
    ''' unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Me.Text = "Emissione Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Emissione Ricevuta Fiscale"
        End If
    End Sub

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ARTIVA As String
        Dim NumeroARTIVA As Integer
        Dim strSQL6 As Object
        strSQL6 = "SELECT count(*) FROM ARTIVA "
        Dim objCommand6 As New MySqlCommand(strSQL6, objConnection)
        Dim objReader6 As MySqlDataReader
        objReader6 = objCommand6.ExecuteReader()
        objReader6.Read()
        NumeroARTIVA = objReader6.Item(0)
        ' The count reader has to be closed before the second command runs on the same connection.
        objReader6.Close()
        strSQL6 = "SELECT ARTIVA FROM ARTIVA "
        Dim objCommand7 As New MySqlCommand(strSQL6, objConnection)
        Dim objReader7 As MySqlDataReader
        objReader7 = objCommand7.ExecuteReader()
        If NumeroARTIVA > 0 Then
            ' Reads exactly as many rows as the count query returned a moment earlier.
            For ICON As Integer = 0 To NumeroARTIVA - 1
                objReader7.Read()
                ARTIVA = objReader7.Item(0).ToString
                ComboBox6.Items.Add(ARTIVA)
            Next
            objReader7.Close()
        End If
        ' Closes the shared connection when loading finishes. The other loaders here reopen it
        ' themselves if it is closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
