' Edits one electronic invoice on a form. Choosing the PA or private transmission kind sets
' TipoTrasmissione, which also picks the database tables used when saving. Header boxes turn red
' when a required value is missing or malformed, and almost every change rebuilds the preview
' through VisualizzazioneXML. Adding a line runs ControlloRiga, then ScriviRiga into
' DataGridView1, then the totals and two-decimal formatting, and finally the cassa and withholding
' amounts, which are worked out from the sum of column 5. Saving runs through SalvaFtPR, which
' calls Inserisci once per table on the shared objConnection and links each row to the invoice ID
' returned by the first insert.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Security.Permissions

Partial Public Class FatturePAFast
    Inherits Form

    ''' <summary>
    ''' The PA kind sets TipoTrasmissione to "PA12" and allows a 6-character recipient code. The
    ''' 7-zero private placeholder, or an empty box, becomes 999999, so a real code the user typed
    ''' is kept. EsiIVA is set to "S" only after the preview, document and number calls, so those
    ''' calls still see the previous EsiIVA. MaxLength limits only typing, so a longer code already
    ''' in the box stays until it is edited.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TipoTrasmissione = "PA12"
            TextBox6.MaxLength = 6
            If TextBox6.Text = "0000000" Or TextBox6.Text = "" Then TextBox6.Text = "999999"
            VisualizzazioneXML()
            DocumentoAttuale()
            numerofattura()
            EsiIVA = "S"
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the PA handler for private customers: kind "PR12", a 7-character code, 999999
    ''' or an empty box becomes 0000000, and EsiIVA becomes "I", which SalvaFtPR writes as each
    ''' line's EsigibilitaIVA.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            TipoTrasmissione = "PR12"
            TextBox6.MaxLength = 7
            If TextBox6.Text = "999999" Or TextBox6.Text = "" Then TextBox6.Text = "0000000"
            VisualizzazioneXML()
            DocumentoAttuale()
            numerofattura()
            EsiIVA = "I"
        End If

    End Sub

    ''' <summary>
    ''' Required seller fields turn red while empty and white once filled. TextBox23 is saved as
    ''' IndirizzoCP, and the check runs before the preview is rebuilt.
    ''' </summary>
    Private Sub TextBox23_TextChanged(sender As Object, e As EventArgs) Handles TextBox23.TextChanged
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox24 is saved as CivicoCP and has no required-value check, so it only refreshes the
    ''' preview.
    ''' </summary>
    Private Sub TextBox24_TextChanged(sender As Object, e As EventArgs) Handles TextBox24.TextChanged

        VisualizzazioneXML()

    End Sub

    ''' <summary>
    ''' TextBox25 is saved as the seller's CAPCP and is flagged red only when empty; its length is
    ''' not checked.
    ''' </summary>
    Private Sub TextBox25_TextChanged(sender As Object, e As EventArgs) Handles TextBox25.TextChanged
        If TextBox25.Text = "" Then
            TextBox25.BackColor = Color.Red
        Else
            TextBox25.BackColor = Color.White
        End If

        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox27 is saved as the seller's ProvinciaCP.
    ''' </summary>
    Private Sub TextBox27_TextChanged(sender As Object, e As EventArgs) Handles TextBox27.TextChanged
        If TextBox27.Text = "" Then
            TextBox27.BackColor = Color.Red
        Else
            TextBox27.BackColor = Color.White
        End If

        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox26 is saved as the seller's ComuneCP.
    ''' </summary>
    Private Sub TextBox26_TextChanged(sender As Object, e As EventArgs) Handles TextBox26.TextChanged
        If TextBox26.Text = "" Then
            TextBox26.BackColor = Color.Red
        Else
            TextBox26.BackColor = Color.White
        End If

        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox3 becomes IDCodiceCP and part of the XML file name. It passes only at exactly 11
    ''' characters, so 10 or 12 turn it red. IntestatarioDaInserire is also written by TextBox13's
    ''' handler, so the flag reflects whichever of the two boxes changed last.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        If TextBox3.Text = "" Or TextBox3.TextLength <> 11 Then
            TextBox3.BackColor = Color.Red
            IntestatarioDaInserire = 1
        Else
            TextBox3.BackColor = Color.White
            IntestatarioDaInserire = 0
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The seller's name (DenominazioneCP) sets the same IntestatarioDaInserire flag as TextBox3,
    ''' to 1 when empty and 0 otherwise.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        If TextBox13.Text = "" Then
            TextBox13.BackColor = Color.Red
            IntestatarioDaInserire = 1
        Else
            TextBox13.BackColor = Color.White
            IntestatarioDaInserire = 0
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox4 is ProgressivoInvio and the file-name suffix. "0012" (4 characters) and "NNNNN" are
    ''' red, while "00012" is white.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Text = "NNNNN" Or TextBox4.TextLength < 5 Then
            TextBox4.BackColor = Color.Red
        Else
            TextBox4.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The customer code is accepted at 11 or 16 characters only. SalvaFtPR stores a 16-character
    ''' code as CodiceFiscaleCC and any other as IDCodiceCC, so a 12-character entry is red here.
    ''' </summary>
    Private Sub TextBox56_TextChanged(sender As Object, e As EventArgs) Handles TextBox56.TextChanged
        If TextBox56.Text = "" Or (TextBox56.TextLength <> 11 And TextBox56.TextLength <> 16) Then
            TextBox56.BackColor = Color.Red
        Else
            TextBox56.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox54 is the customer's DenominazioneCC.
    ''' </summary>
    Private Sub TextBox54_TextChanged(sender As Object, e As EventArgs) Handles TextBox54.TextChanged
        If TextBox54.Text = "" Then
            TextBox54.BackColor = Color.Red
        Else
            TextBox54.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The check needs only an "@" somewhere in the text, so "a@" passes. The value is saved as PEC
    ''' in the transmission data.
    ''' </summary>
    Private Sub TextBox209_TextChanged(sender As Object, e As EventArgs) Handles TextBox209.TextChanged
        If TextBox209.Text = "" Or Not TextBox209.Text.Contains("@") Then
            TextBox209.BackColor = Color.Red
        Else
            TextBox209.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox63 is the customer's IndirizzoCC.
    ''' </summary>
    Private Sub TextBox63_TextChanged(sender As Object, e As EventArgs) Handles TextBox63.TextChanged
        If TextBox63.Text = "" Then
            TextBox63.BackColor = Color.Red
        Else
            TextBox63.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox62 is saved as CivicoCC and, like the seller's civic number, is optional.
    ''' </summary>
    Private Sub TextBox62_TextChanged(sender As Object, e As EventArgs) Handles TextBox62.TextChanged

        VisualizzazioneXML()


    End Sub

    ''' <summary>
    ''' TextBox61 is the customer's CAPCC.
    ''' </summary>
    Private Sub TextBox61_TextChanged(sender As Object, e As EventArgs) Handles TextBox61.TextChanged
        If TextBox61.Text = "" Then
            TextBox61.BackColor = Color.Red
        Else
            TextBox61.BackColor = Color.White
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox59 is the customer's ProvCC.
    ''' </summary>
    Private Sub TextBox59_TextChanged(sender As Object, e As EventArgs) Handles TextBox59.TextChanged
        If TextBox59.Text = "" Then
            TextBox59.BackColor = Color.Red
        Else
            TextBox59.BackColor = Color.White
        End If

        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' TextBox60 is the customer's ComuneCC.
    ''' </summary>
    Private Sub TextBox60_TextChanged(sender As Object, e As EventArgs) Handles TextBox60.TextChanged
        If TextBox60.Text = "" Then
            TextBox60.BackColor = Color.Red
        Else
            TextBox60.BackColor = Color.White
        End If

        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The unit (TextBox158, grid column 0) and the description (TextBox156, column 3) must contain
    ''' something other than spaces. For quantity and price, dots become commas before IsNumeric,
    ''' which is the same replacement ScriviRiga makes before converting them to Double, so this
    ''' check matches what will be parsed.
    ''' </summary>
    Private Function ControlloRiga() As Boolean
        If TextBox156.Text.Replace(" ", "") = "" Then Return False
        If TextBox158.Text.Replace(" ", "") = "" Then Return False
        If IsNumeric(TextBox157.Text.Replace(".", ",")) = False Then Return False
        If IsNumeric(TextBox5.Text.Replace(".", ",")) = False Then Return False
        Return True
    End Function


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TastoInserisciRiga()
    End Sub

    ''' <summary>
    ''' The order matters here. ControllaCassa and ControllaRitenuta sum column 5 over all rows, so
    ''' the new row must already be written and totalled before they run. The preview is rebuilt
    ''' last, from the final values. Invalid data stops everything with a warning and nothing is
    ''' added.
    ''' </summary>
    Public Sub TastoInserisciRiga()
        If ControlloRiga() = False Then MsgBox("Dati non validi, ricontrollare i dati della riga da inserire.", MsgBoxStyle.Exclamation) : Exit Sub
        InserimentoRiga()
        ControllaCassa()
        ControllaRitenuta()
        VisualizzazioneXML()
        MsgBox("Riga Inserita.", MsgBoxStyle.Information)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Public and silent: this does no validation, so any caller must check ControlloRiga first.
    ''' sistemadecimali runs after the totals because it pads both the last row and the totals in
    ''' DataGridView2 and DataGridView3.
    ''' </summary>
    Public Sub InserimentoRiga()
        inserisciriga()
        AggiornaTotaliAssoluta()
        sistemadecimali()
    End Sub


    ''' <summary>
    ''' This edits the selected row instead of adding one. After success the button hides itself, so
    ''' it is visible only while a row edit is offered.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If ControlloRiga() = False Then MsgBox("Dati non validi, ricontrollare i dati della riga da inserire.", MsgBoxStyle.Exclamation) : Exit Sub
        ModRiga()
        VisualizzazioneXML()
        MsgBox("Riga Modificata.", MsgBoxStyle.Information)
        Button10.Visible = False
        Exit Sub
    End Sub


    ''' <summary>
    ''' sistemadecimaliMOD formats only the selected row's cells 4, 5, 7 and 8, not the totals
    ''' grids.
    ''' </summary>
    Private Sub ModRiga()
        modificariga()
        AggiornaTotaliAssoluta()
        sistemadecimaliMOD()
    End Sub

    ''' <summary>
    ''' For a loaded invoice (FatturaCaricata = 1), the year must stay equal to TextBox147. The
    ''' picker is reset from TextBox74's yyyy-MM-dd text rearranged as dd/MM/yyyy, for example
    ''' "2023-04-07" becomes "07/04/2023". Setting Value raises this handler again; that pass clears
    ''' the year check and redoes the rest, so the outer call simply exits.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

        If FatturaCaricata = 1 Then
            If DateTimePicker1.Value.Year <> TextBox147.Text Then
                MsgBox("Non è possibile modificare l'anno d'emissione del documento.", MsgBoxStyle.Exclamation)
                DateTimePicker1.Value = TextBox74.Text.Substring(8, 2) & "/" & TextBox74.Text.Substring(5, 2) & "/" & TextBox74.Text.Substring(0, 4)
                Exit Sub
            End If
        End If

        ' The string is converted to a Date for the comparison. Any date before 1 January 2017 is
        ' replaced with today and a warning is shown.
        If DateTimePicker1.Value < "01/01/2017" Then
            DateTimePicker1.Value = Date.Today
            MsgBox("Attenzione! Per fatture precedenti al 01/01/2017 si deve utilizzare la fatturazione v.1.1", MsgBoxStyle.Exclamation)
        End If

        ' Month and day are padded by hand to two digits, so 5 March 2024 gives "2024-03-05" in
        ' TextBox74, the form in which SalvaFtPR saves the date. TextBox147 takes the new year
        ' before the document and number are refreshed.
        Dim MeseMOD As String = ""
        Dim GIornoMOD As String = ""
        If DateTimePicker1.Value.Month < 10 Then MeseMOD = "0"
        If DateTimePicker1.Value.Day < 10 Then GIornoMOD = "0"
        TextBox74.Text = DateTimePicker1.Value.Year & "-" & MeseMOD & DateTimePicker1.Value.Month & "-" & GIornoMOD & DateTimePicker1.Value.Day

        TextBox147.Text = DateTimePicker1.Value.Year


        DocumentoAttuale()

        numerofattura()
        VisualizzazioneXML()
    End Sub



    ''' <summary>
    ''' Swallowing every key forces the rate to be picked from the list. ScriviRiga converts
    ''' ComboBox4's text with CDbl, and the totals code matches it against Principale.IVA1..IVA4.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Ignora Inserimento
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox166 shows the chosen rate with ".00" appended, so "22" becomes "22.00". Any exception
    ''' from copying the price or from ScopropoIVA is swallowed.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        TextBox166.Text = ComboBox4.Text & ".00"
        Try

            TextBox162.Text = TextBox5.Text.Replace(".", ",")
            ScopropoIVA()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Pads the last row's cells 4, 5, 7 and 8 to two decimals after a comma. One comma followed by
    ''' one digit gets "0", a trailing comma gets "00", no comma gets ",00", and a longer decimal
    ''' part is left as it is. So "12,5" becomes "12,50", "12" becomes "12,00", and "12,345" is
    ''' unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        Dim decimali As Object = ""
        Dim TGenericoSD As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(TGenericoSD, ",")) = 1 Then
            If TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 2 Then
                decimali = "0"
            ElseIf TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TGenericoSD & decimali


        ' Cells 5 and 8 hold Doubles written by ScriviRiga, so they are turned into text and their
        ' dots into commas before padding. Cells 4 and 7 are padded as they stand; cell 7 holds
        ' the integer 0, which becomes "0,00".
        TGenericoSD = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value.ToString.Replace(".", ",")
        decimali = ""
        If UBound(Split(TGenericoSD, ",")) = 1 Then
            If TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 2 Then
                decimali = "0"
            ElseIf TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = TGenericoSD & decimali

        TGenericoSD = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimali = ""
        If UBound(Split(TGenericoSD, ",")) = 1 Then
            If TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 2 Then
                decimali = "0"
            ElseIf TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = TGenericoSD & decimali
        TGenericoSD = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value.ToString.Replace(".", ",")
        decimali = ""
        If UBound(Split(TGenericoSD, ",")) = 1 Then
            If TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 2 Then
                decimali = "0"
            ElseIf TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TGenericoSD & decimali

        ' The same padding runs over the four rate rows of DataGridView2 (columns 0, 2 and 3,
        ' skipping column 1) and the two cells of DataGridView3 row 0. Every branch sets
        ' decimali2, so no value carries over between cells.
        Dim decimali2 As Object = ""
        Dim TGenericoSD2 As String = ""

        For i = 0 To 3
            For y = 0 To 3
                If y <> 1 Then
                    TGenericoSD2 = DataGridView2.Rows(i).Cells(y).Value
                    decimali = ""
                    If UBound(Split(TGenericoSD2, ",")) = 1 Then
                        If TGenericoSD2.LastIndexOf(",") = TGenericoSD2.Length - 2 Then
                            decimali2 = "0"
                        ElseIf TGenericoSD2.LastIndexOf(",") = TGenericoSD2.Length - 1 Then
                            decimali2 = "00"
                        Else
                            decimali2 = ""
                        End If
                    Else
                        decimali2 = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(y).Value = TGenericoSD2 & decimali2
                End If
            Next y
        Next

        For i = 0 To 1
            TGenericoSD2 = DataGridView3.Rows(0).Cells(i).Value
            decimali = ""
            If UBound(Split(TGenericoSD2, ",")) = 1 Then
                If TGenericoSD2.LastIndexOf(",") = TGenericoSD2.Length - 2 Then
                    decimali2 = "0"
                ElseIf TGenericoSD2.LastIndexOf(",") = TGenericoSD2.Length - 1 Then
                    decimali2 = "00"
                Else
                    decimali2 = ""
                End If
            Else
                decimali2 = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = TGenericoSD2 & decimali2
        Next

    End Sub

    ''' <summary>
    ''' With no lines, all totals are reset to "0,00". Otherwise the last row's cells 5, 7 and 8 are
    ''' added into the DataGridView2 row whose rate matches ComboBox4: IVA1 to IVA4 select rows 0 to
    ''' 3, and a rate matching none falls to row 0. Cells 7 and 8 are also added into
    ''' DataGridView3's two cells. Each text has dots turned into commas, and multiplying by 1 turns
    ''' the text into a number.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Errore
        Dim aliquota As Integer = 0

        If DataGridView1.Rows.Count = 0 Then
            For i = 0 To 3
                DataGridView2.Rows(i).Cells(0).Value = "0,00"
                DataGridView2.Rows(i).Cells(2).Value = "0,00"
                DataGridView2.Rows(i).Cells(3).Value = "0,00"
            Next
            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"
            Exit Sub
        End If

        Dim tipocombo = 0

        aliquota = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value.ToString.Replace(".", ",")

        Select Case ComboBox4.Text
            Case Principale.IVA1.Text
                tipocombo = 0
            Case Principale.IVA2.Text
                tipocombo = 1
            Case Principale.IVA3.Text
                tipocombo = 2
            Case Principale.IVA4.Text
                tipocombo = 3
        End Select

        DataGridView2.Rows(tipocombo).Cells(0).Value = ((((DataGridView2.Rows(tipocombo).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value.ToString.Replace(".", ",") * 1)) * 1))
        DataGridView2.Rows(tipocombo).Cells(2).Value = ((((DataGridView2.Rows(tipocombo).Cells(2).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value.ToString.Replace(".", ",") * 1) * 1)))
        DataGridView2.Rows(tipocombo).Cells(3).Value = ((((DataGridView2.Rows(tipocombo).Cells(3).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value.ToString.Replace(".", ",") * 1)) * 1))

        DataGridView3.Rows(0).Cells(0).Value = ((((DataGridView3.Rows(0).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value.ToString.Replace(".", ",") * 1))))
        DataGridView3.Rows(0).Cells(1).Value = ((((DataGridView3.Rows(0).Cells(1).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value.ToString.Replace(".", ",") * 1))))

