' Handles the line-entry side of a quote form. inserisciriga copies the entry controls into a new
' DataGridView1 row and computes its amount, net and VAT-inclusive total. controlloartiva rescans
' the rows to set the shared ARTIVA flag and show or hide the exemption controls. Choosing a code
' in ComboBox5 looks it up in the MySQL Materiale table and fills TextBox11 and TextBox12, which
' inserisciriga later copies into cells 3 and 4. cancellafattura, reached from Button8 after
' confirmation, empties the grid, resets the totals grids to "0,00" and clears the customer
' fields; errors in the guarded routines are shown and appended to Error.log in the startup
' folder.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.IO

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared together with the rest of the quote by cancellafattura.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Cells 0-4 come from the entry controls, cell 6 holds the VAT rate, cell 5 is quantity times
    ''' price, and cell 8 is the net (cell 5 minus cell 7) plus VAT on it: quantity 2, price 10,
    ''' cell 7 of 5 and rate 20 give 20, net 15 and total 18.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Err_Handler
        ' Stays -1 until the row exists, so the handler removes a row only if this call added one.
        Dim NuovaRiga As Integer = -1

        NuovaRiga = DataGridView1.Rows.Add(1)
        Dim NUA As String
        ' Split yields two parts exactly when the text holds one comma; any other count, including
        ' none, gets ",00" appended, so "12" becomes "12,00" while "12,5" is kept as typed.
        If UBound(Split(TextBox12.Text, ",", ), 1) = 1 Then
            NUA = ""
        Else
            NUA = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & NUA
        ' An exempt line stores rate 0, sets ARTIVA to 1 and disables ComboBox6; only "4", "10"
        ' and "20" are copied as typed, and any other text leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = 0
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",", ), 1) = 1 Then
            NUA = ""
        Else
            NUA = ",00"
        End If

        ' The multiplication binds before the concatenation, so TextBox14 is converted to a number
        ' first and the suffix is appended to its text form, giving "5,00" from "5"; an empty or
        ' non-numeric box raises an error here.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & NUA

        ' The cells hold text, so the product relies on late-bound conversion of those strings to
        ' numbers.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim NPI As Double
        NPI = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 6 is a percentage, hence the division by 100 before adding the VAT to the net.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = NPI + (NPI * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        Exit Sub
' Any failure after the row was added drops it, so a half-filled row does not stay in the grid;
' the error is then shown and logged.
Err_Handler:
        If NuovaRiga >= 0 Then
            DataGridView1.Rows.RemoveAt(NuovaRiga)
        End If

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)

        Dim NomeFileLog As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(NomeFileLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    ''' <summary>
    ''' Clears the entry controls read by inserisciriga; ComboBox5 keeps its selection.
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
    ''' Returns at the first row whose rate cell equals "0", leaving ARTIVA at 1 and the exemption
    ''' controls shown; otherwise every row sets ARTIVA to 0 and hides them, and an empty grid
    ''' leaves the state untouched.
    ''' </summary>
    Private Sub controlloartiva()

        Dim ContaRighe As Integer = 0
        For ContaRighe = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(ContaRighe).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = 0
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = 1
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        ' Nothing is cleared unless the user answers Yes.
        If MsgBox("Cancellare tutte le righe del preventivo?", vbYesNo) = vbYes Then
            cancellafattura()
        Else
        End If
    End Sub
    Private Sub cancellafattura()
        On Error GoTo Err_Handler
        Dim cZero As String
        cZero = "0,00"
        Dim ContaRighe As Integer = 0
        DataGridView1.Rows.Clear()
        ' Expects at least four rows in DataGridView2; a missing row jumps to the handler, so the
        ' customer fields stay filled while the earlier resets remain.
        For ContaRighe = 0 To 3
            DataGridView2.Rows(ContaRighe).Cells(0).Value = cZero
            DataGridView2.Rows(ContaRighe).Cells(2).Value = cZero
            DataGridView2.Rows(ContaRighe).Cells(3).Value = cZero

        Next
        DataGridView3.Rows(0).Cells(0).Value = cZero
        DataGridView3.Rows(0).Cells(1).Value = cZero
        TextBox23.Text = ""
        cancelladaticliente()

        Exit Sub
Err_Handler:

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)

        Dim NomeFileLog As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(NomeFileLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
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

    ''' <summary>
    ''' Marking every key handled keeps this box to list selections only.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 becomes enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog each click; its result is not used.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_Handler
        ' The connection is opened just for this lookup and closed again on both the normal and
        ' the error path.
        If Me.objConnection.State = ConnectionState.Closed Then
            Me.objConnection.Open()
        End If
        Dim objCmd As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim strSQL As String


        Dim SearchString As String

        SearchString = ComboBox5.Text
        ' The code text is passed as a parameter value rather than spliced into the SQL.
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"

        objCmd = New MySqlCommand(strSQL, Me.objConnection)
        objCmd.Parameters.AddWithValue("@CodInterno", SearchString)
        objDataReader = objCmd.ExecuteReader()

        ' Only the first matching row is read; if none matches, reading the columns fails and
        ' control goes to the handler with the boxes unchanged.
        objDataReader.Read()

        ' Columns are taken by position, so this depends on the column order of Materiale.
        TextBox11.Text = CType(objDataReader(1), String)
        TextBox12.Text = CType(objDataReader(5), String)
        objDataReader.Close()
        If Me.objConnection.State = ConnectionState.Open Then
            Me.objConnection.Close()
        End If
        Exit Sub
Err_Handler:
        ' The reader is closed before the connection it uses.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
            objDataReader.Close()
        End If
        If Me.objConnection.State = ConnectionState.Open Then
            Me.objConnection.Close()
        End If

        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)

        Dim NomeFileLog As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(NomeFileLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' emettifattura runs before the confirmation message appears.
        emettifattura()
        MsgBox("Preventivi modificata")
    End Sub

End Class
