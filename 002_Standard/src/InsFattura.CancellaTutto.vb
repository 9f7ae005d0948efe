' Code-behind for the invoice entry form: it clears the invoice and its customer fields, fills a
' material's description, price and VAT rate when a code is picked, and issues the invoice. The
' shared objConnection is opened on demand and closed again by each database routine, including on
' its error path. Issuing runs in a fixed order: emettifattura, the print request, clearing,
' reloading the customer list and renumbering. The database routines use On Error GoTo, append
' failures to Error.log in the startup folder and show a message.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by Button6_Click just before an invoice is issued.
    ''' </summary>
    Dim Immediata As Integer

    ''' <summary>
    ''' Replaced with a new PrintDialog on every Button1 click.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog


    ''' <summary>
    ''' ARTIVA ends as 1 and the extra VAT controls are shown if any row has "0" in column 6.
    ''' Otherwise, an empty grid included, it is 0 and they are hidden.
    ''' </summary>
    Private Sub controlloartiva()
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        ' The first row whose column 6 is "0" sets 1 and exits. For example, with rows "5" then
        ' "0", row 0 hides the controls and row 1 shows them again.
        For a As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(a).Cells(6).Value = "0" Then

                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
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

        ' The invoice number is recomputed before the grids are cleared.
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            numerofattura()
            cancellatutto()
        End If

    End Sub
    ''' <summary>
    ''' Resets the invoice to an empty state: rows removed, totals back to the comma-decimal "0,00",
    ''' customer fields cleared and NewNum zeroed.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        ' Rows 0 to 3 are written directly, so DataGridView2 must already hold at least four rows
        ' or this throws.
        For a = 0 To 3
            DataGridView2.Rows(a).Cells(0).Value = "0,00"
            DataGridView2.Rows(a).Cells(2).Value = "0,00"
            DataGridView2.Rows(a).Cells(3).Value = "0,00"
        Next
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
        TextBox7.Text = ""

    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so the value can change only by picking from the
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Issuing (Button6) is allowed only while both Button3 and Button5 are enabled.
        If Button3.Enabled And Button5.Enabled Then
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

        On Error GoTo Errore

        ' The shared connection is opened only if closed, so a caller that already opened it is
        ' not disturbed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()

        End If
        Dim objCommand As OleDbCommand

        Dim objReader As OleDbDataReader
        Dim sSQL As String
        Dim aa As String


        aa = ComboBox5.Text
        ' The material code is passed as an OleDb positional parameter rather than concatenated
        ' into the SQL text.
        sSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        objCommand = New OleDbCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("?", aa)
        objReader = objCommand.ExecuteReader()

        ' If no material matches, reading a column raises an error that jumps to the handler
        ' below.
        objReader.Read()
        ' prepara l'intera descrizione
        TextBox11.Text = objReader(1).ToString
        TextBox12.Text = objReader(3).ToString

        ' ComboBox3 is emptied first so the test after the loop can tell whether the material's
        ' VAT rate (column 8) matched a listed item.
        ComboBox3.Text = ""
        For w = 0 To ComboBox3.Items.Count - 1
            If ComboBox3.Items(w).ToString = objReader(8).ToString Then
                ComboBox3.SelectedText = objReader(8).ToString
                RicIva()
                Exit For
            End If
        Next

        ' With no matching rate, the IVA4 rate from Principale is used as the default.
        If ComboBox3.Text = "" Then
            ComboBox3.SelectedText = Principale.IVA4.Text
            RicIva()
        End If
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The success path also falls through this label, so the cleanup below runs in both cases and only
' a nonzero Err.Number reports a failure.
Errore:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            Dim ErrMsg As String
            ErrMsg = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(ErrMsg)
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Converts the gross price in TextBox12 to a net price using the rate selected in ComboBox3.
    ''' For example, "122" with a 22 rate gives 122 / 1.22 = 100, written back rounded to three
    ''' decimals.
    ''' </summary>
    Private Sub RicIva()
        'qui va ricalcolato il valore di importo in base ai prezzi al pubblico          
        Dim pp As Double

        pp = CType(TextBox12.Text, Double)
        Dim aa As String
        Dim minore As Double
        Dim miniva As Integer
        aa = ComboBox3.Text

        ' If the combo text matches none of the four rates, miniva stays 0 and the price is
        ' divided by 1, leaving it unchanged.
        Select Case aa
            Case Principale.IVA1.Text
                miniva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                miniva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                miniva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                miniva = Principale.IVA4.Text

        End Select

        minore = pp / (1 + (miniva / 100))

        Math.Round(minore, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(minore, 3, MidpointRounding.AwayFromZero)

        Button4.Enabled = False
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Immediata = 1

        ' And binds tighter than Or, so this requires rows, a selected ComboBox4 value, and either
        ' TextBox20 filled or both TextBox19 and TextBox21 filled.
        If DataGridView1.RowCount > 0 And ((Not TextBox20.Text = "") Or (Not TextBox19.Text = "") And (Not TextBox21.Text = "")) And (Not ComboBox4.Text = "") Then
            ' A False result from emettifattura stops here, so nothing is printed, cleared or
            ' renumbered.
            If Not emettifattura() Then Exit Sub
            MsgBox("Fattura emessa")
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Fattura!!!", MsgBoxStyle.Critical)

        End If


    End Sub

    ''' <summary>
    ''' Checks that company header data exists in DatiFatture before invoicing is allowed.
    ''' </summary>
    Private Sub controlloDS()

        On Error GoTo Errore
        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader

        Dim sSQL1
        Dim objCmdSelect As OleDbCommand = New OleDbCommand()
        Dim cc

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmdSelect.Connection = objConnection
        sSQL1 = "SELECT count(*) FROM DatiFatture"
        objCommand1 = New OleDbCommand(CType(sSQL1, String), objConnection)
        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        cc = objReader1(0)
        objReader1.Close()

        ' With no header record, this form closes whatever the answer, and a Yes first opens
        ' DatiFatt as a child of Principale.
        If cc = 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter Emettere Fatture è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                DatiFatt.MdiParent = Principale

                DatiFatt.Show()
                Close()
            Else
                Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:
        ' Err.Number is nonzero only when an error jumped here, so a normal run leaves this block
        ' silent.
        If Err.Number Then
            Dim ErrMsg As String
            ErrMsg = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(ErrMsg)
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
        Else
        End If
    End Sub

End Class
