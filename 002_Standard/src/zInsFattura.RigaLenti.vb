' Adds invoice rows to DataGridView1 from values read off the zSchedaCliente form, one method per
' item kind: a left spectacle lens, two contact lenses and a contact lens solution. Each method
' turns a VAT-inclusive price into a net unit price, fills one new row, and then works out that
' row's totals from its own cells. Only the spectacle lens method reads the database, using the
' shared objConnection to build a description from DettaglioLenteSX. Each method shows a message
' box and appends to Error.log when a step fails. The two TextChanged handlers show or hide one
' group of controls depending on which of three text boxes are filled.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.IO
Partial Public Class zInsFattura
  Inherits System.Windows.Forms.Form

  Private Sub inseriscirigaLenteSX()

    ' Normal flow also falls through into ErrorHandler, where Err.Number is 0, so the handler
    ' block acts only after a failure.
    On Error GoTo ErrorHandler

    Dim sconto As Double
    Dim scontoR1 As Double
    ' Removes VAT from the gross price, so 100 at 22% gives 100 / 1.22 = 81.967. Int truncates a
    ' fractional rate, so 22.5 counts as 22. Empty or non-numeric text raises an error before the
    ' row is added.
    sconto = zSchedaCliente.TextBox62.Text / (1 + (Int(zSchedaCliente.ComboBox9.Text) / 100))
    Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    ' Cell 4 gets the 2-decimal value and cell 9 the 3-decimal one; both are rounded from the same
    ' unrounded quotient, so 81.96721 gives 81.97 and 81.967.
    scontoR1 = Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero)
    ' The connection is opened only when it is closed, so a connection that is already open is
    ' reused.
    If objConnection.State = ConnectionState.Closed Then
      objConnection.Open()
    End If
    Dim conta As Integer
    ' The count query runs first so that the detail query is read only when a row exists; an
    ' unknown lens leaves the detail empty, and cell 3 is then just "Lente SX ".
    Dim Query = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
    Dim command As MySqlCommand = New MySqlCommand(Query, objConnection)
    command.Parameters.AddWithValue("@Lente", zSchedaCliente.TextBox48.Text)
    Dim reader As MySqlDataReader
    reader = command.ExecuteReader
    reader.Read()
    ' The count(*) value is stored in an Integer.
    conta = reader.Item(0)
    reader.Close()
    Dim dettagliolenteSX As String = ""
    Dim Fornitore As String = ""
    Dim TipoLente As String = ""
    Dim Trattamento As String = ""
    Dim Colorazione As String = ""
    Dim Diametri As String = ""
    If conta > 0 Then
      Query = "SELECT Fornitore,TipoLente,Trattamento,Colorazione,Diametri" & _
              " FROM DettaglioLenteSX WHERE Lente=@Lente"
      command = New MySqlCommand(Query, objConnection)
      command.Parameters.AddWithValue("@Lente", zSchedaCliente.TextBox48.Text)
      ' When several rows share the same Lente, only the first one read is used.
      reader = command.ExecuteReader
      reader.Read()
      ' A DBNull column turns into an empty string through ToString, so null columns are skipped
      ' just like empty ones.
      Fornitore = reader.Item(0).ToString
      If Fornitore <> "" Then
        dettagliolenteSX = Fornitore
      End If
      TipoLente = reader.Item(1).ToString
      If TipoLente <> "" Then
        ' Each label carries its own leading space, so Fornitore "X", an empty TipoLente and
        ' Trattamento "Y" give "X Trattamento Y"; an empty Fornitore makes the text start with a
        ' space.
        dettagliolenteSX = dettagliolenteSX & " Tipo " & TipoLente
      End If
      Trattamento = reader.Item(2).ToString
      If Trattamento <> "" Then
        dettagliolenteSX = dettagliolenteSX & " Trattamento " & Trattamento
      End If
      Colorazione = reader.Item(3).ToString
      If Colorazione <> "" Then
        dettagliolenteSX = dettagliolenteSX & " Colorazione " & Colorazione
      End If
      Diametri = reader.Item(4).ToString
      If Diametri <> "" Then
        dettagliolenteSX = dettagliolenteSX & " Diametro " & Diametri
      End If
      reader.Close()

    End If

    ' The connection is closed before any grid work, even when it was already open before this
    ' method ran.
    If objConnection.State = ConnectionState.Open Then
      objConnection.Close()
    End If


    ' Every write below targets Rows.Count - 1, which must be the row added here, so nothing may
    ' add or sort rows in between.
    DataGridView1.Rows.Add(1)
    ' Row layout: cell 1 holds the count, cell 3 the description, cell 4 the net unit price, cell
    ' 5 the net line total, cell 6 the VAT rate, cell 7 a per-unit deduction, cell 8 the gross
    ' line total and cell 9 the 3-decimal net price.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox80.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente SX " & dettagliolenteSX
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = scontoR1
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = sconto
    ' The rate text is stored as it is, and ComboBox3 is set to the rate of the row that was just
    ' added.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = zSchedaCliente.ComboBox9.Text
    ComboBox3.Text = zSchedaCliente.ComboBox9.Text
    ' Cell 7 is subtracted from the gross unit price in the line-8 formula, and here it is set to
    ' zero written with a decimal comma.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
    ' The text in cells 1 and 4 is converted late-bound before multiplying, so a count of 2 with a
    ' price of 81.97 gives 163.94.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
    ' Only the gross unit price is rounded, before it is multiplied by the count: 81.97 at 22%
    ' gives 100.0034, which rounds to 100.00, and 2 units give 200.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

