' Builds invoice lines on this form from the customer record and item selections held on the
' zSchedaCliente form. CaricaDaSchedaCliente reads the customer row from MySQL and fills the
' header fields. It then calls one insertion routine for each ticked item checkbox, and totals are
' recalculated only when that routine really appended a grid row. The insertion routines turn a
' gross price into a net price, add one DataGridView1 row and fill its cells. The shared
' objConnection is opened and closed by each routine in turn, and every routine ends in an On
' Error handler that shows a message and appends to Error.log.
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports System.IO
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for loading the invoice from the customer card: header fields first, then one
    ''' grid line per ticked checkbox (CheckBox14 to CheckBox19), in that fixed order.
    ''' </summary>
    Private Sub CaricaDaSchedaCliente()
        On Error GoTo MyErrorHandler

        ' objConnection is shared by every routine here, so it is opened only if closed and is
        ' closed again before the insertion routines run.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim Sql As String

        Sql = "SELECT * FROM Anagrafica WHERE ID=@ID"
        objCommand = New MySqlCommand(Sql, objConnection)
        ' The customer ID is taken from zSchedaCliente.TextBox35, and the same text is copied into
        ' TextBox6 below.
        objCommand.Parameters.AddWithValue("@ID", zSchedaCliente.TextBox35.Text)
        objReader = objCommand.ExecuteReader

        ' The Read result is not tested, so if no customer matches, the first field read raises an
        ' error and control jumps to MyErrorHandler with no header field filled.
        objReader.Read()

        ' Fields are read by ordinal from SELECT *, so these assignments depend on the column
        ' order of the Anagrafica table.
        TextBox20.Text = objReader(1).ToString
        TextBox19.Text = objReader(2).ToString
        TextBox21.Text = objReader(3).ToString
        TextBox3.Text = objReader(7).ToString
        TextBox4.Text = objReader(8).ToString
        TextBox5.Text = objReader(9).ToString
        TextBox7.Text = objReader(10).ToString
        TextBox18.Text = objReader(11).ToString
        TextBox8.Text = objReader(17).ToString
        TextBox9.Text = objReader(4).ToString
        TextBox6.Text = zSchedaCliente.TextBox35.Text ' ID cliente
        TextBox22.Text = objReader(31).ToString
        ' The reader must be closed before the connection is closed or reused for another command.
        objReader.Close()

        ' Three cases: all three fields filled shows the choice controls; only TextBox20 filled
        ' hides them and selects RadioButton1; an empty TextBox20 hides them and selects
        ' RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True

        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True

        End If

        ' The connection is closed here because each insertion routine that needs the database
        ' opens it itself.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Dim righe As Integer

        ' Every checkbox block has the same shape: set Button6 from Button3 and ComboBox4, add the
        ' line, total only if a row appeared, fix decimals, hide Button10.
        If zSchedaCliente.CheckBox14.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            ' The row count is taken before the call so that a routine that fails before adding
            ' its row is detected.
            righe = DataGridView1.Rows.Count
            inseriscirigaMontatura()
            ' A line that could not be built adds no row, and so no totals.
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If

        If zSchedaCliente.CheckBox15.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            ' inseriscirigaLenteDX adds its row only after its database lookup, so a lookup error
            ' also leaves the row count unchanged.
            inseriscirigaLenteDX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If

        If zSchedaCliente.CheckBox16.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLenteSX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If

        If zSchedaCliente.CheckBox17.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLACDX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If

        If zSchedaCliente.CheckBox18.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLACSX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If

        If zSchedaCliente.CheckBox19.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else : Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLiquido()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If


        ' This runs after every Button6 check, so those checks saw ComboBox4.Text as it was before
        ' this reset; an empty ComboBox4 makes this assignment raise and go to the handler.
        ComboBox4.SelectedIndex = 0

