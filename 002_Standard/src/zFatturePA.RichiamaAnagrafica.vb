Imports MySql.Data.MySqlClient

' The handlers of zFatturePA's controls that nothing joined, as FatturePA has them: the general
' data's button, the customer picked from the Anagrafica, the transmission and seat countries and
' the timed preview.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        InsericiDatiGenerali()
    End Sub

    ''' <summary>
    ''' The customer picked from the list (CLIENTE holds the Anagrafica ID of each entry) fills the
    ''' Cessionario Committente: a company name makes it a Persona Giuridica. Picked from the same
    ''' list as the transmitter (ComboBox67), its tax code, else its VAT number, is the transmitter's.
    ''' </summary>
    Private Sub ComboBox68_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox68.SelectedIndexChanged, ComboBox67.SelectedIndexChanged
        Dim Scelta As ComboBox = sender
        If Scelta.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New MySqlCommand("SELECT RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia FROM Anagrafica WHERE ID=@ID", objConnection)
        cmd.Parameters.AddWithValue("@ID", CLIENTE(Scelta.SelectedIndex))
        Dim rd As MySqlDataReader = cmd.ExecuteReader()
        rd.Read()
        If Scelta Is ComboBox67 Then
            TextBox3.Text = If(rd(3).ToString <> "", rd(3).ToString, rd(4).ToString)
        Else
            TextBox54.Text = rd(0).ToString : TextBox52.Text = rd(1).ToString : TextBox53.Text = rd(2).ToString
            TextBox55.Text = rd(3).ToString : TextBox56.Text = rd(4).ToString
            TextBox63.Text = rd(5).ToString : TextBox62.Text = rd(6).ToString : TextBox61.Text = rd(7).ToString
            TextBox60.Text = rd(8).ToString : TextBox59.Text = rd(9).ToString
            If TextBox54.Text <> "" Then RadioButton5.Checked = True Else RadioButton6.Checked = True
        End If
        rd.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        VARCombobox1 = ComboBox1.Text
        TextBox1.Text = RicavaPaese(ComboBox1.Text)
    End Sub

    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        VARCombobox3 = ComboBox3.Text
    End Sub

    ''' <summary>
    ''' While CheckBox24 keeps the timer on, the previews are worked out in the background and the
    ''' last ones shown.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
        TextBox2.Text = VARTextbox2
        TextBox172.Text = VARTextbox172
    End Sub

End Class
