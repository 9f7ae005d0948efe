' Builds invoice rows on the form and resets the form. Choosing an article code in ComboBox5 looks
' it up in the Materiale table and fills the description and list price. inserisciriga then copies
' the entry controls into a new last row of DataGridView1 and computes the row's amount and
' VAT-inclusive total. controlloartiva scans the rows for a zero VAT rate to set ARTIVA and show
' or hide the related controls, and cancellafattura empties the rows, zeroes the totals grids and
' clears the customer fields. Errors are shown in a message box and appended to Error.log in the
' application folder.
Imports System.Data.OleDb


Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause of ComboBox5_SelectedIndexChanged can attach
    ''' to it.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox


    ' CAMBIO PER AGGIUNTA ARTICOLO IVA 

    Private Sub inserisciriga()
        ' On any error the row added here is removed again, so no half-filled row stays.
        On Error GoTo ErrorHandler
        ' Tells the handler whether a row exists to remove; an error inside Rows.Add itself leaves
        ' it False.
        Dim rigaAggiunta As Boolean = False

        ' The new row is always the last one, so every later step addresses it as Rows.Count - 1.
        DataGridView1.Rows.Add(1)
        rigaAggiunta = True

        Dim suffisso

        ' UBound = 1 means exactly one comma, so "12,5" is kept as typed while "12" becomes
        ' "12,00"; text with two or more commas also gets ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            suffisso = ""
        Else
            suffisso = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & (suffisso)

        ' Cell 6 holds the VAT rate. Esente stores 0 and sets ARTIVA, the rates 4, 10 and 20 are
        ' stored as typed, and any other text leaves cell 6 empty.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            suffisso = ""
        Else
            suffisso = ",00"
        End If

        ' Multiplication binds tighter than &, so TextBox14 is first converted to a number and the
        ' suffix is appended afterwards, e.g. "5" gives "5,00"; text that cannot be converted
        ' raises an error and the row is removed.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & suffisso

        ' Cell 5 is cell 1 times cell 4, with both text values converted at run time.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim prez_scont As Double
        prez_scont = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Cell 8 is cell 5 minus cell 7, raised by the cell 6 percentage; e.g. 2 × "10,00" = 20,
        ' minus "5,00" gives 15, and at rate 20 the total is 15 + 3 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = prez_scont + (prez_scont * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        ' Mostra gli errori
ErrorHandler:
        ' The label is also reached when no error occurs; testing Err.Number keeps the handler
        ' silent in that case.
        If Err.Number <> 0 Then
            If rigaAggiunta Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            Dim scrivolog As String
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString & vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            scrivolog = Application.StartupPath + "\Error.log"

            System.IO.File.AppendAllText(scrivolog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Clears the entry controls that inserisciriga copies into cells 0, 1, 3, 4 and 6.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""

        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub controlloartiva()

        Dim i As Integer
        i = 0

        ' A row with rate "0" sets the exempt state and stops the loop. Each earlier non-zero row
        ' resets it, so the result comes from the first zero-rated row, or else from the last row.
        ' An empty grid leaves the state unchanged.
        For i = 0 To (DataGridView1.RowCount - 1)
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                ' disabilita lo sconto
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next

    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Needs at least four rows in DataGridView2 and one in DataGridView3. A failure jumps to the
    ''' handler and skips the clearing of TextBox23 and the customer fields.
    ''' </summary>
    Private Sub cancellafattura()

        On Error GoTo ErrorHandler

        DataGridView1.Rows.Clear()

        Dim i As Integer
        i = 0
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        TextBox23.Text = ""

        ' Cancella i campi del Cliente
        cancelladaticliente()

        ' Mostra gli errori
ErrorHandler:
        If Err.Number <> 0 Then
            Dim scrivolog As String
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString & vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            scrivolog = Application.StartupPath + "\Error.log"

            System.IO.File.AppendAllText(scrivolog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards every key press, so the value can change only by choosing from the list.
        e.Handled = True
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes usable only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, and the dialog's result is not used here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    '20130310 inserimento automatico della descrizione e del prezzo corrispondenti al codice interno della combobox5
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo ErrorHandler

        Dim clientetmp As String

        ' Opened on demand and closed at the end, even when it was already open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim command As OleDbCommand
        Dim dbR As OleDbDataReader = Nothing
        Dim strSQL As String

        clientetmp = ComboBox5.Text

        ' OleDb binds ? placeholders by position, so the name given to AddWithValue plays no part
        ' in matching.
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"

        command = New OleDbCommand(strSQL, objConnection)
        command.Parameters.AddWithValue("@CodInterno", clientetmp)
        dbR = command.ExecuteReader()
        ' The result of Read is not checked. An unknown code makes the Item access fail, and the
        ' handler then closes the reader and the connection.
        dbR.Read()
        ' Item(1) and Item(5) depend on the column order of Materiale because of SELECT *. The
        ' price placed in TextBox12 is what inserisciriga later copies into cell 4.
        TextBox11.Text = dbR.Item(1).ToString 'descrizione articolo
        TextBox12.Text = dbR.Item(5).ToString 'prezzo di listino
        dbR.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Mostra gli errori
ErrorHandler:
        If Err.Number <> 0 Then
            ' Releases the reader and the connection when the error happened between opening and
            ' the normal close.
            If dbR IsNot Nothing AndAlso Not dbR.IsClosed Then dbR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Dim scrivolog As String
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString & vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            scrivolog = Application.StartupPath + "\Error.log"

            System.IO.File.AppendAllText(scrivolog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        ' The message is shown once emettifattura returns, whatever that method did.
        MsgBox("Fattura modificata")
    End Sub

End Class