' Normal completion also falls through to this label, and Err.Number = 0 is what separates that
' case from an error.
MyErrorHandler:
        If Err.Number <> 0 Then
            ' objReader is still Nothing if the error came before ExecuteReader, hence the check
            ' before closing it.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Display generic message for error.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Log error to text file 
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Appends one frame line built from zSchedaCliente: the gross price in TextBox55, the rate in
    ''' ComboBox7, the quantity in TextBox77 and the supplier, line, model and colour boxes.
    ''' </summary>
    Private Sub inseriscirigaMontatura()
        On Error GoTo MyErrorHandler

        Dim PrezzoFinale3 As Double
        PrezzoFinale3 = New Double
        ' Removes the rate from the gross price: 122 with rate 22 gives 122 / 1.22 = 100. Int
        ' drops any fraction of the rate, and non-numeric text raises an error before any row is
        ' added.
        PrezzoFinale3 = (zSchedaCliente.TextBox55.Text / (1 + Int(zSchedaCliente.ComboBox7.Text) / 100))
        Math.Round(PrezzoFinale3, 2, MidpointRounding.AwayFromZero)

        Dim PrezzoFinale As Double
        PrezzoFinale = New Double
        ' The same net value is kept at two decimals for cell 4 and at three for cell 9; for
        ' example 100 / 1.22 = 81.9672… gives 81.97 and 81.967.
        PrezzoFinale = Math.Round(PrezzoFinale3, 2, MidpointRounding.AwayFromZero)

        Dim PrezzoFinaleIvato As Double
        PrezzoFinaleIvato = New Double
        PrezzoFinaleIvato = Math.Round(PrezzoFinale3, 3, MidpointRounding.AwayFromZero)
        ' The row is added only after the price is computed, and any error from here on leaves
        ' that row with only the cells written so far.
        DataGridView1.Rows.Add(1)

        Dim MontaturaFornitore As String
        MontaturaFornitore = ""

        ' Each part is appended only when its box has text, so with all four empty the description
        ' is just "Montatura ".
        If zSchedaCliente.TextBox11.Text <> "" Then
            MontaturaFornitore = "Fornitore " & zSchedaCliente.TextBox11.Text
        End If

        If zSchedaCliente.TextBox12.Text <> "" Then
            MontaturaFornitore = MontaturaFornitore & " Linea " & zSchedaCliente.TextBox12.Text
        End If

        If zSchedaCliente.TextBox13.Text <> "" Then
            MontaturaFornitore = MontaturaFornitore & " Modello " & zSchedaCliente.TextBox13.Text
        End If

        If zSchedaCliente.TextBox16.Text <> "" Then
            MontaturaFornitore = MontaturaFornitore & " Colore " & zSchedaCliente.TextBox16.Text
        End If

        ' Every cell write targets the last row, which is the one added above.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox77.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Montatura" & " " & MontaturaFornitore
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = PrezzoFinale
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoFinaleIvato
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = zSchedaCliente.ComboBox7.Text
        ' ComboBox3 follows the rate of the most recently inserted line.
        ComboBox3.Text = zSchedaCliente.ComboBox7.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"

        ' Cell 5 is quantity × net unit price; the cell values are Objects, so the multiplication
        ' is resolved at run time.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        ' Cell 8 re-adds the rate to the net price, subtracts cell 7, rounds to two decimals, then
        ' multiplies by quantity: 81.97 + 81.97 × 22 / 100 − 0 = 100.0034, which rounds to 100.00,
        ' and with quantity 2 gives 200.00.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

