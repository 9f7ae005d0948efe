' Loads, tidies and recalculates the data of a saved receipt in a form. sistemadecimaliLOAD pads
' the comma-decimal strings in three grids to two decimals. riempicampicliente looks up the
' receipt ID from a number and year, then copies that receipt's customer row into the text boxes
' and radio buttons. The TextChanged handlers keep buttons and radio-button visibility in step
' with which fields are filled. Button4 removes VAT from an amount. The day field is clamped to
' its month's length before the rows are recomputed.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Drawing.Drawing2D

Imports System.IO

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads each targeted cell to two comma decimals using the count and position of commas. "12,5"
    ''' has its comma at Length-2 and becomes "12,50". "12," becomes "12,00". "12" has no comma and
    ''' becomes "12,00". "12,345" is left as is. A string with two or more commas gets ",00"
    ''' appended as well.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim decimale As Object = ""
        ' In DataGridView1, only cells 4, 5, 7 and 8 of the given row are padded, and cell 6 is
        ' left untouched.
        Dim Qta As String = DataGridView1.Rows(riga).Cells(4).Value

        If UBound(Split(Qta, ",")) = 1 Then
            If Qta.LastIndexOf(",") = Qta.Length - 2 Then
                decimale = "0"
            ElseIf Qta.LastIndexOf(",") = Qta.Length - 1 Then
                decimale = "00"
            Else
                decimale = ""
            End If
        Else
            decimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = Qta & decimale

        Dim Prezzo As String = DataGridView1.Rows(riga).Cells(5).Value
        decimale = ""
        If UBound(Split(Prezzo, ",")) = 1 Then
            If Prezzo.LastIndexOf(",") = Prezzo.Length - 2 Then
                decimale = "0"
            ElseIf Prezzo.LastIndexOf(",") = Prezzo.Length - 1 Then
                decimale = "00"
            Else
                decimale = ""
            End If


        Else
            decimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = Prezzo & decimale

        Dim total As String = DataGridView1.Rows(riga).Cells(7).Value
        decimale = ""

        If UBound(Split(total, ",")) = 1 Then
            If total.LastIndexOf(",") = total.Length - 2 Then
                decimale = "0"
            ElseIf total.LastIndexOf(",") = total.Length - 1 Then
                decimale = "00"
            Else
                decimale = ""
            End If

        Else
            decimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = total & decimale

        Dim totiva As String = DataGridView1.Rows(riga).Cells(8).Value
        decimale = ""
        If UBound(Split(totiva, ",")) = 1 Then
            If totiva.LastIndexOf(",") = totiva.Length - 2 Then
                decimale = "0"
            ElseIf totiva.LastIndexOf(",") = totiva.Length - 1 Then
                decimale = "00"
            Else
                decimale = ""
            End If

        Else
            decimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = totiva & decimale
        '*************** '1^ Griglia ******************************

        Dim stringa As String = ""
        ' Covers the first four rows of DataGridView2 and columns 0, 2 and 3, skipping column 1,
        ' so that grid must have at least four rows.
        For riga1 As Integer = 0 To 3
            For colonna As Integer = 0 To 3
                If colonna <> 1 Then
                    stringa = DataGridView2.Rows(riga1).Cells(colonna).Value
                    decimale = ""
                    If UBound(Split(stringa, ",")) = 1 Then
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            decimale = "0"
                        ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                            decimale = "00"
                        Else
                            decimale = ""
                        End If

                    Else
                        decimale = ",00"
                    End If
                    DataGridView2.Rows(riga1).Cells(colonna).Value = stringa & decimale
                End If
            Next
        Next
        '*************** '2^ Griglia ******************************
        stringa = ""
        ' Despite its name, riga1 indexes columns here: cells 0 and 1 of the single row of
        ' DataGridView3.
        For riga1 As Integer = 0 To 1
            stringa = DataGridView3.Rows(0).Cells(riga1).Value
            decimale = ""
            If UBound(Split(stringa, ",")) = 1 Then
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    decimale = "0"
                ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    decimale = "00"
                Else
                    decimale = ""
                End If

            Else
                decimale = ",00"
            End If
            DataGridView3.Rows(0).Cells(riga1).Value = stringa & decimale
        Next

    End Sub
    ''' <summary>
    ''' Runs two queries in sequence. The first finds the receipt ID from the number in ComboBox7
    ''' and the year in ComboBox1. The second reads the customer row whose Fattura equals that ID.
    ''' Any runtime error jumps to errHandler via On Error.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errHandler
        Dim comando2 As MySqlCommand
        Dim comando3 As MySqlCommand
        Dim rif3 As MySqlDataReader
        Dim rif4 As MySqlDataReader
        Dim ID As Integer
        Dim cmdCounting As MySqlCommand

        Dim sSQL As String
        cmdCounting = New MySqlCommand

        ' The connection is opened here only if it is closed, and it is closed again before the
        ' method returns.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmdCounting.Connection = objConnection
        sSQL = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"

        comando3 = New MySqlCommand(sSQL, objConnection)
        comando3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comando3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        rif4 = comando3.ExecuteReader
        ' The result of Read is not checked. If no receipt matches, reading rif4(0) raises an
        ' error that On Error routes to errHandler.
        rif4.Read()
        ID = rif4(0)
        rif4.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & CStr(ID) & ""
        comando2 = New MySqlCommand(sSQL, objConnection)
        rif3 = comando2.ExecuteReader
        rif3.Read()

        ' Reader columns do not map to the text boxes in order. For example, column 6 (Città) goes
        ' to TextBox3 and column 3 (Via) goes to TextBox4.
        TextBox20.Text = rif3(0).ToString()
        TextBox19.Text = rif3(1).ToString()
        TextBox21.Text = rif3(2).ToString()
        TextBox3.Text = rif3(6).ToString()
        TextBox4.Text = rif3(3).ToString()
        TextBox5.Text = rif3(4).ToString()
        TextBox7.Text = rif3(5).ToString()
        TextBox18.Text = rif3(9).ToString()
        TextBox8.Text = rif3(7).ToString()
        TextBox9.Text = rif3(8).ToString()
        TextBox22.Text = rif3(10).ToString()
        ' This assignment runs after the text boxes are filled, so it overrides whatever
        ' controlloradiobutton chose while TextBox20, 19 and 21 were being set one at a time.
        If rif3(11).ToString() = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        rif3.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Write text to log file.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)

            Exit Sub
        End If
' On error, closes the first reader and the connection if they are still open, shows a message,
' and appends a line to Error.log in the startup folder. That line holds day/month/year,
' hour:minute, the error number, Erl, the form name and the description.
errHandler:
        If Err.Number <> 0 Then
            If rif4 IsNot Nothing AndAlso Not rif4.IsClosed Then rif4.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Write text to log file.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)

            Exit Sub

        End If

        Exit Sub

    End Sub
    ''' <summary>
    ''' Reloads the customer data, then enables Button6 only when DataGridView1 has rows and
    ''' ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Button3 is usable only while ComboBox8 has text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

        controlloradiobutton()

    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Three cases. If TextBox20, 19 and 21 are all filled, the radio buttons are shown so the user
    ''' can choose. If TextBox20 is filled but 19 or 21 is empty, they are hidden and RadioButton1
    ''' is forced. If TextBox20 is empty, they are hidden and RadioButton2 is forced.
    ''' </summary>
    Private Sub controlloradiobutton()


        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Removes VAT from the amount in TextBox12, using the rate in ComboBox3 as a percentage. For
    ''' example, 122 at rate 22 gives 122 / 1.22 = 100. 100 at 22 gives 81.967213… and is written
    ''' back as 81,967 (three decimals, midpoint away from zero).
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim importo As Double = TextBox12.Text
        Dim ALIQUOTA_STRINGA As String = ComboBox3.Text
        ' Converting the text to Integer rounds a fractional rate, and the division then uses "/",
        ' so it is floating-point rather than integer division.
        Dim ALIQUOTA As Integer = ComboBox3.Text
        Dim importofinale As Double = importo / (1 + ALIQUOTA / 100)
        Dim conoscifinale As Double = Math.Round(importofinale, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(importofinale, 3, MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' Clamps the day in TextBox1 to the month chosen in ComboBox9. The limit is 30 for months 4,
    ''' 6, 9 and 11, 29 for month 2, and 31 otherwise. For example, month 2 with day 31 becomes 29.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            ' Assigning TextBox1.Text re-raises this handler. The nested call sees the clamped
            ' value, changes nothing and itself runs MODrighe and MODrighe2, so they run once more
            ' when the outer call continues.
            If Val(TextBox1.Text) > 30 Then TextBox1.Text = 30
        Else
            If TextBox1.Text <> "" Then
                If Val(ComboBox9.Text) = 2 Then
                    If Int(Val(TextBox1.Text)) > 29 Then
                        TextBox1.Text = 29
                    End If

                Else
                    If Val(TextBox1.Text) > 31 Then TextBox1.Text = 31
                End If
            End If
        End If

        ' Rows are recomputed only for a non-empty numeric day, so partial or non-numeric input
        ' does not trigger MODrighe or MODrighe2.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If
    End Sub

End Class
