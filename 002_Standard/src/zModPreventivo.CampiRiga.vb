Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private ARTIVA As Object

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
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
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

#Region " ComboBox "

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        'annulla qualsiasi tasto sulla combo serve per evitare l'inserimento di caratteri nel nome della categoria
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        'annulla qualsiasi tasto sulla combo serve per evitare l'inserimento di caratteri nel nome della misura 
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'annulla qualsiasi tasto sulla combo serve per evitare l'inserimento di caratteri nel nome della tipologia 
        e.Handled = True
    End Sub

#End Region

#Region " Button "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        zModCliente.Show()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'valorizza tutte le variabile e forza la compilazione nome, pivacf, telefono sms ecc se siamo in caso di anagrafica preventivo
        riempidaticlienti()
        'evita il tasto importa 
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()

    End Sub

#End Region

#Region " Sub & Function "

    ''' <summary>
    ''' Fills ComboBox2 from Misura in two steps: the row count first, then exactly that many names.
    ''' The shared connection is opened only if it is closed, and it is closed at the end even if it
    ''' was open on entry.
    ''' </summary>
    Private Sub riempiMisura()

        On Error GoTo Err_routine

        Dim cmd As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim nr As Integer
        Dim i As Integer
        Dim sSQL As String

        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'verifica se ci sono misure
        sSQL = "SELECT count(*) FROM Misura "
        cmd = New MySqlCommand(sSQL, objConnection)
        Reader = cmd.ExecuteReader
        ' count(*) always returns one row, so a single Read reaches the value.
        Reader.Read()

        'inserisce il risultato nella variabile
        nr = CInt(Reader.Item(0))
        Reader.Close()

        If nr > 0 Then
            'riempie la combo Multipla
            sSQL = "SELECT Nome FROM Misura "
            cmd2 = New MySqlCommand(sSQL, objConnection)
            Reader2 = cmd2.ExecuteReader

            ' The loop count comes from the first query, not from the reader, so the number of
            ' names added matches what count(*) returned.
            For i = 0 To nr - 1
                Reader2.Read()
                ComboBox2.Items.Add(Reader2.Item(0))
            Next

            Reader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

Err_routine:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"

        ' Day, month, hour and minute are not zero-padded, so 9:07 is written as 9:7.
        File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If Reader2 IsNot Nothing AndAlso Not Reader2.IsClosed Then Reader2.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

    ''' <summary>
    ''' Same two-step load as riempiMisura, filling ComboBox4 from Pagamento.
    ''' </summary>
    Private Sub riempiPagamento()
        'popola la combo pagamento

        On Error GoTo Err_routine

        Dim cmd As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim nr As Integer
        Dim i As Integer
        Dim sSQL As String

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'verifica se ci sono pagamenti
        sSQL = "SELECT count(*) FROM Pagamento "
        cmd = New MySqlCommand(sSQL, objConnection)
        Reader = cmd.ExecuteReader
        Reader.Read()

        'inserisce il risultato nella variabile
        nr = CInt(Reader.Item(0))
        Reader.Close()

        If nr > 0 Then
            'riempie la combo Multipla
            sSQL = "SELECT Nome FROM Pagamento "
            cmd2 = New MySqlCommand(sSQL, objConnection)
            Reader2 = cmd2.ExecuteReader

            For i = 0 To nr - 1
                Reader2.Read()
                ComboBox4.Items.Add(Reader2.Item(0))
            Next

            Reader2.Close()

        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

