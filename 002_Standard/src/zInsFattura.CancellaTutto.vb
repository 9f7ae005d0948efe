' Handles the clearing, item lookup, VAT and issuing steps of an invoice-entry form. DataGridView1
' holds the invoice rows, and DataGridView2 and DataGridView3 hold totals that are reset to the
' text "0,00" when the invoice is cleared. Picking an item in ComboBox5 reads its row from the
' Materiale table, picks a VAT rate in ComboBox3 and then calls RicIva to turn the price in
' TextBox12 into a net price. The database methods share objConnection: each opens it if it is
' closed and closes it when done. Failures go to an On Error handler that shows a message and
' appends a line to Error.log in the startup folder.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 when Button6 starts issuing an invoice.
    ''' </summary>
    Private Immediata As Integer
    ''' <summary>
    ''' Holds 0 or 1, as set by controlloartiva.
    ''' </summary>
    Private ARTIVA As Object
    ''' <summary>
    ''' Reset to 0 each time the invoice is cleared.
    ''' </summary>
    Private NewNum As Integer

    ''' <summary>
    ''' ARTIVA ends as 1 if any row has "0" in column 6, because the loop exits on the first such
    ''' row. Otherwise it takes the value of the last row checked. On an empty grid ARTIVA is 0 and
    ''' the VAT controls are hidden.
    ''' </summary>
    Private Sub controlloartiva() 'controlla se almanco una riga è senza iva
        Dim Controllo As Integer = 0
        ' An empty grid skips the loop, so this block is the only place that resets the VAT
        ' controls in that case.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For Controllo = 0 To DataGridView1.RowCount - 1 Step 1
            If DataGridView1.Rows(Controllo).Cells(6).Value = "0" Then
                'attivo iva forze e tolgo qualsiiasi iva altra
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True 'ha piva
                Label17.Visible = True   'ha piva
                Label18.Visible = True   'forze IVA
                Exit For
            Else
                'controllo se ci sono righe piva forzata se no disattivo
                'deactivate ciombo piva fc motivo
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim msg As Integer = MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo)

        ' The invoice number is refreshed before the rows and customer fields are wiped.
        If msg = vbYes Then
            numerofattura()
            cancellatutto()
        End If
    End Sub
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()

        Dim i As Integer = 0
        ' Assumes DataGridView2 has at least four rows and DataGridView3 at least one; fewer
        ' raises an out-of-range error.
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next i

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        cancelladaticliente()
        Button10.Visible = False
        NewNum = 0
    End Sub
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub


    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True 'serve per disattivare la possibilità di digutare qualcosa in combo box T.GARA
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' The issue button is usable only while Button3 and Button5 are both enabled; otherwise it
        ' is turned off on every change of ComboBox4.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_Handler

        ' If no Materiale row matches, Read returns False and the Item call below raises an error
        ' that jumps to Err_Handler.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim xMatProg As String = ComboBox5.Text
        Dim strSQL As String = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim objCommand As New MySqlCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", xMatProg)
        Dim objDataReader As MySqlDataReader = objCommand.ExecuteReader()
        objDataReader.Read()

        TextBox11.Text = (objDataReader.Item(1)).ToString
        TextBox12.Text = (objDataReader.Item(3)).ToString

        ' Clearing the text first lets the check after the loop detect that no combo item matched
        ' column 8.
        ComboBox3.Text = ""
        Dim i As Integer = 0
        For i = 0 To ComboBox3.Items.Count - 1
            If ComboBox3.Items.Item(i).ToString = (objDataReader.Item(8)).ToString Then
                ComboBox3.SelectedText = (objDataReader.Item(8)).ToString
                RicIva()
                Exit For
            End If
        Next i
        ' When the stored rate is not among the combo items, the IVA4 rate from Principale is used
        ' as the default.
        If ComboBox3.Text = "" Then
            ComboBox3.SelectedText = Principale.IVA4.Text
            RicIva()
        End If

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' The normal path also reaches this label, but Err.Number is 0 there, so nothing is reported.
Err_Handler:
        If Err.Number <> 0 Then
            ' Closing the connection also closes the reader left open by the failed read.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub
    Private Sub RicIva()
        Dim prgmath, risult As Double
        ' The textbox is converted to Double by late binding, so the text must parse under the
        ' current culture.
        prgmath = TextBox12.Text
        Dim IvaMat As Integer
        Dim iva As String = ComboBox3.Text
        ' If the combo text matches none of the four rates, IvaMat stays 0 and the price is
        ' divided by 1, leaving it unchanged.
        Select Case iva
            Case Principale.IVA1.Text
                IvaMat = Principale.IVA1.Text
            Case (Principale.IVA2.Text)
                IvaMat = Principale.IVA2.Text
            Case (Principale.IVA3.Text)
                IvaMat = Principale.IVA3.Text
            Case (Principale.IVA4.Text)
                IvaMat = Principale.IVA4.Text
        End Select
        ' Removes VAT from a VAT-inclusive price, for example 122 at 22 gives 122 / 1.22 = 100,
        ' and 10 at 22 gives 8.1967…, which is shown as 8.197.
        risult = prgmath / (1 + (IvaMat / 100))
        Math.Round(risult, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(risult, 3, MidpointRounding.AwayFromZero)
        Button4.Enabled = False
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Immediata = 1

        ' And binds tighter than Or, so this needs rows, a non-empty ComboBox4 and either
        ' TextBox20 filled or both TextBox19 and TextBox21 filled.
        If DataGridView1.RowCount > 0 And ((TextBox20.Text <> "") Or (TextBox19.Text <> "") And (TextBox21.Text <> "")) And (ComboBox4.Text <> "") Then


            ' A False result stops here, so the rows and customer data stay on screen.
            If Not emettifattura() Then Exit Sub

            MsgBox("Fattura emessa")
            ' The order is print, then clear the form, then reload the client list, then recompute
            ' the invoice number.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Fattura!!!", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub controlloDS()
        On Error GoTo Err_Handler
        Dim objcommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objcommand.Connection = objConnection

        Dim contrRisult As Object


        ' Counts the company header records that invoices need before they can be issued.
        Dim strSQL As Object = "SELECT count(*) FROM DatiFatture"
        Dim cmd As New MySqlCommand(strSQL, objConnection)
        Dim objDataReader As MySqlDataReader = cmd.ExecuteReader()
        objDataReader.Read()
        contrRisult = objDataReader.Item(0)
        objDataReader.Close()

        ' With no header record the form closes on either answer, and a Yes also opens DatiFatt
        ' inside Principale.
        If contrRisult = 0 Then

            Dim msg As Integer = MsgBox("ATTENZIONE!!!" + Chr(13) + "Prima di poter Emettere Fatture è necessario" + Chr(13) + "inserire i Dati Socetari per l'intestazione" + Chr(13) + Chr(13) + "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo)
            If msg = vbYes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If
        ' Reached even after Me.Close, so the connection is still closed here.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
End Class
