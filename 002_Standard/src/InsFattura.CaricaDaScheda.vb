' Copies a customer record and the items ticked on the SchedaCliente form into this invoice form.
' CaricaDaSchedaCliente reads the customer row through the shared objConnection and fills the
' header fields. Then, for each ticked item checkbox, it calls one of the inseririga helpers, and
' each helper appends one priced row to DataGridView1. The caller closes the connection before the
' helpers run, and inseriscirigaLenteDX opens and closes it again for its own queries. Each method
' traps errors with On Error, shows a message and appends a line to Error.log in the application
' folder, so a failing helper returns normally and the caller goes on.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the Anagrafica row whose ID is in SchedaCliente.TextBox35, then adds
    ''' one grid row per ticked item checkbox on SchedaCliente, refreshing totals after each row
    ''' that was really added.
    ''' </summary>
    Private Sub CaricaDaSchedaCliente()
        On Error GoTo errHandler
        ' The connection is opened only when closed, because calling Open on a connection that is
        ' already open raises an error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String = "SELECT * FROM Anagrafica WHERE ID=?"
        Dim objCommand As New System.Data.OleDb.OleDbCommand(strsql, objConnection)
        objCommand.Parameters.AddWithValue("?", SchedaCliente.TextBox35.Text)
        Dim objReader As System.Data.OleDb.OleDbDataReader
        objReader = objCommand.ExecuteReader
        ' The result of Read is not checked: if no row has this ID, the first column access below
        ' raises an error and control jumps to errHandler, which skips every item row and the
        ' ComboBox4 reset.
        objReader.Read()
        ' Columns are taken by position (1, 2, 3, 7 to 11, 17, 4, 31), so any change to the column
        ' order of Anagrafica shifts which field lands in which box.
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
        TextBox6.Text = SchedaCliente.TextBox35.Text
        TextBox22.Text = objReader(31).ToString
        objReader.Close()
        ' There are three cases. If TextBox20, 19 and 21 are all filled, the choice is shown. If
        ' TextBox20 is filled but 19 or 21 is empty, the choice is hidden and RadioButton1 is
        ' forced. If TextBox20 is empty, the choice is hidden and RadioButton2 is forced.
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
        ' The connection is closed here, before the helpers run; inseriscirigaLenteDX reopens it
        ' only when it finds it closed, and it closes it again at its end.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Dim righe As Integer
        ' The checkbox blocks run in a fixed order (Montatura, LenteDX, LenteSX, LACDX, LACSX,
        ' Liquido, Prescrizione), and that order is the order the rows appear in the grid.
        If SchedaCliente.CheckBox14.Checked = True Then
            ' Button6 is enabled only when Button3 is enabled and ComboBox4 has text. This check
            ' runs before ComboBox4 is reset at the end, so it sees the text ComboBox4 held on
            ' entry.
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            ' Counting the rows before the helper runs lets the next lines tell whether the helper
            ' actually appended a row.
            righe = DataGridView1.Rows.Count
            inseriscirigaMontatura()
            ' A line that could not be built adds no row, and so no totals.
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox15.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLenteDX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox16.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLenteSX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox17.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLACDX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox18.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLACSX()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox19.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaLiquido()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        If SchedaCliente.CheckBox20.Checked = True Then
            If Button3.Enabled = True And ComboBox4.Text <> "" Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            righe = DataGridView1.Rows.Count
            inseriscirigaPrescrizione()
            If DataGridView1.Rows.Count > righe Then aggiornatotali()
            sistemadecimali()
            Button10.Visible = False
        End If
        ' This line is reached only when no error happened earlier, because any error jumps past
        ' it. On an empty list, index 0 raises an error that the handler below reports.
        ComboBox4.SelectedIndex = 0
' Normal completion also falls through to this label, but Err.Number is then 0, so the handler
' body is skipped.
errHandler:
        If Err.Number <> 0 Then
            ' The reader may still be open if the error came while reading fields. It is closed
            ' before the connection is closed.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month and year are written as d/m/yyyy, and hour and minute are written without
            ' zero padding, so 9:07 appears as 9:7.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Adds the frame row. It takes the gross price from TextBox55, the rate from ComboBox7, the
    ''' quantity from TextBox77 and the description parts from TextBox11, 12, 13 and 16.
    ''' </summary>
    Private Sub inseriscirigaMontatura()
        On Error GoTo errHandler

        Dim AltroPrezzo As Double
        Dim AltroPrezzo1 As Double
        Dim AltroPrezzo2 As Double
        ' The net price is the gross price divided by (1 + rate/100), with Int dropping any
        ' fractional part of the rate. For example, 100 at "22" gives 81.9672..., which is stored
        ' as 81.97 in cell 4 and as 81.967 in cell 9. This step runs before Rows.Add, so a
        ' non-numeric price or rate fails before the grid is touched.
        AltroPrezzo = SchedaCliente.TextBox55.Text / (1 + (Int(SchedaCliente.ComboBox7.Text) / 100))
        AltroPrezzo1 = Math.Round(AltroPrezzo, 2, MidpointRounding.AwayFromZero)
        AltroPrezzo2 = Math.Round(AltroPrezzo, 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows.Add(1)
        Dim Descr As String = ""
        ' Each part is appended only when it is not empty. If TextBox11 is empty, the text starts
        ' with a space, giving "Montatura  Linea ..." with two spaces.
        If SchedaCliente.TextBox11.Text <> "" Then
            Descr = "Fornitore " & SchedaCliente.TextBox11.Text
        End If
        If SchedaCliente.TextBox12.Text <> "" Then
            Descr = Descr & " Linea " & SchedaCliente.TextBox12.Text
        End If
        If SchedaCliente.TextBox13.Text <> "" Then
            Descr = Descr & " Modello " & SchedaCliente.TextBox13.Text
        End If
        If SchedaCliente.TextBox16.Text <> "" Then
            Descr = Descr & " Colore " & SchedaCliente.TextBox16.Text
        End If
        ' Rows.Count - 1 addresses the row that was just appended, and every write below targets
        ' that row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox77.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Montatura " & Descr
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = AltroPrezzo1
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = AltroPrezzo2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox7.Text
        ' ComboBox3 is set to the same rate, so after several items it shows the rate of the last
        ' row added.
        ComboBox3.Text = SchedaCliente.ComboBox7.Text
        ' The discount cell starts at zero, written as text with a comma decimal separator. It is
        ' converted when the total formula subtracts it.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        ' Cell 5 is quantity times net unit price, for example 2 × 81.97 = 163.94.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Cell 8 is the net price plus tax minus discount, rounded to 2 decimals and then
        ' multiplied by quantity. For example, 81.97 + 81.97×0.22 = 100.0034, which rounds to
        ' 100.00, and ×2 gives 200.00. The rate here is taken from the text in cell 6, not the Int
        ' value used for the net price.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
' The handler only reports and logs the error. The Sub then returns normally, so
' CaricaDaSchedaCliente goes on to the next checkbox.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub
    ''' <summary>
    ''' Adds the right-lens row in the same way as the frame row. It uses the price in TextBox59,
    ''' the rate in ComboBox8 and the quantity in TextBox78, with the description looked up in
    ''' DettaglioLenteDX by the lens code in TextBox47.
    ''' </summary>
    Private Sub inseriscirigaLenteDX()
        On Error GoTo errHandler

        Dim AltroPrezzo As Double
        Dim AltroPrezzo1 As Double
        Dim AltroPrezzo2 As Double
        AltroPrezzo = SchedaCliente.TextBox59.Text / (1 + (Int(SchedaCliente.ComboBox8.Text) / 100))
        AltroPrezzo1 = Math.Round(AltroPrezzo, 2, MidpointRounding.AwayFromZero)
        AltroPrezzo2 = Math.Round(AltroPrezzo, 3, MidpointRounding.AwayFromZero)
        ' The caller closed the connection before calling this method, so it is normally reopened
        ' here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Counting first means the detail query is read only when a matching row exists. With no
        ' match, DescrLente stays empty and the description is just "Lente DX ".
        Dim StrSql = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=?"
        Dim objcommand As New System.Data.OleDb.OleDbCommand(StrSql, objConnection)
        objcommand.Parameters.AddWithValue("?", SchedaCliente.TextBox47.Text)
        Dim objReader As System.Data.OleDb.OleDbDataReader
        Dim Conteggio As Integer
        objReader = objcommand.ExecuteReader
        objReader.Read()
        ' The count comes back as an object and is converted to Integer by the assignment.
        Conteggio = objReader(0)
        objReader.Close()
        Dim DescrLente As String = ""
        Dim Fornitore As String = ""
        Dim Tipo As String = ""
        Dim Trattamento As String = ""
        Dim Colorazione As String = ""
        Dim Diametro As String = ""
        ' If several rows match, only the first one read is used for the description.
        If Conteggio > 0 Then
            StrSql = "SELECT Fornitore,TipoLente,Trattamento,Colorazione,Diametri FROM DettaglioLenteDX WHERE Lente=?"
            Dim objcommand2 As New System.Data.OleDb.OleDbCommand(StrSql, objConnection)
            objcommand2.Parameters.AddWithValue("?", SchedaCliente.TextBox47.Text)
            Dim objReader2 As System.Data.OleDb.OleDbDataReader
            objReader2 = objcommand2.ExecuteReader
            objReader2.Read()
            Fornitore = objReader2(0).ToString
            ' Empty fields are skipped. For example, Fornitore "A", an empty Tipo and Trattamento
            ' "B" give "A Trattamento B"; with an empty Fornitore, the text begins with a space.
            If Fornitore <> "" Then
                DescrLente = Fornitore
            End If
            Tipo = objReader2(1).ToString
            If Tipo <> "" Then
                DescrLente = DescrLente & " Tipo " & Tipo
            End If
            Trattamento = objReader2(2).ToString
            If Trattamento <> "" Then
                DescrLente = DescrLente & " Trattamento " & Trattamento
            End If
            Colorazione = objReader2(3).ToString
            If Colorazione <> "" Then
                DescrLente = DescrLente & " Colorazione " & Colorazione
            End If
            Diametro = objReader2(4).ToString
            If Diametro <> "" Then
                DescrLente = DescrLente & " Diametro " & Diametro
            End If
            objReader2.Close()
        End If
        ' The connection is closed before the grid is filled, because the rest of the method needs
        ' no database access.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox78.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente DX " & DescrLente
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = AltroPrezzo1
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = AltroPrezzo2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox8.Text
        ComboBox3.Text = SchedaCliente.ComboBox8.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
' This handler matches the one in inseriscirigaMontatura: it reports the error and returns, so the
' caller's remaining checkboxes are still processed.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

End Class
