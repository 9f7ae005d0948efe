Imports System.Data.Common

' The optional sections, the amounts and code lists, the Cedente Prestatore's saved header and the
' help of the header's tabs, in FatturePA and zFatturePA alike: the two composers have the same
' controls, and the handler of each form calls the Shared members here.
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

    Private Sub IntestazioneCP_Click(sender As Object, e As EventArgs) Handles Button24.Click, Button25.Click, Button26.Click, Button27.Click
        If sender Is Button25 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            CaricaDatiIntestazioneCP()
        Else
            IntestazioneCP(Me, objConnection, sender.Text)
        End If
    End Sub

    ' The Cedente Prestatore's controls in the order of FtPAIntestazioneCP's columns after its ID,
    ' as CaricaDatiIntestazioneCP reads them back (the seat's country is column 20).
    Private Shared ReadOnly CampiCP As String() = {"ComboBox2", "TextBox11", "TextBox12", "RadioButton1", "TextBox13", "TextBox14", "TextBox15", "TextBox16", "TextBox17", "TextBox18",
        "TextBox19", "TextBox20", "TextBox21", "ComboBox61", "TextBox23", "TextBox24", "TextBox25", "TextBox26", "TextBox27", "ComboBox3", "CheckBox4", "TextBox28", "TextBox29",
        "TextBox30", "TextBox31", "TextBox32", "CheckBox5", "TextBox34", "TextBox35", "CheckBox6", "CheckBox7", "CheckBox8", "TextBox36", "ComboBox4", "ComboBox5", "TextBox37",
        "TextBox38", "TextBox39", "TextBox40"}

    ''' <summary>
    ''' The buttons of the Cedente Prestatore's header, by their words: Salva keeps it in
    ''' FtPAIntestazioneCP in place of the one kept (the composers read the first row), Carica
    ''' brings it back (FatturePA's own CaricaDatiIntestazioneCP does it on the Access file),
    ''' Svuota empties the fields, Elimina removes the one kept. A tick is kept as "SI" or "NO".
    ''' </summary>
    Public Shared Sub IntestazioneCP(ByVal Modulo As Form, ByVal Connessione As DbConnection, ByVal Pulsante As String)
        If Pulsante = "Svuota" Then
            For Each Nome As String In CampiCP
                If TypeOf Campo(Modulo, Nome) Is ButtonBase Then Campo(Modulo, Nome).Checked = (Nome = "RadioButton1") Else Campo(Modulo, Nome).Text = ""
            Next
            Exit Sub
        End If
        If Pulsante = "Elimina" AndAlso MsgBox("Eliminare i dati salvati del Cedente Prestatore?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If Connessione.State = ConnectionState.Closed Then Connessione.Open()
        Dim Comando As DbCommand = Connessione.CreateCommand()
        If Pulsante = "Carica" Then
            Comando.CommandText = "SELECT * FROM FtPAIntestazioneCP"
            Dim Lettore As DbDataReader = Comando.ExecuteReader()
            If Lettore.Read() Then
                For i As Integer = 0 To CampiCP.Length - 1
                    Dim Casella As Object = Campo(Modulo, CampiCP(i))
                    If i = 3 Then
                        Campo(Modulo, If(Lettore(i + 1).ToString = "SI", "RadioButton1", "RadioButton2")).Checked = True
                    ElseIf TypeOf Casella Is CheckBox Then
                        Casella.Checked = (Lettore(i + 1).ToString = "SI")
                    Else
                        Casella.Text = Lettore(i + 1).ToString
                    End If
                Next
                MsgBox("Dati Caricati.", MsgBoxStyle.Information)
            Else
                MsgBox("Non risultano savati Dati di intestazione del Cedente Prestatore.", MsgBoxStyle.Exclamation)
            End If
            Lettore.Close()
        Else
            Comando.CommandText = "DELETE FROM FtPAIntestazioneCP"
            Comando.ExecuteNonQuery()
            If Pulsante = "Salva" Then
                Comando.CommandText = "INSERT INTO FtPAIntestazioneCP VALUES (1" & String.Concat(CampiCP.Select(Function(Nome, i) ",@p" & i)) & ")"
                For i As Integer = 0 To CampiCP.Length - 1
                    Dim Valore As DbParameter = Comando.CreateParameter()
                    Dim Casella As Object = Campo(Modulo, CampiCP(i))
                    Valore.ParameterName = "@p" & i
                    Valore.Value = If(TypeOf Casella Is ButtonBase, If(Casella.Checked, "SI", "NO"), Casella.Text)
                    Comando.Parameters.Add(Valore)
                Next
                Comando.ExecuteNonQuery()
            End If
            MsgBox(If(Pulsante = "Salva", "Dati Salvati.", "Dati Eliminati."), MsgBoxStyle.Information)
        End If
        Connessione.Close()
    End Sub

    Private Sub Aiuto_Click(sender As Object, e As EventArgs) Handles Button29.Click, Button55.Click, Button56.Click, Button57.Click, Button58.Click
        Aiuto(toolTip1, sender)
    End Sub

    ''' <summary>
    ''' Help on a tab of the header: the tips of its fields, as they show when pointed at.
    ''' </summary>
    Public Shared Sub Aiuto(ByVal Suggerimenti As ToolTip, ByVal Pulsante As Control)
        Dim Testi As New List(Of String), DaVedere As New Stack(Of Control)({Pulsante.Parent})
        Do While DaVedere.Count > 0
            For Each Casella As Control In DaVedere.Pop().Controls
                DaVedere.Push(Casella)
                If Suggerimenti.GetToolTip(Casella) <> "" Then Testi.Add(Suggerimenti.GetToolTip(Casella))
            Next
        Loop
        MsgBox(String.Join(vbCrLf & vbCrLf, Testi), MsgBoxStyle.Information)
    End Sub

End Class
