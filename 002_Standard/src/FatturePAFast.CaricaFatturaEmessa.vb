Imports System.Data.OleDb

' The quick composer of the 1.2 e-invoices: an issued invoice brought in (from FatturePA12 and
' FatturePR12) and the handlers of the price and cassa fields that nothing joined.
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An issued invoice (Fatture) brought in as a new e-invoice of the kind given (PA12 or PR12):
    ''' its date, customer and rows (net price Prez3, rate AliquotaIVA as a fraction), each row
    ''' typed in and added as the composer adds a saved one.
    ''' </summary>
    Friend Sub CaricaFatturaEmessa(ByVal IDFattura As Integer, ByVal Tipo As String)
        ResettaDocumento()
        If Tipo = "PA12" Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Cmd As New OleDbCommand("SELECT Giorno,Mese,Anno,RagSociale,Cognome,Nome,Piva,CF,Via,N,CAP,Città,Provincia FROM Fatture INNER JOIN ClienteFattura ON Fatture.ID=ClienteFattura.Fattura WHERE Fatture.ID=?", objConnection)
        Cmd.Parameters.AddWithValue("?", IDFattura)
        Dim rd As OleDbDataReader = Cmd.ExecuteReader()
        rd.Read()
        Dim Cliente As Object() = New Object(12) {}
        rd.GetValues(Cliente)
        rd.Close()
        DateTimePicker1.Value = New Date(Cliente(2), Cliente(1), Cliente(0))
        TextBox54.Text = If(Cliente(3).ToString <> "", Cliente(3).ToString, (Cliente(4) & " " & Cliente(5)).Trim)
        TextBox56.Text = If(Cliente(6).ToString <> "", Cliente(6).ToString, Cliente(7).ToString)
        TextBox63.Text = Cliente(8).ToString
        TextBox62.Text = Cliente(9).ToString
        TextBox61.Text = Cliente(10).ToString
        TextBox60.Text = Cliente(11).ToString
        TextBox59.Text = Cliente(12).ToString
        ComboBox7.SelectedItem = "IT"
        TextBox8.Text = "IT"
        CheckBox1.Checked = False
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Cmd = New OleDbCommand("SELECT Descrizione,Un,Quantità,Prez3,AliquotaIVA FROM ContenutoFattura WHERE Fattura=? ORDER BY ID", objConnection)
        Cmd.Parameters.AddWithValue("?", IDFattura)
        Dim Righe As New List(Of Object())
        rd = Cmd.ExecuteReader()
        While rd.Read()
            Dim Riga As Object() = New Object(4) {}
            rd.GetValues(Riga)
            Righe.Add(Riga)
        End While
        rd.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        For Each Riga As Object() In Righe
            TextBox156.Text = Riga(0).ToString
            TextBox158.Text = If(Riga(1).ToString <> "", Riga(1).ToString, "n")
            TextBox157.Text = ControlloDecimali(Riga(2))
            ComboBox4.SelectedItem = Math.Round(CDbl(Riga(4)) * 100).ToString
            TextBox5.Text = ControlloDecimali(Riga(3))
            TastoInserisciRigaLoad()
        Next
        TextBox156.Text = ""
        TextBox157.Text = "0,00"
        TextBox5.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Whether the price typed in includes VAT: the net price follows.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        TextBox5_TextChanged(sender, e)
    End Sub

    Private Sub ComboBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox5.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The VAT rate of the cassa previdenziale, as the XML writes it, and the totals with it.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        TextBox84.Text = NumeroConDecimali(ComboBox5.Text)
        AggiornaTotaliAssoluta()
    End Sub

End Class
