Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

#Region "Class data members"

#End Region

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    Private Sub ProspettoXLS()
        Dim mese As String
        Dim giorno As String
        Dim ora As String
        Dim minuto As String
        Dim secondo As String
        ' Counts the grid rows written, so the totals can be placed below the last data row.
        Dim RigaProgressiva As Integer = 0
        ' Despite its name, this holds a sheet row index, not a column. It starts as the heading
        ' row: row 2 without a header, or row 7 after the five header lines.
        Dim PrimaColonnaProgressiva As Integer = 2

        Dim n As Integer

        ' dTotale sums sale price (grid column 10) times quantity. dTotale1 sums purchase price
        ' (grid column 5) times quantity.
        Dim dTotale As Double = 0
        Dim dTotale1 As Double = 0

        Dim ExcelApp As New Excel.Application
        Dim ExcelBook As Excel.Workbook
        Dim ExcelSheet As Excel.Worksheet

        ' Excel stays hidden for the whole export. The workbook's active sheet receives all the
        ' output.
        ExcelApp.Visible = False
        ExcelBook = ExcelApp.Workbooks.Add
        ExcelSheet = ExcelBook.ActiveSheet

        If CheckBox1.Checked = True Then

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' This count only decides whether a header can be printed. Its value is read as an
            ' untyped object and compared late-bound below.
            Dim sql As String = "Select count(*) FROM DatiFatture WHERE 1"
            Dim SiPresenteColitestazione As New MySqlCommand(sql, objConnection)
            Dim PresenteReal As MySqlDataReader
            PresenteReal = SiPresenteColitestazione.ExecuteReader
            PresenteReal.Read()
            Dim cId = PresenteReal.Item(0)
            PresenteReal.Close()


            If cId > 0 Then


                ' The day/month/year text is converted to Date using the current culture. It is
                ' then turned back into text for the "Data" cell.
                Dim dataOK As Date = Me.DateTimePicker1.Value.Day & "/" & Me.DateTimePicker1.Value.Month & "/" & Me.DateTimePicker1.Value.Year
                sql = "Select * FROM DatiFatture WHERE 1"

                Dim sql2 As New MySqlCommand(sql, objConnection)
                Dim datiFatture As MySqlDataReader
                datiFatture = sql2.ExecuteReader
                ' Only the first DatiFatture row is read. The count above ensures that at least
                ' one row exists.
                datiFatture.Read()

                ExcelSheet.Cells(2, 2) = datiFatture.Item(1).ToString
                ExcelSheet.Cells(3, 2) = "Data " & dataOK
                ExcelSheet.Cells(4, 2) = "Via " & datiFatture.Item(2).ToString & "N° " & datiFatture.Item(3).ToString
                ExcelSheet.Cells(5, 2) = datiFatture.Item(5).ToString & datiFatture.Item(4).ToString
                ExcelSheet.Cells(6, 2) = "P.iva: " & datiFatture.Item(7).ToString

                datiFatture.Close()
                ' The header fills rows 2 to 6, so the headings go on row 7.
                PrimaColonnaProgressiva = 7
            Else
                If SAllert = 0 Then
                    MsgBox("Impossibile Stampare l'intestazione." & vbCr & "I dati non sono ancora stati inseriti!", MsgBoxStyle.Exclamation)
                    SAllert = 1
                End If
                PrimaColonnaProgressiva = 2
            End If


            ' Closes the shared connection whether or not this method opened it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

        'stampa intestazione colonne
        ExcelSheet.Cells(PrimaColonnaProgressiva, 1) = "Q.tà"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 2) = "Codice Barre"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 3) = "Cod Interno"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 4) = "Descrizione"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 5) = "Prezzo A"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 6) = "Cal/Mat/Trat"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 7) = "Ast/R.B/Cil"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 8) = "Linea"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 9) = "Cod Esterno"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 10) = "Prezzo V"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 11) = "Pon/dia/i"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 12) = "Colore"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 13) = "Tipologia"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 14) = "Note"
        ExcelSheet.Cells(PrimaColonnaProgressiva, 15) = "Fornitore"

        ' Leaves one blank row under the headings. With no header, the headings are on row 2 and
        ' the data starts on row 4.
        PrimaColonnaProgressiva = PrimaColonnaProgressiva + 2

        ' Grid row n goes to sheet row n plus the data start. Quantity and description are always
        ' written; the other columns depend on their checkboxes.
        For n = 0 To Me.DataGridView1.RowCount - 1

            ExcelSheet.Cells(n + PrimaColonnaProgressiva, 1) = Me.DataGridView1.Item(1, n).Value 'Quantità
            If CheckBox4.Checked = True Then
                ' The leading apostrophe makes Excel store codes as text. This keeps leading zeros
                ' and prevents long numbers from turning into scientific notation.
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 2) = "'" & Me.DataGridView1.Item(2, n).Value 'Codice a Barre
            End If
            If CheckBox5.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 3) = "'" & Me.DataGridView1.Item(3, n).Value 'Cod Interno
            End If
            ExcelSheet.Cells(n + PrimaColonnaProgressiva, 4) = Me.DataGridView1.Item(4, n).Value
            If CheckBox2.Checked = True Then
                ' Prices are written as text with a euro prefix, so Excel does not treat these
                ' cells as numbers.
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 5) = "€ " & Me.DataGridView1.Item(5, n).Value
            End If
            If CheckBox9.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 6) = Me.DataGridView1.Item(6, n).Value
            End If
            If CheckBox10.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 7) = Me.DataGridView1.Item(7, n).Value
            End If
            If CheckBox11.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 8) = Me.DataGridView1.Item(8, n).Value
            End If
            If CheckBox8.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 9) = "'" & Me.DataGridView1.Item(9, n).Value
            End If
            If CheckBox3.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 10) = "€ " & Me.DataGridView1.Item(10, n).Value
            End If
            If CheckBox12.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 11) = Me.DataGridView1.Item(11, n).Value
            End If
            If CheckBox13.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 12) = Me.DataGridView1.Item(12, n).Value
            End If
            If CheckBox14.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 13) = Me.DataGridView1.Item(13, n).Value
            End If
            If CheckBox6.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 14) = Me.DataGridView1.Item(14, n).Value
            End If
            If CheckBox7.Checked = True Then
                ExcelSheet.Cells(n + PrimaColonnaProgressiva, 15) = Me.DataGridView1.Item(15, n).Value
            End If
            ' The multiplication is late-bound. If a cell is empty or not numeric, the exception
            ' is swallowed and that row is simply left out of the total.
            Try
                dTotale = dTotale + (Me.DataGridView1.Item(10, n).Value * Me.DataGridView1.Item(1, n).Value)
            Catch ex As Exception

            End Try

            Try
                dTotale1 = dTotale1 + (Me.DataGridView1.Item(5, n).Value * Me.DataGridView1.Item(1, n).Value)
            Catch ex As Exception

            End Try
            RigaProgressiva = RigaProgressiva + 1
        Next n
        If CheckBox2.Checked = True Then
            ' Example: with no header and three grid rows, the data fills rows 4 to 6. "Tot" goes
            ' on row 3+4+1=8 and the amount on row 9, leaving row 7 blank.
            ExcelSheet.Cells(RigaProgressiva + PrimaColonnaProgressiva + 1, 5) = "Tot"
            ExcelSheet.Cells(RigaProgressiva + PrimaColonnaProgressiva + 2, 5) = "€ " & dTotale1
        End If

        If CheckBox3.Checked = True Then
            ExcelSheet.Cells(RigaProgressiva + PrimaColonnaProgressiva + 1, 10) = "Tot"
            ExcelSheet.Cells(RigaProgressiva + PrimaColonnaProgressiva + 2, 10) = "€ " & dTotale
        End If

        ' AutoFit on the application's columns resizes the columns of the active sheet, which is
        ' the one filled here.
        ExcelApp.Columns.AutoFit()



        mese = Date.Today.Month.ToString
        ' The string is compared with 10 as a number, so a value such as "9" becomes "09". The
        ' same padding is applied to each time part below.
        If mese < 10 Then
            mese = "0" & mese
        End If

        giorno = Date.Today.Day.ToString
        If giorno < 10 Then
            giorno = "0" & giorno
        End If

        ora = Date.Now.Hour.ToString
        If ora < 10 Then
            ora = "0" & ora
        End If

        minuto = Date.Now.Minute.ToString
        If minuto < 10 Then
            minuto = "0" & minuto
        End If

        secondo = Date.Now.Second.ToString
        If secondo < 10 Then
            secondo = "0" & secondo
        End If
        ' Produces a name of the form Inventario_yyyyMMddHHmmss.xls in the startup folder. If a
        ' file with that name already exists, SaveAs may prompt or fail, because the Excel
        ' instance is hidden.
        ExcelBook.SaveAs(Application.StartupPath & "\Inventario_" & Date.Today.Year & mese & giorno & ora & minuto & secondo & ".xls")
        ' Quits Excel right after saving, so the workbook is never shown from this instance.
        ExcelApp.Quit()
        If MsgBox("Il file Inventario_" & Date.Today.Year & mese & giorno & ora & minuto & secondo & ".xls è stato salvato" & Chr(13) & Chr(10) & "Aprire il file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Starts the saved file by its path, so it opens in whatever program is associated
            ' with .xls files.
            Process.Start(Application.StartupPath & "\Inventario_" & Date.Today.Year & mese & giorno & ora & minuto & secondo & ".xls", "open")
        End If
    End Sub


End Class
