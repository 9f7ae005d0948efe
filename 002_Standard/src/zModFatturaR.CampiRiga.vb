' Handles the line-entry part of an invoice form: it fills the unit-of-measure and payment lists
' from MySQL, filters and checks the numeric text boxes, and switches the insert buttons on and
' off. The quantity, price and amount boxes accept only digits, comma and backspace (the price may
' also start with a minus), and on leaving they are reset when they hold more than one comma. Most
' of their change handlers re-run the same test that decides whether Button5 can add the row.
' Button5 then inserts the row, refreshes the totals and pads the money values in the three grids
' to two decimals through sistemadecimali. Both list loaders share objConnection, opening it only
' when it is closed and closing it before they return.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped field, so the comparison with 0 in ComboBox3_SelectedIndexChanged is late-bound;
    ''' when it equals 0, ComboBox6, TextBox13 and their two labels are hidden.
    ''' </summary>
    Private ARTIVA

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every key as handled discards typed characters, so the user can only pick one of
        ' ComboBox3's items.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        ' Button6 needs at least one line in DataGridView1 and a value chosen in ComboBox4, the
        ' list filled from Pagamento.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    Private Sub riempiMisura()
        ' Any failure jumps to ErrorHandler, which closes the connection, shows a message and
        ' appends a log line; a clean run also falls through that label, but Err.Number is then 0
        ' and nothing happens there.
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The row count is read first so that the second query's reader is advanced exactly that
        ' many times; with 0 rows the second query is not run and ComboBox2 stays empty.
        Dim strSQL As String = "SELECT count(*) FROM Misura "
        Dim ocmdSQL As New MySqlCommand(strSQL, objConnection)
        Dim res As MySqlDataReader = ocmdSQL.ExecuteReader()
        res.Read()
        Dim conteggio As Integer = res.Item(0)
        res.Close()
        If conteggio > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim ocmdSQL2 As New MySqlCommand(strSQL, objConnection)
            Dim dr As MySqlDataReader = ocmdSQL2.ExecuteReader()
            For i As Integer = 0 To conteggio - 1
                dr.Read()
                ComboBox2.Items.Add(dr.Item(0))
            Next
            dr.Close()
        End If
        ' Closing here hands the shared connection back in the closed state that the other loaders
        ' expect to find before they open it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number Then ' Error occurred.

            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrive dati nel file 
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
        End If
    End Sub

    Private Sub riempiPagamento()
        ' Same pattern as riempiMisura, but it fills ComboBox4 with the Nome column of the
        ' Pagamento table.
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String = "SELECT count(*) FROM Pagamento "
        Dim ocmdSQL As New MySqlCommand(strSQL, objConnection)
        Dim res As MySqlDataReader = ocmdSQL.ExecuteReader()
        res.Read()
        Dim conteggio As Integer = res.Item(0)
        res.Close()
        If conteggio > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim ocmdSQL2 As New MySqlCommand(strSQL, objConnection)
            Dim dr As MySqlDataReader = ocmdSQL2.ExecuteReader()
            For i As Integer = 0 To conteggio - 1
                dr.Read()
                ComboBox4.Items.Add(dr.Item(0))
            Next
            dr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ErrorHandler:
        If Err.Number Then ' Error occurred.
            objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrive dati nel file 
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' IsNumeric on a single character passes only digits, so no minus sign can be typed and
        ' the quantity stays non-negative when entered by keyboard.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then ' 8=backspace 44=',' 
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim ultimoIndice As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If


        ' More than one comma makes UBound 2 or more, for example "1,2,3" splits into three parts
        ' with UBound 2, so the box is cleared; "" or "2,5" give UBound 0 or 1 and are kept.
        Dim str_array() As String = Split(TextBox10.Text, ",")
        ultimoIndice = UBound(str_array)

        If ultimoIndice > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' With Resume Next, a text that cannot be converted, such as "", skips the failing
        ' assignment and leaves that variable at 0, so the test below still runs.
        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        importo = (TextBox14.Text) * 1
        ' Text is converted by VB's implicit string-to-Double rules for the current culture; with
        ' comma decimals, price "10,00" and quantity "3" give a limit of 30, so an amount of "25"
        ' passes and "31" does not.
        limite = TextBox12.Text * 1 * TextBox10.Text


        ' Button5 needs all four boxes filled, a unit in ComboBox2, a value in ComboBox3, and an
        ' amount not above the limit; a negative limit lifts the amount check entirely.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= limite Or limite < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        importo = (TextBox14.Text) * 1
        ' Same enabling test as the quantity box, repeated so that Button5 reflects whichever
        ' field changed last.
        limite = TextBox12.Text * 1 * TextBox10.Text


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= limite Or limite < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' A minus is accepted only while the box is empty, so it can appear only as the first
        ' character of the price.
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then  ' 45=meno 8=backspace 44=',' 
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then  ' 8=backspace 44=',' 
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim ultimoIndice As Integer
        If TextBox12.Text = "" Then
            ' An empty price becomes "0,00" on leaving, and the same placeholder replaces any text
            ' with more than one comma.
            TextBox12.Text = "0,00"
        End If
        Dim str_array() As String = Split(TextBox12.Text, ",", )
        ultimoIndice = UBound(str_array)
        If ultimoIndice > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub


    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking on the "0,00" placeholder clears it so the user can type a fresh value.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        importo = (TextBox14.Text) * 1
        ' Converts TextBox14 again without the multiplication; the result is the same value when
        ' the text is numeric.
        If TextBox14.Text <> "" Then importo = TextBox14.Text
        limite = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= limite Or limite < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button4 is enabled only with a price and a ComboBox3 value other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub


    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same filter as the quantity box: digits, backspace (8) and comma (44), with no minus
        ' sign.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim ultimoIndice As Integer
        If TextBox14.Text = "" Then
            ' Like the price, an empty amount becomes "0,00" and text with more than one comma is
            ' replaced by it.
            TextBox14.Text = "0,00"
        End If
        Dim str_array() As String = Split(TextBox14.Text, ",", )
        ultimoIndice = UBound(str_array)
        If ultimoIndice > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        importo = (TextBox14.Text) * 1
        limite = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= limite Or limite < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        ' Here the limit is the raw TextBox12 value, with no quantity factor and no exception for
        ' a negative limit.
        importo = (TextBox14.Text)
        limite = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And importo <= limite Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged


        On Error Resume Next
        Dim importo As Double
        Dim limite As Double

        ' The limit is unit price times quantity, and a negative price still lifts the check.
        importo = (TextBox14.Text)
        limite = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= limite Or limite < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' A ComboBox3 value of "0" leaves the extra fields as they are; any other value hides them
        ' when ARTIVA equals 0, and they are never shown again here.
        If ComboBox3.Text = "0" Then

        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False

            End If
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' VB And binds tighter than Or, so this reads as (Button3 enabled And ComboBox4 set) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 both filled).
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters: sistemadecimali formats the last row of DataGridView1 and the totals
        ' grids, so it must run after the row is added and the totals recomputed.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals: "12,5" gets "0" and becomes "12,50", "12," gets
    ''' "00", "12" gets ",00", and "12,345" is left unchanged; an empty cell becomes ",00", and text
    ''' with two commas also gets ",00" appended.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim suffisso As String = ""
        ' Works on the last row of DataGridView1, the one inserisciriga has just added; cells 4,
        ' 5, 7 and 8 are padded and the others are left alone.
        Dim valore4 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim str_array() As String = Split(valore4, ",")

        ' UBound 1 means exactly one comma; comparing its position with Length - 2 or Length - 1
        ' tells one decimal digit apart from none after the comma.
        If UBound(str_array) = 1 Then
            If valore4.LastIndexOf(",") = valore4.Length - 2 Then
                suffisso = "0"
            ElseIf valore4.LastIndexOf(",") = valore4.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = valore4 & suffisso
        Dim valore5 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        suffisso = ""
        str_array = Split(valore5, ",")
        If UBound(str_array) = 1 Then
            If valore5.LastIndexOf(",") = valore5.Length - 2 Then
                suffisso = "0"
            ElseIf valore5.LastIndexOf(",") = valore5.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = valore5 & suffisso
        Dim valore7 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        suffisso = ""
        str_array = Split(valore7, ",")
        If UBound(str_array) = 1 Then
            If valore7.LastIndexOf(",") = valore7.Length - 2 Then
                suffisso = "0"
            ElseIf valore7.LastIndexOf(",") = valore7.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = valore7 & suffisso
        Dim valore8 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        suffisso = ""
        str_array = Split(valore8, ",")
        If UBound(str_array) = 1 Then
            If valore8.LastIndexOf(",") = valore8.Length - 2 Then
                suffisso = "0"
            ElseIf valore8.LastIndexOf(",") = valore8.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = valore8 & suffisso
        Dim valoreCella As String = ""

        ' Rows 0 to 3 of DataGridView2 are padded in columns 0, 2 and 3, with column 1 skipped, so
        ' that grid must have at least four rows and four columns.
        For righe = 0 To 3

            For colonne = 0 To 3
                If colonne <> 1 Then
                    valoreCella = DataGridView2.Rows(righe).Cells(colonne).Value
                    suffisso = ""
                    str_array = Split(valoreCella, ",")
                    If UBound(str_array) = 1 Then
                        If valoreCella.LastIndexOf(",") = valoreCella.Length - 2 Then
                            suffisso = "0"
                        ElseIf valoreCella.LastIndexOf(",") = valoreCella.Length - 1 Then
                            suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        suffisso = ",00"
                    End If
                    DataGridView2.Rows(righe).Cells(colonne).Value = valoreCella & suffisso
                End If
            Next
        Next
        valoreCella = ""

        ' Only cells 0 and 1 of the first DataGridView3 row are padded; the grid must have at
        ' least one row.
        For colonne = 0 To 1
            valoreCella = DataGridView3.Rows(0).Cells(colonne).Value
            suffisso = ""
            str_array = Split(valoreCella, ",")
            If UBound(str_array) = 1 Then
                If valoreCella.LastIndexOf(",") = valoreCella.Length - 2 Then
                    suffisso = "0"
                ElseIf valoreCella.LastIndexOf(",") = valoreCella.Length - 1 Then
                    suffisso = "00"

                Else
                    suffisso = ""
                End If
            Else
                suffisso = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonne).Value = valoreCella & suffisso

        Next

    End Sub
End Class
