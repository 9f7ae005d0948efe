' Loads a saved order into the form, from the database into its combo boxes, text boxes and grids.
' Choosing a month in ComboBox9 runs riempinumeri, which lists that year's and month's order
' numbers in ComboBox7. Choosing a number runs caricadatifattura and then riempifattura, which
' reads the header, the VAT rates (RiempicomboIVA), the customer and the lines
' (riempirighefattura). All of them share objConnection: each opens it when it is closed, and each
' of the three On Error methods closes it at its end. Because these methods call one another,
' every one checks the connection's state before it opens or closes it. An order is found by
' Numero plus Anno, taken from ComboBox7 and ComboBox1; only riempinumeri also filters by Mese.
Imports System.IO

Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the loaded order, set from Ordinazioni.Giorno in riempifattura. If that read fails,
    ''' the value from the previously loaded order stays.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Fills ComboBox7 with the order numbers for the year in ComboBox1 and the month in ComboBox9.
    ''' When there are none, it shows a message and disables the box.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo myerror
        Dim objCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        Dim strsql As String = "SELECT count(*) FROM Ordinazioni WHERE Anno=? AND Mese=?"
        Dim mycommand As New OleDb.OleDbCommand(strsql, objConnection)
        mycommand.Parameters.AddWithValue("?", ComboBox1.Text)
        mycommand.Parameters.AddWithValue("?", ComboBox9.Text)
        ' The count is read first because it fixes how many times the second reader is read below.
        Dim myreader As OleDb.OleDbDataReader = mycommand.ExecuteReader()
        myreader.Read()
        Dim Numero As Integer = myreader(0)
        myreader.Close()
        ComboBox7.Items.Clear()
        If Numero <> 0 Then
            strsql = "SELECT Numero FROM Ordinazioni WHERE Anno=? AND Mese=?"
            Dim mycommand2 As New OleDb.OleDbCommand(strsql, objConnection)
            mycommand2.Parameters.AddWithValue("?", ComboBox1.Text)
            mycommand2.Parameters.AddWithValue("?", ComboBox9.Text)
            Dim myreader2 As OleDb.OleDbDataReader = mycommand2.ExecuteReader()
            ' The result of Read is not checked, so the count and the second query are expected to
            ' return the same number of rows.
            For i = 0 To Numero - 1
                myreader2.Read()
                ComboBox7.Items.Add(myreader2(0))
            Next i
            myreader2.Close()
            ' Setting SelectedIndex to 0 raises ComboBox7_SelectedIndexChanged, which loads the
            ' first order at once. While ComboBox9 is disabled, the user has to pick a number
            ' instead.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False
        End If
        ' Loading an order through the selection above closes the connection itself, so its state
        ' is checked before closing it here.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
