' Edits the selected line of a receipt grid and keeps the per-VAT-rate summary grid and the
' grand-total grid in step with it. It also asks whether to print two copies and fills a text box
' from a MySQL lookup. Button9 first turns the discount percentage in TextBox14 into an amount.
' Button10 then runs modificariga, which removes the old line from the totals and rewrites the
' row; next aggiornatotaliMOD runs, and finally sistemadecimaliMOD pads the edited cells to two
' decimals. Amounts are held in grid cells as comma-decimal strings, so each step converts them
' back to numbers when it reads them.
Imports System.ServiceModel
Imports MySql.Data.MySqlClient
Imports System.Web.UI.WebControls
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' modificariga sets this to 1 when the VAT choice in ComboBox3 is "0".
    ''' </summary>
    Dim ARTIVA As Object

#Region "Funzioni Varie"
    ''' <summary>
    ''' Turns the percentage in TextBox14 into a discount amount for quantity times unit price, then
    ''' enables Button5 only if that amount plus its VAT does not exceed the gross line price. Text
    ''' that is not numeric makes the conversions throw, and nothing here catches it.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim TOTALESCONTO, TOTALEFINALE As Double
        Dim PercIva As Integer
        Dim SCONTO As Double = TextBox14.Text
        Dim Qta As Double = TextBox10.Text
        Dim PrezzoUnitario As Double = TextBox12.Text
        ' For example, price 10, quantity 2 and discount 10 give 10*2/100*10 = 2,00.
        TOTALESCONTO = Math.Round(PrezzoUnitario * Qta / 100 * SCONTO, 2, MidpointRounding.AwayFromZero)
        ' From here on TextBox14 holds the amount, not the percentage; modificariga reads it as an
        ' amount.
        TextBox14.Text = TOTALESCONTO
        ' If ComboBox3 matches none of the four rates, PercIva stays 0 and no VAT is added.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                PercIva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                PercIva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                PercIva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                PercIva = Principale.IVA4.Text
        End Select
        TOTALEFINALE = TextBox14.Text * 1 + ((TextBox14.Text * 1) / 100 * PercIva)
        Dim TOTALEPREZZOTOTALE As Double = TextBox12.Text * 1 * TextBox10.Text

        ' Comparisons group left to right, so this reads as "not greater, or equal", which is
        ' TOTALEFINALE <= TOTALEPREZZOTOTALE. Continuing the example at 22%: 2 + 0,44 = 2,44 <=
        ' 20, so Button5 is enabled.
        If TOTALEFINALE > TOTALEPREZZOTOTALE = False Or TOTALEFINALE = TOTALEPREZZOTOTALE Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' With the button disabled, a second click cannot re-read the stored amount as a
        ' percentage.
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' Sets the shared row and page counters that the print routine uses, then prints only if the
    ''' user answers Yes.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie della Rivevuta Fiscale appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows each. With 20 rows, Int(1 + 1 - 0,01) = 1 page; with 21 rows,
                ' Int(2,04) = 2 pages. An empty grid still gives one page.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Each Print call sends one copy, so the two calls produce the two copies the prompt
            ' offers.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub
#End Region
#Region "Funzione 20"
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or: the test is (Button3 enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled).
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters: the row must be rewritten before the totals are refreshed, and
        ' padding comes last because the earlier steps write unpadded numbers.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads the amount cells that an edit touches to two comma decimals: cells 4, 5, 7 and 8 of the
    ''' current row, plus the summary and total cells that modificariga changes.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim PARTEDOPOLAVIRGOLA As Object = ""
        Dim PARTENE12 As String
        PARTENE12 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' Exactly one comma: "12,5" gets "0" and "12," gets "00", while "12,50" or "12,345" is
        ' left alone. No comma or several commas: ",00" is appended, so "12" becomes "12,00".
        If UBound(Split(PARTENE12, ",")) = 1 Then
            If PARTENE12.LastIndexOf(",") = PARTENE12.Length - 2 Then
                PARTEDOPOLAVIRGOLA = "0"
            ElseIf PARTENE12.LastIndexOf(",") = PARTENE12.Length - 1 Then
                PARTEDOPOLAVIRGOLA = "00"
            Else
                PARTEDOPOLAVIRGOLA = ""
            End If
        Else
            PARTEDOPOLAVIRGOLA = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = PARTENE12 & PARTEDOPOLAVIRGOLA

        Dim PARTENE13 As String
        PARTENE13 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        PARTEDOPOLAVIRGOLA = ""
        If UBound(Split(PARTENE13, ",")) = 1 Then
            If PARTENE13.LastIndexOf(",") = PARTENE13.Length - 2 Then
                PARTEDOPOLAVIRGOLA = "0"
            ElseIf PARTENE13.LastIndexOf(",") = PARTENE13.Length - 1 Then
                PARTEDOPOLAVIRGOLA = "00"
            Else
                PARTEDOPOLAVIRGOLA = ""
            End If
        Else
            PARTEDOPOLAVIRGOLA = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = PARTENE13 & PARTEDOPOLAVIRGOLA

        Dim PARTENE15 As String
        PARTENE15 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        PARTEDOPOLAVIRGOLA = ""
        If UBound(Split(PARTENE15, ",")) = 1 Then
            If PARTENE15.LastIndexOf(",") = PARTENE15.Length - 2 Then
                PARTEDOPOLAVIRGOLA = "0"
            ElseIf PARTENE15.LastIndexOf(",") = PARTENE15.Length - 1 Then
                PARTEDOPOLAVIRGOLA = "00"
            Else
                PARTEDOPOLAVIRGOLA = ""
            End If
        Else
            PARTEDOPOLAVIRGOLA = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = PARTENE15 & PARTEDOPOLAVIRGOLA

        Dim PARTENE16 As String
        PARTENE16 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        PARTEDOPOLAVIRGOLA = ""
        If UBound(Split(PARTENE16, ",")) = 1 Then
            If PARTENE16.LastIndexOf(",") = PARTENE16.Length - 2 Then
                PARTEDOPOLAVIRGOLA = "0"
            ElseIf PARTENE16.LastIndexOf(",") = PARTENE16.Length - 1 Then
                PARTEDOPOLAVIRGOLA = "00"
            Else
                PARTEDOPOLAVIRGOLA = ""
            End If
        Else
            PARTEDOPOLAVIRGOLA = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = PARTENE16 & PARTEDOPOLAVIRGOLA

        Dim PARTENE17 As String = ""
        ' Columns 0, 2 and 3 of the four VAT rows are the ones modificariga updates; column 1 is
        ' skipped.
        For riga = 0 To 3
            For colonna = 0 To 3
                If colonna <> 1 Then
                    PARTENE17 = DataGridView2.Rows(riga).Cells(colonna).Value
                    PARTEDOPOLAVIRGOLA = ""
                    If UBound(Split(PARTENE17, ",")) = 1 Then
                        If PARTENE17.LastIndexOf(",") = PARTENE17.Length - 2 Then
                            PARTEDOPOLAVIRGOLA = "0"
                        ElseIf PARTENE17.LastIndexOf(",") = PARTENE17.Length - 1 Then
                            PARTEDOPOLAVIRGOLA = "00"
                        Else
                            PARTEDOPOLAVIRGOLA = ""
                        End If
                    Else
                        PARTEDOPOLAVIRGOLA = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(colonna).Value = PARTENE17 & PARTEDOPOLAVIRGOLA
                End If
            Next
        Next
        PARTENE17 = ""
        ' The loop variable indexes the two cells of the single total row, not rows.
        For riga2 = 0 To 1
            PARTENE17 = DataGridView3.Rows(0).Cells(riga2).Value
            PARTEDOPOLAVIRGOLA = ""
            If UBound(Split(PARTENE17, ",")) = 1 Then
                If PARTENE17.LastIndexOf(",") = PARTENE17.Length - 2 Then
                    PARTEDOPOLAVIRGOLA = "0"
                ElseIf PARTENE17.LastIndexOf(",") = PARTENE17.Length - 1 Then
                    PARTEDOPOLAVIRGOLA = "00"
                Else
                    PARTEDOPOLAVIRGOLA = ""
                End If
            Else
                PARTEDOPOLAVIRGOLA = ",00"
            End If
            DataGridView3.Rows(0).Cells(riga2).Value = PARTENE17 & PARTEDOPOLAVIRGOLA
        Next
    End Sub
    ''' <summary>
    ''' Takes the current row's old amounts out of the totals, then rebuilds the row from the edit
    ''' controls. Cell 8 becomes the line total after discount and with VAT. Any error jumps to the
    ''' handler, and steps already done are not undone.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo gestionerrore
        Dim PREZZOUNITARIO, TOTALE As Double
        Dim POSIZIONEARIVA As Integer
        Dim SCONTO, PREZZOSCONTATO, RIDUCISCONTO As Double
        Dim PERCIVA As Integer
        Dim A As Integer
        Dim PREZZOLORDO, PREZZONETTO As Double
        Dim y As Object
        Dim PERCENTUALEIVA As String
        ' The row's stored VAT rate picks which summary row (0 to 3) it is counted in; a rate
        ' matching none leaves index 0.
        PERCENTUALEIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If PERCENTUALEIVA = Principale.IVA1.Text Then
            POSIZIONEARIVA = 0
            PERCIVA = Principale.IVA1.Text
        ElseIf PERCENTUALEIVA = Principale.IVA2.Text Then
            POSIZIONEARIVA = 1
            PERCIVA = Principale.IVA2.Text
        ElseIf PERCENTUALEIVA = Principale.IVA3.Text Then
            POSIZIONEARIVA = 2
            PERCIVA = Principale.IVA3.Text
        ElseIf PERCENTUALEIVA = Principale.IVA4.Text Then
            POSIZIONEARIVA = 3
            PERCIVA = Principale.IVA4.Text
        End If

        ' These subtractions read the cells as they were before the edit, so they must run before
        ' the row is overwritten.
        DataGridView2.Rows(POSIZIONEARIVA).Cells(0).Value = Math.Round(DataGridView2.Rows(POSIZIONEARIVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(POSIZIONEARIVA).Cells(2).Value = Math.Round(DataGridView2.Rows(POSIZIONEARIVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(POSIZIONEARIVA).Cells(3).Value = Math.Round(DataGridView2.Rows(POSIZIONEARIVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        controlloartiva()

        Dim PARTEDOPOLAVIRGOLA As Object
        ' A price with no comma gets ",00" so that "10" is stored as "10,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            PARTEDOPOLAVIRGOLA = ""
        Else : PARTEDOPOLAVIRGOLA = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' If parsing fails, the price stays 0.
        Double.TryParse(TextBox12.Text, PREZZOUNITARIO)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(PREZZOUNITARIO, 2, MidpointRounding.AwayFromZero)).ToString & PARTEDOPOLAVIRGOLA
        ' Cell 9 keeps the price to three decimals, and the VAT calculation below uses this value.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(PREZZOUNITARIO, 3, MidpointRounding.AwayFromZero)).ToString & PARTEDOPOLAVIRGOLA
        ' A "0" rate is stored as the number 0 and locks ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            PARTEDOPOLAVIRGOLA = ""
        Else : PARTEDOPOLAVIRGOLA = ",00"
        End If

        ' Multiplying by 1 forces TextBox14 into a number before it is stored as the discount
        ' amount.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & PARTEDOPOLAVIRGOLA
        ' The gross line amount is quantity times rounded unit price, before discount.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        TOTALE = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            PREZZOSCONTATO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            RIDUCISCONTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            ' Despite its name, SCONTO here holds the quantity from cell 1.
            SCONTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            A = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            PREZZOLORDO = Math.Round(PREZZOSCONTATO * SCONTO - RIDUCISCONTO, 2, MidpointRounding.AwayFromZero)
            PREZZONETTO = Math.Round((PREZZOLORDO * A) / 100, 2, MidpointRounding.AwayFromZero)
            ' This simplifies to (price*qty - discount) * (1 + VAT/100). For example, price 10,
            ' quantity 2, discount 2 and VAT 22 give (10 + 9*0,22)*2 - 2 = 21,96.
            y = Math.Round(((PREZZOSCONTATO + ((PREZZOSCONTATO - (RIDUCISCONTO / SCONTO)) * A) / 100) * SCONTO) - RIDUCISCONTO, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = y

        Else
            Double.TryParse(TextBox12.Text, PREZZOUNITARIO)
            PREZZOUNITARIO = Math.Round(PREZZOUNITARIO, 3, MidpointRounding.AwayFromZero)
            ' With no discount, VAT is applied per unit and rounded before multiplying by the
            ' quantity. For example, price 10, VAT 22 and quantity 3 give round(12,2)*3 = 36,6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((PREZZOUNITARIO + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        Exit Sub
' Reports the error number to the user and appends a one-line record to Error.log in the
' application folder.
gestionerrore:
        MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString() & vbCrLf &
        "Contattare il Fornitore del Software per segnalare l'errore.")
        ' The date is written as day/month/year and the time as hour:minute without zero padding,
        ' so the record looks like 5/3/2024 Ora:9:5.
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
#End Region
    ''' <summary>
    ''' Looks up CONTENUTO for the chosen ComboBox6 value with a parameterised query on the shared
    ''' connection and shows it in TextBox13.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmdEsamePerson As MySqlCommand
        Dim dbReadEsamePerson As MySqlDataReader
        Dim MODELLO As String
        MODELLO = ComboBox6.Text
        Dim queryEsamePerson As Object
        queryEsamePerson = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        cmdEsamePerson = New MySqlCommand(queryEsamePerson, objConnection)
        cmdEsamePerson.Parameters.AddWithValue("@ARTIVA", MODELLO)
        dbReadEsamePerson = cmdEsamePerson.ExecuteReader
        ' When no row matches, TextBox13 keeps its previous text.
        If dbReadEsamePerson.Read() Then
            TextBox13.Text = dbReadEsamePerson(0).ToString
        End If
        dbReadEsamePerson.Close()
        ' The connection is closed even if it was already open when the handler started.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