ErrorHandler:
    If Err.Number <> 0 Then
      MsgBox(("Unexpected error" & Err.Number.ToString + " in Form " _
                            & Me.Name.ToString + vbCr & vbLf + _
                            "Contattare il Fornitore del Software per segnalare l'errore."))
      ' Appends one line with day/month/year, hour:minute, the error number, Err.Erl, the form
      ' name and the description to Error.log in the application's startup folder.
      File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
    End If

  End Sub

  Private Sub inseriscirigaLACDX()

    On Error GoTo ErrorHandler

    Dim sconto As Double
    Dim scontoR1 As Double

    ' Works like the spectacle lens row but with no database lookup: the price comes from
    ' TextBox65, the rate from ComboBox10 and the count from TextBox81.
    sconto = zSchedaCliente.TextBox65.Text / (1 + (Int(zSchedaCliente.ComboBox10.Text) / 100))
    Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    scontoR1 = Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero)
    DataGridView1.Rows.Add(1)
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox81.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
    ' The description joins TextBox72 and TextBox71 with " - ".
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente a Contatto " & zSchedaCliente.TextBox72.Text & " - " & zSchedaCliente.TextBox71.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = scontoR1
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = sconto
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = zSchedaCliente.ComboBox10.Text
    ComboBox3.Text = zSchedaCliente.ComboBox10.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

ErrorHandler:
    If Err.Number <> 0 Then
      ' Every insert method here uses the same handler, so a failure shows the form name and
      ' writes the same log format.
      MsgBox(("Unexpected error" & Err.Number.ToString + " in Form " _
                            & Me.Name.ToString + vbCr & vbLf + _
                            "Contattare il Fornitore del Software per segnalare l'errore."))
      File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
    End If
  End Sub

  Private Sub inseriscirigaLACSX()

    On Error GoTo ErrorHandler

    Dim sconto As Double
    Dim scontoR1 As Double

    ' Same steps as the other contact lens row, using TextBox66 for the price, ComboBox11 for the
    ' rate and TextBox82 for the count.
    sconto = zSchedaCliente.TextBox66.Text / (1 + (Int(zSchedaCliente.ComboBox11.Text) / 100))
    Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    scontoR1 = Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero)
    DataGridView1.Rows.Add(1)
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox82.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
    ' The description comes from TextBox61 and TextBox60.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente a Contatto " & zSchedaCliente.TextBox61.Text & " - " & zSchedaCliente.TextBox60.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = scontoR1
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = sconto
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = zSchedaCliente.ComboBox11.Text
    ComboBox3.Text = zSchedaCliente.ComboBox11.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

ErrorHandler:
    If Err.Number <> 0 Then
      MsgBox(("Unexpected error" & Err.Number.ToString + " in Form " _
                            & Me.Name.ToString + vbCr & vbLf + _
                            "Contattare il Fornitore del Software per segnalare l'errore."))
      File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
    End If
  End Sub

  Private Sub inseriscirigaLiquido()

    On Error GoTo ErrorHandler

    Dim sconto As Double
    Dim scontoR1 As Double

    ' The rate is fixed at 4% and not read from a combo box, so 10.40 gives 10.40 / 1.04 = 10.00.
    sconto = CDbl(zSchedaCliente.TextBox70.Text) / 1.04
    Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    scontoR1 = Math.Round(sconto, 2, MidpointRounding.AwayFromZero)
    sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero)
    DataGridView1.Rows.Add(1)
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = zSchedaCliente.TextBox83.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Soluzione Per lenti a contatto " & zSchedaCliente.TextBox74.Text & " Tipo " & zSchedaCliente.TextBox75.Text
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = scontoR1
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = sconto
    ' The fixed "4" has to match the divisor above, or the gross total in cell 8 will not give
    ' back the entered price: 10.00 plus 4% is 10.40 per unit.
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = "4"
    ComboBox3.Text = "4"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

ErrorHandler:
    If Err.Number <> 0 Then
      MsgBox(("Unexpected error" & Err.Number.ToString + " in Form " _
                            & Me.Name.ToString + vbCr & vbLf + _
                            "Contattare il Fornitore del Software per segnalare l'errore."))
      File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
    End If
  End Sub

  Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
    ' Typed characters are discarded, so the value can change only by picking from the list.
    e.Handled = True
  End Sub

  Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
    ' Every selection change calls numerofattura, including changes made in code.
    numerofattura()
  End Sub

  Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
    ' And evaluates every comparison; the control group is shown only when TextBox20, TextBox19
    ' and TextBox21 all hold text.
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
  End Sub

  Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
    ' Uses the same three-way check as the TextBox20 handler, so editing either box gives the same
    ' visibility and radio choice.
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
  End Sub


End Class
