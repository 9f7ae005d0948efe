' The optional sections, the amounts and the code lists of the composer, in FatturePA and
' zFatturePA alike: the two forms have the same controls, and the handler of each form calls the
' Shared members here.
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ' Each section's tick and the panel of its fields (the stamp duty's: its amount).
    Private Shared ReadOnly Sezioni As New Dictionary(Of String, String) From {
        {"CheckBox1", "Panel13"}, {"CheckBox2", "Panel20"}, {"CheckBox3", "Panel16"}, {"CheckBox4", "Panel11"},
        {"CheckBox5", "Panel12"}, {"CheckBox9", "TextBox79"}, {"CheckBox10", "Panel21"}, {"CheckBox11", "Panel22"},
        {"CheckBox13", "Panel25"}, {"CheckBox14", "Panel26"}, {"CheckBox15", "Panel27"}, {"CheckBox16", "Panel28"},
        {"CheckBox17", "Panel29"}, {"CheckBox18", "Panel7"}, {"CheckBox19", "Panel18"}, {"CheckBox20", "Panel30"}}

    Private Sub Sezione_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox10.CheckedChanged, CheckBox11.CheckedChanged, CheckBox12.CheckedChanged, CheckBox13.CheckedChanged, CheckBox14.CheckedChanged, CheckBox15.CheckedChanged, CheckBox16.CheckedChanged, CheckBox17.CheckedChanged, CheckBox18.CheckedChanged, CheckBox19.CheckedChanged, CheckBox20.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        Sezione(Me, sender)
    End Sub

    ''' <summary>
    ''' A ticked section enables its fields: its Aggiungi button adds the rows that the XML and the
    ''' saved document are written from, and the Cedente Prestatore's own sections are read from
    ''' the tick. SpA, SApA and Srl enable the share capital; the stamp duty and art. 73 show "SI"
    ''' beside their tick (art. 73's box is what the general data keep). Persona Giuridica takes
    ''' the company name, Persona Fisica the name and surname, as the other parties' pairs do.
    ''' </summary>
    Public Shared Sub Sezione(ByVal Modulo As Form, ByVal Casella As Object)
        ' While the designer builds the form its ticks and fields already agree.
        If Not Modulo.IsHandleCreated Then Exit Sub
        Select Case Casella.Name
            Case "RadioButton1", "RadioButton2"
                Campo(Modulo, "TextBox13").Enabled = Campo(Modulo, "RadioButton1").Checked
                Campo(Modulo, "TextBox14").Enabled = Not Campo(Modulo, "RadioButton1").Checked
                Campo(Modulo, "TextBox15").Enabled = Not Campo(Modulo, "RadioButton1").Checked
            Case "CheckBox6", "CheckBox7", "CheckBox8"
                Campo(Modulo, "TextBox36").Enabled = Campo(Modulo, "CheckBox6").Checked Or Campo(Modulo, "CheckBox7").Checked Or Campo(Modulo, "CheckBox8").Checked
            Case "CheckBox12"
                Campo(Modulo, "TextBox92").Text = If(Casella.Checked, "SI", "")
            Case Else
                Campo(Modulo, Sezioni(Casella.Name)).Enabled = Casella.Checked
                If Casella.Name = "CheckBox9" Then Campo(Modulo, "TextBox80").Text = If(Casella.Checked, "SI", "")
        End Select
    End Sub

    Private Sub Importo_Leave(sender As Object, e As EventArgs) Handles TextBox163.Leave, TextBox164.Leave, TextBox165.Leave, TextBox169.Leave, TextBox177.Leave, TextBox180.Leave, TextBox165.TextChanged
        Importo(Me, sender)
    End Sub

    ''' <summary>
    ''' An amount is formatted as its neighbours are, by the composer's NumeroConDecimali; the
    ''' line's total, which its price works out, is its summary's taxable amount, as the line's
    ''' rate is the summary's rate.
    ''' </summary>
    Public Shared Sub Importo(ByVal Modulo As Object, ByVal Casella As TextBox)
        If Not Modulo.IsHandleCreated Then Exit Sub
        Casella.Text = Modulo.NumeroConDecimali(Casella.Text)
        If Casella.Name = "TextBox165" Then Campo(Modulo, "TextBox181").Text = Casella.Text
    End Sub

    Private Shared Function Campo(ByVal Modulo As Control, ByVal Nome As String) As Object
        Return Modulo.Controls.Find(Nome, True)(0)
    End Function

    Private Sub Codice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox12.KeyPress, ComboBox26.KeyPress, ComboBox27.KeyPress, ComboBox28.KeyPress, ComboBox29.KeyPress, ComboBox30.KeyPress
        Codice(Me, sender, e)
    End Sub

    ''' <summary>
    ''' The currency is typed in capitals, as the countries are; the lines, the VAT chargeability
    ''' and the payment terms take only their list's entries, the codes the XML is written with.
    ''' </summary>
    Public Shared Sub Codice(ByVal Modulo As Object, ByVal Casella As ComboBox, ByVal e As KeyPressEventArgs)
        If Casella.Name = "ComboBox12" Then e.KeyChar = Convert.ToChar(Modulo.Maius(Asc(e.KeyChar))) Else e.Handled = True
    End Sub

    Private Sub Scelta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox30.SelectedIndexChanged, ComboBox31.SelectedIndexChanged, ComboBox66.SelectedIndexChanged
        If sender Is ComboBox66 Then numerofattura() Else Pagamento(Me, sender)
    End Sub

    ''' <summary>
    ''' The payment terms picked show their meaning beside them (in FatturePAFast's words); the
    ''' method picked ("MP05 bonifico") gives its code to the hidden box the payment row keeps.
    ''' (A numbering picked gives the next invoice number of its series: numerofattura.)
    ''' </summary>
    Public Shared Sub Pagamento(ByVal Modulo As Control, ByVal Casella As ComboBox)
        If Casella.Name = "ComboBox30" Then
            Campo(Modulo, "TextBox93").Text = If(Casella.SelectedIndex < 0, "", {"Pagamento a rate", "Pagamento completo", "Anticipo"}(Casella.SelectedIndex))
        Else
            Campo(Modulo, "TextBox125").Text = Strings.Left(Casella.Text, 4)
        End If
    End Sub

End Class
