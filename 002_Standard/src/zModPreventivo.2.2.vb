' Loads lookup lists from a MySQL database into this form's combo boxes: years of the Preventivi
' table, material codes, customers and four VAT rates. It also fills the customer fields for the
' chosen customer and Preventivi record, and opens a print preview of DataGridView1. The customer
' combo and the CLIENTE array are filled in step, so a combo index maps to a customer ID.
' riempidaticlienti reads that ID together with the number in ComboBox7 and the year in ComboBox1.
' Three loaders share objConnection, opening it when closed and closing it after success;
' riempidaticlienti uses objConnectionbis.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox1 with the distinct Anno values of Preventivi. A count query runs first, and
    ''' the loop then reads exactly that many rows from a second query, so both queries must see the
    ''' same set of years.
    ''' </summary>
    Private Sub riempianni()

        On Error GoTo errHandler

        Dim objCmd6 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd6.Connection = objConnection
        Dim objCmd As MySqlCommand
        Dim MyDataReader As MySqlDataReader
        Dim strSQL As String
        Dim numrecord As Integer
        Dim scorre As Integer

        strSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
        objCmd = New MySqlCommand(strSQL, objConnection)
        MyDataReader = objCmd.ExecuteReader()
        MyDataReader.Read()
        numrecord = MyDataReader(0)
        MyDataReader.Close()
        ' Clearing happens before the count check, so with zero years the combo has no items and
        ' is disabled, showing only the notice text instead of the prompt.
        ComboBox1.Items.Clear()
        If numrecord <> 0 Then
            strSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
            Dim objCmdbis As New MySqlCommand(strSQL, objConnection)
            Dim MyDataReaderbis As MySqlDataReader
            MyDataReaderbis = objCmdbis.ExecuteReader()
            For scorre = 0 To numrecord - 1
                MyDataReaderbis.Read()
                ComboBox1.Items.Add(MyDataReaderbis(0))
            Next scorre
            MyDataReaderbis.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

exit_here:
        Exit Sub
' Any failing statement jumps here through On Error GoTo. The handler shows the error number and
' form name, then appends one line to Error.log in the startup folder. It then falls through to
' End Sub.
errHandler:
        If Err.Number <> 0 Then
            Dim Errore As String
            Errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Errore)
            ' Date parts are not zero-padded, so 9:05 on 3 March is logged as 3/3/year Ora:9:5.
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Loads every CodInterno of Materiale into ComboBox5 in the order the server returns them,
    ''' with the same count-then-read pattern as riempianni. With no materials the combo is left
    ''' empty but keeps its enabled state and text.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo errHandler

        Dim objCmd As MySqlCommand
        Dim MyDataReader As MySqlDataReader
        Dim strSQL As String
        Dim numrecord As Integer
        Dim scorre As Integer

        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Materiale"
        objCmd = New MySqlCommand(strSQL, objConnection)
        MyDataReader = objCmd.ExecuteReader()
        MyDataReader.Read()
        numrecord = MyDataReader(0)
        MyDataReader.Close()
        If (numrecord > 0) Then
            strSQL = "SELECT CodInterno FROM Materiale"
            Dim objCmdbis As New MySqlCommand(strSQL, objConnection)
            Dim MyDataReaderbis As MySqlDataReader
            MyDataReaderbis = objCmdbis.ExecuteReader()
            For scorre = 0 To numrecord - 1
                MyDataReaderbis.Read()
                ComboBox5.Items.Add(MyDataReaderbis(0))
            Next scorre
            MyDataReaderbis.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

exit_here:
        Exit Sub
errHandler:
        If Err.Number <> 0 Then
            Dim Errore As String

            Errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Errore)
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Puts the four given rates into ComboBox3 in argument order, so index 0 holds iva1, and keeps
    ''' them in FIVA1 to FIVA4. There is no database access. Because ComboBox3 discards keypresses,
    ''' these four values are the only choices.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    ''' <summary>
    ''' Builds the customer list sorted by RagioneSociale, Cognome, Nome. CLIENTE must have at least
    ''' as many slots as Anagrafica has rows, since every row writes one slot.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo errHandler

        Dim objCmd As MySqlCommand
        Dim MyDataReader As MySqlDataReader
        Dim strSQL As String
        Dim numrecord As Integer
        Dim scorre As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Anagrafica"
        objCmd = New MySqlCommand(strSQL, objConnection)
        MyDataReader = objCmd.ExecuteReader()
        MyDataReader.Read()
        numrecord = MyDataReader(0)
        MyDataReader.Close()
        If (numrecord > 0) Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmdbis As New MySqlCommand(strSQL, objConnection)
            Dim MyDataReaderbis As MySqlDataReader
            MyDataReaderbis = objCmdbis.ExecuteReader()
            For scorre = 0 To numrecord - 1
                MyDataReaderbis.Read()
                ' Both RagioneSociale and Cognome set gives "Alfa (Beta Gamma)" for Alfa, Beta,
                ' Gamma. With only Cognome set the entry is "Beta Gamma". Otherwise only
                ' RagioneSociale is shown, which is an empty entry when both are empty.
                If Not ((MyDataReaderbis(1).ToString = "")) And Not ((MyDataReaderbis(2).ToString = "")) Then
                    ComboBox8.Items.Add(MyDataReaderbis(1).ToString + " (" + MyDataReaderbis(2).ToString + " " + MyDataReaderbis(3).ToString + ")")
                Else
                    If (MyDataReaderbis(1).ToString = "") And Not ((MyDataReaderbis(2).ToString = "")) Then
                        ComboBox8.Items.Add(MyDataReaderbis(2).ToString + " " + MyDataReaderbis(3).ToString)
                    Else
                        ComboBox8.Items.Add(MyDataReaderbis(1).ToString)
                    End If

                End If
                ' The ID goes into the slot matching the combo item just added, which is what lets
                ' riempidaticlienti turn SelectedIndex back into an ID.
                CLIENTE(scorre) = MyDataReaderbis(0)
            Next scorre
            MyDataReaderbis.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

