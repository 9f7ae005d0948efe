' Fills the receipt list form's grids and combo boxes and sets its title, reading the data over
' the shared objConnection. The Load handler first builds four VAT rows from the rates typed on
' the Principale form and zeroes the totals. It then calls riempiartiva, filtroanno and
' riempiGRIGLIAfatture, and sets the mode last. Most fill routines open the connection only if it
' is closed. They count the rows with one query, then read exactly that many rows from a second
' query. Errors jump to a shared handler pattern that shows a message and appends a line to
' Error.log in the startup folder.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Text    'Gestione Stringhe
Imports System.Data.Sql         ' Comando x MSSQL
Imports System.Data.SqlClient   ' Comando x MSSQL
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Math             'Gestione Esponenziali nel DB
Imports System.ServiceModel
Imports System.Drawing.Bitmap
Imports System.ComponentModel
Imports System.Web.Mail
Imports System.Web.HttpUtility
Imports System.Drawing.Color

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    'Dichiarazione Connessione Database
    'Dichiarazione Variabili Globali del Form

    Private Sub VisualRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to E_Handler. There is no Exit Sub before the label, so a normal
        ' run also falls through into it.
        On Error GoTo E_Handler

        'Caricamento Righe Griglia IVA
        Me.DataGridView2.Rows.Add(4)
        ' Rows 0 to 3 match rates IVA1 to IVA4 on the main form. Columns 0, 2 and 3 start as
        ' "0,00" with a comma decimal, and column 1 shows the rate with a percent sign, so a rate
        ' of "22" becomes "22%".
        For i As Integer = 0 To 3
            Me.DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    Me.DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    Me.DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    Me.DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    Me.DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            Me.DataGridView2.Rows(i).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        'Caricamento Righe Griglia Imponibile e IVA
        Me.DataGridView3.Rows.Add(1)
        ' This grid holds a single row with two totals, both starting at zero.
        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"
        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' riempiartiva opens the connection and closes it again before the next fill routine runs.
        Call riempiartiva()
        Call filtroanno()
        Call riempiGRIGLIAfatture()
        Me.TextBox12.Text = "0,00"
        Me.TextBox14.Text = "0,00"
        Me.TextBox10.Text = "1"
        Me.TextBox15.Text = "0,00"
        Me.TextBox16.Text = "0,00"
        Me.TextBox17.Text = "0,00"
        ' Runs after all the fills, so the title and the text limit reflect the current Plus
        ' setting.
        Call controllomoduloPLUS()


E_Handler:

        ' A zero error number means the code arrived here by falling through, not by an error, so
        ' it leaves quietly.
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' The time is written without zero padding, so 9:05 is logged as "9:5".
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

    End Sub
    ''' <summary>
    ''' Returns the row count of Anagrafica as an untyped Object holding an Integer. It opens the
    ''' connection if needed but leaves it open afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim tot As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLCONTA As Object = "SELECT Count(*) FROM Anagrafica"
        Dim objCmdSelect As New OleDb.OleDbCommand(SQLCONTA, objConnection)
        Dim objRecordsetSel As OleDb.OleDbDataReader = objCmdSelect.ExecuteReader()
        ' Count(*) always yields exactly one row, so a single Read is enough.
        objRecordsetSel.Read()
        tot = objRecordsetSel.Item(0)
        objRecordsetSel.Close()
        Return tot
    End Function
    ''' <summary>
    ''' Only the exact texts "SI" and "NO" are handled. Any other value leaves the previous
    ''' MaxLength (200 or 36) and the title unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            Me.TextBox11.MaxLength = 200
            Me.Text = "Lista Ricevute Fiscali Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            Me.TextBox11.MaxLength = 36
            Me.Text = "Lista Ricevute Fiscali"

        End If
    End Sub
    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 without clearing it first, so a second call would
    ''' duplicate the entries.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim valori As OleDb.OleDbCommand
        Dim valoriconto As OleDb.OleDbCommand
        Dim recordconto As OleDb.OleDbDataReader
        Dim Valore_Numero As Integer
        Dim recordvalori As OleDb.OleDbDataReader
        Dim riporv As String
        Dim SQLVALORICONTO As Object = "SELECT count(*) FROM ARTIVA "
        valoriconto = New OleDb.OleDbCommand(SQLVALORICONTO, objConnection)
        recordconto = valoriconto.ExecuteReader
        recordconto.Read()
        Valore_Numero = recordconto.Item(0)
        recordconto.Close()
        Dim SQLVALORI As Object = "SELECT ARTIVA FROM ARTIVA "
        valori = New OleDb.OleDbCommand(SQLVALORI, objConnection)
        recordvalori = valori.ExecuteReader
        ' The loop reads as many rows as the earlier count returned. When the table is empty,
        ' nothing is added.
        If Valore_Numero > 0 Then
            For i = 0 To Valore_Numero - 1
                recordvalori.Read()
                riporv = recordvalori.Item(0).ToString()
                ComboBox6.Items.Add(riporv)
            Next i
            recordvalori.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only forwards to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    Private Sub riempianni()

        On Error GoTo E_Handler


        Dim objCmdSelect As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdSelect.Connection = objConnection
        ' Counts distinct years. Receipts dated 2022, 2022 and 2023 give tot = 2.
        Dim stringaSql As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
        Dim objCmdSelect2 As New OleDb.OleDbCommand(stringaSql, objConnection)
        Dim objRecorsetSelect2 As OleDb.OleDbDataReader = objCmdSelect2.ExecuteReader
        objRecorsetSelect2.Read()
        Dim tot As Integer = objRecorsetSelect2.Item(0)
        objRecorsetSelect2.Close()
        ComboBox1.Items.Clear()
        ' With no receipts, the combo shows a message and is disabled so no year can be picked.
        If tot <> 0 Then
            stringaSql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
            Dim objCmdSelect1 As New OleDb.OleDbCommand(stringaSql, objConnection)
            Dim objRecorsetSelect1 As OleDb.OleDbDataReader = objCmdSelect1.ExecuteReader
            For a As Integer = 0 To tot - 1
                objRecorsetSelect1.Read()
                Me.ComboBox1.Items.Add(objRecorsetSelect1.Item(0))
            Next
            objRecorsetSelect1.Close()
            ' Setting Text to a prompt leaves no item selected until the user chooses a year.
            Me.ComboBox1.Text = "Selezionare un Anno."
            Me.ComboBox1.Enabled = True
        Else
            Me.ComboBox1.Text = "Nessuna Ricevuta Fiscale emessa"
            Me.ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Skips the handler on success, because the connection was already closed above.
        Exit Sub
E_Handler:
        If Err.Number = 0 Then Exit Sub
        ' Closes the connection on error so that the next routine's "open if closed" check still
        ' works.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox5 with every internal article code from Materiale, in the order the reader
    ''' returns them.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo E_Handler
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'conta records
        Dim stringaSql As String = "SELECT count(*) FROM Materiale"
        Dim objCmdSelect1 As New OleDb.OleDbCommand(stringaSql, objConnection)
        Dim objRecorsetSelect1 As OleDb.OleDbDataReader = objCmdSelect1.ExecuteReader
        'conta
        objRecorsetSelect1.Read()
        Dim tot As Integer = objRecorsetSelect1.Item(0)
        objRecorsetSelect1.Close()
        If tot > 0 Then
            stringaSql = "SELECT CodInterno FROM Materiale"
            Dim objCmdSelect2 As New OleDb.OleDbCommand(stringaSql, objConnection)
            Dim objRecorsetSelect2 As OleDb.OleDbDataReader = objCmdSelect2.ExecuteReader
            For x As Integer = 0 To tot - 1
                objRecorsetSelect2.Read()
                Me.ComboBox5.Items.Add(objRecorsetSelect2.Item(0))
            Next
            objRecorsetSelect2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
