' Manages the rows of a quote grid and its entry controls. A row is built from the entry fields,
' with its amount and its VAT-inclusive total worked out as it is added. The form clears its input
' fields, the whole quote or the customer fields, and shows or hides the exemption controls
' depending on the rows. A material's description and price are looked up in MySQL by internal
' code. Each method with an error handler shows a message and appends a line to Error.log in the
' startup folder. The methods share the ARTIVA flag and the objConnection connection with the rest
' of the class.
Imports System.IO

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "Inserisci/Cancella riga di una fattura"
    ''' <summary>
    ''' Builds a new grid row from the entry controls. A price with no comma, or more than one, gets
    ''' ",00" appended. Cell 5 is quantity times price, and cell 8 is cell 5 minus cell 7, plus the
    ''' VAT percentage of that difference. Example: quantity 2, price "10" becomes "10,00", so cell
    ''' 5 is 20; with TextBox14 "5" and VAT 20, the difference is 15 and cell 8 is 15 + 3 = 18.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Gestione_Errore
        Dim Prezzo As Object
        Dim Diff As Double
        Dim RigaAggiunta As Integer = -1
        ' The returned index is kept so the error handler can remove this row if a later
        ' conversion fails.
        RigaAggiunta = DataGridView1.Rows.Add(1)
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Prezzo = ""
        Else
            Prezzo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value = TextBox12.Text & Prezzo
        ' An exempt row stores 0 as its rate and raises ARTIVA, which controlloartiva later tests
        ' for.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        ' Only these three rates are copied into cell 6; any other text leaves the cell as it was.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Prezzo = ""
        Else
            Prezzo = ",00"
        End If
        ' The multiplication binds before the concatenation, so the text is converted to a number
        ' first and then joined to the suffix.
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value = 1 * TextBox14.Text & Prezzo
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value

        Diff = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value = Diff + (Diff * (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value / 100))

' Normal execution also falls through to this label, but Err.Number is 0 then, so nothing happens.
Gestione_Errore:
        If Err.Number Then
            If RigaAggiunta >= 0 Then DataGridView1.Rows.RemoveAt(RigaAggiunta)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Resets only the entry controls; the grid rows stay as they are.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = "" : TextBox11.Text = "" : TextBox12.Text = "" : TextBox14.Text = "" : ComboBox2.Text = "" : ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' Stops at the first row whose rate equals 0 and shows the disabled exemption controls.
    ''' Otherwise every row it checks resets ARTIVA to 0 and hides them. The integer 0 stored by
    ''' inserisciriga compares equal to "0" here. With an empty grid the loop body never runs, so
    ''' the current state is kept.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False : ComboBox6.Visible = True : TextBox13.Visible = True : Label17.Visible = True : Label18.Visible = True
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True : ComboBox6.Visible = False : TextBox13.Visible = False : Label17.Visible = False : Label18.Visible = False
            End If
        Next

    End Sub
#End Region

#Region "Varie etc."

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties the rows, then zeroes the first four summary rows and the totals row. DataGridView2
    ''' must already have at least four rows, or the handler logs the error.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Gestione_Errore
        DataGridView1.Rows.Clear()
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00" : DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
Gestione_Errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub cancelladaticliente()
        ComboBox8.Text = "" : TextBox8.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = "" : TextBox7.Text = "" : TextBox9.Text = ""
    End Sub

#End Region

#Region "Coordina visualizzazione pulsanti in base allo stato del numero fattura"
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled stops typing, so a value can only be picked from the list.
        e.Handled = True
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then Button6.Enabled = True Else Button6.Enabled = False
    End Sub
#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the field's instance on each click.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

#Region "Azioni datagrid in base alle scelte"
    ''' <summary>
    ''' Opens the shared connection only if it is closed, then fills the description and price
    ''' fields from columns 1 and 5 of the matching Materiale row. If no row matches, reading dr(1)
    ''' raises an error and control goes to the handler.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Gestione_Errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String
        Dim ComboBox5Mod As String
        ComboBox5Mod = ComboBox5.Text

        Sql = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim command As New MySql.Data.MySqlClient.MySqlCommand(Sql, objConnection)
        ' The code is passed as a parameter, so text typed into ComboBox5 is never spliced into
        ' the SQL.
        command.Parameters.AddWithValue("@CodInterno", ComboBox5Mod)
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader = command.ExecuteReader()
        dr.Read()
        TextBox11.Text = dr(1).ToString
        TextBox12.Text = dr(5).ToString
        dr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Gestione_Errore:
        If Err.Number Then
            ' The reader and connection are closed here too, so a failed lookup does not leave the
            ' shared connection open for the next call.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears after emettifattura returns.
        emettifattura()
        MsgBox("Preventivi modificata")
    End Sub
#End Region
End Class
