' Part of the DelPreventivo form, handling display and loading of a selected quote. It pads
' amounts shown in three grids to two comma decimals, and loads the customer record of the quote
' picked by year (ComboBox1) and number (ComboBox7) from the OleDb database into text boxes and
' radio buttons. It shows or hides the radio group depending on which name fields are filled, and
' enables or resets the dependent combo boxes when the year changes. Database access shares
' objConnection, which each call opens if closed and closes when done.
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.data.oleDb
Imports System.IO
Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads decimal text to two digits after the comma in fixed cells of row riga of DataGridView1,
    ''' the first four rows of DataGridView2 and the first row of DataGridView3. Each cell is read
    ''' as a string, a suffix is chosen, and the string plus suffix is written back.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim virgola As Object = ""
        Dim appo As String = ""
        Dim appo2 As String() = {}
        appo = DataGridView1.Rows(riga).Cells(4).Value

        appo2 = Split(appo, ",")
        ' With exactly one comma, the suffix depends on how many digits follow it: "12,5" gets
        ' "0", "12," gets "00", and "1,234" is left unchanged. Text without a comma gets ",00", so
        ' "12" becomes "12,00".
        If UBound(appo2) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                virgola = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If

        Else : virgola = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = appo & virgola


        appo = DataGridView1.Rows(riga).Cells(5).Value
        virgola = ""
        appo2 = Split(appo, ",")
        If UBound(appo2) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                virgola = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If

        Else : virgola = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = appo & virgola

        ' Columns 7 and 8 follow the same rule; column 6 is not touched by this method.
        appo = DataGridView1.Rows(riga).Cells(7).Value
        virgola = ""
        appo2 = Split(appo, ",")
        If UBound(appo2) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                virgola = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If

        Else : virgola = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = appo & virgola

        appo = DataGridView1.Rows(riga).Cells(8).Value
        virgola = ""
        appo2 = Split(appo, ",")
        If UBound(appo2) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                virgola = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If

        Else : virgola = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = appo & virgola

        appo = ""

        ' Row indexes 0 to 3 are used directly, so DataGridView2 must already hold at least four
        ' rows. Column 1 is skipped by the test on cicle.
        For ciccio As Integer = 0 To 3

            For cicle As Integer = 0 To 3

                If Not (cicle = 1) Then

                    appo = DataGridView2.Rows(ciccio).Cells(cicle).Value

                    virgola = ""
                    appo2 = Split(appo, ",")
                    If UBound(appo2) = 1 Then
                        If appo.LastIndexOf(",") = appo.Length - 2 Then
                            virgola = "0"
                        ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                            virgola = "00"
                        Else : virgola = ""
                        End If

                    Else : virgola = ",00"
                    End If
                    DataGridView2.Rows(ciccio).Cells(cicle).Value = appo & virgola

                End If

            Next

        Next

        appo = ""
        ' Only the first row of DataGridView3, columns 0 and 1, is padded.
        For cice As Integer = 0 To 1


            appo = DataGridView3.Rows(0).Cells(cice).Value

            virgola = ""
            appo2 = Split(appo, ",")
            If UBound(appo2) = 1 Then
                If appo.LastIndexOf(",") = appo.Length - 2 Then
                    virgola = "0"
                ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                    virgola = "00"
                Else : virgola = ""
                End If

            Else : virgola = ",00"
            End If
            DataGridView3.Rows(0).Cells(cice).Value = appo & virgola

        Next

    End Sub
    ''' <summary>
    ''' Finds the quote ID for the selected number and year, then fills the customer fields from the
    ''' ClientePreventivo row whose Fattura equals that ID.
    ''' </summary>
    Private Sub riempicampicliente()

        ' Any runtime error below jumps to ERRORE, which reports, logs and closes open readers and
        ' the connection.
        On Error GoTo ERRORE:
        Dim sql As String
        Dim comm As System.Data.OleDb.OleDbCommand
        Dim dr As System.Data.OleDb.OleDbDataReader

        Dim comm1 As System.Data.OleDb.OleDbCommand
        Dim dr1 As System.Data.OleDb.OleDbDataReader

        Dim AUTONUMERO As Integer

        Dim crea As New System.Data.OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        crea.Connection = objConnection
        sql = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"

        comm = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        ' OleDb binds "?" placeholders by position, so the number must be added before the year.
        ' Non-numeric combo text makes CInt raise an error, which is handled at ERRORE.
        comm.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dr = comm.ExecuteReader()
        ' The result of Read is not checked; if no quote matches, reading dr(0) raises an error
        ' that goes to ERRORE.
        dr.Read()
        AUTONUMERO = dr(0)

        dr.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & AUTONUMERO & ""
        comm1 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        dr1 = comm1.ExecuteReader()
        dr1.Read()
        ' Reader columns are taken by index in the SELECT order, which differs from the order of
        ' the text boxes, e.g. Città (6) goes to TextBox3 and Stato (9) to TextBox18.
        TextBox20.Text = dr1(0).ToString
        TextBox19.Text = dr1(1).ToString
        TextBox21.Text = dr1(2).ToString
        TextBox3.Text = dr1(6).ToString
        TextBox4.Text = dr1(3).ToString
        TextBox5.Text = dr1(4).ToString
        TextBox7.Text = dr1(5).ToString
        TextBox18.Text = dr1(9).ToString
        TextBox8.Text = dr1(7).ToString
        TextBox9.Text = dr1(8).ToString
        TextBox22.Text = dr1(10).ToString
        ' Setting TextBox20 and TextBox19 above fires controlloradiobutton, which can force a
        ' radio choice. Applying Intestazione last lets the stored value win: "R" selects
        ' RadioButton1, anything else RadioButton2.
        If dr1(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        dr1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line writes day, month and year without zero padding, separated by "/", then
            ' hour:minute, the error number, Err.Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Readers are closed only if they were created and are still open, so an error before
            ' ExecuteReader does not cause a second error here.
            If Not (dr Is Nothing) AndAlso Not dr.IsClosed Then dr.Close()
            If Not (dr1 Is Nothing) AndAlso Not dr1.IsClosed Then dr1.Close()
            If Not (objConnection Is Nothing) AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()
            Err.Clear()
            Exit Sub
        Else
            Err.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Picking an entry enables Button3 and loads the customer data through riempidaticlienti.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text.
        If ((DataGridView1.RowCount > 0) And Not (ComboBox4.Text = "")) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged


    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()


    End Sub
    ''' <summary>
    ''' Shows the radio group only when TextBox20, TextBox19 and TextBox21 are all non-empty.
    ''' Otherwise it hides the group and forces a choice.
    ''' </summary>
    Private Sub controlloradiobutton()

        If Not (TextBox20.Text = "") And Not (TextBox19.Text = "") And Not (TextBox21.Text = "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf Not (TextBox20.Text = "") And ((TextBox19.Text = "") Or (TextBox21.Text = "")) Then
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
    ''' Reacts to the year text. The placeholder "Selezionare un Anno." changes nothing, a real year
    ''' unlocks the next step, and "Nessun preventivo emesso" locks the dependent combos.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        If Not (ComboBox1.Text = "Selezionare un Anno.") And Not (ComboBox1.Text = "Nessun preventivo emesso") Then

            ComboBox9.Enabled = True
            riempimesi()
            ' The quote number is cleared and locked so that no number from a previous year is
            ' paired with the new year in riempicampicliente. cancellafattura then resets the
            ' shown quote.
            ComboBox7.Enabled = False
            ComboBox7.Text = ""

            cancellafattura()

        ElseIf ComboBox1.Text = "Nessun preventivo emesso" Then
            ' With no quotes issued, the dependent combo boxes ComboBox9, ComboBox7 and ComboBox8
            ' are disabled.
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
End Class
