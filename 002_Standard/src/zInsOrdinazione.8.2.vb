' Saves an order's goods, helps compute prices, and formats decimal figures on the order-entry
' form. The order button checks the header fields, then calls the form's emit, print, reset and
' numbering helpers in a fixed sequence. controllaMerceOrdinata writes one grid row into
' MerceOrdinata, and RicavaIDMerce maps each item code to its Merce ID. The price buttons
' overwrite TextBox12 and TextBox14 with their results and then disable themselves. All database
' work shares objConnection, which is opened on demand and left open.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing
Imports System.Windows.Forms

Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form


#Region "PRINT"
    ''' <summary>
    ''' Inserts grid row ii of DataGridView1 as goods ordered under order IDOrd, tagged with the
    ''' highest ContenutoOrdinazione ID already stored for that order.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer, ByVal ii As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Takes the newest content row of this order as the link for the goods row, so that row
        ' must already be saved before this runs.
        Dim sSQL = "SELECT max(ID) FROM ContenutoOrdinazione WHERE fattura=" & IDOrd

        Dim objCmd As New MySqlCommand(sSQL, objConnection)
        Dim objReader As MySqlDataReader = objCmd.ExecuteReader()
        objReader.Read()
        Dim IDCordine As Integer = objReader(0)
        objReader.Close()

        ' The order date comes from TextBox2's text, converted under the current culture; a text
        ' that is not a date throws here.
        Dim D As Date = TextBox2.Text
        Dim GIP As Integer = D.Day
        Dim MP As Integer = D.Month
        Dim AP As Integer = D.Year
        ' Day, month and year are joined without zero padding and without DataMySql, unlike the
        ' two dates below.
        Dim DtOGGI As String = GIP & "/" & MP & "/" & AP


        ' The expected date is the order date plus the number of days in NumericUpDown1, so 10
        ' days after the order date gives DtP.
        Dim DataPre As Date = D.AddDays(NumericUpDown1.Value)
        Dim GIP1 As Integer = DataPre.Day
        Dim MP1 As Integer = DataPre.Month
        Dim AP1 As Integer = DataPre.Year
        Dim DtP As String = Principale.DataMySql(GIP1 & "/" & MP1 & "/" & AP1, "D")
        ' DtP and DtC are built from the same value, so DataConsegna and DataPrevista always
        ' receive the same date.
        Dim DtC As String = Principale.DataMySql(GIP1 & "/" & MP1 & "/" & AP1, "D")


        'INSERISCO IN MERCE ORDINATA
        Dim Codinte As String = DataGridView1.Item(2, ii).Value.ToString
        ' A code column that is empty or only spaces is stored with IDMerce 0, so the row keeps
        ' only its free-text description.
        If Codinte.TrimEnd(" "c) = "" Then
            sSQL = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & _
            IDOrd & ",'" & DtOGGI & "','" & DtP & "','" & DtC & "',0,@Qta,'NO',@Descrizione," & IDCordine & ")"
            Dim objCmd1 As New MySqlCommand(sSQL, objConnection)
            ' Quantity (column 1) and description (column 3) go in as parameters, while the IDs
            ' and dates are concatenated into the SQL text.
            objCmd1.Parameters.AddWithValue("@Qta", DataGridView1.Item(1, ii).Value)
            objCmd1.Parameters.AddWithValue("@Descrizione", DataGridView1.Item(3, ii).Value.ToString)
            Dim objReader1 As MySqlDataAdapter = objCmd1.ExecuteScalar()
        Else
            sSQL = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata,Descrizione,IDCOrdinazione) VALUES (" & _
            IDOrd & ",'" & DtOGGI & "','" & DtP & "','" & DtC & "'," & RicavaIDMerce(DataGridView1.Item(2, ii).Value) & ",@Qta,'NO',@Descrizione," & IDCordine & ")"
            Dim objCmd1 As New MySqlCommand(sSQL, objConnection)
            objCmd1.Parameters.AddWithValue("@Qta", DataGridView1.Item(1, ii).Value)
            objCmd1.Parameters.AddWithValue("@Descrizione", DataGridView1.Item(3, ii).Value.ToString)
            Dim objReader1 As MySqlDataAdapter = objCmd1.ExecuteScalar()
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Looks up the Merce ID for an internal code and returns 0 when no row has that code.
    ''' </summary>
    Public Function RicavaIDMerce(ByVal CodInt As String) As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sSQL = "SELECT count(*) FROM Merce Where CODINT=@CodInt"
        Dim objCmd As New MySqlCommand(sSQL, objConnection)
        objCmd.Parameters.AddWithValue("@CodInt", CodInt)
        Dim objReader As MySqlDataReader = objCmd.ExecuteReader()
        objReader.Read()
        ' The count is read first so that the second query runs only when it will return a row.
        Dim NRighe As Integer = objReader(0)
        objReader.Close()

        If NRighe > 0 Then
            sSQL = "SELECT ID FROM Merce Where CODINT=@CodInt"
            objCmd = New MySqlCommand(sSQL, objConnection)
            objCmd.Parameters.AddWithValue("@CodInt", CodInt)
            objReader = objCmd.ExecuteReader()
            ' With several rows sharing the code, the first row the reader returns is used; the
            ' query has no ORDER BY.
            objReader.Read()
            Dim Pagamento As Integer = objReader(0)
            objReader.Close()
            RicavaIDMerce = Pagamento
        Else
            RicavaIDMerce = 0
        End If
    End Function


    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through only digits, backspace (8) and comma (44), the decimal separator used by
        ' these fields; every other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder on click so the user types over an empty box.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' controlloDS runs once the form is actually on screen, not while it is being built.
    ''' </summary>
    Private Sub InsFattura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

#Region "Ordinazione"
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Immediata is set before emettifattura runs.
        Immediata = 1
        ' VB's And binds tighter than Or, so this needs grid rows, a ComboBox4 value, and either
        ' TextBox20 or both TextBox19 and TextBox21.
        If DataGridView1.RowCount > 0 And ((Not TextBox20.Text = "") Or (Not TextBox19.Text = "") And (Not TextBox21.Text = "")) And Not ComboBox4.Text = "" Then
            ' If emitting fails, the handler stops without printing or resetting the form.
            If Not emettifattura() Then Exit Sub
            MsgBox("Ordinazione emessa")
            ' Printing is offered before the reset and renumbering calls, while the emitted rows
            ' are still in DataGridView1.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere l'Ordinazione!!!", MsgBoxStyle.Critical)
        End If
    End Sub
#End Region

#Region "CALCOLA NETTO"
    ''' <summary>
    ''' Turns the VAT-inclusive price in TextBox12 into the net price for the rate chosen in
    ''' ComboBox3.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Prezzo As Double = TextBox12.Text
        Dim IVA As Integer
        ' The selected text is matched against the four rates held on Principale; if none matches,
        ' IVA stays 0 and the price is unchanged.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA = Principale.IVA4.Text
        End Select
        ' Removes VAT from the price: 122 at rate 22 gives 122 / 1.22 = 100.
        Dim PrezzoNET As Double = Prezzo / (1 + (IVA / 100))
        Math.Round(PrezzoNET, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(PrezzoNET, 3, MidpointRounding.AwayFromZero)
        ' The result replaces TextBox12, so disabling the button keeps a second click from
        ' dividing an already-net price.
        Button4.Enabled = False
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim TOTIVATO, TOTSCONTATO, QTA, PREZZO, SCONTO As Double
        Dim IVA As Integer
        QTA = TextBox14.Text
        SCONTO = TextBox10.Text
        PREZZO = TextBox12.Text
        ' Discount amount is price times percent times quantity: price 10, discount 20 and
        ' quantity 3 give 10 × 20 / 100 × 3 = 6.00, which overwrites TextBox14.
        TOTSCONTATO = Math.Round((PREZZO * SCONTO / 100) * QTA, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = TOTSCONTATO

        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA = Principale.IVA4.Text
        End Select

        ' Adds VAT to the value now in TextBox14, where "* 1" forces the text to a number: 6 at 22
        ' gives 7.32.
        TOTIVATO = TextBox14.Text * 1 + ((TextBox14.Text * 1) / 100) * IVA
        ' Reuses TOTSCONTATO as price times discount percent, with no division and no quantity: 10
        ' × 20 = 200.
        TOTSCONTATO = (TextBox12.Text * 1) * TextBox10.Text
        ' Not applies only to the first comparison, so Button5 is enabled exactly when TOTIVATO ≤
        ' TOTSCONTATO; 7.32 ≤ 200 enables it.
        If Not TOTIVATO > TOTSCONTATO Or TOTIVATO = TOTSCONTATO Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Button9.Enabled = False
    End Sub
#End Region

#Region "STAMPA IN PREVISUALIZZA"
    Private Sub richiedistampa()
        Select Case MsgBox("Si desidera stampare 2 copie dell'ordinazione appena emessa?", MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Pages hold 20 rows: 20 rows give Int(1.99) = 1 page, 21 give Int(2.04) = 2,
                    ' and 40 give Int(2.99) = 2.
                    NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
                End If

                Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
                PrintPreviewDialog1.Document = PrintDocument1
                ' PrintDocument.Print sends the job straight to the printer without showing the
                ' preview, and calling it twice gives the two copies offered.
                PrintPreviewDialog1.Document.Print()
                PrintPreviewDialog1.Document.Print()
        End Select

    End Sub
#End Region

#Region "GESTIONE MERCE OSTAGGIO E INVIATA"
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or: Button6 is enabled when Button3 is enabled with a ComboBox4
        ' value, or when TextBox20 or both TextBox21 and TextBox19 are filled.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Or (Not TextBox20.Text = "" Or Not TextBox21.Text = "" And Not TextBox19.Text = "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        modificariga()
        aggiornatotaliMOD()
        ' Padding runs after the row edit and the totals update, so it formats the cell values
        ' those two calls leave behind.
        sistemadecimaliMOD()

        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal text to two decimals in the current row of DataGridView1 (columns 4, 5,
    ''' 7, 8), in DataGridView2 rows 0–3, and in the first row of DataGridView3.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim dummy As String, QtaSistema As Object
        QtaSistema = "" 'sistema al numero della quantita
        dummy = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' Exactly one comma: "12,5" gets "0" and "12," gets "00", while "12,34" or "12,345" stay
        ' as they are. No comma, or more than one, appends ",00", so "12" becomes "12,00".
        If UBound(Split(dummy, ",")) = 1 Then
            ' The comma sitting second-to-last means exactly one digit follows it.
            If dummy.LastIndexOf(",") = (dummy.Length) - 2 Then
                QtaSistema = "0"
            ElseIf dummy.LastIndexOf(",") = (dummy.Length) - 1 Then
                QtaSistema = "00"
            Else
                QtaSistema = ""
            End If
        Else
            QtaSistema = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = dummy & QtaSistema

        QtaSistema = "" 'sistema al numero della quantita
        dummy = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value
        If UBound(Split(dummy, ",")) = 1 Then
            If dummy.LastIndexOf(",") = (dummy.Length) - 2 Then
                QtaSistema = "0"
            ElseIf dummy.LastIndexOf(",") = (dummy.Length) - 1 Then
                QtaSistema = "00"
            Else
                QtaSistema = ""
            End If
        Else
            QtaSistema = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = dummy & QtaSistema

        QtaSistema = "" 'sistema al numero della quantita
        dummy = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
        If UBound(Split(dummy, ",")) = 1 Then
            If dummy.LastIndexOf(",") = (dummy.Length) - 2 Then
                QtaSistema = "0"
            ElseIf dummy.LastIndexOf(",") = (dummy.Length) - 1 Then
                QtaSistema = "00"
            Else
                QtaSistema = ""
            End If
        Else
            QtaSistema = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = dummy & QtaSistema

        QtaSistema = "" 'sistema al numero della quantita
        dummy = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
        If UBound(Split(dummy, ",")) = 1 Then
            If dummy.LastIndexOf(",") = (dummy.Length) - 2 Then
                QtaSistema = "0"
            ElseIf dummy.LastIndexOf(",") = (dummy.Length) - 1 Then
                QtaSistema = "00"
            Else
                QtaSistema = ""
            End If
        Else
            QtaSistema = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = dummy & QtaSistema

        Dim dummyy As String = ""
        For r As Integer = 0 To 3
            For c As Integer = 0 To 3
                ' Column 1 of DataGridView2 is left unformatted.
                If Not c = 1 Then
                    dummyy = DataGridView2.Rows.Item(r).Cells(c).Value
                    QtaSistema = "" 'sistema al numero della quantita
                    If UBound(Split(dummyy, ",")) = 1 Then
                        If dummyy.LastIndexOf(",") = (dummyy.Length) - 2 Then
                            QtaSistema = "0"
                        ElseIf dummyy.LastIndexOf(",") = (dummyy.Length) - 1 Then
                            QtaSistema = "00"
                        Else
                            QtaSistema = ""
                        End If
                    Else
                        QtaSistema = ",00"
                    End If
                    DataGridView2.Rows(r).Cells(c).Value = dummyy & QtaSistema
                End If
            Next
        Next

        dummyy = ""
        ' Only the first two cells of row 0 in DataGridView3 are padded.
        For c As Integer = 0 To 1
            dummyy = DataGridView3.Rows.Item(0).Cells(c).Value
            QtaSistema = "" 'sistema al numero della quantita
            If UBound(Split(dummyy, ",")) = 1 Then
                If dummyy.LastIndexOf(",") = (dummyy.Length) - 2 Then
                    QtaSistema = "0"
                ElseIf dummyy.LastIndexOf(",") = (dummyy.Length) - 1 Then
                    QtaSistema = "00"
                Else
                    QtaSistema = ""
                End If
            Else
                QtaSistema = ",00"
            End If
            DataGridView3.Rows(0).Cells(c).Value = dummyy & QtaSistema
        Next
    End Sub
#End Region

End Class
