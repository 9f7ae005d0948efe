' Builds the lines of a note in DataGridView1 from a set of input fields. Amounts use a comma as
' the decimal separator. inserisciriga computes each new line's totals, and CellClick loads a line
' back into the inputs. A right-click removes a line and subtracts its amounts from the per-rate
' totals in DataGridView2 (rows 0 to 3) and the overall totals in DataGridView3. ARTIVA and the
' exempt-note controls are shared state that controlloartiva rebuilds from the rows after each
' removal.
Imports System.text.RegularExpressions
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Printing

Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to the note from the input fields. Column map: 0 ComboBox2, 1 quantity, 2
    ''' description, 3 TextBox11, 4 unit price, 5 quantity times price, 6 VAT rate (0 when exempt),
    ''' 7 deposit, 8 line total. After the row is added, any error jumps to the handler, which
    ''' removes that row again and leaves the inputs as they are.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errorHandlerQ
        Dim iva_riga As Integer
        Dim imponibile_riga As Double
        Dim imposta_riga As Double
        Dim totale_riga As Object
        Dim prezzo_riga As Double
        Dim prezzocappuccio_riga As Double
        Dim quantita_riga As Double
        Dim aliquota As String
        Dim rigaAggiunta As Boolean

        ' finestra TOP
        DataGridView1.Rows.Add(1)
        ' Set only after Rows.Add succeeds, so the handler removes a row only when one was really
        ' added.
        rigaAggiunta = True

        ' Valuta punto o virgola
        Dim parola1 As String
        Dim aParole() As String
        ' Splitting on the comma tells whether the price already has decimals: "12" gives one
        ' part, so ",00" is appended to make "12,00", while "12,5" gives two parts and is kept as
        ' typed.
        aParole = Split(TextBox12.Text, ",") ' inserisco i valori della text nell'array
        If UBound(aParole) = 1 Then 'controllo prezzo finale
            parola1 = ""
        Else
            parola1 = ",00"
        End If

        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value = TextBox12.Text & parola1

        ' Marking the line exempt stores the number 0 in cell 6 and sets ARTIVA at once; if a
        ' later step fails, the handler recomputes both from the remaining rows.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Only these three rates write cell 6; any other text leaves the rate cell empty.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(6).Value = ComboBox3.Text
        End If

        ' Valuta punto o virgola
        Dim parola As String
        Dim aParole1() As String
        ' Same comma check as for the price, applied to the deposit field. An empty field makes
        ' the conversions that follow raise an error, which the handler catches and answers by
        ' removing the new row.
        aParole1 = Split(TextBox14.Text, ",") ' inserisco i valori della text nell'array
        If UBound(aParole1) = 1 Then 'controllo prezzo finale
            parola = ""
        Else
            parola = ",00"
        End If

        'prezzo con cappuccio e quantità
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(7).Value = 1 * TextBox14.Text & parola

        'totale imponibile riga - GRID DDT
        DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(5).Value = DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value

        ' The branch below takes any discount other than 0, including one below 1 such as 0,50.
        prezzocappuccio_riga = DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(7).Value

        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<  IVA   >>>>>>>>>>>>>>>>>>>>>>>>>
        'ricalcolo se cappuccio <> 0
        If CDbl(TextBox14.Text) <> 0 Then
            'setto variabili per calcolare iva
            prezzo_riga = DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value
            ' Overwrites the difference computed just above, so from here on prezzocappuccio_riga
            ' holds the deposit taken from cell 7.
            prezzocappuccio_riga = DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(7).Value
            quantita_riga = DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(1).Value
            aliquota = ComboBox3.Text
            ' A rate text matching no Case leaves iva_riga at its default of 0.
            Select Case aliquota
                Case "Esente"
                    iva_riga = 0
                Case "4"
                    iva_riga = 4
                Case "10"
                    iva_riga = 10
                Case "20"
                    iva_riga = 20
            End Select
            'scorporo e calcolo iva
            imponibile_riga = Math.Round((prezzo_riga * quantita_riga) - prezzocappuccio_riga, 2, MidpointRounding.AwayFromZero)
            imposta_riga = Math.Round((imponibile_riga * iva_riga) / 100, 2, MidpointRounding.AwayFromZero)
            ' The deposit is spread per unit before the tax is applied. With the same numbers: (10
            ' + (10 - 5/3) * 10/100) * 3 - 5 = 32,5 - 5 = 27,5, which equals 25 + 2,5.
            totale_riga = Math.Round(((prezzo_riga + ((prezzo_riga - (prezzocappuccio_riga / quantita_riga)) * iva_riga) / 100) * quantita_riga) - prezzocappuccio_riga, 2, MidpointRounding.AwayFromZero)

            'totale riga - GRID DDT
            DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(8).Value = totale_riga
        Else
            'ricalcolo se cappuccio = 0
            DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(8).Value = Math.Round((DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value + (DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value * (DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(6).Value / 100))) - DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(1).Value
        End If
        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

        cancellariga()
        ' Keeps normal completion from falling into the handler below.
        Exit Sub
errorHandlerQ:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString) & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " " & "in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If rigaAggiunta Then
                DataGridView1.Rows.RemoveAt(DataGridView1.RowCount - 1)
                ' Rebuilds ARTIVA and the exempt-note controls from the rows left, undoing any
                ' change made for the removed line.
                controlloartiva()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets the line inputs after a successful insert; ComboBox5, the description, keeps its
    ''' selection for the next line.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' Loads the current row, not necessarily the clicked cell's row, back into the inputs. A
        ' stored rate of 0 is shown as "Esente" so the rate combo can select it.
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString
            If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString = "0" Then
                ComboBox3.SelectedItem = "Esente"
            Else
                ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            End If
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            ' Button10 is shown only while a row is loaded here; a right-click or a full clear
            ' hides it again.
            Button10.Visible = True
        End If

    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errorHandlerQ
        Dim i As Integer
        Dim Aliquota As Integer
        Dim AliquotaINT As String
        Dim indice_riga As Integer


        ' Only a right-click on a grid that has rows can delete; the user must confirm first.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then


            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The exempt rate is stored as the number 0, whose text "0" matches no Case below,
                ' so this default of 0 is what sends an exempt line to DataGridView2 row 0.
                indice_riga = 0

                AliquotaINT = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                Select Case AliquotaINT
                    Case "Esente"
                        indice_riga = 0
                        Aliquota = 0
                    Case "4"
                        indice_riga = 1
                        Aliquota = 4
                    Case "10"
                        indice_riga = 2
                        Aliquota = 10
                    Case "20"
                        indice_riga = 3
                        Aliquota = 20
                End Select

                ' Subtracts the line's cells 5, 7 and 8 from cells 0, 2 and 3 of its rate row,
                ' rounded to 2 places. Example: a rate-row total of 100 minus a line total of 27,5
                ' leaves 72,5.
                DataGridView2.Rows(indice_riga).Cells(0).Value = Math.Round(DataGridView2.Rows(indice_riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice_riga).Cells(2).Value = Math.Round(DataGridView2.Rows(indice_riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice_riga).Cells(3).Value = Math.Round(DataGridView2.Rows(indice_riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' Subtracts the line's deposit and total from the overall totals in the single row
                ' of DataGridView3.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' The row is removed only after the totals are updated, because the subtractions
                ' read their values from it.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the last line is gone, every total is written back as the text "0,00" and
                ' Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Button6.Enabled = False
                End If

            End If
            ' Hidden on any right-click with rows, whether the user confirmed or not.
            Button10.Visible = False
        End If

        'CONTROLLO ESENTE IVA
        controlloartiva()
        Exit Sub
errorHandlerQ:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString) & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " " & "in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub ' (---) MOUSE DOWN (CLICK DX)

    ''' <summary>
    ''' Sets ARTIVA and shows the exempt-note controls when any line has rate 0. The loop stops at
    ''' the first such line. The Else branch resets the state on each pass before that. With no rows
    ''' the state is reset before the loop.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows.Item(i).Cells(6).Value = "0" Then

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

    '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   '   
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Clears only after the user confirms.
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellatutto()
        End If

    End Sub

    ''' <summary>
    ''' Clears every line, resets cells 0, 2 and 3 of the four rate rows and the overall totals to
    ''' "0,00", and clears the customer fields. ARTIVA and the exempt-note controls are left as they
    ''' were.
    ''' </summary>
    Private Sub cancellatutto()
        Dim i As Integer

        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        cancelladaticliente()

        Button10.Visible = False

    End Sub

    Private Sub cancelladaticliente()

        ' Clears only the customer fields; the line inputs are cleared by cancellariga.
        TextBox20.Text = "" 'IDANAGRAFICA
        TextBox19.Text = "" 'RAGIONE
        TextBox21.Text = "" 'CITTA
        TextBox3.Text = "" 'INDIRIZZO 1
        TextBox22.Text = "" 'INDIRIZZO 2
        TextBox4.Text = "" 'PARTITA IVA
        TextBox5.Text = "" 'CODICE FISCALE
        TextBox18.Text = "" 'DATA codice univoco
        TextBox8.Text = "" 'PEC
        TextBox9.Text = "" 'CODICE DESTINATARIO

    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discarding every key press means ComboBox4 can change only by picking an item from its
        ' list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only when both Button3 and Button5 are enabled at the moment the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    '--------------------------------  COMBO BOX PER KEY PRESS E CHANGE INDEX  --------------------------------------------

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, so choices made in an earlier showing are not
        ' kept in PrintDialog1.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub


End Class
