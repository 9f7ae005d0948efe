' Fills and clears the line grid of a receipt form. Choosing a code in ComboBox5 loads a
' description and price from the MySQL Materiale table into the input boxes, inserisciriga turns
' those boxes into a grid row with gross, discount and taxed amounts, and cancellariga empties the
' boxes again. inserisciriga and controlloartiva share the ARTIVA flag and the ComboBox6 controls.
' Procedures using On Error GoTo report failures in a message box and append them to Error.log
' beside the executable.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Windows.Forms
Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its selection triggers the Materiale lookup that fills TextBox11 and TextBox12.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

#Region " Procedure"

    ''' <summary>
    ''' Appends one row to DataGridView1 and computes its amounts from values already written into
    ''' its cells, so the order of the cell assignments matters.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Gestione
        Dim Sconto As Double = 1 * TextBox14.Text
        DataGridView1.Rows.Add(1)

        ' A price typed without exactly one comma gets ",00" added, so "12" shows as "12,00" while
        ' "12,5" is kept as typed.
        Dim Decimali1 As String
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Decimali1 = ""
        Else
            Decimali1 = ",00"
        End If


        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = "" & TextBox12.Text & Decimali1

        ' An exempt line is stored with rate 0 and sets ARTIVA = 1. Otherwise only 4, 10 and 20
        ' are copied, so any other text leaves the rate cell empty.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        ' The discount text gets the same comma check, so "5" is written as "5,00".
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Decimali1 = ""
        Else
            Decimali1 = ",00"
        End If

        ' The discount was turned into a number before the row was added, so an empty or
        ' non-numeric discount raises its error there and no partly filled row stays in the grid.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Sconto & Decimali1
        ' Gross is quantity times price. The cell strings are converted with the current culture,
        ' so "12,50" needs a comma decimal separator. Example: 2 × 12,50 = 25.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim Variab1 As Double
        ' The discount is subtracted as an amount, not a percentage, and the rate is applied to
        ' the remainder: 25 − 5 = 20, and at rate 10 the total is 20 + 2 = 22.
        Variab1 = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Variab1 + (Variab1 * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))


' Normal flow also reaches this label with Err.Number 0, so the block runs only after a failure.
Gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath() & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties the inputs inserisciriga reads. ComboBox5 keeps its code.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' The first row with rate "0" sets the exempt state and stops the loop. Otherwise each row
    ''' resets the non-exempt state. The late-bound comparison lets the Integer 0 stored by
    ''' inserisciriga match "0". An empty grid changes nothing.
    ''' </summary>
    Private Sub controlloartiva()
        For i As Integer = 0 To DataGridView1.RowCount - 1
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
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then cancellafattura()
    End Sub

    ''' <summary>
    ''' DataGridView2 needs at least four rows and DataGridView3 one. Otherwise the handler reports
    ''' the error and the customer fields stay filled, since they are cleared last.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Gestione
        DataGridView1.Rows.Clear()
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()

Gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath() & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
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

#End Region

#Region " Gestione Ricevuta Fiscale"
    ''' <summary>
    ''' Swallowing every key press means the value changes only by picking from the list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 is enabled only while Button3 and Button5 are both enabled.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()


    End Sub

    ''' <summary>
    ''' Copies columns 1 and 5 of the SELECT * result, by position, into TextBox11 and TextBox12,
    ''' which inserisciriga later writes to cells 3 and 4.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Gestione
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim strSQL As String

        ' The connection is opened only if it is closed, and it is closed again after the read.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim TextClear As String = ComboBox5.Text
        strSQL = "SELECT * FROM Materiale" & " WHERE CodInterno=@CodInterno"
        objCommand = New MySqlCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", TextClear)
        objDataReader = objCommand.ExecuteReader
        ' When no row matches, reading Item raises an error that goes to the handler.
        objDataReader.Read()
        TextBox11.Text = objDataReader.Item(1).ToString
        TextBox12.Text = objDataReader.Item(5).ToString
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

Gestione:
        If Err.Number <> 0 Then
            ' The reader is still Nothing if the failure came before ExecuteReader, hence the
            ' check.
            If Not objDataReader Is Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath() & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub

End Class
