' Invoice-entry handlers for editing a line in DataGridView1 and keeping the VAT-bracket totals
' (DataGridView2) and summary (DataGridView3) in step. Button4 strips VAT from the price and
' Button9 turns the percentage in TextBox14 into an amount and compares it with the line value to
' enable Button5. Button10 then runs modificariga, aggiornatotaliMOD and sistemadecimaliMOD, in
' that order. richiedistampa prints the invoice twice with one of two page layouts, and ComboBox6
' loads a text from the ARTIVA table. Rates come from Principale.IVA1 to IVA4, and amounts are
' handled as comma-decimal strings.
Imports System.IO
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns the VAT-inclusive price in TextBox12 into a net price by dividing by 1 + rate/100, so
    ''' 122 at rate 22 becomes 100. If ComboBox3 matches none of the four Principale rates, IVA
    ''' stays 0 and the price is left unchanged.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '*************************************************
        Dim A As Double
        Dim IVA As Integer
        Dim B As String
        Dim C As Double
        A = Me.TextBox12.Text

        B = Me.ComboBox3.Text
        Select Case B
            Case Principale.IVA1.Text
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA = Principale.IVA4.Text
        End Select
        C = A / (1 + (IVA / 100))
        Dim N As Double = Math.Round(C, 2, MidpointRounding.AwayFromZero)


        Me.TextBox12.Text = Math.Round(C, 3, MidpointRounding.AwayFromZero)


        ' Disabling the button stops the already-net price from being divided by the VAT factor a
        ' second time.
        Me.Button4.Enabled = False

    End Sub

    ''' <summary>
    ''' Enables Button5 only when the amount from TextBox14 plus VAT on it does not exceed price
    ''' times quantity.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        '***********************************************************************************************
        ' VERIFICA IL PREZZO COMPRENSIVO DI IVA E NO RISPETTO A TOTALE RIGA
        '*******************************************************************

        Dim IVA1 As Integer

        Dim A As Double
        Dim D As Double

        Dim B As Double
        Dim BB As Double
        Dim C As Double
        D = Me.TextBox14.Text 'sconto
        B = Me.TextBox10.Text 'Q.tà
        BB = Me.TextBox12.Text 'PRE IVA
        ' Treats TextBox14 as a percentage of price times quantity. For example, price 100,
        ' quantity 2 and 10 give 100 * 2 / 100 * 10 = 20, which replaces the percentage in
        ' TextBox14.
        C = Math.Round(((BB * B / 100) * D), 2, MidpointRounding.AwayFromZero)
        Me.TextBox14.Text = C


        Dim MI As String
        MI = Me.ComboBox3.Text
        Select Case MI
            Case Principale.IVA1.Text
                IVA1 = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA1 = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA1 = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA1 = Principale.IVA4.Text
        End Select

        ' Continuing the example at rate 22, A = 20 + 20 / 100 * 22 = 24.4 and N = 200, so Button5
        ' is enabled. An unmatched rate leaves IVA1 at 0.
        A = ((Me.TextBox14.Text) * 1) + ((Me.TextBox14.Text * 1) / 100 * IVA1)

        Dim N = (Me.TextBox12.Text * 1) * Me.TextBox10.Text

        ' Not binds tighter than Or, so this reads (A <= N) Or (A = N), which is simply A <= N.
        If Not A > N Or A = N Then

            Me.Button5.Enabled = True
        Else

            Me.Button5.Enabled = False
        End If
        ' Button9 is single-use, because a second press would treat the amount now in TextBox14 as
        ' a percentage again.
        Me.Button9.Enabled = False

    End Sub

    ''' <summary>
    ''' Prints two identical copies by calling Print twice on the same document. When
    ''' Principale.TextBox8 is empty, the printer name is not changed.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie della fattura appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A MaxLength of 36 on TextBox11 selects PrintDocument2 with a fixed 20 rows per page.
            ' Any other value selects PrintDocument1, whose page size depends on description
            ' lengths.
            If Me.TextBox11.MaxLength = 36 Then
                If Me.DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = Me.DataGridView1.Rows.Count()
                    ' Subtracting 0.01 keeps exact multiples on the lower page count: 20 rows give
                    ' Int(1.99) = 1 page, 21 rows give Int(2.04) = 2 and 40 rows give 2.
                    NumPagine = Int(1 + ((Me.DataGridView1.Rows.Count() / 20) - 0.01))

                End If
                Me.PrintPreviewDialog1 = New PrintPreviewDialog
                Me.PrintPreviewDialog1.Document = Me.PrintDocument2
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                Me.PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                If Principale.TextBox8.Text <> "" Then
                    Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                Me.PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then
                    Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                Me.PrintPreviewDialog1.Document.Print()

            Else
                ' These form-level print counters are set to 0 before the first Print call of this
                ' layout.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                '   LOGICA MIGLIORATIVA CHE CALCOLA IL NUMERO DI RIGHE RISPETTO ALLA DESCRIZIONE DI VARIE RIGHE E GARANTISCE LA STAMPA CORRETTA
                If Me.DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else


                    NumeroRighe = 0
                    Dim Z As Integer = 0
                    ' Every row must hold a non-Nothing value in column 3, because ToString is
                    ' called on it with no error handler in this method.
                    For z = 0 To DataGridView1.Rows.Count - 1


                        ' Each description takes (length - 1) \ 35 + 1 printed lines, so 70
                        ' characters count as 2 lines and 35 characters count as 1.
                        NumeroRighe = NumeroRighe + (Me.DataGridView1.Rows(z).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Next
                    ' Allows 20 lines per page only when every description fits on one line, and
                    ' otherwise 14. For example, 30 short rows give 20 per page and Int(2.49) = 2
                    ' pages. If one of them is 70 characters, NumeroRighe is 31 and Int(1 + 31 /
                    ' 14 - 0.01) = 3 pages.
                    If NumeroRighe = (Me.DataGridView1.Rows.Count()) Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
                End If
                Me.PrintPreviewDialog1 = New PrintPreviewDialog
                Me.PrintPreviewDialog1.Document = Me.PrintDocument1
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                Me.PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                If Principale.TextBox8.Text <> "" Then
                    Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If

                Me.PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then
                    Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                Me.PrintPreviewDialog1.Document.Print()
            End If
        End If
    End Sub


    ''' <summary>
    ''' In VB, And binds tighter than Or, so the second group is TextBox20 &lt;&gt; "" Or (TextBox21
    ''' &lt;&gt; "" And TextBox19 &lt;&gt; "").
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        '*******************************************************************************************
        '           modifica riga
        '*******************************************************************************************

        If (Me.Button3.Enabled = True And Me.ComboBox4.Text <> "") Or (Me.TextBox20.Text <> "" Or Me.TextBox21.Text <> "" And Me.TextBox19.Text <> "") Then

            Me.Button6.Enabled = True
        Else

            Me.Button6.Enabled = False
        End If

        ' modificariga takes the row's old values out of the totals before rewriting the row, and
        ' sistemadecimaliMOD pads the values afterwards, so it must run last.
        modificariga()
        aggiornatotaliMOD()

        sistemadecimaliMOD()
        ' Hiding Button10 prevents the same edit from being applied twice, which would subtract
        ' the row's old values from the totals again.
        Me.Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals: "12,5" becomes "12,50", "12," becomes "12,00"
    ''' and "12" becomes "12,00". Values with more decimals, such as "12,345", are left as they are.
    ''' A value with more than one comma gets ",00" appended.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim A As String
        Dim B As Object = ""
        ' The Object cell value is converted to String with the current culture before the comma
        ' is looked for.
        A = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(A, ",")) = 1 Then
            If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
        Else
            B = ",00"
        End If
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(4).Value = A & B
        '*********************************
        A = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(5).Value
        B = ""
        If UBound(Split(A, ",")) = 1 Then
            If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
        Else
            B = ",00"
        End If
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(5).Value = A & B
        '**************************************************************
        A = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value
        B = ""
        If UBound(Split(A, ",")) = 1 Then
            If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
        Else
            B = ",00"
        End If
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value = A & B
        '**********************
        A = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value
        B = ""
        If UBound(Split(A, ",")) = 1 Then
            If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
        Else
            B = ",00"
        End If
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = A & B
        'sistemazione datagrid2
        A = "" : Dim i As Integer = 0
        Dim x As Integer = 0
        ' Pads DataGridView2 rows 0 to 3 in columns 0, 2 and 3. Column 1 is skipped.
        For i = 0 To 3
            For x = 0 To 3
                If x <> 1 Then
                    A = Me.DataGridView2.Rows.Item(i).Cells(x).Value
                    B = ""
                    If UBound(Split(A, ",")) = 1 Then
                        If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
                    Else
                        B = ",00"
                    End If

                    Me.DataGridView2.Rows.Item(i).Cells(x).Value = A & B

                End If
            Next
        Next
        'sistemazione datagrid3
        A = "" : Dim i2 As Integer = 0
        Dim x2 As Integer = 0
        ' Pads DataGridView3 row 0, columns 0 and 1.
        For x2 = 0 To 1
            A = Me.DataGridView3.Rows.Item(0).Cells(x2).Value
            B = ""
            If UBound(Split(A, ",")) = 1 Then
                If A.LastIndexOf(",") = A.Length - 2 Then B = "0" Else If A.LastIndexOf(",") = A.Length - 1 Then B = "00" Else B = ""
            Else
                B = ",00"
            End If
            Me.DataGridView3.Rows.Item(0).Cells(x2).Value = A & B

        Next
    End Sub
    Private Sub modificariga()
        ' Any runtime error jumps to L0. Subtractions already done at that point stay in the
        ' totals, while the row keeps whatever values were already written.
        On Error GoTo L0
        Dim a As Object
        Dim IVA As Integer
        Dim riga As Integer = 0
        Dim ImponibileRiga As Double
        Dim ImponibileRigaConIva As Double
        Dim totaledifferenza As Double
        Dim IVARIGa As Integer
        Dim TOTALERIGA As Double
        Dim IMPOSTARIGA As Double
        Dim TORNO As Object
        Dim rife As Double
        Dim rof As Double

        Dim I As Double
        ' Uses the row's previous rate in column 6 to choose the DataGridView2 bracket row (0 to
        ' 3). An unmatched rate falls back to bracket 0 with IVA 0.
        Select Case Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            Case Principale.IVA1.Text
                riga = 0
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                riga = 1
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                riga = 2
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                riga = 3
                IVA = Principale.IVA4.Text
        End Select


        'impostazione della parte riguardante i totali montanti
        'TOTALI PER IVA COMPLETI DI TUTTE LE RIGHE CHE HANNO LA STESSA IVA 


        DataGridView2.Rows.Item(riga).Cells(0).Value = Math.Round(Me.DataGridView2.Rows.Item(riga).Cells(0).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero) 'imponibile
        ' Removes the row's old columns 5, 7 and 8 from the bracket's columns 0, 2 and 3, and old
        ' columns 7 and 8 from DataGridView3. The new values are written below.
        DataGridView2.Rows.Item(riga).Cells(2).Value = Math.Round(Me.DataGridView2.Rows.Item(riga).Cells(2).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) 'imposta
        DataGridView2.Rows.Item(riga).Cells(3).Value = Math.Round(Me.DataGridView2.Rows.Item(riga).Cells(3).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero) 'totale

        ' ARTIVA

        DataGridView3.Rows.Item(0).Cells(0).Value = Math.Round((Me.DataGridView3.Rows.Item(0).Cells(0).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) 'imposta
        DataGridView3.Rows.Item(0).Cells(1).Value = Math.Round((Me.DataGridView3.Rows.Item(0).Cells(1).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero) 'totale
        'inserimento della parte riguardante i dati in blocco rosa
        controlloartiva()
        ' a becomes ",00" unless TextBox12 contains exactly one comma. With a comma-decimal
        ' culture, 100 gives "100,00" and 100,5 gives "100,5", which sistemadecimaliMOD later
        ' pads.
        TORNO = Split(Me.TextBox12.Text, ",")
        If UBound(TORNO) = 1 Then

            a = ""
        Else
            a = ",00"
        End If

        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(0).Value = Me.ComboBox2.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(1).Value = Me.TextBox10.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(2).Value = Me.ComboBox5.Text
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(3).Value = Me.TextBox11.Text
        Dim N As Double

        ' If TextBox12 does not parse, N becomes 0 and the row price is written as 0.
        Double.TryParse(Me.TextBox12.Text, N)

        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(N, 2, MidpointRounding.AwayFromZero).ToString & a

        ' Column 9 keeps the price at three decimals, and the totals below use it instead of the
        ' two-decimal display in column 4.
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(N, 3, MidpointRounding.AwayFromZero).ToString & a

        ' A rate of "0" or a non-numeric rate stores 0 in column 6, sets ARTIVA to 1 and locks
        ' ComboBox6.
        If Me.ComboBox3.Text = "0" Or Not IsNumeric(Me.ComboBox3.Text) Then

            Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            Me.ComboBox6.Enabled = False
        Else


            Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = Me.ComboBox3.Text
        End If
        TORNO = Split(Me.TextBox14.Text, ",")

        If UBound(TORNO) = 1 Then

            a = ""
        Else
            a = ",00"
        End If


        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * Me.TextBox14.Text) & a
        ' Column 5 is quantity times the two-decimal price, multiplied through late-bound
        ' conversion of the cell strings.
        Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(5).Value = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(1).Value * Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(4).Value
        totaledifferenza = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(5).Value - Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value

        'Imponibile Riga di GRID1
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(Me.TextBox14.Text) <> 0 Then
            rof = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(9).Value
            rife = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value
            I = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(1).Value
            IVARIGa = Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(6).Value
            ImponibileRiga = Math.Round((rof * (I)) - (rife), 2, MidpointRounding.AwayFromZero)
            IMPOSTARIGA = Math.Round((ImponibileRiga * IVARIGa) / 100, 2, MidpointRounding.AwayFromZero)
            ' Price 100, quantity 2, discount 20 and VAT 22 give 200 + (200 - 20) * 0.22 - 20 =
            ' 219.60.
            TORNO = Math.Round(((rof * I) + ((rof * I) - rife) * IVARIGa / 100) - (rife), 2, MidpointRounding.AwayFromZero)

            Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = TORNO
        Else
            Double.TryParse(Me.TextBox12.Text, N)

            N = Math.Round(N, 3, MidpointRounding.AwayFromZero)
            ' The per-unit amount, price plus VAT less column 7, is rounded to 2 decimals before
            ' being multiplied by quantity. For example, price 100, rate 22, quantity 2 and 0 give
            ' 122 * 2 = 244.
            Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(((N) + (Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(9).Value * (Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - (Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * Me.DataGridView1.Rows.Item(Me.DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


        Exit Sub

L0:
        ' Err.Erl reports the number of the last numeric line label, which is 0 when the failing
        ' statement carries none.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Each error is appended as one line to Error.log in the application folder, with
        ' day/month/year, hour:minute, error number and description.
        File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Exit Sub


    End Sub

    ''' <summary>
    ''' Loads the CONTENUTO text for the chosen ARTIVA key into TextBox13, using a parameter so the
    ''' combo text is never spliced into the SQL.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        ' Shares the form-level objConnection, opening it only if it is closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd = New MySqlCommand("SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva", objConnection)
        cmd.Parameters.AddWithValue("@artiva", Me.ComboBox6.Text)
        Try
            Reader = cmd.ExecuteReader
            Reader.Read()
            ' If no row matches, reading Item(0) throws. The Finally block still runs and the
            ' exception propagates to the caller.
            Me.TextBox13.Text = Reader.Item(0).ToString
            Reader.Close()
        Finally
            ' Closing the connection also closes the reader when no row matched.
            If objConnection.State = ConnectionState.Open Then
                ' The connection is closed on exit even when it was already open on entry.
                objConnection.Close()

            End If
        End Try
    End Sub

End Class
