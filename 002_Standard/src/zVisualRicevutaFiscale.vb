' Loads a Windows Forms list of fiscal receipts (RicevuteFiscali) backed by MySQL through the
' shared objConnection. On load it fills a four-row VAT summary grid with the rates shown on
' Principale, a one-row totals grid and default field values, then fills combo boxes and applies
' the Plus/standard settings. Each fill routine opens the connection if it is closed, runs a count
' query, and then runs a second query whose reader is advanced exactly that many times before the
' connection is closed. Load and the routines that fill years, codes and customers use On Error to
' jump to an errtext block, which shows a message and appends a line to Error.log in the startup
' folder.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents PrintDialog1 As PrintDialog

    ''' <summary>
    ''' Any error jumps straight to errtext, so every later step is skipped, including
    ''' controllomoduloPLUS. Amounts are seeded as strings with a comma decimal separator ("0,00").
    ''' </summary>
    Private Sub zVisualRicevutaFiscale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo errtext
        ' Rows 0 to 3 take the rates IVA1 to IVA4 in order, with a percent sign appended; for
        ' example, an IVA1 text of "22" shows as "22%" in row 0.
        DataGridView2.Rows.Add(4)
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        ' The totals grid gets a single row whose two amount cells both start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva has no error handler of its own, so an exception there is caught by this
        ' method's handler.
        riempiartiva()
        filtroanno()
        riempiGRIGLIAfatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


        controllomoduloPLUS()