myerror:
        ' Normal flow also falls through into this label. Err.Number is 0 then, so nothing is
        ' reported.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILELOG As String = (Application.StartupPath & "\Error.log")
            ' Each failure adds one line to Error.log in the startup folder, with day/month/year,
            ' hour:minute, the error number, Err.Erl, the form name and the description.
            File.AppendAllText(FILELOG, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' Keys are discarded, so the month can change only by picking a list entry.
        e.Handled = True
    End Sub
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The loaded order is cleared before the placeholder check, so going back to "Selezionare"
        ' still leaves an empty form.
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text = "Selezionare" Then Exit Sub
        ComboBox7.Enabled = True
        cancellafattura()
        riempinumeri()
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' Same as ComboBox9: typing is ignored, so only real order numbers can be selected.
        e.Handled = True
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' ComboBox8 is enabled only after an order has been loaded into it.
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' This gives the number of 20-row pages, rounded up. For example, 20 rows gives Int(1.99)
        ' = 1, 21 rows gives Int(2.04) = 2, and 0 rows gives Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the order's four VAT rates as "n%" into column 1 of DataGridView2 and passes them to
    ''' riempiiva. The connection is left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim MyCommand As OleDb.OleDbCommand
            Dim strSQL = ("SELECT iva1,iva2,iva3,iva4 FROM IvaOrdinazioni WHERE IDfattura=" & CType(IDF, String) & "")
            MyCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim myreader As OleDb.OleDbDataReader = MyCommand.ExecuteReader()
            myreader.Read()
            DataGridView2.Rows(0).Cells(1).Value = myreader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = myreader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = myreader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = myreader(3) & "%"
            riempiiva(myreader(0), myreader(1), myreader(2), myreader(3))
            myreader.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole order selected by Numero (ComboBox7) and Anno (ComboBox1) into the form. It
    ''' fills header fields, VAT rates, the optional Table03 note, the customer and the lines, in
    ''' that order.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo myerror


        ' The form is emptied first, so values from a previously loaded order are not mixed with
        ' the new one.
        cancellafattura()
        Dim objCommand0 As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand0.Connection = objConnection
        ComboBox1.Enabled = True
        Dim strsql As String = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim mycommand00 As New OleDb.OleDbCommand(strsql, objConnection)
        mycommand00.Parameters.AddWithValue("?", ComboBox7.Text)
        mycommand00.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim myreader00 As OleDb.OleDbDataReader = mycommand00.ExecuteReader()
        myreader00.Read()
        ComboBox4.Text = myreader00(0).ToString
        TextBox15.Text = myreader00(1).ToString
        TextBox16.Text = myreader00(2).ToString
        TextBox17.Text = myreader00(3).ToString
        TextBox23.Text = myreader00(5).ToString
        ' Only the exact text "SI" in Confermato ticks CheckBox4; any other value clears it.
        If myreader00(6).ToString = "SI" Then CheckBox4.Checked = True Else CheckBox4.Checked = False
        Dim ARTIVA As Object
        ARTIVA = myreader00(4).ToString
        myreader00.Close()
        strsql = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim mycommand02 As New OleDb.OleDbCommand(strsql, objConnection)
        mycommand02.Parameters.AddWithValue("?", ComboBox7.Text)
        mycommand02.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim myreader02 As OleDb.OleDbDataReader = mycommand02.ExecuteReader()
        myreader02.Read()
        ' The internal ID found here keys every later query: IvaOrdinazioni, Table03,
        ' ClienteOrdinazione and Table01.
        Dim IDF As Integer = myreader02(0)
        myreader02.Close()
        RiempicomboIVA(IDF)
        ' ComboBox6 and TextBox13 are shown only when the order's ARTIVA field is not empty.
        If ARTIVA <> "" Then
            ' Codice is compared as quoted text, while ClienteOrdinazione and ContenutoOrdinazione
            ' are filtered by the plain number.
            strsql = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & CType(IDF, String) & "'"
            Dim mycommand0200 As New OleDb.OleDbCommand(strsql, objConnection)
            Dim myreader0200 As OleDb.OleDbDataReader = mycommand0200.ExecuteReader()
            myreader0200.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = myreader0200(1).ToString
            ComboBox6.Text = myreader0200(0).ToString
            myreader0200.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strsql = "SELECT Giorno FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim mycommand2 As New OleDb.OleDbCommand(strsql, objConnection)
        mycommand2.Parameters.AddWithValue("?", ComboBox7.Text)
        mycommand2.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim myreader2 As OleDb.OleDbDataReader = mycommand2.ExecuteReader()
        myreader2.Read()
        GIORNO = myreader2(0)
        myreader2.Close()

        Dim temp As Integer = 0
        strsql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & CType(IDF, String) & ""
        Dim mycommand As New OleDb.OleDbCommand(strsql, objConnection)
        Dim myreader As OleDb.OleDbDataReader = mycommand.ExecuteReader()
        myreader.Read()
        ' Without a company name, the entry picked is "Cognome Nome". Otherwise it is "RagSociale
        ' (Cognome Nome)", which matches how the customer list text is built.
        If myreader(0).ToString = "" Then
            ComboBox8.SelectedItem = myreader(1).ToString & " " & myreader(2).ToString
        Else
            ComboBox8.SelectedItem = myreader(0).ToString & " (" & myreader(1).ToString & " " & myreader(2).ToString & ")"
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The same customer query runs a second time to fill the address text boxes, while the
        ' first reader is still open.
        strsql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & CType(IDF, String) & ""
        Dim mycommand0 As New OleDb.OleDbCommand(strsql, objConnection)
        Dim myreader0 As OleDb.OleDbDataReader = mycommand0.ExecuteReader()
        myreader0.Read()
        TextBox20.Text = myreader0(0).ToString
        TextBox19.Text = myreader0(1).ToString
        TextBox21.Text = myreader0(2).ToString
        TextBox3.Text = myreader0(6).ToString
        TextBox4.Text = myreader0(3).ToString
        TextBox5.Text = myreader0(4).ToString
        TextBox7.Text = myreader0(5).ToString
        TextBox18.Text = myreader0(9).ToString
        TextBox8.Text = myreader0(7).ToString
        TextBox9.Text = myreader0(8).ToString
        TextBox22.Text = myreader0(10).ToString
        myreader0.Close()
        temp = 1


        myreader.Close()
        ' temp is always 1 once this point is reached, because a failure earlier jumps to the
        ' handler instead.
        If temp = 1 Then riempicampicliente()
        ' riempirighefattura closes the connection when it finishes, which is why it is reopened
        ' just below.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strsql = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & CType(IDF, String) & "'"
        Dim mycommand1 As New OleDb.OleDbCommand(strsql, objConnection)
        Dim myreader1 As OleDb.OleDbDataReader = mycommand1.ExecuteReader()
        myreader1.Read()
        Dim numRECORD As Integer = myreader1(0)
        myreader1.Close()
        ' When Table01 has a row for this order, its CampoA4 replaces the Validita value put into
        ' TextBox23 earlier. Only the first such row is used.
        If numRECORD > 0 Then
            strsql = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & CType(IDF, String) & "'"
            Dim mycommand12 As New OleDb.OleDbCommand(strsql, objConnection)
            Dim myreader12 As OleDb.OleDbDataReader = mycommand12.ExecuteReader()
            myreader12.Read()
            TextBox23.Text = myreader12(0).ToString
            myreader12.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
myerror:
        If Err.Number <> Nothing Then
            ' The connection is closed before reporting, so a failure partway through does not
            ' leave it open.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILELOG As String = (Application.StartupPath & "\Error.log")
            File.AppendAllText(FILELOG, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If


    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with one row per order line and adds each line's amounts to the per-rate
    ''' totals in DataGridView2 and the overall totals in DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim ARTIIMPF As Double = 0
        On Error GoTo myerror
        Dim objCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        ' The order ID is looked up again from the combo boxes, so this method depends on
        ' ComboBox7 and ComboBox1 still holding the loaded order.
        Dim strsql As String = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        Dim mycommand0 As New OleDb.OleDbCommand(strsql, objConnection)
        mycommand0.Parameters.AddWithValue("?", ComboBox7.Text)
        mycommand0.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim myreader0 As OleDb.OleDbDataReader = mycommand0.ExecuteReader()
        myreader0.Read()
        Dim IDF As Integer = myreader0(0)
        myreader0.Close()

        strsql = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & CType(IDF, String) & ""
        Dim mycommand2 As New OleDb.OleDbCommand(strsql, objConnection)
        Dim myreader2 As OleDb.OleDbDataReader = mycommand2.ExecuteReader()
        myreader2.Read()
        Dim NumRecord As Integer = myreader2(0)
        ' Rows are addressed from index 0, so the grid is expected to be empty here.
        If NumRecord > 0 Then DataGridView1.Rows.Add(NumRecord)
        myreader2.Close()

        strsql = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & CType(IDF, String) & ""
        Dim mycommand As New OleDb.OleDbCommand(strsql, objConnection)
        Dim myreader As OleDb.OleDbDataReader = mycommand.ExecuteReader()
        ' The columns are read by position. Column 3 goes to cell 0, 4 (quantity) to cell 1, 8 to
        ' cell 2, 2 to cell 3, 10 (unit price) to cell 4, 6 (VAT as a fraction) to cell 6 and 7
        ' (discount) to cell 7.
        For i = 0 To NumRecord - 1
            myreader.Read()

            DataGridView1.Rows(i).Cells(0).Value = myreader(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = myreader(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = myreader(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = myreader(2).ToString
            Dim PFIeuro As Double = myreader(10).ToString
            Dim PFIeuroScFe As Double = myreader(10).ToString
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(PFIeuro, 2, MidpointRounding.AwayFromZero) 'Pff i esimo
            ' Cell 5 holds quantity times unit price, before discount and VAT. For example, 3 × 10
            ' gives 30.
            PFIeuro = myreader(4) * myreader(10) 'Kgs * Pff i esimo
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(PFIeuro, 2, MidpointRounding.AwayFromZero)
            ' A fraction of 0.22 is shown as 22 in cell 6, and a zero rate is shown as the text
            ' "0".
            If myreader(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                ARTIIMPF = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = myreader(6) * 100
                ARTIIMPF = myreader(6)
            End If
            DataGridView1.Rows(i).Cells(7).Value = myreader(7)
            PFIeuro = ((((myreader(4) * (myreader(5)) - myreader(7))) + (((((myreader(4) * (myreader(5)) - myreader(7))) * (myreader(6))))))) 'ScoPFff i esimo
            ' Only a line with no discount takes the Else branch.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                Dim IMPono, IMPsco, PFF2 As Double

                Dim IVA As Integer
                IMPono = PFIeuroScFe
                IMPsco = DataGridView1.Rows(i).Cells(7).Value
                PFF2 = DataGridView1.Rows(i).Cells(1).Value
                ' The fraction is turned into a whole percentage: 0.22 gives 22.
                IVA = ARTIIMPF * 100


                Dim A As Double = Math.Round(IMPono * PFF2 - IMPsco, 2, MidpointRounding.AwayFromZero)
                Dim dd As Double = Math.Round(A * IVA / 100, 2, MidpointRounding.AwayFromZero)
                ' This works out to (quantity × price − discount) × (1 + IVA/100), so VAT applies
                ' to the discounted amount. For example, price 10, quantity 3, discount 6 and 22%
                ' give (10 + (10 − 2) × 0.22) × 3 − 6 = 29.28.
                Dim Totale As Object = Math.Round((IMPono + (IMPono - IMPsco / PFF2) * IVA / 100) * PFF2 - IMPsco, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(i).Cells(8).Value = Totale
            Else
                Dim IVA As Integer
                IVA = ARTIIMPF * 100
                ' The gross unit price is rounded before it is multiplied by the quantity. For
                ' example, 10 at 22% gives 12.2, and 12.2 × 3 gives 36.6.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round((PFIeuroScFe + (PFIeuroScFe * (IVA / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
            End If
            Dim RIGHEIVA As Integer
            RIGHEIVA = 0
            ' The rate text is matched against FIVA1 to FIVA4 to choose row 0 to 3 of
            ' DataGridView2. A rate that matches none of them is added to row 0.
            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    RIGHEIVA = 0
                    Dim PERIVA As Integer = FIVA1
                Case FIVA2
                    RIGHEIVA = 1
                    Dim PERIVA As Integer = FIVA2
                Case FIVA3
                    RIGHEIVA = 2
                    Dim PERIVA As Integer = FIVA3
                Case FIVA4
                    RIGHEIVA = 3
                    Dim PERIVA As Integer = FIVA4
            End Select
            ' For each rate row, column 0 sums the undiscounted amounts, column 2 the discounts
            ' and column 3 the line totals.
            DataGridView2.Rows(RIGHEIVA).Cells(0).Value = ((DataGridView2.Rows(RIGHEIVA).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1)
            DataGridView2.Rows(RIGHEIVA).Cells(2).Value = (DataGridView2.Rows(RIGHEIVA).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1))
            DataGridView2.Rows(RIGHEIVA).Cells(3).Value = ((DataGridView2.Rows(RIGHEIVA).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1)


            ' Multiplying by 1 turns the cell value into a number before it is added, so the
            ' totals are summed and not joined as text.
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value) + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value) + (DataGridView1.Rows(i).Cells(8).Value * 1)
            ' This runs for each row after its amounts have been added to the totals.
            sistemadecimaliLOAD(i)
        Next i
        myreader.Close()
        ' This closes the connection that riempifattura then reopens for its Table01 query.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
myerror:
        If Err.Number <> Nothing Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILELOG As String = (Application.StartupPath & "\Error.log")
            File.AppendAllText(FILELOG, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub

End Class