' This handler only reports the error; control then returns to the caller, which compares row
' counts to decide on totals.
MyErrorHandler:
        If Err.Number <> 0 Then
            ' Display generic message for error.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Log error to text file 
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Appends one right-lens line: the price comes from TextBox59 and ComboBox8, the quantity from
    ''' TextBox78, and the description from the DettaglioLenteDX rows that match
    ''' zSchedaCliente.TextBox47.
    ''' </summary>
    Private Sub inseriscirigaLenteDX()
        On Error GoTo MyErrorHandler

        Dim PrezzoFinale3 As Double
        PrezzoFinale3 = New Double
        ' Same net-from-gross calculation as the frame line, for example 61 with rate 22 gives 50.
        PrezzoFinale3 = (zSchedaCliente.TextBox59.Text / (1 + Int(zSchedaCliente.ComboBox8.Text) / 100))
        Math.Round(PrezzoFinale3, 2, MidpointRounding.AwayFromZero)

        Dim PrezzoFinale As Double
        PrezzoFinale = New Double
        PrezzoFinale = Math.Round(PrezzoFinale3, 2, MidpointRounding.AwayFromZero)

        Dim PrezzoFinaleIvato As Double
        PrezzoFinaleIvato = New Double
        PrezzoFinaleIvato = Math.Round(PrezzoFinale3, 3, MidpointRounding.AwayFromZero)

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Sql As String
        Dim dettagliper As Integer

        ' Rows are counted first so that the detail query is read only when a matching row exists;
        ' reading fields from an empty result would raise an error.
        Sql = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
        objCommand = New MySqlCommand(Sql, objConnection)
        objCommand.Parameters.AddWithValue("@Lente", zSchedaCliente.TextBox47.Text)
        objReader = objCommand.ExecuteReader
        objReader.Read()

        dettagliper = CType(objReader(0), Integer)
        ' MySqlConnection allows only one open reader, so this one is closed before the detail
        ' command runs on the same connection.
        objReader.Close()

        Dim DettaglioFornitore As String
        DettaglioFornitore = ""
        Dim BuyLenteFornitore As String
        BuyLenteFornitore = ""
        Dim BuyLenteTipo As String
        BuyLenteTipo = ""
        Dim BuyLenteTrattamento As String
        BuyLenteTrattamento = ""
        Dim BuyLenteColorazione As String
        BuyLenteColorazione = ""
        Dim BuyLenteDiametro As String
        BuyLenteDiametro = ""

        If dettagliper > 0 Then

            Sql = "SELECT Fornitore,TipoLente,Trattamento,Colorazione,Diametri FROM DettaglioLenteDX WHERE Lente=@Lente"
            Dim LenteCommand As MySqlCommand
            Dim LenteDataReader As MySqlDataReader

            LenteCommand = New MySqlCommand(Sql, objConnection)
            LenteCommand.Parameters.AddWithValue("@Lente", zSchedaCliente.TextBox47.Text)
            LenteDataReader = LenteCommand.ExecuteReader

            ' Only the first matching detail row is used, whatever the count.
            LenteDataReader.Read()


            ' The supplier is added without a label, unlike the other parts, and each empty field
            ' is skipped.
            BuyLenteFornitore = LenteDataReader(0).ToString

            If BuyLenteFornitore <> "" Then
                DettaglioFornitore = BuyLenteFornitore
            End If

            BuyLenteTipo = LenteDataReader(1).ToString

            If BuyLenteTipo <> "" Then
                DettaglioFornitore = DettaglioFornitore & " Tipo " & BuyLenteTipo
            End If

            BuyLenteTrattamento = LenteDataReader(2).ToString

            If BuyLenteTrattamento <> "" Then
                DettaglioFornitore = DettaglioFornitore & " Trattamento " & BuyLenteTrattamento
            End If


            BuyLenteColorazione = LenteDataReader(3).ToString

            If BuyLenteColorazione <> "" Then
                DettaglioFornitore = DettaglioFornitore & " Colorazione " & BuyLenteColorazione
            End If

            BuyLenteDiametro = LenteDataReader(4).ToString

            If BuyLenteDiametro <> "" Then
                DettaglioFornitore = DettaglioFornitore & " Diametro " & BuyLenteDiametro
            End If

            LenteDataReader.Close()

        End If

        ' The connection is closed before the grid is touched, so errors while building the row
        ' find it already closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The row is added only after the lookup, so a database error leaves the grid unchanged.
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox78.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente DX" & " " & DettaglioFornitore
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = PrezzoFinale
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoFinaleIvato
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = zSchedaCliente.ComboBox8.Text
        ComboBox3.Text = zSchedaCliente.ComboBox8.Text

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Same formula as the frame line: the rounded gross unit price minus cell 7, times the
        ' quantity in cell 1.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

' This handler reports and logs the error only; it does not close objReader or objConnection.
MyErrorHandler:
        If Err.Number <> 0 Then
            ' Display generic message for error.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Log error to text file 
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

End Class
