' Handles deadline deletion, the two three-row grids and several buttons of the SchedaCliente
' form. eliminascadenzavisita uses the shared objConnection to delete one Scadenzario row and log
' the deletion in Operazioni, reporting errors to the user and to Error.log. In each grid, a
' confirmed right-click transposes the current row, recomputes a marker position from the angle in
' column 2 into ODX and ODY or OSX and OSY, and then reformats the grid as signed two-decimal
' text. The radio buttons recompute the DataGridView2 marker, and the buttons open other forms
' through Apri, picking the z form when Remota is true, or save and optionally synchronise.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

#Region "Eliminascadenza"
    ''' <summary>
    ''' Removes the Scadenzario entry whose VISITA matches the number in TextBox42 and records the
    ''' removal in Operazioni. The delete runs only when exactly one matching row is counted, so
    ''' zero or several matches change nothing and write no log. Val returns 0 for text with no
    ''' leading digits.
    ''' </summary>
    Private Sub eliminascadenzavisita()
        ' Any runtime error jumps to label 3012; on normal completion control also falls through
        ' to it, where Err.Number is 0 and nothing is reported.
        On Error GoTo 3012
        ' The form shares one connection; it is opened here only if it is closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strsql As String = "SELECT count(*) FROM Scadenzario WHERE VISITA=?"
        Dim cmd = NuovoComando(objConnection, strsql)
        cmd.Parameters.AddWithValue("?", Val(TextBox42.Text))
        Dim adp As Common.DbDataReader = cmd.ExecuteReader
        Dim trovacliente As Integer
        ' Read is called once without checking its result, because a COUNT(*) query returns
        ' exactly one row.
        adp.Read()
        trovacliente = adp(0)
        adp.Close()
        If trovacliente = 1 Then
            Dim Utente As String = Principale.TextBox6.Text
            strsql = "DELETE FROM Scadenzario WHERE VISITA=?"
            Dim cmd2 = NuovoComando(objConnection, strsql)
            cmd2.Parameters.AddWithValue("?", Val(TextBox42.Text))
            Dim adp2 As OleDbDataAdapter
            adp2 = cmd2.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Utente = Principale.TextBox6.Text
            ' Data gets today's date with no time part, and Utente gets the name shown in
            ' Principale.TextBox6.
            strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
            Dim cmd3 = NuovoComando(objConnection, strsql)
            ' The time is stored as text. The minute is not padded, so 9:05 is written as "9:5".
            cmd3.Parameters.AddWithValue("?", Now.Date)
            cmd3.Parameters.AddWithValue("?", Now.Hour.ToString + ":" & Now.Minute)
            ' The log text names the client from TextBox1 and TextBox2 and the date from
            ' DateTimePicker3; the hour after "Ore:" is the current hour followed by ":00", not a
            ' time read from the form.
            cmd3.Parameters.AddWithValue("?", "Eliminata la scadenza Visita : " + TextBox1.Text + " " + TextBox2.Text + " Del " & DateTimePicker3.Value.Date & " Ore:" + DateTime.Now.Hour.ToString + ":00 ")
            cmd3.Parameters.AddWithValue("?", Utente)
            Dim adp3 As OleDbDataAdapter
            adp3 = cmd3.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