Err_routine:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"


        File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If Reader2 IsNot Nothing AndAlso Not Reader2.IsClosed Then Reader2.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()



    End Sub

    ''' <summary>
    ''' Digits, backspace (8) and comma (44) pass, and any other typed key is dropped. The filter
    ''' acts only on keystrokes, so pasted text is not filtered.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        'se non premo un tasto numerico o la virgola  
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        'se lasciato senza dati inseriamo il valore orginale
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        ' faccio un array che memorizza i testi tra virgole'
        Dim words() As String = Split(TextBox10.Text, ",")
        'se non si inserisce la quantità nel formato esatto#,# a 1 decimale
        Dim nParti As Integer = UBound(words)
        ' Only the number of commas is checked. "1,2,3" gives UBound 2 and is cleared, while
        ' "1,234" passes, since decimals are not limited.
        If nParti > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Button5 is enabled only when all six fields are filled and TextBox14 is not above TextBox12
    ''' × TextBox10. With TextBox12 "2,50" and TextBox10 "4" the limit is 10, so "9,00" enables it
    ''' and "12,00" disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        PRZVEN = CDbl(TextBox14.Text) * 1
        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is only checked for being filled; it plays no part in the price limit.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        PRZVEN = CDbl(TextBox14.Text) * 1
        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        'se non premo un tasto numerico o la virgola  
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty field becomes "0,00" on leave, so the TextChanged checks always see text.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        'se lasciato senza dati inseriamo il valore orginale
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim words() As String = Split(TextBox12.Text, ",")
        'se non si inserisce Impor nel formato esatto#,########## a 10 decimale
        Dim nParti As Integer = UBound(words)
        ' Two or more commas reset the field to "0,00"; the count of decimals is not checked.
        If nParti > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' This handler works together with Leave. Clicking on "0,00" empties the field for typing, and
    ''' leaving it empty puts "0,00" back.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        'se lasciato senza dati permetto la scrittura poi ricampio l'event scatenato dal lost focus cambiando vale
        'e reimposto lo 0
        If TextBox12.Text = "0,00" Then
            'lasciando vuoto ricampio l'event
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        PRZVEN = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            PRZVEN = CDbl(TextBox14.Text)
        End If

        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' This is the same Button4 rule as in ComboBox3_SelectedIndexChanged, so an edit to either
        ' field can change the button's state.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        'se non premo un tasto numerico o la virgola  
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler follows the same rules as TextBox12_Leave: empty becomes "0,00", and two or
    ''' more commas reset the field.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        'se lasciato senza dati inseriamo il valore orginale
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim words() As String = Split(TextBox14.Text, ",")
        'se non si inserisce Impor nel formato esatto#,########## a 10 decimale
        Dim nParti As Integer = UBound(words)
        If nParti > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        'se lasciato senza dati permetto la scrittura poi ricampio l'event scatenato dal lost focus cambiando vale
        'e reimposto lo 0
        If TextBox14.Text = "0,00" Then
            'lasciando vuoto ricampio l'event
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        PRZVEN = CDbl(TextBox14.Text) * 1
        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        PRZVEN = CDbl(TextBox14.Text)
        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        'disabilita il pulsante se non ho inserito tutti i dati o l'importo inserito è maggiore del costo ingrosso
        Dim PRZVEN As Double
        Dim NEWIMPXING As Double
        'che è costo ingrosso * per il numero in UM * le quantità in espositori + numero spedizioni * costi spedizione come ulteriore costo ve
        On Error Resume Next
        ' Here the limit is TextBox12 × TextBox10, as in the TextChanged handlers. With TextBox12
        ' "2,50" and TextBox10 "4", a price of "9,00" enables Button5 from this handler as well.
        PRZVEN = CDbl(TextBox14.Text)
        NEWIMPXING = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And PRZVEN <= NEWIMPXING Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' A rate of "0" shows ComboBox6, TextBox13 and their labels. When ARTIVA is nonzero and
        ' the rate is not "0", the four controls keep whatever visibility they had.
        If ComboBox3.Text = "0" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False

        End If

        ' Button4 needs an amount and a rate, and stays disabled for "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' And binds tighter than Or, so this reads as (Button3 enabled And a payment chosen) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 both filled). Both operators evaluate every
        ' operand.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The order matters: sistemadecimali pads the last grid row, so it has to run after
        ' inserisciriga has added that row and aggiornatotali has written the totals.
        inserisciriga()

        aggiornatotali()

        sistemadecimali()

        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals with a comma separator, working on text. Cells covered: 4, 5, 7
    ''' and 8 of the last row of DataGridView1; columns 0, 2 and 3 of rows 0 to 3 of DataGridView2;
    ''' columns 0 and 1 of row 0 of DataGridView3. "12" becomes "12,00", "12,5" becomes "12,50",
    ''' "12," becomes "12,00". "12,345" is left as is, because extra decimals are never cut.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim zeri = ""
        Dim num = ""
        Dim nrzeri As Integer
        Dim words() As String

        ' The last row of DataGridView1 is taken as the row inserisciriga has just added, so the
        ' grid must hold at least one row.
        num = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' faccio un array che memorizza i testi tra virgole'

        words = Split(num, ",")

        'se non si inserisce il Prezzo nel formato esatto#,## a 2 decimali
        Dim nParti As Integer = UBound(words)
        ' Anything other than exactly one comma gets ",00" appended, including a value with no
        ' comma at all.
        If nParti = 1 Then
            ' A comma at Length - 2 means one decimal, e.g. "3,5" has length 3 and the comma at 1,
            ' so one "0" is added. A comma at Length - 1 means none, so "00" is added.
            If num.LastIndexOf(",") = num.Length - 2 Then
                zeri = "0"
            ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If

        Else
            zeri = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = num & zeri

        num = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        zeri = ""

        ' faccio un array che memorizza i testi tra virgole'
        words = Split(num, ",")

        'se non si inserisce il Prezzo nel formato esatto#,## a 2 decimali
        nParti = UBound(words)
        If nParti = 1 Then
            If num.LastIndexOf(",") = num.Length - 2 Then
                zeri = "0"
            ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = num & zeri


        num = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        zeri = ""

        ' faccio un array che memorizza i testi tra virgole'
        words = Split(num, ",")

        'se non si inserisce l'Iva nel formato esatto#,## a 2 decimali
        nParti = UBound(words)
        If nParti = 1 Then
            If num.LastIndexOf(",") = num.Length - 2 Then
                zeri = "0"
            ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = num & zeri

        num = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        zeri = ""

        ' faccio un array che memorizza i testi tra virgole'
        words = Split(num, ",")

        'se non si inserisce l'Iva nel formato esatto#,## a 2 decimali
        nParti = UBound(words)
        If nParti = 1 Then
            If num.LastIndexOf(",") = num.Length - 2 Then
                zeri = "0"
            ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = num & zeri

        'in datagrid2
        num = ""
        Dim j As Integer
        ' Rows 0 to 3 of DataGridView2 must exist. Column 1 is skipped and keeps its text
        ' unpadded.
        For i = 0 To 3
            For j = 0 To 3

                If j <> 1 Then
                    num = DataGridView2.Rows(i).Cells(j).Value
                    zeri = ""

                    ' faccio un array che memorizza i testi tra virgole'
                    words = Split(num, ",")

                    'se non si inserisce il Prezzo nel formato esatto#,## a 2 decimali
                    nParti = UBound(words)
                    If nParti = 1 Then
                        If num.LastIndexOf(",") = num.Length - 2 Then
                            zeri = "0"
                        ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                            zeri = "00"
                        Else
                            zeri = ""
                        End If
                    Else
                        zeri = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = num & zeri

                End If
            Next
        Next

        'in datagrid3
        num = ""
        ' Only row 0 of DataGridView3 is padded, so that row must exist.
        For j = 0 To 1
            num = DataGridView3.Rows(0).Cells(j).Value
            zeri = ""

            ' faccio un array che memorizza i testi tra virgole'
            words = Split(num, ",")

            'se non si inserisce il Prezzo nel formato esatto#,## a 2 decimali
            nParti = UBound(words)
            If nParti = 1 Then
                If num.LastIndexOf(",") = num.Length - 2 Then
                    zeri = "0"
                ElseIf num.LastIndexOf(",") = num.Length - 1 Then
                    zeri = "00"
                Else
                    zeri = ""
                End If

            Else
                zeri = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = num & zeri

        Next

    End Sub

#End Region

End Class
