Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to Errore_Generico, so the steps after the failing one are
        ' skipped and the form opens partly filled.
        On Error GoTo Errore_Generico

        Dim inizio1 As Integer

        ' Adds four VAT summary rows, one per rate. Row i shows rate IVA(i+1) from Principale, so
        ' row 0 is IVA1 and row 3 is IVA4.
        DataGridView2.Rows.Add(4)
        For inizio1 = 0 To 3
            ' Amounts are kept as text with a comma as the decimal separator, so "0,00" is zero.
            DataGridView2.Rows(inizio1).Cells(0).Value = "0,00"
            If inizio1 = 0 Then
                DataGridView2.Rows(inizio1).Cells(1).Value = Principale.IVA1.Text & "%"
            End If
            If inizio1 = 1 Then
                DataGridView2.Rows(inizio1).Cells(1).Value = Principale.IVA2.Text & "%"
            End If

            If inizio1 = 2 Then
                DataGridView2.Rows(inizio1).Cells(1).Value = Principale.IVA3.Text & "%"
            End If

            If inizio1 = 3 Then
                DataGridView2.Rows(inizio1).Cells(1).Value = Principale.IVA4.Text & "%"
            End If

            DataGridView2.Rows(inizio1).Cells(2).Value = "0,00"
            DataGridView2.Rows(inizio1).Cells(3).Value = "0,00"
        Next

        ' The totals grid has a single row, and both of its cells start at zero.
        DataGridView3.Rows.Add(1)

        DataGridView3.Rows(0).Cells(0).Value = "0,00"

        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The rates are passed in the same order as the summary rows above.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1", while the other fields start at zero amounts.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' This runs after the combos are filled. If TextBox7 on Principale is neither "SI" nor
        ' "NO", the designer's MaxLength and title stay unchanged.
        controllomoduloPLUS()

        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Exit Sub


Errore_Generico:

        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()

            Exit Sub

        End If
    End Sub


    ''' <summary>
    ''' The function has no As clause, so callers receive an Object that holds the Integer count.
    ''' </summary>
    Function NumeroClienti()

        Dim numClienti As Integer = 0
        ' Only a Closed connection is reopened. The function leaves the shared connection open
        ' afterwards.
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()
        End If

        Dim sql As Object = "SELECT Count(*) FROM Anagrafica"

        Dim objcommand As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Dim objreader As MySqlDataReader
        objreader = objcommand.ExecuteReader
        objreader.Read()
        ' COUNT(*) comes back as a 64-bit value and is narrowed to Integer here. A count above
        ' Integer.MaxValue would throw.
        numClienti = objreader(0)
        objreader.Close()
        Return numClienti

    End Function


    Private Sub controllomoduloPLUS()
        ' The comparison is exact and case-sensitive, so "si" or "Si" matches neither branch.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Me.Text = "Modifica Ricevuta Fiscale Plus"
        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Modifica Ricevuta Fiscale"
        End If
    End Sub

End Class
