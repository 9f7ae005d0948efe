' The partial form class loads and saves a patient's history text, fills the drug pick lists,
' copies groups of measurement boxes, and formats numeric entries as they are typed. History text
' moves between five text boxes and the OC_Anamnesi row whose IDCliente equals ID, over
' objConnection. Drug names come from the Farmaci table over a separate objConnectionProntuario.
' Each database method opens its connection only when it finds it Closed, and closes it again at
' the end. The copy buttons ask Yes/No and then overwrite target boxes, while paired Enter and
' Leave handlers blank a "0.00" box for typing and reformat its text on exit through
' Controllovalore.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

#Region "Anamnesi"

    ''' <summary>
    ''' Writes the five history boxes back over the existing row for ID. OleDb binds "?"
    ''' placeholders by position, not by name, so the AddWithValue calls must stay in the column
    ''' order of the SQL, with ID last for the WHERE clause. If no row matches ID, the UPDATE
    ''' changes nothing and no row is created.
    ''' </summary>
    Private Sub ModificaAnamnesi()
        ' Opening only when Closed lets a caller that already holds the connection open reuse it,
        ' but the close at the end then closes it for that caller as well.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL
        sSQL = "UPDATE OC_Anamnesi SET "
        sSQL = sSQL & " Familiare=?,Remota=?,Prossima=?,"
        sSQL = sSQL & "Allergie=?,Farmaci=?"
        sSQL = sSQL & " WHERE IDCliente=?"
        Dim myCommand As OleDb.OleDbCommand
        myCommand = New OleDb.OleDbCommand(sSQL, objConnection)
        myCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Familiare.Text)
        myCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Remota.Text)
        myCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Prossima.Text)
        myCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Allergie.Text)
        myCommand.Parameters.AddWithValue("?", TextBoxAnamnesi_Farmaci.Text)
        ' ID fills the sixth placeholder, the WHERE filter; adding a column ahead of it in the SQL
        ' means adding its parameter before this line too.
        myCommand.Parameters.AddWithValue("?", ID)
        Dim myData As OleDb.OleDbDataAdapter
        ' ExecuteScalar runs the UPDATE; an UPDATE yields no result set, so the returned value is
        ' Nothing and the number of rows changed is not read.
        myData = myCommand.ExecuteScalar
        ' There is no Try in this method, so an exception from the command leaves before this step
        ' and the connection stays open until some later call closes it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the five history boxes from the row for ID, reading columns by position rather than by
    ''' name. Any exception, including the one raised when no row exists, lands in the Catch and
    ''' leaves the boxes empty instead of being reported.
    ''' </summary>
    Private Sub CaricaAnamnesi()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim myCommand As OleDb.OleDbCommand
            Dim myReader As OleDb.OleDbDataReader
            Dim sSQL
            ' With SELECT *, the indexes 2 to 6 below depend on the table's column order;
            ' inserting or moving a column in OC_Anamnesi would shift every field by one.
            sSQL = "SELECT * FROM OC_Anamnesi WHERE IDCliente=?"
            myCommand = New OleDb.OleDbCommand(sSQL, objConnection)
            myCommand.Parameters.AddWithValue("?", ID)
            myReader = myCommand.ExecuteReader()
            ' If no row matches this ID, Read returns False and Item throws, and the Catch leaves
            ' all five fields empty. A DBNull column becomes empty text through ToString.
            myReader.Read()
            TextBoxAnamnesi_Familiare.Text = myReader.Item(2).ToString
            TextBoxAnamnesi_Remota.Text = myReader.Item(3).ToString
            TextBoxAnamnesi_Prossima.Text = myReader.Item(4).ToString
            TextBoxAnamnesi_Allergie.Text = myReader.Item(5).ToString
            TextBoxAnamnesi_Farmaci.Text = myReader.Item(6).ToString
            myReader.Close()
        Catch ex As Exception
            TextBoxAnamnesi_Familiare.Text = ""
            TextBoxAnamnesi_Remota.Text = ""
            TextBoxAnamnesi_Prossima.Text = ""
            TextBoxAnamnesi_Allergie.Text = ""
            TextBoxAnamnesi_Farmaci.Text = ""
        End Try
        ' This runs after the Try in both paths, so the connection is closed whether the boxes
        ' were filled or cleared.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

#End Region
#Region "Prontuario"

    ''' <summary>
    ''' Rebuilds four combo boxes with the same list of drug names, taken from column 1 of each
    ''' Farmaci row in reader order. A count query runs first to decide whether to enable the boxes
    ''' and how many rows to read. With zero rows the boxes stay empty and disabled; with at least
    ''' one, each box selects the first name.
    ''' </summary>
    Private Sub CaricaProntuario()
        ' Clearing first makes repeated calls replace the lists instead of appending a second copy
        ' of every name.
        ComboBoxProntuario.Items.Clear()
        ComboBoxFarmacoPatologia.Items.Clear()
        ComboBoxFarmacoInUso.Items.Clear()
        ComboBoxFarmacoCampoPrecompilato.Items.Clear()
        If objConnectionProntuario.State = ConnectionState.Closed Then
            objConnectionProntuario.Open()
        End If
        Dim myCommand As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim TotMedicinali As Integer
        Dim sSQL
        sSQL = "SELECT Count(*) FROM Farmaci"
        myCommand = New OleDb.OleDbCommand(sSQL, objConnectionProntuario)
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        ' Count(*) returns a single row with a single column, and the value is converted to
        ' Integer on assignment.
        TotMedicinali = myReader.Item(0)
        myReader.Close()
        If TotMedicinali > 0 Then
            ComboBoxProntuario.Enabled = True
            ComboBoxFarmacoPatologia.Enabled = True
            ComboBoxFarmacoInUso.Enabled = True
            ComboBoxFarmacoCampoPrecompilato.Enabled = True
            sSQL = "SELECT * FROM Farmaci"
            Dim objCommand As System.Data.OleDb.OleDbCommand
            objCommand = New System.Data.OleDb.OleDbCommand(sSQL, objConnectionProntuario)
            Dim objReader As System.Data.OleDb.OleDbDataReader
            objReader = objCommand.ExecuteReader()
            ' The loop reads exactly as many rows as the count returned; for a count of 3 it reads
            ' rows 0, 1 and 2, adding each name to all four boxes.
            For i As Integer = 0 To TotMedicinali - 1
                objReader.Read()
                ComboBoxProntuario.Items.Add(objReader.Item(1).ToString)
                ComboBoxFarmacoPatologia.Items.Add(objReader.Item(1).ToString)
                ComboBoxFarmacoInUso.Items.Add(objReader.Item(1).ToString)
                ComboBoxFarmacoCampoPrecompilato.Items.Add(objReader.Item(1).ToString)
            Next
            objReader.Close()
            ' Index 0 is valid here because this branch runs only when at least one name was
            ' added; the empty branch disables the boxes instead of selecting.
            ComboBoxProntuario.SelectedIndex = 0
            ComboBoxFarmacoPatologia.SelectedIndex = 0
            ComboBoxFarmacoInUso.SelectedIndex = 0
            ComboBoxFarmacoCampoPrecompilato.SelectedIndex = 0
        Else
            ComboBoxProntuario.Enabled = False
            ComboBoxFarmacoPatologia.Enabled = False
            ComboBoxFarmacoInUso.Enabled = False
            ComboBoxFarmacoCampoPrecompilato.Enabled = False
        End If
        If objConnectionProntuario.State = ConnectionState.Open Then
            objConnectionProntuario.Close()
        End If
    End Sub

#End Region
#Region "Controllo Valore"

    ''' <summary>
    ''' After a Yes answer, copies the 18 corrected sphere, cylinder and axis values (PL, PM and PV,
    ''' for OD and OS) into the matching LPR boxes (L, M and V). Visus and LAC values are not
    ''' copied. Setting Text does not raise Leave, so the values arrive exactly as displayed.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Copiare i dati visualizzati in Refrazione?", vbYesNo) = vbYes Then
            TextBoxLPR_Sfera_L_OD.Text = TextBoxRef_Sfera_CorrettoPL_OD.Text
            TextBoxLPR_Sfera_M_OD.Text = TextBoxRef_Sfera_CorrettoPM_OD.Text
            TextBoxLPR_Sfera_V_OD.Text = TextBoxRef_Sfera_CorrettoPV_OD.Text
            TextBoxLPR_Cilindro_L_OD.Text = TextBoxRef_Cilindro_CorrettoPL_OD.Text
            TextBoxLPR_Cilindro_M_OD.Text = TextBoxRef_Cilindro_CorrettoPM_OD.Text
            TextBoxLPR_Cilindro_V_OD.Text = TextBoxRef_Cilindro_CorrettoPV_OD.Text
            TextBoxLPR_Asse_L_OD.Text = TextBoxRef_Asse_CorrettoPL_OD.Text
            TextBoxLPR_Asse_M_OD.Text = TextBoxRef_Asse_CorrettoPM_OD.Text
            TextBoxLPR_Asse_V_OD.Text = TextBoxRef_Asse_CorrettoPV_OD.Text
            TextBoxLPR_Sfera_L_OS.Text = TextBoxRef_Sfera_CorrettoPL_OS.Text
            TextBoxLPR_Sfera_M_OS.Text = TextBoxRef_Sfera_CorrettoPM_OS.Text
            TextBoxLPR_Sfera_V_OS.Text = TextBoxRef_Sfera_CorrettoPV_OS.Text
            TextBoxLPR_Cilindro_L_OS.Text = TextBoxRef_Cilindro_CorrettoPL_OS.Text
            TextBoxLPR_Cilindro_M_OS.Text = TextBoxRef_Cilindro_CorrettoPM_OS.Text
            TextBoxLPR_Cilindro_V_OS.Text = TextBoxRef_Cilindro_CorrettoPV_OS.Text
            TextBoxLPR_Asse_L_OS.Text = TextBoxRef_Asse_CorrettoPL_OS.Text
            TextBoxLPR_Asse_M_OS.Text = TextBoxRef_Asse_CorrettoPM_OS.Text
            TextBoxLPR_Asse_V_OS.Text = TextBoxRef_Asse_CorrettoPV_OS.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies 17 Ref values from OD to OS: natural visus, the three corrected visus and LAC visus,
    ''' then four values each for sphere, cylinder and axis. Only OS boxes are written, and
    ''' answering No changes nothing.
    ''' </summary>
    Private Sub Button80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button80.Click
        If MsgBox("Copiare i dati da OD a OS?", vbYesNo) = vbYes Then
            TextBoxRef_Visus_Naturale_OS.Text = TextBoxRef_Visus_Naturale_OD.Text
            TextBoxRef_Visus_CorrettoPL_OS.Text = TextBoxRef_Visus_CorrettoPL_OD.Text
            TextBoxRef_Visus_CorrettoPM_OS.Text = TextBoxRef_Visus_CorrettoPM_OD.Text
            TextBoxRef_Visus_CorrettoPV_OS.Text = TextBoxRef_Visus_CorrettoPV_OD.Text
            TextBoxRef_Visus_LAC_OS.Text = TextBoxRef_Visus_LAC_OD.Text
            TextBoxRef_Sfera_CorrettoPL_OS.Text = TextBoxRef_Sfera_CorrettoPL_OD.Text
            TextBoxRef_Sfera_CorrettoPM_OS.Text = TextBoxRef_Sfera_CorrettoPM_OD.Text
            TextBoxRef_Sfera_CorrettoPV_OS.Text = TextBoxRef_Sfera_CorrettoPV_OD.Text
            TextBoxRef_Sfera_LAC_OS.Text = TextBoxRef_Sfera_LAC_OD.Text
            TextBoxRef_Cilindro_CorrettoPL_OS.Text = TextBoxRef_Cilindro_CorrettoPL_OD.Text
            TextBoxRef_Cilindro_CorrettoPM_OS.Text = TextBoxRef_Cilindro_CorrettoPM_OD.Text
            TextBoxRef_Cilindro_CorrettoPV_OS.Text = TextBoxRef_Cilindro_CorrettoPV_OD.Text
            TextBoxRef_Cilindro_LAC_OS.Text = TextBoxRef_Cilindro_LAC_OD.Text
            TextBoxRef_Asse_CorrettoPL_OS.Text = TextBoxRef_Asse_CorrettoPL_OD.Text
            TextBoxRef_Asse_CorrettoPM_OS.Text = TextBoxRef_Asse_CorrettoPM_OD.Text
            TextBoxRef_Asse_CorrettoPV_OS.Text = TextBoxRef_Asse_CorrettoPV_OD.Text
            TextBoxRef_Asse_LAC_OS.Text = TextBoxRef_Asse_LAC_OD.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies the 12 LIU visus, sphere, cylinder and axis values for L, M and V from OD to OS.
    ''' </summary>
    Private Sub Button81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button81.Click
        If MsgBox("Copiare i dati da OD a OS?", vbYesNo) = vbYes Then
            TextBoxLIU_Visus_L_OS.Text = TextBoxLIU_Visus_L_OD.Text
            TextBoxLIU_Visus_M_OS.Text = TextBoxLIU_Visus_M_OD.Text
            TextBoxLIU_Visus_V_OS.Text = TextBoxLIU_Visus_V_OD.Text
            TextBoxLIU_Sfera_L_OS.Text = TextBoxLIU_Sfera_L_OD.Text
            TextBoxLIU_Sfera_M_OS.Text = TextBoxLIU_Sfera_M_OD.Text
            TextBoxLIU_Sfera_V_OS.Text = TextBoxLIU_Sfera_V_OD.Text
            TextBoxLIU_Cilindro_L_OS.Text = TextBoxLIU_Cilindro_L_OD.Text
            TextBoxLIU_Cilindro_M_OS.Text = TextBoxLIU_Cilindro_M_OD.Text
            TextBoxLIU_Cilindro_V_OS.Text = TextBoxLIU_Cilindro_V_OD.Text
            TextBoxLIU_Asse_L_OS.Text = TextBoxLIU_Asse_L_OD.Text
            TextBoxLIU_Asse_M_OS.Text = TextBoxLIU_Asse_M_OD.Text
            TextBoxLIU_Asse_V_OS.Text = TextBoxLIU_Asse_V_OD.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies the 9 LPR sphere, cylinder and axis values for L, M and V from OD to OS, leaving the
    ''' OD side unchanged.
    ''' </summary>
    Private Sub Button82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button82.Click
        If MsgBox("Copiare i dati da OD a OS?", vbYesNo) = vbYes Then
            TextBoxLPR_Sfera_L_OS.Text = TextBoxLPR_Sfera_L_OD.Text
            TextBoxLPR_Sfera_M_OS.Text = TextBoxLPR_Sfera_M_OD.Text
            TextBoxLPR_Sfera_V_OS.Text = TextBoxLPR_Sfera_V_OD.Text
            TextBoxLPR_Cilindro_L_OS.Text = TextBoxLPR_Cilindro_L_OD.Text
            TextBoxLPR_Cilindro_M_OS.Text = TextBoxLPR_Cilindro_M_OD.Text
            TextBoxLPR_Cilindro_V_OS.Text = TextBoxLPR_Cilindro_V_OD.Text
            TextBoxLPR_Asse_L_OS.Text = TextBoxLPR_Asse_L_OD.Text
            TextBoxLPR_Asse_M_OS.Text = TextBoxLPR_Asse_M_OD.Text
            TextBoxLPR_Asse_V_OS.Text = TextBoxLPR_Asse_V_OD.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies the six AUT sphere, cylinder and axis values, each for Miosi and Cicloplegia, from OD
    ''' to OS.
    ''' </summary>
    Private Sub Button83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button83.Click
        If MsgBox("Copiare i dati da OD a OS?", vbYesNo) = vbYes Then
            TextBoxAUT_Sfera_Miosi_OS.Text = TextBoxAUT_Sfera_Miosi_OD.Text
            TextBoxAUT_Sfera_Cicloplegia_OS.Text = TextBoxAUT_Sfera_Cicloplegia_OD.Text
            TextBoxAUT_Cilindro_Miosi_OS.Text = TextBoxAUT_Cilindro_Miosi_OD.Text
            TextBoxAUT_Cilindro_Cicloplegia_OS.Text = TextBoxAUT_Cilindro_Cicloplegia_OD.Text
            TextBoxAUT_Asse_Miosi_OS.Text = TextBoxAUT_Asse_Miosi_OD.Text
            TextBoxAUT_Asse_Cicloplegia_OS.Text = TextBoxAUT_Asse_Cicloplegia_OD.Text
        End If
    End Sub

    ''' <summary>
    ''' Formats a numeric string as a value with two decimals, a dot separator and an explicit sign.
    ''' Example "-1.125": it becomes "-1,125", converts to -1.125, rounds away from zero to -1.13,
    ''' prints with a comma, and returns "-1.13" with no "+" added because it already starts with
    ''' "-". Example "2" returns "+2.00".
    ''' </summary>
    Private Function Controllovalore(ByVal Valore As String)
        Valore = Valore.Replace(".", ",")
        Dim i As Double
        ' The implicit String to Double conversion follows the current culture and throws
        ' InvalidCastException on non-numeric text, so callers must check the text first, as the
        ' Leave handlers do with IsNumeric.
        i = Valore
        i = Math.Round(i, 2, MidpointRounding.AwayFromZero)
        ' Double.ToString drops trailing zeros, so 0.5 prints as a single fractional digit and 2
        ' prints with none; the next three steps restore the fixed format.
        Valore = i.ToString
        Valore = Valore.Replace(",", ".")
        If Not Valore.Contains(".") Then Valore = Valore & ".00"
        ' After the previous step a one-digit fraction such as "0.5" has the dot second from the
        ' end and gains a zero to give "0.50"; two digits are the most rounding can leave.
        If Valore(Valore.Length - 2) = "." Then Valore &= "0"
        ' Only non-zero values without a sign gain "+"; "0.00" stays unsigned, so a box reset to
        ' zero reads plainly.
        If (Not Valore(0) = "-") And (Not Valore(0) = "+") And (Not Valore = "0.00") Then Valore = "+" & Valore
        Return Valore
    End Function

    ''' <summary>
    ''' Runs the same steps as Controllovalore but adds no sign, so "43.2" becomes "43.20", not
    ''' "+43.20".
    ''' </summary>
    Private Function ControllovaloreCheratometria(ByVal Valore As String)
        Valore = Valore.Replace(".", ",")
        Dim i As Double
        i = Valore
        i = Math.Round(i, 2, MidpointRounding.AwayFromZero)
        Valore = i.ToString
        Valore = Valore.Replace(",", ".")
        If Not Valore.Contains(".") Then Valore = Valore & ".00"
        If Valore(Valore.Length - 2) = "." Then Valore &= "0"
        Return Valore
    End Function

    ''' <summary>
    ''' Normalizes a visus entry written as "8", "8/10" or "8\10" to the form k/10. The range test
    ''' uses the floored number, but k keeps the typed text unless it is replaced. Example "12/10":
    ''' k is "12", its floor exceeds 10, so the result is "10/10". Non-numeric text comes back with
    ''' backslashes turned into slashes and nothing else changed.
    ''' </summary>
    Private Function ControllovaloreVisus(ByVal Valore As String)
        Valore = Valore.Replace("\", "/")
        Dim k As Object = Valore.Replace("/10", "")
        If IsNumeric(k) Then
            If Not IsNumeric(k) Then Return "/10"
            ' Int floors the value, so "7.5" passes unchanged and yields "7.5/10"; only the range
            ' checks use the converted number.
            If Int(CStr(k).Replace(".", ",")) > 10 Then k = "10"
            If Int(CStr(k).Replace(".", ",")) < 0 Then k = "0"
            Valore = k & "/10"
        End If
        Return Valore
    End Function

    ''' <summary>
    ''' Clearing the "0.00" placeholder on entry lets the user type a new value without deleting it
    ''' first; any other value is left in place for editing.
    ''' </summary>
    Private Sub TextBoxRef_Sfera_CorrettoPL_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPL_OD.Enter
        If TextBoxRef_Sfera_CorrettoPL_OD.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPL_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' On exit, empty or non-numeric text is replaced by "0.00" before formatting, so
    ''' Controllovalore never receives text that fails its Double conversion. Example: "abc" becomes
    ''' "0.00" and stays unsigned, while "1.5" becomes "+1.50".
    ''' </summary>
    Private Sub TextBoxRef_Sfera_CorrettoPL_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPL_OD.Leave
        If TextBoxRef_Sfera_CorrettoPL_OD.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPL_OD.Text) Then
            TextBoxRef_Sfera_CorrettoPL_OD.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPL_OD.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPL_OD.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPM_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPM_OD.Enter
        If TextBoxRef_Sfera_CorrettoPM_OD.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPM_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The PM box follows the same reset-then-format rule, so leaving it empty stores "0.00".
    ''' </summary>
    Private Sub TextBoxRef_Sfera_CorrettoPM_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPM_OD.Leave
        If TextBoxRef_Sfera_CorrettoPM_OD.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPM_OD.Text) Then
            TextBoxRef_Sfera_CorrettoPM_OD.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPM_OD.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPM_OD.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPV_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPV_OD.Enter
        If TextBoxRef_Sfera_CorrettoPV_OD.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPV_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPV_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPV_OD.Leave
        If TextBoxRef_Sfera_CorrettoPV_OD.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPV_OD.Text) Then
            TextBoxRef_Sfera_CorrettoPV_OD.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPV_OD.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPV_OD.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_LAC_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_LAC_OD.Enter
        If TextBoxRef_Sfera_LAC_OD.Text = "0.00" Then
            TextBoxRef_Sfera_LAC_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' LAC sphere values are formatted with Controllovalore too, so they also carry a sign, for
    ''' example "-3" becomes "-3.00".
    ''' </summary>
    Private Sub TextBoxRef_Sfera_LAC_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_LAC_OD.Leave
        If TextBoxRef_Sfera_LAC_OD.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_LAC_OD.Text) Then
            TextBoxRef_Sfera_LAC_OD.Text = "0.00"
        End If
        TextBoxRef_Sfera_LAC_OD.Text = Controllovalore(TextBoxRef_Sfera_LAC_OD.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPL_OS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPL_OS.Enter
        If TextBoxRef_Sfera_CorrettoPL_OS.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPL_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The OS boxes apply the same rule as the OD ones, so a value copied by the OD-to-OS button is
    ''' reformatted only if the user enters and leaves the box.
    ''' </summary>
    Private Sub TextBoxRef_Sfera_CorrettoPL_OS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPL_OS.Leave
        If TextBoxRef_Sfera_CorrettoPL_OS.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPL_OS.Text) Then
            TextBoxRef_Sfera_CorrettoPL_OS.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPL_OS.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPL_OS.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPM_OS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPM_OS.Enter
        If TextBoxRef_Sfera_CorrettoPM_OS.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPM_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPM_OS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPM_OS.Leave
        If TextBoxRef_Sfera_CorrettoPM_OS.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPM_OS.Text) Then
            TextBoxRef_Sfera_CorrettoPM_OS.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPM_OS.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPM_OS.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPV_OS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPV_OS.Enter
        If TextBoxRef_Sfera_CorrettoPV_OS.Text = "0.00" Then
            TextBoxRef_Sfera_CorrettoPV_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Sfera_CorrettoPV_OS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_CorrettoPV_OS.Leave
        If TextBoxRef_Sfera_CorrettoPV_OS.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_CorrettoPV_OS.Text) Then
            TextBoxRef_Sfera_CorrettoPV_OS.Text = "0.00"
        End If
        TextBoxRef_Sfera_CorrettoPV_OS.Text = Controllovalore(TextBoxRef_Sfera_CorrettoPV_OS.Text)
    End Sub

    Private Sub TextBoxRef_Sfera_LAC_OS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_LAC_OS.Enter
        If TextBoxRef_Sfera_LAC_OS.Text = "0.00" Then
            TextBoxRef_Sfera_LAC_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Leaving the OS LAC sphere box with "+" alone fails IsNumeric and resets the box to "0.00".
    ''' </summary>
    Private Sub TextBoxRef_Sfera_LAC_OS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Sfera_LAC_OS.Leave
        If TextBoxRef_Sfera_LAC_OS.Text = "" Or Not IsNumeric(TextBoxRef_Sfera_LAC_OS.Text) Then
            TextBoxRef_Sfera_LAC_OS.Text = "0.00"
        End If
        TextBoxRef_Sfera_LAC_OS.Text = Controllovalore(TextBoxRef_Sfera_LAC_OS.Text)
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPL_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPL_OD.Enter
        If TextBoxRef_Cilindro_CorrettoPL_OD.Text = "0.00" Then
            TextBoxRef_Cilindro_CorrettoPL_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Cylinder boxes use Controllovalore as well, so a typed "0.75" is shown as "+0.75" after
    ''' leaving the box.
    ''' </summary>
    Private Sub TextBoxRef_Cilindro_CorrettoPL_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPL_OD.Leave
        If TextBoxRef_Cilindro_CorrettoPL_OD.Text = "" Or Not IsNumeric(TextBoxRef_Cilindro_CorrettoPL_OD.Text) Then
            TextBoxRef_Cilindro_CorrettoPL_OD.Text = "0.00"
        End If
        TextBoxRef_Cilindro_CorrettoPL_OD.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPL_OD.Text)
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPM_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPM_OD.Enter
        If TextBoxRef_Cilindro_CorrettoPM_OD.Text = "0.00" Then
            TextBoxRef_Cilindro_CorrettoPM_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPM_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPM_OD.Leave
        If TextBoxRef_Cilindro_CorrettoPM_OD.Text = "" Or Not IsNumeric(TextBoxRef_Cilindro_CorrettoPM_OD.Text) Then
            TextBoxRef_Cilindro_CorrettoPM_OD.Text = "0.00"
        End If
        TextBoxRef_Cilindro_CorrettoPM_OD.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPM_OD.Text)
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPV_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPV_OD.Enter
        If TextBoxRef_Cilindro_CorrettoPV_OD.Text = "0.00" Then
            TextBoxRef_Cilindro_CorrettoPV_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPV_OD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPV_OD.Leave
        If TextBoxRef_Cilindro_CorrettoPV_OD.Text = "" Or Not IsNumeric(TextBoxRef_Cilindro_CorrettoPV_OD.Text) Then
            TextBoxRef_Cilindro_CorrettoPV_OD.Text = "0.00"
        End If
        TextBoxRef_Cilindro_CorrettoPV_OD.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPV_OD.Text)
    End Sub

    ''' <summary>
    ''' Blanks the LAC cylinder box on entry only when it still shows the zero placeholder.
    ''' </summary>
    Private Sub TextBoxRef_Cilindro_LAC_OD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRef_Cilindro_LAC_OD.Enter
        If TextBoxRef_Cilindro_LAC_OD.Text = "0.00" Then
            TextBoxRef_Cilindro_LAC_OD.Text = ""
        End If
    End Sub

#End Region

End Class