3012:   If Err.Number <> 0 Then
            ' Reached only with a nonzero Err.Number: the user sees the number and form name, and
            ' the same details plus the description are appended to Error.log beside the
            ' executable.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileLogName As String = Application.StartupPath + "\Error.log"
            ' AppendAllText creates Error.log if it does not exist; day, month, hour and minute
            ' are written without padding.
            File.AppendAllText(fileLogName, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The lambda returns zLettere when Remota is true and Lettere otherwise; CType gives both
    ''' branches the common type Form that the If operator needs.
    ''' </summary>
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        Principale.Audio("Click")
        Apri(Function() If(Remota, CType(zLettere, Form), Lettere))
    End Sub

    ''' <summary>
    ''' Recomputes the OS marker when the mirror option changes: resets PictureBox7 to its initial
    ''' image and derives OSX and OSY from an angle in DataGridView2 column 2. The work runs only
    ''' while the form is visible.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Principale.Audio("Select")
        If Me.Visible = True Then
            Dim ODTy As Integer
            PictureBox7.Image = PictureBox7.InitialImage
            ' Starting from the current row, takes the first row in the cycle 0, 1, 2 whose column
            ' 2 is nonzero; if the first two tried are zero, the third is used unchecked. Example:
            ' current row 1, row 1 at 0 and row 2 at 45 picks row 2.
            Select Case DataGridView2.CurrentCell.OwningRow.Index
                Case 0
                    If DataGridView2.Rows(0).Cells(2).Value <> 0 Then
                        ODTy = 0
                    ElseIf DataGridView2.Rows(1).Cells(2).Value <> 0 Then
                        ODTy = 1
                    Else
                        ODTy = 2
                    End If
                Case 1
                    If DataGridView2.Rows(1).Cells(2).Value <> 0 Then
                        ODTy = 1
                    ElseIf DataGridView2.Rows(2).Cells(2).Value <> 0 Then
                        ODTy = 2
                    Else
                        ODTy = 0
                    End If
                Case 2
                    If DataGridView2.Rows(2).Cells(2).Value <> 0 Then
                        ODTy = 2
                    ElseIf DataGridView2.Rows(0).Cells(2).Value <> 0 Then
                        ODTy = 0
                    Else
                        ODTy = 1
                    End If
            End Select
            ' The cell goes through text to Double, so its string is parsed by VB conversion rules
            ' in the current culture.
            Dim Alfa As Double = DataGridView2.Rows(ODTy).Cells(2).Value.ToString
            Dim Beta, Gamma
            ' Beta and Gamma are the sine and cosine of the angle after conversion from degrees to
            ' radians.
            Beta = Math.Sin((Math.PI * Alfa / 180.0))
            Gamma = Math.Cos((Math.PI * Alfa / 180.0))
            Math.Cos((Math.PI * 90.0 / 180.0))
            ' Mirroring replaces the angle with 180 minus it; the sine does not change under that,
            ' so only Gamma is negated to become the new cosine.
            If RadioButton3.Checked = True Then
                Alfa = 180.0# - Alfa
                Gamma = Gamma * -1
            End If
            ' An angle of exactly 180 after optional mirroring keeps the point at the centre
            ' 83,88; otherwise it lies on an ellipse of half-widths 50 and 58, with y subtracted
            ' because screen y grows downward. Example: 30 mirrored gives Alfa 150, OSX = 83 −
            ' 0.866·50 ≈ 39.7, OSY = 88 − 0.5·58 = 59.
            If Alfa = 180 Then
                OSX = 83
                OSY = 88
            Else
                OSX = 83 + (Gamma * 50)
                OSY = 88 - (Beta * 58)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same row choice and trigonometry as the RadioButton3 handler, but on an ellipse of
    ''' half-widths 80 and 88, with the centre used when the angle is 0, and OSX and OSY shown in
    ''' TextBox43 and TextBox44. The mirroring test reads RadioButton3.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Principale.Audio("Select")
        If Me.Visible = True Then
            Dim ODTy As Integer
            PictureBox7.Image = PictureBox7.InitialImage
            Select Case DataGridView2.CurrentCell.OwningRow.Index
                Case 0
                    If DataGridView2.Rows(0).Cells(2).Value <> 0 Then
                        ODTy = 0
                    ElseIf DataGridView2.Rows(1).Cells(2).Value <> 0 Then
                        ODTy = 1
                    Else
                        ODTy = 2
                    End If
                Case 1
                    If DataGridView2.Rows(1).Cells(2).Value <> 0 Then
                        ODTy = 1
                    ElseIf DataGridView2.Rows(2).Cells(2).Value <> 0 Then
                        ODTy = 2
                    Else
                        ODTy = 0
                    End If
                Case 2
                    If DataGridView2.Rows(2).Cells(2).Value <> 0 Then
                        ODTy = 2
                    ElseIf DataGridView2.Rows(0).Cells(2).Value <> 0 Then
                        ODTy = 0
                    Else
                        ODTy = 1
                    End If
            End Select
            Dim Alfa As Double = DataGridView2.Rows(ODTy).Cells(2).Value.ToString
            Dim Beta, Gamma
            Beta = Math.Sin((Math.PI * Alfa / 180.0))
            Gamma = Math.Cos((Math.PI * Alfa / 180.0))
            Math.Cos((Math.PI * 90.0 / 180.0))
            If RadioButton3.Checked = True Then
                Alfa = 180.0# - Alfa
                Gamma = Gamma * -1
            End If
            If Alfa = 0 Then
                OSX = 83
                OSY = 88
                TextBox43.Text = OSX
                TextBox44.Text = OSY
            Else
                ' Example: an unmirrored angle of 90 gives Beta 1 and Gamma about 0, so OSX is 83
                ' and OSY is 0.
                OSX = 83 + (Gamma * 80)
                OSY = 88 - (Beta * 88)
                TextBox43.Text = OSX
                TextBox44.Text = OSY
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Rewrites DataGridView1 rows 0 to 2, columns 0, 1, 3 and 4, as text with a comma decimal
    ''' separator, at least two decimals and an explicit sign; column 2 is left as it is. UBound of
    ''' the split counts commas: one comma is padded to two decimals, none gets ",00". Examples:
    ''' "2.5" becomes "+2,50", "-1" becomes "-1,00", "0" becomes "0,00" with no sign.
    ''' </summary>
    Private Sub SuperControlloGrigliaD()
        Dim X As Integer
        Dim Y As Integer
        Dim Temp As String = ""
        For X = 0 To 4
            For Y = 0 To 2
                Temp = ""
                Select Case X
                    Case 2
                        'Nnop
                    Case Else
                        Dim xx As String
                        xx = DataGridView1.Item(X, Y).Value.ToString.Replace(".", ",")
                        If UBound(Split(xx, ",")) = 1 Then
                            If xx.LastIndexOf(",") = xx.Length - 2 Then
                                Temp = "0"
                            ElseIf xx.LastIndexOf(",") = xx.Length - 1 Then
                                Temp = "00"
                            Else
                                Temp = ""
                            End If
                        Else
                            Temp = ",00"
                        End If
                        DataGridView1.Item(X, Y).Value = xx + Temp
                        ' The sign test converts the cell text to a number for the comparison;
                        ' TrimStart drops any sign already present, so the prefix is never
                        ' doubled.
                        If DataGridView1.Item(X, Y).Value > 0 Then
                            DataGridView1.Item(X, Y).Value = "+" & DataGridView1.Item(X, Y).Value.ToString.TrimStart("+"c)
                        ElseIf DataGridView1.Item(X, Y).Value < 0 Then
                            DataGridView1.Item(X, Y).Value = "-" & DataGridView1.Item(X, Y).Value.ToString.TrimStart("-"c)
                        Else
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same formatting as SuperControlloGrigliaD, applied to DataGridView2.
    ''' </summary>
    Private Sub SuperControlloGrigliaS()
        Dim X As Integer
        Dim Y As Integer
        Dim Temp As String
        Temp = ""
        For X = 0 To 4
            For Y = 0 To 2
                Temp = ""
                Select Case X
                    Case 2
                        'nnop
                    Case Else
                        Dim xx As String
                        xx = DataGridView2.Item(X, Y).Value.ToString.Replace(".", ",")
                        If UBound(Split(xx, ",")) = 1 Then
                            If xx.LastIndexOf(",") = xx.Length - 2 Then
                                Temp = "0"
                            ElseIf xx.LastIndexOf(",") = xx.Length - 1 Then
                                Temp = "00"
                            Else
                                Temp = ""
                            End If
                        Else
                            Temp = ",00"
                        End If
                        DataGridView2.Item(X, Y).Value = xx + Temp
                        If DataGridView2.Item(X, Y).Value > 0 Then
                            DataGridView2.Item(X, Y).Value = "+" & DataGridView2.Item(X, Y).Value.ToString.TrimStart("+"c)
                        ElseIf DataGridView2.Item(X, Y).Value < 0 Then
                            DataGridView2.Item(X, Y).Value = "-" & DataGridView2.Item(X, Y).Value.ToString.TrimStart("-"c)
                        Else
                        End If
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Keeps CheckBox12 always the opposite of CheckBox13.
    ''' </summary>
    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        If CheckBox13.Checked = True Then
            CheckBox12.Checked = False
        Else
            CheckBox12.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' On a confirmed right-click, transposes the current row: column 0 gains the old column 1,
    ''' column 1 changes sign, and column 2 turns by 90, subtracting above 90 and adding otherwise.
    ''' Example: 1,00 / -0,50 / 30 becomes +0,50 / +0,50 / 120 after reformatting; exactly 90
    ''' becomes 180. The row is the current cell's row, hence Button34's advice to left-click first.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim OD As String = ""
        Dim Temp As Double = 0
        ' The L, M or V label is set on any mouse button but only used in the right-click prompt.
        Select Case DataGridView1.CurrentCell.OwningRow.Index
            Case 0
                OD = "L"
            Case 1
                OD = "M"
            Case 2
                OD = "V"
        End Select
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If MsgBox("Eseguire la trasposta per OD " + OD + " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ODTy As Integer = DataGridView1.CurrentCell.OwningRow.Index
                ' Temp keeps column 1 before it is negated, because column 0 must add the original
                ' value.
                Temp = DataGridView1.Item(1, ODTy).Value
                DataGridView1.Item(1, ODTy).Value = -1 * DataGridView1.Item(1, ODTy).Value
                If DataGridView1.Item(2, ODTy).Value > 90 Then
                    DataGridView1.Item(2, ODTy).Value = DataGridView1.Item(2, ODTy).Value - 90
                Else
                    DataGridView1.Item(2, ODTy).Value = DataGridView1.Item(2, ODTy).Value + 90
                End If
                ' Multiplying by 1 forces numeric conversion, so + adds numbers instead of joining
                ' the two cell strings.
                DataGridView1.Item(0, ODTy).Value = (DataGridView1.Item(0, ODTy).Value * 1) + (Temp * 1 * 1)
                PictureBox6.Image = PictureBox6.InitialImage
                ' The OD marker is recomputed from the new angle on the 80 by 88 ellipse around
                ' 83,88 with no mirroring, and shown in TextBox4 and TextBox45.
                Dim Alfa As Double = DataGridView1.Rows(DataGridView1.CurrentCell.OwningRow.Index).Cells(2).Value.ToString
                Dim Beta, Gamma
                Beta = Math.Sin((Math.PI * Alfa / 180.0))
                Gamma = Math.Cos((Math.PI * Alfa / 180.0))
                Math.Cos((Math.PI * 90.0 / 180.0))
                If Alfa = 0 Then
                    ODX = 83
                    ODY = 88
                    TextBox4.Text = ODX
                    TextBox45.Text = ODY
                Else
                    ODX = 83 + (Gamma * 80)
                    ODY = 88 - (Beta * 88)
                    TextBox4.Text = ODX
                    TextBox45.Text = ODY
                End If
                ' Reformatting comes after the arithmetic so edited cells get the signed
                ' two-decimal form; checking CheckBox13 clears CheckBox12 through its handler.
                SuperControlloGrigliaD()
                CheckBox13.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same transposition for DataGridView2, labelled OS, using the current row directly. The
    ''' marker is recomputed as in the radio-button handlers: mirrored on the 50 by 58 ellipse when
    ''' RadioButton3 is checked, otherwise on the 80 by 88 ellipse, and only that second branch
    ''' fills TextBox43 and TextBox44.
    ''' </summary>
    Private Sub DataGridView2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseDown
        Dim OS As String = ""
        Dim Temp As Double = 0
        Select Case DataGridView2.CurrentCell.OwningRow.Index
            Case 0
                OS = "L"
            Case 1
                OS = "M"
            Case 2
                OS = "V"
        End Select
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If MsgBox("Eseguire la trasposta per OS " + OS + " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ODTy As Integer = DataGridView2.CurrentCell.OwningRow.Index
                Temp = DataGridView2.Item(1, ODTy).Value
                DataGridView2.Item(1, ODTy).Value = -1 * DataGridView2.Item(1, ODTy).Value
                If DataGridView2.Item(2, ODTy).Value > 90 Then
                    DataGridView2.Item(2, ODTy).Value = DataGridView2.Item(2, ODTy).Value - 90
                Else
                    DataGridView2.Item(2, ODTy).Value = DataGridView2.Item(2, ODTy).Value + 90
                End If
                DataGridView2.Item(0, ODTy).Value = (DataGridView2.Item(0, ODTy).Value * 1) + (Temp * 1 * 1)
                PictureBox7.Image = PictureBox7.InitialImage
                Dim Alfa As Double = DataGridView2.Rows(ODTy).Cells(2).Value.ToString
                Dim Beta, Gamma
                Beta = Math.Sin((Math.PI * Alfa / 180.0))
                Gamma = Math.Cos((Math.PI * Alfa / 180.0))
                Math.Cos((Math.PI * 90.0 / 180.0))
                If RadioButton3.Checked = True Then
                    Alfa = 180.0# - Alfa
                    Gamma = Gamma * -1
                    If Alfa = 180 Then
                        OSX = 83
                        OSY = 88
                    Else
                        OSX = 83 + (Gamma * 50)
                        OSY = 88 - (Beta * 58)
                    End If
                Else
                    If Alfa = 0 Then
                        OSX = 83
                        OSY = 88
                        TextBox43.Text = OSX
                        TextBox44.Text = OSY
                    Else
                        OSX = 83 + (Gamma * 80)
                        OSY = 88 - (Beta * 88)
                        TextBox43.Text = OSX
                        TextBox44.Text = OSY
                    End If
                End If
                SuperControlloGrigliaS()
                CheckBox13.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the three steps for a transposition: select the row with the left button, right-click,
    ''' then confirm.
    ''' </summary>
    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        MsgBox("Per effettuare la trasposta:" + vbCr + vbCr + "1) Selezionare la riga desiderata premendo il tasto sinistro del mouse." + vbCr + ("2) Premere il tasto destro del mouse." + vbCr + ("3) Comfermare o meno l'operazione.")), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Writes "SchedaCliente" into Principale.BustaCLi before Apri runs, so the value is already in
    ''' place when the chosen form is opened; the choice follows Remota as in Button36.
    ''' </summary>
    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        Principale.Audio("Click")
        Principale.BustaCLi.Text = "SchedaCliente"
        Apri(Function() If(Remota, CType(zStampabusta, Form), Stampabusta))
    End Sub

    ''' <summary>
    ''' Same pattern, using Principale.FattureINS and InsFattura or zInsFattura.
    ''' </summary>
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        Principale.Audio("Click")
        Principale.FattureINS.Text = "SchedaCliente"
        Apri(Function() If(Remota, CType(zInsFattura, Form), InsFattura))
    End Sub
    ''' <summary>
    ''' Saves through salvaLiquido, then calls ModClienteAOL with ID only when the status label
    ''' reads exactly "Rete On Line ON"; any other text skips it. riepiliquido follows the save and
    ''' optional sync, and NuovaLiquidoAperta is reset to 0 last.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        Principale.Audio("Insert")
        salvaLiquido()
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(ID)
        End If
        riepiliquido()
        NuovaLiquidoAperta = 0
    End Sub

End Class
