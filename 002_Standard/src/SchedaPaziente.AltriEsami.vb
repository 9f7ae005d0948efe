' Gives each of six exam sections (Pachimetria, Gonioscopia, TestHessLancaster, OCT, CampoVisivo,
' Topografia) the same three actions, each behind a Yes/No prompt: reset the inputs for a new
' entry, insert a new row, or update the selected row. Every section has its own ID combo, date
' picker and OD/OS text boxes, and the ID combo text "0" marks that no stored record is selected.
' The save and update routines share the form's objConnection. Each one opens the connection only
' if it is closed and closes it again afterwards. The OD/OS values go in as positional OleDb
' parameters, while the date and the patient ID are written into the SQL text. After a write, the
' button handler logs the action through SaveOperazioni and confirms it with a message box.
Imports System.Data.OleDb
Imports System.Web.HttpUtility
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Partial Public Class SchedaPaziente


#Region "Oculistica"

    'Oculistica - Tasto Nuova Pachimetria
    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        ' Answering No leaves every field as it is. Only Yes goes on to wipe the inputs, which
        ' discards anything typed but not yet saved.
        If MsgBox("Preparare la schermata per una nuova Pachimetria?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaPachimetria()
    End Sub


    'Oculistica - Tasto Nuova Gonioscopia
    Private Sub Button19_Click(sender As System.Object, e As System.EventArgs) Handles Button19.Click
        ' Same confirm-then-reset pattern as the Pachimetria button, applied to the Gonioscopia
        ' controls.
        If MsgBox("Preparare la schermata per una nuova Gonioscopia?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaGonioscopia()
    End Sub

    'Oculistica - Tasto Nuova TestHessLancaster
    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        ' Same pattern again, for the TestHessLancaster controls.
        If MsgBox("Preparare la schermata per una nuova TestHessLancaster?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaTestHessLancaster()
    End Sub


    'Oculistica - Tasto Nuova OCT
    Private Sub Button26_Click(sender As System.Object, e As System.EventArgs) Handles Button26.Click
        ' Same pattern, resetting the OCT controls.
        If MsgBox("Preparare la schermata per una nuova OCT?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaOCT()
    End Sub


    'Oculistica - Tasto Nuovo CampoVisivo
    Private Sub Button29_Click(sender As System.Object, e As System.EventArgs) Handles Button29.Click
        ' Same pattern, resetting the CampoVisivo controls.
        If MsgBox("Preparare la schermata per una nuova CampoVisivo?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaCampoVisivo()
    End Sub


    'Oculistica - Tasto Nuova TopografiaCornea
    Private Sub Button32_Click(sender As System.Object, e As System.EventArgs) Handles Button32.Click
        ' Same pattern, resetting the Topografia controls; the prompt text says Topografia, not
        ' TopografiaCornea.
        If MsgBox("Preparare la schermata per una nuova Topografia?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call NuovaTopografia()
    End Sub


    ''' <summary>
    ''' Puts the section into its new-entry state. The ID combo gets "0", the value Button11 checks
    ''' before it allows an UPDATE. The date defaults to Date.Today, which carries no time of day.
    ''' </summary>
    Private Sub NuovaPachimetria()
        ComboBoxPachimetria.Text = ""
        ComboBoxPachimetriaID.Text = "0"
        DateTimePickerPachimetria.Value = Date.Today
        TextBoxPachimetria_OD.Text = ""
        TextBoxPachimetria_OS.Text = ""
    End Sub
    ''' <summary>
    ''' Same reset as NuovaPachimetria for the Gonioscopia controls. The "0" written here is what
    ''' makes Button17 refuse to update.
    ''' </summary>
    Private Sub NuovaGonioscopia()
        ComboBoxGonioscopia.Text = ""
        ComboBoxGonioscopiaID.Text = "0"
        DateTimePickerGonioscopia.Value = Date.Today
        TextBoxGonioscopia_OD.Text = ""
        TextBoxGonioscopia_OS.Text = ""
    End Sub
    ''' <summary>
    ''' Same reset for the TestHessLancaster controls; the "0" blocks Button20.
    ''' </summary>
    Private Sub NuovaTestHessLancaster()
        ComboBoxTestHessLancaster.Text = ""
        ComboBoxTestHessLancasterID.Text = "0"
        DateTimePickerTestHessLancaster.Value = Date.Today
        TextBoxTestHessLancaster_OD.Text = ""
        TextBoxTestHessLancaster_OS.Text = ""
    End Sub
    ''' <summary>
    ''' Same reset for the OCT controls; the "0" blocks Button23.
    ''' </summary>
    Private Sub NuovaOCT()
        ComboBoxOCT.Text = ""
        ComboBoxOCTID.Text = "0"
        DateTimePickerOCT.Value = Date.Today
        TextBoxOCT_OD.Text = ""
        TextBoxOCT_OS.Text = ""
    End Sub
    ''' <summary>
    ''' Same reset for the CampoVisivo controls; the "0" blocks Button27.
    ''' </summary>
    Private Sub NuovaCampoVisivo()
        ComboBoxCampoVisivo.Text = ""
        ComboBoxCampoVisivoID.Text = "0"
        DateTimePickerCampoVisivo.Value = Date.Today
        TextBoxCampoVisivo_OD.Text = ""
        TextBoxCampoVisivo_OS.Text = ""
    End Sub
    ''' <summary>
    ''' Same reset for the Topografia controls; the "0" blocks Button30.
    ''' </summary>
    Private Sub NuovaTopografia()
        ComboBoxTopografia.Text = ""
        ComboBoxTopografiaID.Text = "0"
        DateTimePickerTopografia.Value = Date.Today
        TextBoxTopografia_OD.Text = ""
        TextBoxTopografia_OS.Text = ""
    End Sub

    'Tasto Salvataggio e Modifica della Pachimetria appena inserito
    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        ' Saving always inserts a new row, even when an existing record is loaded in the ID combo.
        ' Changing a stored record goes through Button11 instead.
        If MsgBox("Salvare i dati in una nuova Pachimetria?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Call SalvaPachimetria()
        ' CaricaPachimetria runs only after SalvaPachimetria has returned, so the table it reads
        ' from already holds the inserted row.
        Call CaricaPachimetria()
        ' The log text joins TextBox1 and TextBox2 with a space and adds the action label. For
        ' example, "A" and "B" give "A B - Pachimetria Salvata.".
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Pachimetria Salvata.")
        ' The confirmation appears only if the insert and the reload above finished without
        ' throwing.
        MsgBox("Pachimetria Salvata.", MsgBoxStyle.Information)
    End Sub

    'Tasto Salvataggio e Modifica della Gonioscopia appena inserito
    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        If MsgBox("Salvare i dati in una nuova Gonioscopia?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same insert, reload, log and confirm order as Button12, for Gonioscopia.
        Call SalvaGonioscopia()
        Call CaricaGonioscopia()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Gonioscopia Salvata.")
        MsgBox("Gonioscopia Salvata.", MsgBoxStyle.Information)
    End Sub

    'Tasto Salvataggio e Modifica della TestHessLancaster appena inserito
    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        If MsgBox("Salvare i dati in una nuova TestHessLancaster?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same order as Button12; the log and message say Test Hess Lancaster with spaces.
        Call SalvaTestHessLancaster()
        Call CaricaTestHessLancaster()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Test Hess Lancaster Salvato.")
        MsgBox("Test Hess Lancaster Salvato.", MsgBoxStyle.Information)
    End Sub

    'Tasto Salvataggio e Modifica dell'OCT appena inserito
    Private Sub Button24_Click(sender As System.Object, e As System.EventArgs) Handles Button24.Click
        If MsgBox("Salvare i dati in una nuova OCT?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same insert, reload, log and confirm order, for OCT.
        Call SalvaOCT()
        Call CaricaOCT()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - OCT Salvato.")
        MsgBox("OCT Salvato.", MsgBoxStyle.Information)
    End Sub

    'Tasto Salvataggio e Modifica della CampoVisivo appena inserito
    Private Sub Button28_Click(sender As System.Object, e As System.EventArgs) Handles Button28.Click
        If MsgBox("Salvare i dati in una nuova Campo Visivo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same order, for CampoVisivo; the labels read Campo Visivo.
        Call SalvaCampoVisivo()
        Call CaricaCampoVisivo()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Campo Visivo Salvato.")
        MsgBox("Campo Visivo Salvato.", MsgBoxStyle.Information)
    End Sub

    'Tasto Salvataggio e Modifica della Topografia appena inserita
    Private Sub Button31_Click(sender As System.Object, e As System.EventArgs) Handles Button31.Click
        If MsgBox("Salvare i dati in una nuova Topografia?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same order, for Topografia.
        Call SalvaTopografia()
        Call CaricaTopografia()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Topografia Salvata.")
        MsgBox("Topografia Salvata.", MsgBoxStyle.Information)
    End Sub

    Private Sub SalvaPachimetria()
        ' The connection is opened only when it is closed, so a connection left open by earlier
        ' code is reused. Calling Open on a connection that is already open would throw.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The date goes in as an Access literal, month first, from Month, Day and Year only, so
        ' any time of day is dropped. For example, day 5 of month 3 becomes #3/5/…#. The form's ID
        ' is written straight into the text as IDCliente.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_Pachimetria (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerPachimetria.Value.Month & "/" & DateTimePickerPachimetria.Value.Day & "/" & DateTimePickerPachimetria.Value.Year & "#,?,?)", objConnection)
        ' OleDb fills the ? markers by position, not by name. The first value added goes to
        ' Valore_OD and the second to Valore_OS, so swapping these lines would swap the eyes.
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxPachimetria_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxPachimetria_OS.Text)
        ' ExecuteScalar runs the INSERT. An insert returns no result set.
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        ' This close pairs with the conditional open above. If the command throws, this line is
        ' not reached and objConnection stays open, and the next routine's Closed check then skips
        ' the open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub SalvaGonioscopia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same INSERT shape as SalvaPachimetria, into OC_Gonioscopia, with the month-first date
        ' literal and IDCliente taken from ID.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_Gonioscopia (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerGonioscopia.Value.Month & "/" & DateTimePickerGonioscopia.Value.Day & "/" & DateTimePickerGonioscopia.Value.Year & "#,?,?)", objConnection)
        ' Binding order again matches the ? order: OD first, then OS.
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxGonioscopia_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxGonioscopia_OS.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub SalvaTestHessLancaster()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The table name here is OC_Test_Hess_Lancaster, with underscores, unlike the control
        ' names.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_Test_Hess_Lancaster (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerTestHessLancaster.Value.Month & "/" & DateTimePickerTestHessLancaster.Value.Day & "/" & DateTimePickerTestHessLancaster.Value.Year & "#,?,?)", objConnection)
        ' The OD value binds before the OS value, matching the ? order.
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxTestHessLancaster_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxTestHessLancaster_OS.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub SalvaOCT()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same INSERT shape, into OC_OCT.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_OCT (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerOCT.Value.Month & "/" & DateTimePickerOCT.Value.Day & "/" & DateTimePickerOCT.Value.Year & "#,?,?)", objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxOCT_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxOCT_OS.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub SalvaCampoVisivo()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The table is OC_Campo_Visivo; the columns are the same as in the other exam tables.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_Campo_Visivo (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerCampoVisivo.Value.Month & "/" & DateTimePickerCampoVisivo.Value.Day & "/" & DateTimePickerCampoVisivo.Value.Year & "#,?,?)", objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxCampoVisivo_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxCampoVisivo_OS.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub SalvaTopografia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same INSERT shape, into OC_Topografia.
        Dim objCommand As New OleDbCommand("INSERT INTO OC_Topografia (IDCliente, Data,Valore_OD,Valore_OS) VALUES (" & ID & ",#" & DateTimePickerTopografia.Value.Month & "/" & DateTimePickerTopografia.Value.Day & "/" & DateTimePickerTopografia.Value.Year & "#,?,?)", objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxTopografia_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxTopografia_OS.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Only the exact text "0" counts as no selection. NuovaPachimetria sets that text, so
        ' after a reset the update is refused with a warning and nothing is written.
        If ComboBoxPachimetriaID.Text = "0" Then
            MsgBox("Nessuna Pachimetria selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' If the ID matches no row, the UPDATE changes nothing, but the log entry and success
        ' message below still appear, because no affected-row count is checked.
        Call ModificaPachimetria()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Pachimetria Modificata.")
        MsgBox("Pachimetria Modificata.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same "0" guard as Button11, read from ComboBoxGonioscopiaID.
        If ComboBoxGonioscopiaID.Text = "0" Then
            MsgBox("Nessuna Gonioscopia selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' No reload follows the update here; only the save handlers call the Carica routines.
        Call ModificaGonioscopia()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Gonioscopia Modificata.")
        MsgBox("Gonioscopia Modificata.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same "0" guard, read from ComboBoxTestHessLancasterID.
        If ComboBoxTestHessLancasterID.Text = "0" Then
            MsgBox("Nessun Test Hess Lancaster selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Call ModificaTestHessLancaster()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Test Hess Lancaster Modificato.")
        MsgBox("Test Hess Lancaster Modificato.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same "0" guard, read from ComboBoxOCTID.
        If ComboBoxOCTID.Text = "0" Then
            MsgBox("Nessun OCT selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Call ModificaOCT()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - OCT Modificato.")
        MsgBox("OCT Modificato.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button27_Click(sender As System.Object, e As System.EventArgs) Handles Button27.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same "0" guard, read from ComboBoxCampoVisivoID.
        If ComboBoxCampoVisivoID.Text = "0" Then
            MsgBox("Nessun Campo Visivo selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Call ModificaCampoVisivo()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Campo Visivo Modificato.")
        MsgBox("Campo Visivo Modificato.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button30_Click(sender As System.Object, e As System.EventArgs) Handles Button30.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Same "0" guard, read from ComboBoxTopografiaID.
        If ComboBoxTopografiaID.Text = "0" Then
            MsgBox("Nessuna Topografia selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Call ModificaTopografia()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Topografia Modificata.")
        MsgBox("Topografia Modificata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Rewrites the date and both values of the row whose ID is shown in ComboBoxPachimetriaID.
    ''' IDCliente is not in the SET list, so the row keeps its patient.
    ''' </summary>
    Private Sub ModificaPachimetria()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        ' As in the INSERT, the date here is written month first.
        sql = "UPDATE OC_Pachimetria SET Data=#" & DateTimePickerPachimetria.Value.Month & "/" & DateTimePickerPachimetria.Value.Day & "/" & DateTimePickerPachimetria.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        ' The WHERE marker comes third, so the ID must be the third parameter added, after OD and
        ' OS.
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        ' Values bind in the order the markers appear: Valore_OD, then Valore_OS, then ID.
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxPachimetria_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxPachimetria_OS.Text)
        ' The record key is bound from the ID combo's text. After NuovaPachimetria it is "0", and
        ' Button11 does not call this routine in that case.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxPachimetriaID.Text)
        ' ExecuteScalar runs the UPDATE. The number of rows it changed is not read.
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same UPDATE pattern as ModificaPachimetria, on OC_Gonioscopia, keyed by
    ''' ComboBoxGonioscopiaID.
    ''' </summary>
    Private Sub ModificaGonioscopia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        sql = "UPDATE OC_Gonioscopia SET Data=#" & DateTimePickerGonioscopia.Value.Month & "/" & DateTimePickerGonioscopia.Value.Day & "/" & DateTimePickerGonioscopia.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxGonioscopia_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxGonioscopia_OS.Text)
        ' The ID goes last to fill the WHERE marker, after the two value markers in the SET list.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxGonioscopiaID.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same UPDATE pattern on OC_Test_Hess_Lancaster, keyed by ComboBoxTestHessLancasterID.
    ''' </summary>
    Private Sub ModificaTestHessLancaster()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        sql = "UPDATE OC_Test_Hess_Lancaster SET Data=#" & DateTimePickerTestHessLancaster.Value.Month & "/" & DateTimePickerTestHessLancaster.Value.Day & "/" & DateTimePickerTestHessLancaster.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxTestHessLancaster_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxTestHessLancaster_OS.Text)
        ' The ID is bound third, matching the ? in the WHERE clause.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxTestHessLancasterID.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same UPDATE pattern on OC_OCT, keyed by ComboBoxOCTID.
    ''' </summary>
    Private Sub ModificaOCT()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        sql = "UPDATE OC_OCT SET Data=#" & DateTimePickerOCT.Value.Month & "/" & DateTimePickerOCT.Value.Day & "/" & DateTimePickerOCT.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxOCT_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxOCT_OS.Text)
        ' The ID is bound third, matching the ? in the WHERE clause.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxOCTID.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same UPDATE pattern on OC_Campo_Visivo, keyed by ComboBoxCampoVisivoID.
    ''' </summary>
    Private Sub ModificaCampoVisivo()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        sql = "UPDATE OC_Campo_Visivo SET Data=#" & DateTimePickerCampoVisivo.Value.Month & "/" & DateTimePickerCampoVisivo.Value.Day & "/" & DateTimePickerCampoVisivo.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxCampoVisivo_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxCampoVisivo_OS.Text)
        ' The ID is bound third, matching the ? in the WHERE clause.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxCampoVisivoID.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Same UPDATE pattern on OC_Topografia, keyed by ComboBoxTopografiaID.
    ''' </summary>
    Private Sub ModificaTopografia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object

        sql = "UPDATE OC_Topografia SET Data=#" & DateTimePickerTopografia.Value.Month & "/" & DateTimePickerTopografia.Value.Day & "/" & DateTimePickerTopografia.Value.Year & "#,"
        sql = sql & "Valore_OD=?,Valore_OS=?"
        sql = sql & " WHERE ID=?"
        Dim objCommand As New OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Valore_OD", TextBoxTopografia_OD.Text)
        objCommand.Parameters.AddWithValue("@Valore_OS", TextBoxTopografia_OS.Text)
        ' The ID is bound third, matching the ? in the WHERE clause.
        objCommand.Parameters.AddWithValue("@ID", ComboBoxTopografiaID.Text)
        Dim result As OleDbDataAdapter = objCommand.ExecuteScalar

        ' As in every routine here, the close runs only on success; a throwing ExecuteScalar
        ' leaves objConnection open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


#End Region


End Class
