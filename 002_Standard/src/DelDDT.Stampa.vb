' Draws one printed page of a DDT from the form's controls. The header comes from the first row of
' the DatiDDT table: a logo with small text, or larger text when there is no logo file. Recipient,
' date and transport fields come from text boxes and combo boxes. Item rows come from
' DataGridView1, twenty per page, and the last page adds totals by tax rate. Form-level fields
' STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the paging state from
' one PrintPage call to the next. They are reset after the last page or on error, so the next
' print starts again from row 0.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintDocument1 raises this once per page. It draws the current page, then sets
    ''' e.HasMorePages to decide whether it will be called again.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the later On Error GoTo, failures while opening the connection or creating fonts
        ' are ignored and drawing goes on.
        On Error Resume Next

        Dim comm2 As System.Data.OleDb.OleDbCommand = New OleDbCommand()
        ' The shared connection is opened only if closed. It is closed again at the end of the
        ' page or on the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comm2.Connection = objConnection
        Dim N2Dec As Integer
        N2Dec = 0
        Dim Quanti As String
        Dim Arl As Font = New Font("Arial", 8)
        Dim Arl10 As Font = New Font("Arial", 10)
        Dim Arl11 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim Arl10B As Font = New Font("Arial", 10)
        Dim Arl16B As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim ArlCP As Font = New Font("Arial", 7, FontStyle.Bold)
        ' The background image from ArcImg fills an 800 by 1200 area in page units before anything
        ' else is drawn, so all text lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        'Intesta ottica

        On Error GoTo L0
        ' From here on, any runtime error jumps to L0. That path resets the paging state and ends
        ' the print job.
        Dim strCmdText As String
        strCmdText = "Select * FROM DatiDDT"
        Dim Com As OleDbCommand = New OleDbCommand(strCmdText, objConnection)
        Dim reader As OleDbDataReader = Com.ExecuteReader
        ' Only the first row of DatiDDT is read. Its columns 1 to 9 give the header text lines and
        ' column 10 the logo path.
        reader.Read()

        Dim sLogo As String
        sLogo = reader.Item(10)
        ' If the logo file exists, the logo takes the top-left corner and the header lines shrink
        ' to 7-point bold, spaced 10 units apart starting at y 111. Otherwise the same lines are
        ' drawn in 11-point bold, spaced 25 units apart from y 20.
        If File.Exists(sLogo) Then
            Dim imgLogo As Image = Image.FromFile(sLogo)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file open until the image is disposed, so disposing here
            ' releases the logo file once it is drawn.
            imgLogo.Dispose()
            e.Graphics.DrawString(reader.Item(1).ToString(), ArlCP, Brushes.Black, 40, 111)
            e.Graphics.DrawString(reader.Item(2).ToString() & "   N° " & reader.Item(3).ToString(), ArlCP, Brushes.Black, 40, 121)
            e.Graphics.DrawString("CAP " & reader.Item(4).ToString() & " - " & reader.Item(5).ToString() & " - " & reader.Item(6).ToString(), ArlCP, Brushes.Black, 40, 131)
            e.Graphics.DrawString("Piva " & reader.Item(7).ToString() & " - CF " & reader.Item(8).ToString(), ArlCP, Brushes.Black, 40, 141)
            e.Graphics.DrawString("Reg. Sanità N° " & reader.Item(9).ToString(), ArlCP, Brushes.Black, 40, 151)
        Else
            e.Graphics.DrawString(reader.Item(1).ToString(), Arl11, Brushes.Black, 40, 20)
            e.Graphics.DrawString(reader.Item(2).ToString() & "   N° " & reader.Item(3).ToString(), Arl11, Brushes.Black, 40, 45)
            e.Graphics.DrawString("CAP " & reader.Item(4).ToString() & " - " & reader.Item(5).ToString() & " - " & reader.Item(6).ToString(), Arl11, Brushes.Black, 40, 70)
            e.Graphics.DrawString("Piva " & reader.Item(7).ToString() & " - CF " & reader.Item(8).ToString(), Arl11, Brushes.Black, 40, 95)
            e.Graphics.DrawString("Reg. Sanità N° " & reader.Item(9).ToString(), Arl11, Brushes.Black, 40, 120)
        End If
        ' The reader is closed here, but the connection stays open until the end of the page.
        reader.Close()

        e.Graphics.DrawString(TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text, Arl10, Brushes.Black, 450, 40)
        e.Graphics.DrawString("Via " & TextBox4.Text & " N° " & TextBox5.Text, Arl10, Brushes.Black, 450, 60)
        e.Graphics.DrawString(TextBox7.Text & " - " & TextBox3.Text & " " & "(" & TextBox22.Text & ")", Arl10, Brushes.Black, 450, 80)
        e.Graphics.DrawString(TextBox8.Text, Arl10, Brushes.Black, 505, 175)
        e.Graphics.DrawString(TextBox9.Text, Arl, Brushes.Black, 640, 175)
        Dim Dadata As Date
        ' The day, month combo and year combo are joined with slashes and converted implicitly to
        ' Date using the current culture. Text that does not form a valid date raises an error and
        ' jumps to L0.
        Dadata = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        e.Graphics.DrawString("DDT", Arl10, Brushes.Black, 40, 175)
        e.Graphics.DrawString(ComboBox7.Text & " " & ComboBox10.Text, Arl10, Brushes.Black, 210, 175)
        e.Graphics.DrawString(Dadata, Arl10, Brushes.Black, 280, 175)
        ' Prints the page counter as current page over total pages, both kept in form fields
        ' between calls.
        e.Graphics.DrawString(NumPagParziale & "/" & NumPagine, Arl10, Brushes.Black, 375, 175)
        e.Graphics.DrawString("Motivo del DDT : " & TextBox23.Text, Arl10, Brushes.Black, 280, 235)
        'sezione trasporto
        e.Graphics.DrawString("Vettore : " & TextBox26.Text, Arl, Brushes.Black, 40, 205)
        e.Graphics.DrawString("Porto : " & TextBox25.Text, Arl, Brushes.Black, 280, 205)
        e.Graphics.DrawString("Destinazione : " & TextBox24.Text, Arl, Brushes.Black, 505, 205)

        e.Graphics.DrawString("Inizio Trasporto : " & DateTimePicker1.Value.Date.Day.ToString & "/" & DateTimePicker1.Value.Date.Month.ToString & "/" & DateTimePicker1.Value.Date.Year.ToString, Arl, Brushes.Black, 40, 240)

        e.Graphics.DrawString("Timbro e Firma", Arl, Brushes.Black, 390, 860)
        ' Each page starts where the previous one ended. Non-final pages take 20 rows, and the
        ' last page takes everything up to NumeroRighe. With 45 rows and 3 pages: page 1 prints
        ' rows 0-19, page 2 rows 20-39, page 3 rows 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        'for con piu' pagine
        Dim i As Integer
        For i = STARTC To ENDC - 1
            ' This equals RIGHEfatte < NumeroRighe, so drawing stops once every row has been
            ' printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y formula subtracts 500 units per earlier page, so the first row of each
                ' page lands at y 280. For example, row 20 on page 2 gives 280 + 500 - 500 = 280.
                ' Shifting x left by 5 per character of column 1 roughly right-aligns the text.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, Arl10, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, Arl10, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Arl10, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' A value with exactly one comma is printed as it is and nudged 20 units right.
                ' Any other value gets ",00" appended. So "12,5" prints as "12,5" and "12" prints
                ' as "12,00". The same pattern repeats for every amount below.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    N2Dec = 20
                    Quanti = ""
                Else
                    N2Dec = 0
                    Quanti = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & Quanti, Arl10, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + N2Dec, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    N2Dec = 20
                    Quanti = ""
                Else
                    N2Dec = 0
                    Quanti = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & Quanti, Arl10, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + N2Dec, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Records how far printing has got, for the guard above.
                RIGHEfatte = i + 1
            End If
        Next

        ' Totals are drawn only on the last page.
        If NumPagParziale >= NumPagine Then
            Dim TEsenti As Double = 0
            Dim T4 As Double = 0
            Dim T10 As Double = 0
            Dim T20 As Double = 0
            Dim TPorto As Double = 0
            Dim i4 As Double = 0
            Dim i10 As Double = 0
            Dim i20 As Double = 0
            Dim tIva As Double = 0
            Dim Ib0 As Double = 0
            Dim Ib4 As Double = 0
            Dim Ib10 As Double = 0
            Dim Ib20 As Double = 0
            Dim Tsplit As String = ""
            Dim SImp As String = ""
            Dim SDoc As String = ""
            Dim SIVA As String = ""
            Dim S4 As String
            Dim S10 As String
            Dim S20 As String
            ' Scans every grid row, not just this page's rows. Column 6 holds the rate text,
            ' column 5 is added to that rate's amount bucket, and column 7 to its matching Ib
            ' bucket. A rate value outside the five cases adds to neither bucket.
            For j As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(j).Cells(6).Value.ToString
                    Case "0"
                        TEsenti = TEsenti + DataGridView1.Rows(j).Cells(5).Value
                        Ib0 = Ib0 + DataGridView1.Rows(j).Cells(7).Value
                    Case "Esente"
                        TEsenti = TEsenti + DataGridView1.Rows(j).Cells(5).Value
                        Ib0 = Ib0 + DataGridView1.Rows(j).Cells(7).Value
                    Case "4"
                        T4 = T4 + DataGridView1.Rows(j).Cells(5).Value
                        Ib4 = Ib4 + DataGridView1.Rows(j).Cells(7).Value
                    Case "10"
                        T10 = T10 + DataGridView1.Rows(j).Cells(5).Value
                        Ib10 = Ib10 + DataGridView1.Rows(j).Cells(7).Value
                    Case "20"
                        T20 = T20 + DataGridView1.Rows(j).Cells(5).Value
                        Ib20 = Ib20 + DataGridView1.Rows(j).Cells(7).Value
                End Select
                tIva = tIva + DataGridView1.Rows(j).Cells(7).Value

                ' On the last page ENDC equals NumeroRighe, so this fires on the final row, after
                ' every row has been added to the buckets.
                If j = ENDC - 1 Then
                    ' Keeps the text up to one digit after the comma, used only to size the x
                    ' offset: 123,45 gives "123,4". With no comma, IndexOf returns -1 and only the
                    ' first character is kept.
                    Tsplit = TEsenti.ToString.Substring(0, TEsenti.ToString.IndexOf(",") + 2)
                    If UBound(Split(TEsenti, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString("Esente " & ComboBox6.Text, Arl10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TEsenti & Quanti, Arl10, Brushes.Black, 210 - Int(Tsplit.ToString.Length) * 5 + N2Dec, 873)
                    N2Dec = 0
                    ' The porto amount is fixed at zero and printed with ",00" appended.
                    TPorto = "0,00"
                    e.Graphics.DrawString(TPorto & ",00", Arl10, Brushes.Black, 300 - Int(TPorto.ToString.Length) * 5 + N2Dec, 873)


                    Dim T4s As String = T4.ToString.Substring(0, T4.ToString.IndexOf(",") + 2)
                    If UBound(Split(T4, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString("4%", Arl10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(T4 & Quanti, Arl10, Brushes.Black, 210 - Int(T4s.ToString.Length) * 5 + N2Dec, 895)
                    ' The tax is the bucket minus its Ib amount, times the rate percent, rounded
                    ' to two decimals with halves away from zero. For example, T4 110 and Ib4 10
                    ' give 100 / 100 * 4 = 4.
                    i4 = ((T4 - Ib4) / 100) * 4
                    i4 = Math.Round(i4, 2, MidpointRounding.AwayFromZero)
                    S4 = i4.ToString.Substring(0, i4.ToString.IndexOf(",") + 2)
                    If UBound(Split(i4, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString(i4 & Quanti, Arl10, Brushes.Black, 300 - Int(S4.ToString.Length) * 5 + N2Dec, 895)

                    Dim T10s As String = T10.ToString.Substring(0, T10.ToString.IndexOf(",") + 2)
                    If UBound(Split(T10, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString("10%", Arl10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(T10 & Quanti, Arl10, Brushes.Black, 210 - Int(T10s.ToString.Length) * 5 + N2Dec, 917)
                    ' Same calculation at 10 percent, for example (50 - 0) / 100 * 10 = 5.
                    i10 = ((T10 - Ib10) / 100) * 10
                    i10 = Math.Round(i10, 2, MidpointRounding.AwayFromZero)
                    S10 = i10.ToString.Substring(0, i10.ToString.IndexOf(",") + 2)
                    If UBound(Split(i10, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString(i10 & Quanti, Arl10, Brushes.Black, 300 - Int(S10.ToString.Length) * 5 + N2Dec, 917)

                    Dim T20s As String = T20.ToString.Substring(0, T20.ToString.IndexOf(",") + 2)
                    If UBound(Split(T20s, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString("20%", Arl10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(T20 & Quanti, Arl10, Brushes.Black, 210 - Int(T20s.ToString.Length) * 5 + N2Dec, 939)
                    ' Same calculation at 20 percent, printed on the row below the 10 percent
                    ' line.
                    i20 = ((T20 - Ib20) / 100) * 20
                    i20 = Math.Round(i20, 2, MidpointRounding.AwayFromZero)
                    S20 = i20.ToString.Substring(0, i20.ToString.IndexOf(",") + 2)
                    If UBound(Split(i20, ",")) = 1 Then
                        N2Dec = 20
                        Quanti = ""
                    Else
                        N2Dec = 0
                        Quanti = ",00"
                    End If
                    e.Graphics.DrawString(i20 & Quanti, Arl10, Brushes.Black, 300 - Int(S20.ToString.Length) * 5 + N2Dec, 939)
                End If
            Next
            ' The IVA total is rebuilt from the four Ib buckets only, replacing the running sum
            ' kept inside the loop.
            tIva = Ib0 + Ib4 + Ib10 + Ib20
            SIVA = tIva.ToString.Substring(0, tIva.ToString.IndexOf(",") + 2)
            If UBound(Split(tIva, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(tIva & Quanti, Arl10, Brushes.Black, 250 - Int(SIVA.ToString.Length) * 5 + N2Dec, 807)
            Dim mob As Object
            ' The taxable total is the sum of the four amount buckets. It is held as Object and
            ' converted back to a number where it is used.
            mob = TEsenti + T4 + T10 + T20
            SImp = mob.ToString.Substring(0, mob.ToString.IndexOf(",") + 2)
            If UBound(Split(mob, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(mob & Quanti, Arl10, Brushes.Black, 90 - Int(SImp.ToString.Length) * 5 + N2Dec, 807)

            'totale documento
            Dim TDoc As Double = (mob - tIva) + CDbl(TextBox15.Text * 1) + CDbl(TextBox16.Text * 1) + CDbl(TextBox17.Text * 1)
            ' TDoc takes the bucket total minus the IVA total and adds the three text box amounts.
            ' Multiplying by 1 forces numeric conversion, so non-numeric text raises an error and
            ' jumps to L0.
            SDoc = TDoc.ToString.Substring(0, TDoc.ToString.IndexOf(",") + 2)
            If UBound(Split(TDoc, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(TDoc & Quanti, Arl10, Brushes.Black, 700 - Int(TDoc.ToString.Length) * 5 + N2Dec, 807)


            ' Spese adds porto and the three computed taxes. For example, 0 + 4 + 5 + 0 gives 9.
            Dim Spese As Double = TPorto + i4 + i10 + i20
            Dim SSpese As String = Spese.ToString.Substring(0, Spese.ToString.IndexOf(",") + 2)
            If UBound(Split(Spese, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(Spese & Quanti, Arl10, Brushes.Black, 595 - Int(SSpese.ToString.Length) * 5 + N2Dec, 840)


            Dim Tot As Object
            Tot = TDoc + Spese
            ' The printed grand total is read from cell (1, 0) of DataGridView3.
            Tot = DataGridView3.Item(1, 0).Value
            If UBound(Split(Tot, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(Tot & Quanti, Arl10, Brushes.Black, 700 - Int(Tot.ToString.Length) * 5 + N2Dec, 840)

            ' The three text box amounts are printed at fixed x positions. The comma check only
            ' decides whether ",00" is appended.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Quanti, Arl10, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Quanti, Arl10, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                N2Dec = 20
                Quanti = ""
            Else
                N2Dec = 0
                Quanti = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Quanti, Arl10, Brushes.Black, 430, 840)

            ' After the last page, the paging state is reset and NumPagine is recomputed as Int(1
            ' + rows / 20 - 0.01). So 45 rows give 3 pages, 40 rows give 2, and 0 rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' Leaves ENDC where it is, so the next call continues from the first row not yet
            ' printed.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' On success, execution falls through to L0 with Err.Number still 0, so only the font
        ' disposal there runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:
        ' The error path closes the reader and connection, stops printing, and resets the same
        ' paging fields as a finished job, so a retry starts from page 1.
        If Err.Number <> 0 Then
            If reader IsNot Nothing Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String
            ' Appends one line to Error.log in the startup folder with the error number, Erl value
            ' and description, then printing ends.
            Path = String.Concat(Application.StartupPath, "\Error.log")
            File.AppendAllText(Path, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The fonts are disposed on both the success and error paths.
        Arl.Dispose() : Arl10.Dispose() : Arl11.Dispose() : Arl10B.Dispose() : Arl16B.Dispose() : ArlCP.Dispose()
    End Sub

    ''' <summary>
    ''' Marking every key press as handled blocks typed input, so ComboBox3 can only be changed by
    ''' picking from its list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress


        e.Handled = True


    End Sub


End Class
