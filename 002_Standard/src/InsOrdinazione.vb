' Drives an order-entry form: on load it prepares a four-row VAT summary grid and a one-row
' due-date grid, fills combo boxes with VAT rates and with values read through the shared OleDb
' connection objConnection, and proposes the next order number for the current year. When
' Principale.OrdinazioneINS does not read "Menu", it also adds one order line from the row
' currently selected in SfogliaListini. Each helper opens objConnection if it is closed, and most
' close it again afterwards, so every helper can run on its own in any order. Runtime errors in
' the guarded routines are shown to the user and appended to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Security.Cryptography
Imports System.Security
Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the form's handlers attach to these designer controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Grid columns for the order lines; CaricaDaListino writes cells by position 0 to 8, so
    ''' changing the column order changes what those cells mean.
    ''' </summary>
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label31 As System.Windows.Forms.Label

    Private Sub InsOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error jumps to errorHandler, which shows a message and logs it; no step after the
        ' failing one runs.
        On Error GoTo errorHandler
        'Aggiungi dati nella pagina di pagamento e riepilogo
        DataGridView2.Rows.Add(4)
        ' Rows.Add(4) created rows 0 to 3; the loop stops at 4 so that each row gets its rate
        ' label and three zeroed amount cells.
        Dim C1 As Integer = 0
        Do Until C1 = 4
            DataGridView2.Rows(C1).Cells(0).Value = "0,00"
            Select Case C1
                Case 0
                    ' A first rate of exactly "0" is labelled "Esente"; for example "22" becomes
                    ' "22%".
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(C1).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(C1).Cells(1).Value = Principale.IVA1.Text & "%"

                    End If
                Case 1
                    DataGridView2.Rows(C1).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(C1).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(C1).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(C1).Cells(2).Value = "0,00"
            DataGridView2.Rows(C1).Cells(3).Value = "0,00"
            C1 = C1 + 1
        Loop
        'aggiungi dati nella pagina scadenze
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' riempiiva runs before numerofattura and before CaricaDaListino, so ComboBox3 already
        ' holds the four rates when CaricaDaListino later sets its text to "20".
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
        ' The date is built without zero padding, so day 5 of month 3 yields "5/3/" followed by
        ' the year.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        ' "Menu" leaves the line grid empty; any other value loads a price-list line, which needs
        ' SfogliaListini.DataGridView1 to have a current row.
        If Principale.OrdinazioneINS.Text = "Menu" Then

        Else
            CaricaDaListino()
        End If

        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileError As String
            fileError = Application.StartupPath & "\Error.log"
            ' The entry records day/month/year, hour:minute, Err.Number, Err.Erl, the form name
            ' and Err.Description, appended on a new line each time.
            File.AppendAllText(fileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Builds one order line from the price-list row the user selected, fixing quantity 1, VAT 20
    ''' and a zero amount in cell 7, then derives the two computed cells.
    ''' </summary>
    Private Sub CaricaDaListino()
        DataGridView1.Rows.Add(1)
        Dim codice As String = ""

        ' Every write targets the last row, which is the one just added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = "1"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(9).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Codice Barre: " & SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(1).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = SfogliaListini.DataGridView1.Rows(SfogliaListini.DataGridView1.CurrentRow.Index).Cells(10).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = "20"
        ComboBox3.Text = "20"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        ' Cell 5 is quantity times unit price; the cells hold strings, so late binding converts
        ' them using the current culture's decimal separator.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Line total = round(price + price * VAT / 100 - cell 7, 2 decimals, halves away from
        ' zero) * quantity; for price 10,00, VAT 20 and cell 7 at 0,00 that is 12,00 * 1 = 12,00.
        ' Rounding happens per unit, before multiplying by quantity.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
    End Sub
    ''' <summary>
    ''' Returns the row count of the Fornitori table as an untyped value, opening objConnection if
    ''' needed and leaving it open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim riga As Integer = 0
        Dim comando As OleDbCommand
        Dim rec As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As Object
        strsql = "SELECT Count(*) FROM Fornitori"
        comando = New OleDbCommand(strsql, objConnection)
        rec = comando.ExecuteReader()
        rec.Read()
        riga = rec.Item(0)
        rec.Close()
        Return riga
    End Function
    ''' <summary>
    ''' Adds each ARTIVA value to ComboBox6 without clearing the list first, so running it twice
    ''' would list every value twice.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As Object
        Dim comando As OleDbCommand
        Dim rec As OleDbDataReader
        Dim comando2 As OleDbCommand
        Dim rec2 As OleDbDataReader
        strsql = "SELECT count(*) FROM ARTIVA "
        comando2 = New OleDbCommand(strsql, objConnection)
        rec2 = comando2.ExecuteReader()
        rec2.Read()
        Dim counter As Integer
        Dim result As String

        ' The count is read first so that the loop below calls Read exactly that many times on the
        ' second reader.
        counter = rec2.Item(0)
        rec2.Close()

        strsql = "SELECT ARTIVA FROM ARTIVA "
        comando = New OleDbCommand(strsql, objConnection)
        rec = comando.ExecuteReader()
        Dim a As Integer

        If counter > 0 Then
            For a = 0 To counter - 1
                rec.Read()
                result = rec.Item(0).ToString
                ComboBox6.Items.Add(result)

            Next
            rec.Close()
        End If
        ' Closing here returns objConnection to the closed state that the next helper checks for.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Proposes the next order number: the highest numero among Ordinazioni rows of the current
    ''' year, plus 1, or 1 when the year has none.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo errorHandler
        Dim anno As Integer

        anno = Date.Now.Date.Year

        Dim numero As Integer
        Dim risultato As Object
        Dim comando0 As OleDbCommand
        Dim comando As OleDbCommand
        Dim rec As OleDbDataReader
        Dim comando1 As OleDbCommand
        Dim rec1 As OleDbDataReader
        Dim strsql As String
        comando0 = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando0.Connection = objConnection
        ' The year is an Integer concatenated into the SQL text, so the filter is numeric, e.g.
        ' Anno=2024 style.
        strsql = "SELECT count(*) FROM Ordinazioni WHERE Anno=" & anno & ""

        comando1 = New OleDbCommand(strsql, objConnection)
        rec1 = comando1.ExecuteReader()
        rec1.Read()
        risultato = rec1.Item(0)
        rec1.Close()

        ' The count guard avoids reading MAX over no rows, which yields Null and could not be
        ' assigned to the Integer numero.
        If risultato = 0 Then
            numero = risultato
        Else


            strsql = "SELECT max(numero) FROM Ordinazioni WHERE Anno=" & anno & ""
            comando = New OleDbCommand(strsql, objConnection)
            rec = comando.ExecuteReader()
            rec.Read()
            numero = rec.Item(0)
            rec.Close()
            comando.Dispose()
        End If
        ' For example, with a highest numero of 41 the box shows 42; with no rows it shows 1.
        TextBox1.Text = numero + 1
        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileError As String
            fileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Reloads ComboBox5 with every CodInterno from Materiale, clearing it first so that repeated
    ''' calls do not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errorHandler

        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String
        Dim comando As OleDbCommand
        Dim rec As OleDbDataReader
        Dim counter As Integer
        Dim result As Object
        Dim comando2 As OleDbCommand
        Dim rec2 As OleDbDataReader

        Dim a As Integer
        strsql = "SELECT count(*) FROM Materiale"
        comando = New OleDbCommand(strsql, objConnection)
        rec = comando.ExecuteReader()
        rec.Read()
        counter = rec.Item(0)
        rec.Close()
        ' With an empty table the second query is never run and the combo stays empty.
        If counter > 0 Then

            strsql = "SELECT CodInterno FROM Materiale"
            comando2 = New OleDbCommand(strsql, objConnection)
            rec2 = comando2.ExecuteReader()
            ' Reads exactly counter rows, relying on the earlier count matching the rows the
            ' select returns.
            For a = 0 To counter - 1
                rec2.Read()
                result = rec2.Item(0)
                ComboBox5.Items.Add(result)
            Next
            rec2.Close()
        End If
        ' The connection is closed on the success path; an error jumps past this to errorHandler.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileError As String
            fileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileError, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Lists the four VAT rates from the main form's IVA1 to IVA4 boxes, in the same order as the
    ''' summary grid rows built on load.
    ''' </summary>
    Private Sub riempiiva()

        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)

    End Sub

End Class