' The label is reached both by errors and by normal flow. Err.Number is 0 after normal flow, so
' that path just exits. After an error, a message is shown and a line is appended to Error.log in
' the startup folder, with day/month/year, hour:minute, the error number, Erl and the description.
Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Works like aggiornatotali, but the values come from the selected row, and the rate row is
    ''' chosen the same way. The row's cells 5, 7 and 8 are added onto the chosen bucket's current
    ''' totals.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore
        Dim aliquota As Integer = 0
        Dim tipocombo = 0
        Select Case ComboBox4.Text
            Case Principale.IVA1.Text
                tipocombo = 0
                aliquota = Principale.IVA1.Text
            Case Principale.IVA2.Text
                tipocombo = 1
                aliquota = Principale.IVA2.Text
            Case Principale.IVA3.Text
                tipocombo = 2
                aliquota = Principale.IVA3.Text
            Case Principale.IVA4.Text
                tipocombo = 3
                aliquota = Principale.IVA4.Text
        End Select

        DataGridView2.Rows(tipocombo).Cells(0).Value = ((((DataGridView2.Rows(tipocombo).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value.ToString.Replace(".", ",") * 1)) * 1))
        DataGridView2.Rows(tipocombo).Cells(2).Value = ((((DataGridView2.Rows(tipocombo).Cells(2).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString.Replace(".", ",") * 1) * 1)))
        DataGridView2.Rows(tipocombo).Cells(3).Value = ((((DataGridView2.Rows(tipocombo).Cells(3).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value.ToString.Replace(".", ",") * 1)) * 1))

        DataGridView3.Rows(0).Cells(0).Value = ((((DataGridView3.Rows(0).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString.Replace(".", ",") * 1))))
        DataGridView3.Rows(0).Cells(1).Value = ((((DataGridView3.Rows(0).Cells(1).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value.ToString.Replace(".", ",") * 1))))


Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyPath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(MyPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Aliquote IVA in uso (FIVA1..FIVA4), dalle impostazioni della finestra principale.
    ''' </summary>
    Private Sub CaricaIVA()
        ' Val reads the leading number of each rate text, so "22" gives 22 and an empty box gives
        ' 0, before CInt stores it in FIVA1..FIVA4.
        FIVA1 = CInt(Val(Principale.IVA1.Text))
        FIVA2 = CInt(Val(Principale.IVA2.Text))
        FIVA3 = CInt(Val(Principale.IVA3.Text))
        FIVA4 = CInt(Val(Principale.IVA4.Text))
    End Sub

    ''' <summary>
    ''' Come sistemadecimali, ma sulla riga corrente (quella appena modificata).
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        ' With no row selected, nothing happens. Unlike sistemadecimali, all four columns have
        ' dots turned into commas first, and the same padding rules then apply.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim Riga As Integer = DataGridView1.CurrentRow.Index
        For Each Colonna As Integer In New Integer() {4, 5, 7, 8}
            Dim TGenericoSD As String = DataGridView1.Rows(Riga).Cells(Colonna).Value.ToString.Replace(".", ",")
            Dim decimali As String
            If UBound(Split(TGenericoSD, ",")) = 1 Then
                If TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 2 Then
                    decimali = "0"
                ElseIf TGenericoSD.LastIndexOf(",") = TGenericoSD.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView1.Rows(Riga).Cells(Colonna).Value = TGenericoSD & decimali
        Next
    End Sub

    ''' <summary>
    ''' The line typed in goes into the grid: unit, quantity, code, description, net unit price
    ''' (TextBox162, worked out from the price in TextBox5), line total, VAT rate, discount, total
    ''' with VAT, VAT and, for a zero rate, the nature.
    ''' </summary>
    Private Sub inserisciriga()
        ' ScriviRiga fills the last row, so this relies on the row just added being the grid's
        ' last one.
        DataGridView1.Rows.Add(1)
        ScriviRiga(DataGridView1.Rows.Count - 1)
    End Sub

    ''' <summary>
    ''' The line selected in the grid takes the values typed in.
    ''' </summary>
    Private Sub modificariga()
        ' With no row selected, nothing is changed.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ScriviRiga(DataGridView1.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' TextBox162 is refilled from TextBox5 and passed through ScopropoIVA before it is read, so
    ''' the price used is whatever ScopropoIVA leaves there. The total and the amount with VAT are
    ''' each rounded to 2 decimals, away from zero. For example, 2 × 12,50 gives 25,00, and at 22%
    ''' that is 30,50 with VAT, so column 9 holds 5,50.
    ''' </summary>
    Private Sub ScriviRiga(ByVal Riga As Integer)
        TextBox162.Text = TextBox5.Text.Replace(".", ",")
        ScopropoIVA()
        Dim Quantita As Double = TextBox157.Text.Replace(".", ",")
        Dim Prezzo As Double = TextBox162.Text.Replace(".", ",")
        Dim Totale As Double = Math.Round(Quantita * Prezzo, 2, MidpointRounding.AwayFromZero)
        Dim Ivato As Double = Math.Round(Totale * (1 + CDbl(ComboBox4.Text) / 100), 2, MidpointRounding.AwayFromZero)
        ' Columns in order: 0 unit, 1 quantity, 2 empty, 3 description, 4 price, 5 total (Double),
        ' 6 rate text, 7 zero, 8 amount with VAT (Double), 9 VAT, 10 nature. The nature comes from
        ' TextBox168 only when the rate reads exactly "0". Columns past 10 are left untouched.
        Dim Valori As Object() = {TextBox158.Text, ControlloDecimali(Quantita), "", TextBox156.Text, ControlloDecimali(Prezzo), Totale, ComboBox4.Text, 0, Ivato, ControlloDecimali(Ivato - Totale), If(ComboBox4.Text = "0", TextBox168.Text, "")}
        For Colonna As Integer = 0 To Valori.Length - 1
            DataGridView1.Rows(Riga).Cells(Colonna).Value = Valori(Colonna)
        Next
    End Sub

    ''' <summary>
    ''' The cassa previdenziale (CheckBox10): its taxable amount is the lines' total and its
    ''' contribution that amount at the cassa's rate (TextBox82); without it both read 0,00.
    ''' </summary>
    Private Sub ControllaCassa()
        ' The cassa is recomputed from every line's column 5, not just the new one. A 1000,00
        ' taxable amount at a rate of 4 gives a 40,00 contribution.
        Dim Imponibile As Double = If(CheckBox10.Checked, ImponibileRighe(), 0)
        TextBox81.Text = ControlloDecimali(Imponibile)
        TextBox83.Text = ControlloDecimali(Math.Round(Imponibile * CDbl(NumeroConDecimali(TextBox82.Text)) / 100, 2, MidpointRounding.AwayFromZero))
    End Sub

    ''' <summary>
    ''' The withholding (CheckBox2): the lines' total at its rate (TextBox77); without it 0,00.
    ''' </summary>
    Private Sub ControllaRitenuta()
        ' The withholding is figured on the lines' total alone, without the cassa contribution.
        ' For example, 1000,00 at 20 gives 200,00.
        Dim Imponibile As Double = If(CheckBox2.Checked, ImponibileRighe(), 0)
        TextBox76.Text = ControlloDecimali(Math.Round(Imponibile * CDbl(NumeroConDecimali(TextBox77.Text)) / 100, 2, MidpointRounding.AwayFromZero))
    End Sub

    ''' <summary>
    ''' The sum of the lines' totals (column 5).
    ''' </summary>
    Private Function ImponibileRighe() As Double
        ' The implicit return variable starts at 0, so an empty grid gives 0. Each cell is read as
        ' text with dots turned into commas, whether it holds ScriviRiga's Double or
        ' sistemadecimali's padded text.
        For Each Riga As DataGridViewRow In DataGridView1.Rows
            ImponibileRighe += CDbl(Riga.Cells(5).Value.ToString.Replace(".", ","))
        Next
    End Function

    ''' <summary>
    ''' The recipient emptied, with the code that stands for "none" of the kind (999999 for a PA,
    ''' 0000000 for a private customer).
    ''' </summary>
    Private Sub ResetDestinatario()
        ' Clearing each box fires its TextChanged handler, so the required boxes turn red and the
        ' preview is rebuilt once per box. TextBox8 is the customer's NazioneCC.
        For Each Casella As TextBox In {TextBox54, TextBox56, TextBox63, TextBox62, TextBox61, TextBox60, TextBox59, TextBox209}
            Casella.Text = ""
        Next
        TextBox8.Text = "IT"
        TextBox6.Text = If(TipoTrasmissione = "PA12", "999999", "0000000")
    End Sub

    ''' <summary>
    ''' This clears the withholding: TextBox76 is the amount and TextBox77 the rate, both read by
    ''' ControllaRitenuta and saved in the general data.
    ''' </summary>
    Private Sub ResetRitenuta()
        CheckBox2.Checked = False
        ComboBox13.SelectedIndex = ComboBox13.SelectionStart
        TextBox76.Text = "0,00"
        TextBox77.Text = "0,00"
        ComboBox14.SelectedIndex = ComboBox14.SelectionStart
    End Sub

    ''' <summary>
    ''' This clears the cassa fields that SalvaFtPR saves: TextBox83 is Importo, TextBox82 Aliquota,
    ''' TextBox81 Imponibile, TextBox84 AliquotaIVA, TextBox85 Natura and TextBox86
    ''' RifAmministrazione.
    ''' </summary>
    Private Sub ResetPrevidenza()
        CheckBox10.Checked = False
        ComboBox16.SelectedIndex = ComboBox16.SelectionStart
        TextBox83.Text = "0,00"
        TextBox82.Text = "0,00"
        TextBox81.Text = "0,00"
        TextBox84.Text = "0,00"
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart
        TextBox85.Text = ""
        ComboBox62.SelectedIndex = ComboBox62.SelectionStart
        TextBox86.Text = ""
    End Sub

    ''' <summary>
    ''' The loaded document saved again: its e-invoice of the kind it was loaded as goes, and the
    ''' one on screen is saved for the same document.
    ''' </summary>
    Private Sub MODIFICADOCUMENTO()
        ' EliminaDoc receives the kind from before the edit through TipoTrasmissioneRicerca, and
        ' gets the number and year. SalvaFtPR reads the document ID from the DocFtPA table of the
        ' current kind, so it must run after any SalvaDOC call, which happens only when the kind
        ' has changed.
        TipoTrasmissioneRicerca = TipoTrasmissionePreModifica
        EliminaDoc(TextBox57.Text, TextBox147.Text)
        If TipoTrasmissionePreModifica <> TipoTrasmissione Then SalvaDOC()
        SalvaFtPR()
    End Sub

    ''' <summary>
    ''' The e-invoice on screen saved for its document (number TextBox57, year TextBox147) in the
    ''' tables of its kind, as CaricaDocumento reads it back: the e-invoice with its XML, the
    ''' transmission, seller and customer data, the general data with the withholding, the cassa,
    ''' the lines (their text in RigheFt kind 1000) and the payment.
    ''' </summary>
    Private Sub SalvaFtPR()
        ' The connection is opened here if closed and closed at the end. No transaction wraps the
        ' inserts, so a failure part-way leaves the rows already written in place and the
        ' connection open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Cmd As New OleDbCommand("SELECT ID FROM DocFtPA" & TipoTrasmissione & " WHERE Numero=? AND Anno=?", objConnection)
        Cmd.Parameters.AddWithValue("?", CLng(TextBox57.Text))
        Cmd.Parameters.AddWithValue("?", CLng(TextBox147.Text))
        ' If no document row matches, ExecuteScalar returns Nothing, which becomes 0 here and is
        ' stored as FattID and DOC.
        Dim IDDoc As Integer = Cmd.ExecuteScalar()
        Dim Data As Date = DateTimePicker1.Value
        ' With an empty table suffix this writes to FattureElettroniche plus the kind itself, and
        ' its ID links every later row. The file name is ComboBox1 in upper case, then TextBox3,
        ' "_", TextBox4 and ".xml". For example, "it", "01234567890" and "00012" give
        ' "IT01234567890_00012.xml". The status columns all start as "NO".
        Dim IDFt As Integer = Inserisci("", "FattID,Numero,Anno,Mese,Giorno,Numerazione,Generata,Firmata,Spedita,Archiviata,DOC,ModChiaro,ModXML,NomeFile,FileFirmato",
            IDDoc, CInt(TextBox75.Text), Data.Year, Data.Month, Data.Day, ComboBox6.Text, "NO", "NO", "NO", "NO", IDDoc, "", TextBox172.Text, ComboBox1.Text.ToUpper & TextBox3.Text & "_" & TextBox4.Text & ".xml", "")
        ' The transmission data takes its format from TipoTrasmissione and the recipient code from
        ' TextBox6. Phone and mail are left empty.
        Inserisci("IntestazioneSalvaDT", "IDFattura,IDPaese,IDCodice,ProgressivoInvio,FormatoTrasmissione,CodiceDestinatario,Telefono,Mail,PEC",
            IDFt, ComboBox1.Text, TextBox14.Text, TextBox4.Text, TipoTrasmissione, TextBox6.Text, "", "", TextBox209.Text)
        ' The seller rows take REA as "SI" or "NO" from CheckBox3.
        Inserisci("IntestazioneSalvaCP", "IDFattura,IDPaeseCP,IDCodiceCP,DenominazioneCP,RegFisc,IndirizzoCP,CivicoCP,CAPCP,ComuneCP,ProvinciaCP,NazioneCP,REA,UfficioREA,NumREA,SL",
            IDFt, ComboBox1.Text, TextBox3.Text, TextBox13.Text, TextBox22.Text, TextBox23.Text, TextBox24.Text, TextBox25.Text, TextBox26.Text, TextBox27.Text, TextBox7.Text, If(CheckBox3.Checked, "SI", "NO"), TextBox11.Text, TextBox12.Text, ComboBox8.Text)
        ' A code of 16 characters is the customer's tax code, one of 11 its VAT number.
        Dim CodiceFiscale As String = If(TextBox56.TextLength = 16, TextBox56.Text, "")
        ' Exactly one of IDCodiceCC and CodiceFiscaleCC gets the code: a 16-character code goes to
        ' CodiceFiscaleCC, and any other length goes to IDCodiceCC.
        Inserisci("IntestazioneSalvaCC", "IDFattura,IDPaeseCC,IDCodiceCC,CodiceFiscaleCC,DenominazioneCC,IndirizzoCC,CivicoCC,CAPCC,ComuneCC,ProvCC,NazioneCC",
            IDFt, ComboBox7.Text, If(CodiceFiscale = "", TextBox56.Text, ""), CodiceFiscale, TextBox54.Text, TextBox63.Text, TextBox62.Text, TextBox61.Text, TextBox60.Text, TextBox59.Text, TextBox8.Text)
        ' Ritenuta holds ComboBox13's text only when the withholding is on, otherwise "NO". The
        ' document total is DataGridView3 row 0, column 1; Item takes the column first, then the
        ' row.
        Inserisci("CorpoSalvaDatiGeneraliDG", "IDFattura,IDFatt,TipoDocumento,Divisa,Data,Numero,Numerazione,Ritenuta,ImportoRitenuta,AliquotaRitenuta,CausaleRitenuta,ImportoTotDocumento",
            IDFt, IDDoc, CodTipoDocumento, "EUR", TextBox74.Text, TextBox75.Text, ComboBox6.Text, If(CheckBox2.Checked, ComboBox13.Text, "NO"), TextBox76.Text, TextBox77.Text, ComboBox14.Text, DataGridView3.Item(1, 0).Value.ToString)
        ' A cassa row is written only when CheckBox10 is on.
        If CheckBox10.Checked Then
            Inserisci("CorpoSalvaDatiGeneraliCP", "IDFattura,IDFatt,Tipo,Importo,Aliquota,Imponibile,AliquotaIVA,Ritenuta,Natura,RifAmministrazione",
                IDFt, IDDoc, ComboBox16.Text, TextBox83.Text, TextBox82.Text, TextBox81.Text, TextBox84.Text, ComboBox15.Text, TextBox85.Text, TextBox86.Text)
        End If
        ' Each grid row becomes one line. LineaID is zero-based and NumLinea one-based, so the
        ' third row gives "2" and "3". Column 6 feeds both AliqIva and AliquotaIVA, and column 5
        ' feeds both PrezzoTotale and ImponibileImporto.
        For Riga As Integer = 0 To DataGridView1.RowCount - 1
            Dim Celle As DataGridViewCellCollection = DataGridView1.Rows(Riga).Cells
            Dim IDRiga As Integer = Inserisci("CorpoSalvaDatiBeniServiziDL", "IDFattura,IDFatt,LineaID,NumLinea,Descrizione,Qta,UnMisura,PrezzoUnitario,PrezzoTotale,AliqIva,Natura,AliquotaIVA,SpeseAccessorie,Arrotondamento,ImponibileImporto,Imposta,EsigibilitaIVA",
                IDFt, IDDoc, Riga.ToString, (Riga + 1).ToString, Celle(3).Value, Celle(1).Value, Celle(0).Value, Celle(4).Value, Celle(5).Value, Celle(6).Value, Celle(10).Value, Celle(6).Value, "0", "0", Celle(5).Value, Celle(9).Value, EsiIVA)
            ' The description is stored again in RigheFt plus the kind plus "1000", for example
            ' RigheFtPA121000. It is keyed by the invoice ID and the line ID that Inserisci just
            ' returned.
            Dim Testo As New OleDbCommand("INSERT INTO RigheFt" & TipoTrasmissione & "1000 (IDFatt,IDRiga,Testo) VALUES (?,?,?)", objConnection)
            Testo.Parameters.AddWithValue("?", IDFt)
            Testo.Parameters.AddWithValue("?", IDRiga)
            Testo.Parameters.AddWithValue("?", Celle(3).Value)
            Testo.ExecuteScalar()
        Next
        ' The payment amount is the same document total as ImportoTotDocumento. The conditions and
        ' method come from the form's CodCondizioniPagamento and CodPagamento fields.
        Inserisci("CorpoSalvaDatiPagamento", "IDFattura,IDFatt,CondizioniPagamento,Beneficiario,ModalitaPagamento,OmportoPagamento,IBAN",
            IDFt, IDDoc, CodCondizioniPagamento, "", CodPagamento, DataGridView3.Item(1, 0).Value.ToString, TextBox196.Text)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' One row into the table of the kind whose name follows FattureElettroniche, the values in
    ''' the columns' order; its ID.
    ''' </summary>
    Private Function Inserisci(ByVal Tabella As String, ByVal Colonne As String, ByVal ParamArray Valori As Object()) As Integer
        ' One "?" is added per value, so three values give "?,?,?". OleDb binds parameters by
        ' position, so Colonne must list the columns in the same order and count as Valori. A
        ' Nothing value is stored as "".
        Dim Cmd As New OleDbCommand("INSERT INTO FattureElettroniche" & TipoTrasmissione & Tabella & " (" & Colonne & ") VALUES (" & String.Join(",", Enumerable.Repeat("?", Valori.Length)) & ")", objConnection)
        For Each Valore As Object In Valori
            Cmd.Parameters.AddWithValue("?", If(Valore, ""))
        Next
        Cmd.ExecuteScalar()
        ' The new ID is read as the table's highest ID. That holds only while IDs grow with each
        ' insert and no other insert lands between these two commands.
        Return New OleDbCommand("SELECT max(ID) FROM FattureElettroniche" & TipoTrasmissione & Tabella, objConnection).ExecuteScalar()
    End Function
End Class
