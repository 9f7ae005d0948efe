' Code behind an order-entry form. It looks up a goods ID by internal code, restricts three amount
' boxes to comma-decimal typing, issues and prints an order, works out net-of-VAT and discount
' figures, and pads edited grid amounts to two decimals. RicavaIDMerce uses the shared
' objConnection together with the transaction trans. Issuing runs emettifattura, then
' richiedistampa, then cancellatutto, then refills the customer combo and the number. Saving an
' edited row runs modificariga, aggiornatotaliMOD and sistemadecimaliMOD in that order.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------
    'RICAVA ID PRODOTTO
    '-------------------------------------------------------
    Public Function RicavaIDMerce(ByVal CodInt As String) As Integer
        'Provo ad aprire il database
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is opened only when closed. Both commands below are also bound to
            ' trans, so this connection and that transaction must belong together.
            objConnection.Open()
        End If

        Dim strQuery As String
        ' Counting first lets the ID query run only when at least one row exists. When no code
        ' matches, 0 is returned without reading an empty reader.
        strQuery = "SELECT count(*) FROM Merce Where CODINT=?"

        Dim objCommand As OleDbCommand = New OleDbCommand(strQuery, objConnection, trans)
        ' A Nothing code is sent as an empty string. OleDb binds the ? placeholders by position,
        ' so the parameter name is not used for matching.
        objCommand.Parameters.AddWithValue("@CODINT", If(CodInt, ""))
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Dim NumORDINI As Integer

        NumORDINI = CInt(objReader(0))
        objReader.Close()

        If NumORDINI > 0 Then
            ' If several rows share the same CODINT, the ID of the first row read is returned.
            strQuery = "SELECT ID FROM Merce Where CODINT=?"

            Dim objCommand2 As OleDbCommand = New OleDbCommand(strQuery, objConnection, trans)
            objCommand2.Parameters.AddWithValue("@CODINT", If(CodInt, ""))
            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader
            objReader2.Read()
            Dim IDMerce As Integer

            IDMerce = CInt(objReader2(0))
            objReader2.Close()
            Return IDMerce
        Else
            ' Callers get 0 as the "not found" value.
            Return 0
        End If


    End Function

    '-------------------------------------------------------
    'SOLO INTERI
    '-------------------------------------------------------
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        ' Only digits, Backspace (8) and comma (44) get through. Comma is the decimal separator
        ' used throughout this form.
        If Not (IsNumeric(e.KeyChar)) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        ' Clears the "0,00" placeholder on click so the user can type without deleting it first.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not (IsNumeric(e.KeyChar)) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not (IsNumeric(e.KeyChar)) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick

        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub InsFattura_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        controlloDS()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Immediata is set to 1 before emettifattura runs.
        Immediata = 1

        ' VB evaluates And before Or. The middle test is true when TextBox20 is filled, or when
        ' TextBox19 and TextBox21 are both filled. A row in DataGridView1 and a ComboBox4 value
        ' are always required.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then

            ' If issuing fails, the method stops here and the form keeps its data.
            If Not emettifattura() Then Exit Sub
            MsgBox("Ordinazione emessa")
            ' Printing comes before cancellatutto, while DataGridView1 still holds the rows that
            ' richiedistampa counts.
            richiedistampa()
            cancellatutto()

            riempicomboclienti()
            numerofattura()

        Else
            MsgBox("Dati insufficienti per emettere l'Ordinazione!!!", MsgBoxStyle.Critical)

        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The Text values are converted implicitly, so a non-numeric box raises a conversion
        ' error.
        Dim IMPO As Double = TextBox12.Text
        Dim IVA As Integer
        Dim SCELTA As String = ComboBox3.Text
        ' The VAT rate is the one of Principale's four rate boxes whose text equals ComboBox3. If
        ' none matches, IVA stays 0 and the amount is left unchanged.
        Select Case SCELTA
            Case Principale.IVA1.Text
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA = Principale.IVA4.Text
        End Select
        ' Removes VAT from a gross price. For example, 122 at 22 gives 122 / 1,22 = 100.
        Dim IMPONIBILE As Double = IMPO / (1 + (IVA / 100))

        Dim IMP As Double

        IMP = IMPONIBILE

        Math.Round(IMP, 2, MidpointRounding.AwayFromZero)

        ' Button4 is disabled afterwards so the already-net value cannot be divided by the VAT
        ' factor a second time.
        TextBox12.Text = Math.Round(IMP, 3, MidpointRounding.AwayFromZero)
        Button4.Enabled = False


    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim IMPOSTA As Double = 0


        Dim SCA As Double = TextBox14.Text
        Dim IMP As Double

        Dim QUAN As Double = TextBox10.Text
        IMP = TextBox12.Text
        ' TextBox14 comes in as a percentage and is overwritten with the discount amount. For
        ' example, price 10, quantity 3 and 5% give 30 / 100 * 5 = 1,5.
        Dim IMPONIBILE As Double = Math.Round((IMP * QUAN) / 100 * SCA, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = IMPONIBILE

        Dim IVA As Integer
        Dim SCELTA As String = ComboBox3.Text
        Select Case SCELTA
            Case Principale.IVA1.Text
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVA = Principale.IVA4.Text
        End Select
        Dim CC As Double = ((TextBox14.Text * 1))
        ' IMPOSTA is the discount amount plus VAT on it. For example, 1,5 plus 22% gives 1,83.
        Dim CON As Double = ((TextBox14.Text * 1) / 100 * IVA)

        IMPOSTA = CC + CON

        ' IMPOSTA2 is the undiscounted line value, price times quantity: 30 in the example above.
        Dim IMPOSTA2 As Double = (TextBox12.Text * 1) * (TextBox10.Text * 1)


        ' Button5 is enabled only when IMPOSTA does not exceed IMPOSTA2. The equality test adds no
        ' further case.
        If Not (IMPOSTA > IMPOSTA2) Or IMPOSTA = IMPOSTA2 Then
            Button5.Enabled = True
        Else


            Button5.Enabled = False
        End If


        ' Button9 is disabled because TextBox14 now holds an amount, and a second click would
        ' treat it as a percentage again.
        Button9.Enabled = False

    End Sub

    Private Sub richiedistampa()

        If MsgBox("Si desidera stampare 2 copie dell'ordinazione appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If DataGridView1.Rows.Count = 0 Then
                ' An empty grid still prints one page.
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows each, and subtracting 0,01 stops an exact multiple from
                ' adding a page. For 20 rows, Int(1,99) = 1. For 21 rows, Int(2,04) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            ' Each Print call sends PrintDocument1 straight to the printer, which gives the two
            ' copies. The preview is never displayed.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()


        End If


    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' With And taken before Or, Button6 is enabled when Button3 is enabled and ComboBox4 is
        ' filled, or when TextBox20 is filled, or when TextBox21 and TextBox19 are both filled.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        modificariga()
        aggiornatotaliMOD()
        ' Decimal padding runs last, after the row and the totals have been rewritten.
        sistemadecimaliMOD()

        Button10.Visible = False
    End Sub

    '----------------------------------------------------------------
    'SISTEMA DECIMALI PER L'UTENTE
    '----------------------------------------------------------------
    Private Sub sistemadecimaliMOD()

        ' DECI holds the suffix appended to each value. The same rule is repeated for every cell
        ' below.
        Dim DECI As Object = ""
        Dim CELL As String

        ' Only the current row of DataGridView1 is padded: columns 4, 5, 7 and 8.
        CELL = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        ' Exactly one comma means a decimal part exists. One digit after it gets "0" ("12,5"
        ' becomes "12,50"). A trailing comma gets "00". Two or more digits get nothing. No comma,
        ' or more than one comma, appends ",00", so "12" becomes "12,00" and an empty cell becomes
        ' ",00".
        If UBound(Split(CELL, ",")) = 1 Then

            If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                DECI = "0"
            ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                DECI = "00"
            Else
                DECI = ""
            End If
        Else
            DECI = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = CELL & DECI

        CELL = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value

        DECI = ""

        If UBound(Split(CELL, ",")) = 1 Then

            If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                DECI = "0"
            ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                DECI = "00"
            Else
                DECI = ""
            End If
        Else
            DECI = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = CELL & DECI

        CELL = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        DECI = ""

        If UBound(Split(CELL, ",")) = 1 Then

            If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                DECI = "0"
            ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                DECI = "00"
            Else
                DECI = ""
            End If
        Else
            DECI = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = CELL & DECI

        CELL = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

        DECI = ""

        If UBound(Split(CELL, ",")) = 1 Then

            If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                DECI = "0"
            ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                DECI = "00"
            Else
                DECI = ""
            End If
        Else
            DECI = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = CELL & DECI

        '----------------------------------------------------------------------------------

        CELL = ""
        ' The first four rows of DataGridView2 are padded, in columns 0, 2 and 3. Column 1 is
        ' skipped.
        For riga = 0 To 3
            For colonna = 0 To 3
                If colonna <> 1 Then
                    CELL = DataGridView2.Rows(riga).Cells(colonna).Value
                    DECI = ""

                    If UBound(Split(CELL, ",")) = 1 Then

                        If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                            DECI = "0"
                        ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                            DECI = "00"
                        Else
                            DECI = ""
                        End If
                    Else
                        DECI = ",00"

                    End If

                    DataGridView2.Rows(riga).Cells(colonna).Value = CELL & DECI

                End If
            Next
        Next

        '-------------------------------------------------------------------------------------

        CELL = ""
        ' The totals in the first row of DataGridView3 are padded, in columns 0 and 1.
        For colonna = 0 To 1
            CELL = DataGridView3.Rows(0).Cells(colonna).Value
            DECI = ""

            If UBound(Split(CELL, ",")) = 1 Then

                If CELL.LastIndexOf(",") = CELL.Length - 2 Then
                    DECI = "0"
                ElseIf CELL.LastIndexOf(",") = CELL.Length - 1 Then
                    DECI = "00"
                Else
                    DECI = ""
                End If
            Else
                DECI = ",00"

            End If

            DataGridView3.Rows(0).Cells(colonna).Value = CELL & DECI

        Next
        '-------------------------------------------------------------------------------

    End Sub

End Class
