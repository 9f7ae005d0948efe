' Builds invoice lines for the form from the entry fields, works out each line's amounts, and
' resets the fields and total grids. Choosing a code in ComboBox5 first fills the description and
' price from the Materiale table. inserisciriga then copies the fields into a new DataGridView1
' row and computes its total. ARTIVA is shared by inserisciriga and controlloartiva, and it
' decides whether ComboBox6 and its related fields are usable. Several routines catch errors, show
' a message and append a line to Error.log in the startup folder.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports System.Math


Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills cells 0 to 4 and 6 to 8 from the entry controls, then derives cell 5 and cell 8 from
    ''' them, so cells 1, 4, 6 and 7 must already hold values that convert to numbers.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ERR

        ' The new row is added first, and every write below targets the last row. If a later step
        ' fails, this row is removed again.
        Dim nuovaRiga As Integer = -1
        nuovaRiga = Me.DataGridView1.Rows.Add(1)
        Dim appoggio
        'inserisce la prima riga
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            appoggio = ""
        Else
            appoggio = ",00"
        End If
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(0).Value = Me.ComboBox2.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(1).Value = Me.TextBox10.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(2).Value = Me.ComboBox5.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(3).Value = Me.TextBox11.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & appoggio
        ' "Esente" stores a rate of 0 and sets ARTIVA to 1. Only 4, 10 and 20 are copied as rates,
        ' so any other text leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(6).Value = Me.ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            appoggio = ""
        Else
            appoggio = ",00"
        End If
        ' Multiplying by 1 turns the text into a number before the suffix is added, so "5" is
        ' stored as "5,00". Text that is not numeric raises an error and jumps to the handler.
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * (TextBox14.Text) & appoggio


        ' The multiplication converts both stored cell values at run time.
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(5).Value = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(1).Value * Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim imponibile As Double
        imponibile = Me.DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value - Me.DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Worked example, taking the comma as the culture's decimal separator: cell 1 = 2, cell 4
        ' = "10,00", cell 7 = "5,00" and cell 6 = 20 give cell 5 = 20, imponibile = 15 and cell 8
        ' = 15 + 15*20/100 = 18.
        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(8).Value = imponibile + imponibile * Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(6).Value / 100
        Exit Sub
ERR:
        ' The bound check skips the removal when the error happened before Rows.Add returned,
        ' because nuovaRiga is still -1 then.
        If nuovaRiga >= 0 And nuovaRiga < Me.DataGridView1.Rows.Count Then Me.DataGridView1.Rows.RemoveAt(nuovaRiga)
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            ' AppendAllText creates Error.log if it is absent, then adds one line with the date,
            ' hour and minute, the error number, Err.Erl and the description.
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears the fields that inserisciriga reads, but leaves ComboBox5 and ComboBox6 as they are.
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
        'controlla le valutaizioni delle iva se presenti iva 0 metti a 1
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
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
        If MsgBox("Cancellare tutte le righe della fattura?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    Private Sub cancellafattura()
        'cancella completamente il datagrid fattura
        On Error GoTo ERR
        Me.DataGridView1.Rows.Clear()
        ' Rows 0 to 3 of DataGridView2 must exist. If any is missing, the error jumps to the
        ' handler and TextBox23 and the client fields stay uncleared.
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()
        Exit Sub
ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub cancelladaticliente()
        'cancella i dati del cliente
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""

    End Sub
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every keystroke as handled means ComboBox4 changes only through a choice from
        ' its list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged


        ' Button6 becomes usable only when Button3 and Button5 are both enabled at the moment of
        ' the selection.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, and the choice made in it is not read here.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ERR
        ' The connection is opened only when closed and is closed again before returning, so each
        ' selection holds it briefly.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim appoggio As String = ComboBox5.Text
        ' OleDb binds "?" parameters by position, so the one value added below is matched to
        ' CodEsterno.
        Dim objSelectCmd = New OleDbCommand("SELECT * FROM Materiale WHERE CodEsterno=?", objConnection)
        objSelectCmd.Parameters.AddWithValue("?", appoggio)
        Dim objDataReader As OleDbDataReader = objSelectCmd.ExecuteReader()
        ' Only the first matching row is used. When no row matches, Read returns False, Item
        ' raises an error and the handler runs with TextBox11 and TextBox12 unchanged.
        objDataReader.Read()
        ' Indexes 1 and 4 depend on the column order of Materiale.
        TextBox11.Text = objDataReader.Item(1).ToString 'DESCRIZIONE
        TextBox12.Text = objDataReader.Item(4).ToString 'PREZZOVENDITA
        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ERR:
        If Err.Number <> 0 Then
            ' Closing the reader and connection here lets the next selection open the connection
            ' again.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation is shown once emettifattura returns.
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub


End Class