E_Handler:
        If Err.Number = 0 Then Exit Sub
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

    End Sub
    ''' <summary>
    ''' Lists the four rates in ComboBox3 and keeps their integer values in FIVA1 to FIVA4. CInt
    ''' throws on non-numeric text, and because this routine has no error handler, that error
    ''' reaches the caller.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        Me.ComboBox3.Items.Clear()
        Me.ComboBox3.Items.Add(iva1)
        Me.ComboBox3.Items.Add(iva2)
        Me.ComboBox3.Items.Add(iva3)
        Me.ComboBox3.Items.Add(iva4)
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox8 with one label per customer, sorted by company name, surname and first
    ''' name. The matching IDs go into CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo E_Handler
        Me.ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'conta records
        Dim stringaSql As String = "SELECT count(*) FROM Anagrafica"
        Dim objCmdSelect2 As New OleDb.OleDbCommand(stringaSql, objConnection)
        Dim objRecorsetSelect2 As OleDb.OleDbDataReader = objCmdSelect2.ExecuteReader
        'conta
        objRecorsetSelect2.Read()
        Dim tot As Integer = objRecorsetSelect2.Item(0)
        objRecorsetSelect2.Close()
        If tot > 0 Then
            stringaSql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmdSelect3 As New OleDb.OleDbCommand(stringaSql, objConnection)
            Dim objRecorsetSelect3 As OleDb.OleDbDataReader = objCmdSelect3.ExecuteReader
            For x As Integer = 0 To tot - 1
                objRecorsetSelect3.Read()
                ' If both the company name and the surname are filled, the label is "Company
                ' (Surname Name)". For example, "Rossi Srl", "Bianchi" and "Marco" give "Rossi Srl
                ' (Bianchi Marco)". With no company name but a surname, the label is "Surname
                ' Name". Otherwise only the company name is shown, which may be empty.
                If objRecorsetSelect3.Item(1).ToString() <> "" And objRecorsetSelect3.Item(2).ToString() <> "" Then
                    Me.ComboBox8.Items.Add(objRecorsetSelect3.Item(1).ToString() & " (" & objRecorsetSelect3.Item(2).ToString() & " " & objRecorsetSelect3.Item(3).ToString() & ")")
                ElseIf objRecorsetSelect3.Item(1).ToString() = "" And objRecorsetSelect3.Item(2).ToString() <> "" Then
                    Me.ComboBox8.Items.Add(objRecorsetSelect3.Item(2).ToString() & " " & objRecorsetSelect3.Item(3).ToString())
                Else
                    Me.ComboBox8.Items.Add(objRecorsetSelect3.Item(1).ToString())
                End If
                ' CLIENTE(x) holds the ID for the x-th item added, so a selected combo index can
                ' be mapped back to its Anagrafica ID as long as the items keep their insertion
                ' order.
                CLIENTE(x) = objRecorsetSelect3.Item(0)
            Next
            objRecorsetSelect3.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
E_Handler:
        If Err.Number = 0 Then Exit Sub
        ' Closes the connection before reporting, as the other handlers do.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

    End Sub
End Class