' Normal execution also reaches this label, but Err.Number is then 0, so nothing is shown or
' logged.
errtext:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PATHERRORE As String = Application.StartupPath & "\" & "Error.log"
            ' Day, month, hour and minute are appended without zero padding, so a time of seven
            ' minutes past nine is written as "Ora:9:7".
            File.AppendAllText(PATHERRORE, (System.DateTime.Now.Day.ToString & "/" & (System.DateTime.Now.Month.ToString) & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number()) & " Line:" & (Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Counts the rows in Anagrafica. The function has no return type, so callers receive the
    ''' Integer as Object. It opens the connection when it is closed but does not close it again.
    ''' </summary>
    Function NumeroClienti()
        Dim count As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSELECTCLIENTI = "SELECT Count(*) FROM Anagrafica"

        Dim objSelectCommand As New MySqlCommand(SQLSELECTCLIENTI, objConnection)
        Dim objReader As MySqlDataReader = objSelectCommand.ExecuteReader()
        objReader.Read()
        count = CInt(objReader(0))
        objReader.Close()
        Return count
    End Function

    ''' <summary>
    ''' Principale.TextBox7 must hold exactly "SI" or "NO". Any other value leaves both the
    ''' TextBox11 limit and the window title as they were.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = ("SI") Then
            TextBox11.MaxLength = 200
            Me.Text = "Lista Ricevute Fiscali Plus"
        End If
        If Principale.TextBox7.Text = ("NO") Then
            TextBox11.MaxLength = 36
            Me.Text = "Lista Ricevute Fiscali"
        End If
    End Sub

    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 without clearing the list first, so calling it twice
    ''' duplicates the entries.
    ''' </summary>
    Private Sub riempiartiva()
        Dim countiva As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSELECTiva = "SELECT count(*) FROM ARTIVA "
        Dim objSelectCommand4 As New MySqlCommand(SQLSELECTiva, objConnection)
        Dim objReader4 As MySqlDataReader = objSelectCommand4.ExecuteReader()
        objReader4.Read()
        countiva = CInt(objReader4(0))
        objReader4.Close()
        SQLSELECTiva = "SELECT ARTIVA FROM ARTIVA "
        Dim objSelectCommand3 As New MySqlCommand(SQLSELECTiva, objConnection)
        Dim objReader3 As MySqlDataReader = objSelectCommand3.ExecuteReader()
        Dim stringart As String
        Try
            If countiva > 0 Then
                Dim j As Integer
                ' The count from the first query sets how many times the loop runs; each Read
                ' advances one row.
                For j = 0 To countiva - 1
                    objReader3.Read()
                    stringart = (objReader3(0)).ToString
                    ComboBox6.Items.Add(stringart)
                Next
                objReader3.Close()
            End If
        Finally
            ' The Finally block also runs when countiva is 0, where the Try block never closed the
            ' reader. It closes the connection even if reading throws.
            If Not objReader3.IsClosed Then objReader3.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Simply delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno from RicevuteFiscali. When there are none, it shows
    ''' a message in the box and disables it.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errtext
        Dim SQLSELECT As String
        Dim NumeroFatture As Integer
        Dim objCommand As New MySqlCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        SQLSELECT = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) AS T"
        Dim objSelectCommand As New MySqlCommand(SQLSELECT, objConnection)
        Dim objReader As MySqlDataReader = objSelectCommand.ExecuteReader()

        objReader.Read()

        NumeroFatture = CInt(objReader(0))
        objReader.Close()
        ' The list is cleared before the count is checked, so it ends up empty when no receipts
        ' exist.
        ComboBox1.Items.Clear()
        If NumeroFatture <> 0 Then
            SQLSELECT = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) AS T"
            Dim objSelectCommand1 As New MySqlCommand(SQLSELECT, objConnection)
            Dim objReader1 As MySqlDataReader = objSelectCommand1.ExecuteReader()

            Dim i As Integer
            For i = 0 To NumeroFatture - 1
                objReader1.Read()
                ComboBox1.Items.Add(objReader1(0))
            Next i
            objReader1.Close()
            ' Setting Text after the items are filled shows a prompt instead of selecting a year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True

        Else
            ComboBox1.Text = "Nessuna Ricevuta Fiscale emessa"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errtext:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PATHERRORE As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(PATHERRORE, (System.DateTime.Now.Day.ToString & "/" & (System.DateTime.Now.Month.ToString) & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number()) & " Line:" & (Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clears ComboBox5 and then adds the CodInterno of each Materiale row, using the same
    ''' count-then-read pattern.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errtext
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSELECT As String = "SELECT count(*) FROM Materiale"
        Dim objSelectCommandp As New MySqlCommand(SQLSELECT, objConnection)
        Dim objReader0 As MySqlDataReader = objSelectCommandp.ExecuteReader()
        objReader0.Read()
        Dim count1 As Integer = CInt(objReader0(0))
        objReader0.Close()
        If count1 > 0 Then
            SQLSELECT = "SELECT CodInterno FROM Materiale"
            Dim objSelectCommand1 As New MySqlCommand(SQLSELECT, objConnection)
            Dim objReader11 = objSelectCommand1.ExecuteReader()
            Dim i As Integer
            For i = 0 To count1 - 1
                objReader11.Read()
                ComboBox5.Items.Add(objReader11(0))
            Next
            objReader11.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errtext:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PATHERRORE As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(PATHERRORE, (System.DateTime.Now.Day.ToString & "/" & (System.DateTime.Now.Month.ToString) & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number()) & " Line:" & (Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)))
        Else
        End If
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so any value is accepted. The combo order matches the fields, so
    ''' item index 0 corresponds to FIVA1 and index 3 to FIVA4.
    ''' </summary>
    Private Sub riempiiva(iva1, iva2, iva3, iva4)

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
    ''' Fills ComboBox8 with customer display names and CLIENTE with the matching IDs. Because the
    ''' list is cleared first, a combo index can be used directly as a CLIENTE index.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errtext
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSELECT As String = "SELECT count(*) FROM Anagrafica"
        Dim objSelectCommandp As New MySqlCommand(SQLSELECT, objConnection)
        Dim objReader0 As MySqlDataReader = objSelectCommandp.ExecuteReader()
        objReader0.Read()
        Dim count1 As Integer = CInt(objReader0(0))
        objReader0.Close()
        If count1 > 0 Then
            SQLSELECT = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objSelectCommand1 As New MySqlCommand(SQLSELECT, objConnection)
            Dim objReader11 = objSelectCommand1.ExecuteReader()
            Dim i As Integer
            ' ReDim sets the upper bound, so CLIENTE gets count1 + 1 slots and the last slot is
            ' not filled by the loop.
            ReDim CLIENTE(count1)
            For i = 0 To count1 - 1
                objReader11.Read()
                ' When both RagioneSociale and Cognome are present, the name looks like "A (B C)"
                ' for RagioneSociale A, Cognome B and Nome C.
                If (objReader11(1)).ToString <> "" And (objReader11(2)).ToString <> "" Then
                    ComboBox8.Items.Add((objReader11(1)).ToString & " (" & (objReader11(2)).ToString & " " & (objReader11(3)).ToString & ")")
                ElseIf (objReader11(1)).ToString = "" And (objReader11(2)).ToString <> "" Then
                    ' With no RagioneSociale, the name is "B C". The Else branch covers any row
                    ' with an empty Cognome and shows RagioneSociale alone, which may itself be
                    ' empty.
                    ComboBox8.Items.Add((objReader11(2)).ToString & " " & (objReader11(3)).ToString)
                Else
                    ComboBox8.Items.Add((objReader11(1)).ToString)
                End If
                ' The ID is stored at the same index as the item just added, which keeps CLIENTE
                ' aligned with ComboBox8.Items.
                CLIENTE(i) = CInt(objReader11(0))
            Next
            objReader11.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errtext:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PATHERRORE As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(PATHERRORE, (System.DateTime.Now.Day.ToString & "/" & (System.DateTime.Now.Month.ToString) & "/" & (System.DateTime.Now.Year).ToString & " Ora:" & System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number()) & " Line:" & (Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)))
        Else
        End If
    End Sub

End Class
