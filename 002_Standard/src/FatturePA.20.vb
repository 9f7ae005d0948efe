' The optional sections and the amounts of the composer. The optional sections work in FatturePA
' and zFatturePA alike: the two forms have the same controls, and the handler of each form calls
' the Shared members here.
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
        Dim Campo As Func(Of String, Object) = Function(Nome) Modulo.Controls.Find(Nome, True)(0)
        Select Case Casella.Name
            Case "RadioButton1", "RadioButton2"
                Campo("TextBox13").Enabled = Campo("RadioButton1").Checked
                Campo("TextBox14").Enabled = Not Campo("RadioButton1").Checked
                Campo("TextBox15").Enabled = Not Campo("RadioButton1").Checked
            Case "CheckBox6", "CheckBox7", "CheckBox8"
                Campo("TextBox36").Enabled = Campo("CheckBox6").Checked Or Campo("CheckBox7").Checked Or Campo("CheckBox8").Checked
            Case "CheckBox12"
                Campo("TextBox92").Text = If(Casella.Checked, "SI", "")
            Case Else
                Campo(Sezioni(Casella.Name)).Enabled = Casella.Checked
                If Casella.Name = "CheckBox9" Then Campo("TextBox80").Text = If(Casella.Checked, "SI", "")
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
        If Casella.Name = "TextBox165" Then Modulo.Controls.Find("TextBox181", True)(0).Text = Casella.Text
    End Sub

End Class