exit_here:
        Exit Sub
errHandler:
        If Err.Number <> 0 Then
            Dim Errore As String

            Errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Errore)
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

        End If
    End Sub

    ''' <summary>
    ''' Needs a selection in ComboBox8. It also needs a Preventivi row matching ComboBox7 and
    ''' ComboBox1, and a ClientePreventivo row for that record. If any lookup finds nothing, the
    ''' error handler runs.
    ''' </summary>
    Private Sub riempidaticlienti()


        On Error GoTo errHandler

        Dim myCMDcliente As New MySqlCommand
        Dim myCMDintestazione As New MySqlCommand
        Dim MyCMDIDprev As New MySqlCommand
        Dim strSQL As String
        Dim MYdataReadercliente As MySqlDataReader
        Dim MyDataReaderintestazione As MySqlDataReader
        Dim MyDataReaderIDprev As MySqlDataReader
        Dim IDproposta As Integer
        ' This uses objConnectionbis, not objConnection, and closes it at the end or in the
        ' error handler.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        ' SELECT * is read by ordinal below, so which text box gets which value depends on the
        ' column order of Anagrafica.
        strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        myCMDcliente = New MySqlCommand(strSQL, objConnectionbis)
        MYdataReadercliente = myCMDcliente.ExecuteReader()
        MYdataReadercliente.Read()
        TextBox20.Text = MYdataReadercliente(1).ToString
        TextBox19.Text = MYdataReadercliente(2).ToString
        TextBox21.Text = MYdataReadercliente(3).ToString
        TextBox3.Text = MYdataReadercliente(7).ToString
        TextBox4.Text = MYdataReadercliente(8).ToString
        TextBox5.Text = MYdataReadercliente(9).ToString
        TextBox7.Text = MYdataReadercliente(10).ToString
        TextBox18.Text = MYdataReadercliente(11).ToString
        TextBox8.Text = MYdataReadercliente(17).ToString
        TextBox9.Text = MYdataReadercliente(4).ToString
        ' TextBox6 shows the ID taken from CLIENTE, not a column of the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = MYdataReadercliente(31).ToString
        MYdataReadercliente.Close()
        ' The combo texts are passed as parameters, so the year is whatever text ComboBox1 shows.
        strSQL = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        MyCMDIDprev = New MySqlCommand(strSQL, objConnectionbis)
        MyCMDIDprev.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        MyCMDIDprev.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        MyDataReaderIDprev = MyCMDIDprev.ExecuteReader()
        MyDataReaderIDprev.Read()
        IDproposta = MyDataReaderIDprev(0)
        MyDataReaderIDprev.Close()
        ' The Fattura column is matched against the Preventivi ID found above.
        strSQL = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & IDproposta & ""
        myCMDintestazione = New MySqlCommand(strSQL, objConnectionbis)
        MyDataReaderintestazione = myCMDintestazione.ExecuteReader()
        MyDataReaderintestazione.Read()
        ' Only "R" selects RadioButton1; any other value, including empty, selects RadioButton2.
        ' The block below may override this.
        If MyDataReaderintestazione(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        MyDataReaderintestazione.Close()


        ' The choice stays visible and editable only when TextBox20, TextBox19 and TextBox21 are
        ' all filled. If TextBox20 is filled but either of the others is empty, RadioButton1 is
        ' forced. If TextBox20 is empty, RadioButton2 is forced, whatever ClientePreventivo held.
        If Not (TextBox20.Text = "") And Not (TextBox19.Text = "") And Not (TextBox21.Text = "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (Not (TextBox20.Text = "") And (TextBox19.Text = "" Or TextBox21.Text = "")) Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

exit_here:
        Exit Sub
errHandler:
        If Err.Number <> 0 Then
            Dim Errore As String

            Errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Errore)
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

            ' This handler also closes the Preventivi reader and objConnectionbis, so a later call
            ' can reopen the connection.
            If MyDataReaderIDprev IsNot Nothing AndAlso Not MyDataReaderIDprev.IsClosed Then
                MyDataReaderIDprev.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If

    End Sub

    Private Sub Button7_Click(
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles Button7.Click
        ' An empty grid still yields one page with zero rows.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This rounds up at 20 rows per page: 20 rows give Int(1.99)=1, 21 give Int(2.04)=2,
            ' and 41 give Int(3.04)=3. The 0.01 offset works because rows/20 has fractions in
            ' steps of 0.05.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        ' A new dialog is created on each click, bound to PrintDocument1.
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1        'Set the printer document to be previewed.
        ' An empty printer name in Principale.TextBox8 leaves the printer settings unchanged.
        If Not (Principale.TextBox8.Text = "") Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox3_KeyPress(
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles ComboBox3.KeyPress
        ' Every typed character is discarded, so the user can only pick a listed rate.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marks each keypress handled, discarding typed characters.
        e.Handled = True
    End Sub

End Class
