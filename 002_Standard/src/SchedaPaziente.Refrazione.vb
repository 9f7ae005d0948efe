' Moves one refraction record between the OC_Refrazione table and the patient form's text boxes:
' it loads a row by ID, resets every field to blank defaults for a new entry, and saves a new
' entry together with its linked records. Loading reads columns by position, so the order of the
' table's columns and the order of the assignments must match. The form's shared objConnection is
' opened on demand and closed again when the load ends. Saving runs a fixed chain of helper calls:
' it saves first, then writes a log line, creates and saves the linked records, and finally
' reloads the lists.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every refraction control from the single OC_Refrazione row whose ID equals
    ''' IDRefrazione, reading values by column ordinal rather than by name, so this routine and
    ''' NuovaRefrazione must cover the same set of boxes.
    ''' </summary>
    Private Sub CaricaDatiRefrazione(ByVal IDRefrazione As String)
        ' The connection is opened only when it is Closed; in any other state it is used as it is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' OleDb binds "?" placeholders by position, so the name "@ID" given below plays no part
        ' and only the order of the added parameters matters.
        Dim StringaSQLSpecifica = "SELECT * FROM OC_Refrazione WHERE ID=?"
        Dim objCommand As New OleDbCommand(StringaSQLSpecifica, objConnection)
        objCommand.Parameters.AddWithValue("@ID", IDRefrazione)
        ' The reader is created before the Try block, so only failures after this point reach the
        ' Finally block that closes it.
        Dim objReader1 As OleDbDataReader = objCommand.ExecuteReader()
        Try
        objReader1.Read() : ' si posiziona sulla prima riga
        ' Ordinals 0 and 1 are never read and the date sits at 2, so the mapping depends on SELECT
        ' * returning columns in table order; inserting or moving a column shifts every index that
        ' follows it.
        DateTimePickerDataRefrazione.Value = objReader1.Item(2)
        ' The right-eye block spans 3–19 (visus 3–7, sphere 8–11, cylinder 12–15, axis 16–19); the
        ' left eye repeats the same layout at 20–36, an offset of 17.
        TextBoxRef_Visus_Naturale_OD.Text = objReader1.Item(3)
        TextBoxRef_Visus_CorrettoPL_OD.Text = objReader1.Item(4)
        TextBoxRef_Visus_CorrettoPM_OD.Text = objReader1.Item(5)
        TextBoxRef_Visus_CorrettoPV_OD.Text = objReader1.Item(6)
        TextBoxRef_Visus_LAC_OD.Text = objReader1.Item(7)
        TextBoxRef_Sfera_CorrettoPL_OD.Text = objReader1.Item(8)
        TextBoxRef_Sfera_CorrettoPM_OD.Text = objReader1.Item(9)
        TextBoxRef_Sfera_CorrettoPV_OD.Text = objReader1.Item(10)
        TextBoxRef_Sfera_LAC_OD.Text = objReader1.Item(11)
        TextBoxRef_Cilindro_CorrettoPL_OD.Text = objReader1.Item(12)
        TextBoxRef_Cilindro_CorrettoPM_OD.Text = objReader1.Item(13)
        TextBoxRef_Cilindro_CorrettoPV_OD.Text = objReader1.Item(14)
        TextBoxRef_Cilindro_LAC_OD.Text = objReader1.Item(15)
        TextBoxRef_Asse_CorrettoPL_OD.Text = objReader1.Item(16)
        TextBoxRef_Asse_CorrettoPM_OD.Text = objReader1.Item(17)
        TextBoxRef_Asse_CorrettoPV_OD.Text = objReader1.Item(18)
        TextBoxRef_Asse_LAC_OD.Text = objReader1.Item(19)
        TextBoxRef_Visus_Naturale_OS.Text = objReader1.Item(20)
        TextBoxRef_Visus_CorrettoPL_OS.Text = objReader1.Item(21)
        TextBoxRef_Visus_CorrettoPM_OS.Text = objReader1.Item(22)
        TextBoxRef_Visus_CorrettoPV_OS.Text = objReader1.Item(23)
        TextBoxRef_Visus_LAC_OS.Text = objReader1.Item(24)
        TextBoxRef_Sfera_CorrettoPL_OS.Text = objReader1.Item(25)
        TextBoxRef_Sfera_CorrettoPM_OS.Text = objReader1.Item(26)
        TextBoxRef_Sfera_CorrettoPV_OS.Text = objReader1.Item(27)
        TextBoxRef_Sfera_LAC_OS.Text = objReader1.Item(28)
        TextBoxRef_Cilindro_CorrettoPL_OS.Text = objReader1.Item(29)
        TextBoxRef_Cilindro_CorrettoPM_OS.Text = objReader1.Item(30)
        TextBoxRef_Cilindro_CorrettoPV_OS.Text = objReader1.Item(31)
        TextBoxRef_Cilindro_LAC_OS.Text = objReader1.Item(32)
        TextBoxRef_Asse_CorrettoPL_OS.Text = objReader1.Item(33)
        TextBoxRef_Asse_CorrettoPM_OS.Text = objReader1.Item(34)
        TextBoxRef_Asse_CorrettoPV_OS.Text = objReader1.Item(35)
        TextBoxRef_Asse_LAC_OS.Text = objReader1.Item(36)
        ' The LIU block has 12 values per eye (visus, sphere, cylinder and axis, each with L, M
        ' and V), giving 37–48 for the right eye and 49–60 for the left.
        TextBoxLIU_Visus_L_OD.Text = objReader1.Item(37)
        TextBoxLIU_Visus_M_OD.Text = objReader1.Item(38)
        TextBoxLIU_Visus_V_OD.Text = objReader1.Item(39)
        TextBoxLIU_Sfera_L_OD.Text = objReader1.Item(40)
        TextBoxLIU_Sfera_M_OD.Text = objReader1.Item(41)
        TextBoxLIU_Sfera_V_OD.Text = objReader1.Item(42)
        TextBoxLIU_Cilindro_L_OD.Text = objReader1.Item(43)
        TextBoxLIU_Cilindro_M_OD.Text = objReader1.Item(44)
        TextBoxLIU_Cilindro_V_OD.Text = objReader1.Item(45)
        TextBoxLIU_Asse_L_OD.Text = objReader1.Item(46)
        TextBoxLIU_Asse_M_OD.Text = objReader1.Item(47)
        TextBoxLIU_Asse_V_OD.Text = objReader1.Item(48)
        TextBoxLIU_Visus_L_OS.Text = objReader1.Item(49)
        TextBoxLIU_Visus_M_OS.Text = objReader1.Item(50)
        TextBoxLIU_Visus_V_OS.Text = objReader1.Item(51)
        TextBoxLIU_Sfera_L_OS.Text = objReader1.Item(52)
        TextBoxLIU_Sfera_M_OS.Text = objReader1.Item(53)
        TextBoxLIU_Sfera_V_OS.Text = objReader1.Item(54)
        TextBoxLIU_Cilindro_L_OS.Text = objReader1.Item(55)
        TextBoxLIU_Cilindro_M_OS.Text = objReader1.Item(56)
        TextBoxLIU_Cilindro_V_OS.Text = objReader1.Item(57)
        TextBoxLIU_Asse_L_OS.Text = objReader1.Item(58)
        TextBoxLIU_Asse_M_OS.Text = objReader1.Item(59)
        TextBoxLIU_Asse_V_OS.Text = objReader1.Item(60)
        ' The LPR block has no visus, so it holds 9 values per eye: 61–69 for the right eye and
        ' 70–78 for the left.
        TextBoxLPR_Sfera_L_OD.Text = objReader1.Item(61)
        TextBoxLPR_Sfera_M_OD.Text = objReader1.Item(62)
        TextBoxLPR_Sfera_V_OD.Text = objReader1.Item(63)
        TextBoxLPR_Cilindro_L_OD.Text = objReader1.Item(64)
        TextBoxLPR_Cilindro_M_OD.Text = objReader1.Item(65)
        TextBoxLPR_Cilindro_V_OD.Text = objReader1.Item(66)
        TextBoxLPR_Asse_L_OD.Text = objReader1.Item(67)
        TextBoxLPR_Asse_M_OD.Text = objReader1.Item(68)
        TextBoxLPR_Asse_V_OD.Text = objReader1.Item(69)
        TextBoxLPR_Sfera_L_OS.Text = objReader1.Item(70)
        TextBoxLPR_Sfera_M_OS.Text = objReader1.Item(71)
        TextBoxLPR_Sfera_V_OS.Text = objReader1.Item(72)
        TextBoxLPR_Cilindro_L_OS.Text = objReader1.Item(73)
        TextBoxLPR_Cilindro_M_OS.Text = objReader1.Item(74)
        TextBoxLPR_Cilindro_V_OS.Text = objReader1.Item(75)
        TextBoxLPR_Asse_L_OS.Text = objReader1.Item(76)
        TextBoxLPR_Asse_M_OS.Text = objReader1.Item(77)
        TextBoxLPR_Asse_V_OS.Text = objReader1.Item(78)
        ' The AUT block holds 6 values per eye, with each of sphere, cylinder and axis taken as a
        ' Miosi then Cicloplegia pair: 79–84 for the right eye and 85–90 for the left.
        TextBoxAUT_Sfera_Miosi_OD.Text = objReader1.Item(79)
        TextBoxAUT_Sfera_Cicloplegia_OD.Text = objReader1.Item(80)
        TextBoxAUT_Cilindro_Miosi_OD.Text = objReader1.Item(81)
        TextBoxAUT_Cilindro_Cicloplegia_OD.Text = objReader1.Item(82)
        TextBoxAUT_Asse_Miosi_OD.Text = objReader1.Item(83)
        TextBoxAUT_Asse_Cicloplegia_OD.Text = objReader1.Item(84)
        TextBoxAUT_Sfera_Miosi_OS.Text = objReader1.Item(85)
        TextBoxAUT_Sfera_Cicloplegia_OS.Text = objReader1.Item(86)
        TextBoxAUT_Cilindro_Miosi_OS.Text = objReader1.Item(87)
        TextBoxAUT_Cilindro_Cicloplegia_OS.Text = objReader1.Item(88)
        TextBoxAUT_Asse_Miosi_OS.Text = objReader1.Item(89)
        TextBoxAUT_Asse_Cicloplegia_OS.Text = objReader1.Item(90)
        ' The right-eye K1 and K2 readings sit at 91 and 92.
        TextBoxCHE_K1_OD.Text = objReader1.Item(91)
        TextBoxCHE_K2_OD.Text = objReader1.Item(92)
        ' The left-eye keratometry boxes read columns 93 and 94, just after the right eye's.
        TextBoxCHE_K1_OS.Text = objReader1.Item(93)
        TextBoxCHE_K2_OS.Text = objReader1.Item(94)
        ' The notes and DP come last, at 95 and 96, after the keratometry columns.
        TextBoxNote_Refrazione.Text = objReader1.Item(95)
        TextBoxRefDP.Text = objReader1.Item(96)
        Finally
        ' The reader is closed and then the connection, both on success and when an Item access
        ' throws, for example when Read found no row or a column value cannot be assigned to Text.
        objReader1.Close()
        ' The connection is closed even if it was already open before this method ran, so callers
        ' cannot count on it staying open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, because resetting the form overwrites whatever has been typed, and
    ''' then clears the refraction tab.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim NuovaRefrazioneYesNo = MsgBox("Preparare la schermata per una nuova Refrazione?" & Chr(13) & Chr(10) & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo)
        ' MsgBox returns 7 for MsgBoxResult.No; any other answer goes on to the reset.
        If NuovaRefrazioneYesNo = 7 Then
            Exit Sub
        End If

        Call NuovaRefrazione()

        MsgBox("Scheda Refrazione pronta.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Resets every control that CaricaDatiRefrazione fills, plus the two selector combo boxes, to
    ''' the starting values for a new entry; a field added to the loader needs a matching line here.
    ''' </summary>
    Private Sub NuovaRefrazione()
        ComboBoxRefrazione.Text = ""
        ' The ID box is set to "0" and the name box is cleared, so no stored refraction stays
        ' selected.
        ComboBoxRefrazioneID.Text = "0"

        'COPIA OGGI PER EVITARE LA RIDONDANZA
        DateTimePickerDataRefrazione.Value = DateTime.Today.Date

        ' The DP box starts at "0".
        TextBoxRefDP.Text = "0"

        ' The defaults follow one pattern per quantity: visus boxes get "/10", sphere, cylinder,
        ' autorefraction and keratometry boxes get "0.00", and axis boxes get "0".
        TextBoxRef_Visus_Naturale_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPL_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPM_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPV_OD.Text = "/10"
        TextBoxRef_Visus_LAC_OD.Text = "/10"
        TextBoxRef_Sfera_CorrettoPL_OD.Text = "0.00"
        TextBoxRef_Sfera_CorrettoPM_OD.Text = "0.00"
        TextBoxRef_Sfera_CorrettoPV_OD.Text = "0.00"
        TextBoxRef_Sfera_LAC_OD.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPL_OD.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPM_OD.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPV_OD.Text = "0.00"
        TextBoxRef_Cilindro_LAC_OD.Text = "0.00"
        TextBoxRef_Asse_CorrettoPL_OD.Text = "0"
        TextBoxRef_Asse_CorrettoPM_OD.Text = "0"
        TextBoxRef_Asse_CorrettoPV_OD.Text = "0"
        TextBoxRef_Asse_LAC_OD.Text = "0"
        TextBoxRef_Visus_Naturale_OS.Text = "/10"
        TextBoxRef_Visus_CorrettoPL_OS.Text = "/10"
        TextBoxRef_Visus_CorrettoPM_OS.Text = "/10"
        TextBoxRef_Visus_CorrettoPV_OS.Text = "/10"
        TextBoxRef_Visus_LAC_OS.Text = "/10"
        TextBoxRef_Sfera_CorrettoPL_OS.Text = "0.00"
        TextBoxRef_Sfera_CorrettoPM_OS.Text = "0.00"
        TextBoxRef_Sfera_CorrettoPV_OS.Text = "0.00"
        TextBoxRef_Sfera_LAC_OS.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPL_OS.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPM_OS.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPV_OS.Text = "0.00"
        TextBoxRef_Cilindro_LAC_OS.Text = "0.00"
        TextBoxRef_Asse_CorrettoPL_OS.Text = "0"
        TextBoxRef_Asse_CorrettoPM_OS.Text = "0"
        TextBoxRef_Asse_CorrettoPV_OS.Text = "0"
        TextBoxRef_Asse_LAC_OS.Text = "0"
        TextBoxLIU_Visus_L_OD.Text = "/10"
        TextBoxLIU_Visus_M_OD.Text = "/10"
        TextBoxLIU_Visus_V_OD.Text = "/10"
        TextBoxLIU_Sfera_L_OD.Text = "0.00"
        TextBoxLIU_Sfera_M_OD.Text = "0.00"
        TextBoxLIU_Sfera_V_OD.Text = "0.00"
        TextBoxLIU_Cilindro_L_OD.Text = "0.00"
        TextBoxLIU_Cilindro_M_OD.Text = "0.00"
        TextBoxLIU_Cilindro_V_OD.Text = "0.00"
        TextBoxLIU_Asse_L_OD.Text = "0"
        TextBoxLIU_Asse_M_OD.Text = "0"
        TextBoxLIU_Asse_V_OD.Text = "0"
        TextBoxLIU_Visus_L_OS.Text = "/10"
        TextBoxLIU_Visus_M_OS.Text = "/10"
        TextBoxLIU_Visus_V_OS.Text = "/10"
        TextBoxLIU_Sfera_L_OS.Text = "0.00"
        TextBoxLIU_Sfera_M_OS.Text = "0.00"
        TextBoxLIU_Sfera_V_OS.Text = "0.00"
        TextBoxLIU_Cilindro_L_OS.Text = "0.00"
        TextBoxLIU_Cilindro_M_OS.Text = "0.00"
        TextBoxLIU_Cilindro_V_OS.Text = "0.00"
        TextBoxLIU_Asse_L_OS.Text = "0"
        TextBoxLIU_Asse_M_OS.Text = "0"
        TextBoxLIU_Asse_V_OS.Text = "0"
        TextBoxLPR_Sfera_L_OD.Text = "0.00"
        TextBoxLPR_Sfera_M_OD.Text = "0.00"
        TextBoxLPR_Sfera_V_OD.Text = "0.00"
        TextBoxLPR_Cilindro_L_OD.Text = "0.00"
        TextBoxLPR_Cilindro_M_OD.Text = "0.00"
        TextBoxLPR_Cilindro_V_OD.Text = "0.00"
        TextBoxLPR_Asse_L_OD.Text = "0"
        TextBoxLPR_Asse_M_OD.Text = "0"
        TextBoxLPR_Asse_V_OD.Text = "0"
        TextBoxLPR_Sfera_L_OS.Text = "0.00"
        TextBoxLPR_Sfera_M_OS.Text = "0.00"
        TextBoxLPR_Sfera_V_OS.Text = "0.00"
        TextBoxLPR_Cilindro_L_OS.Text = "0.00"
        TextBoxLPR_Cilindro_M_OS.Text = "0.00"
        TextBoxLPR_Cilindro_V_OS.Text = "0.00"
        TextBoxLPR_Asse_L_OS.Text = "0"
        TextBoxLPR_Asse_M_OS.Text = "0"
        TextBoxLPR_Asse_V_OS.Text = "0"
        TextBoxAUT_Sfera_Miosi_OD.Text = "0.00"
        TextBoxAUT_Sfera_Cicloplegia_OD.Text = "0.00"
        TextBoxAUT_Cilindro_Miosi_OD.Text = "0.00"
        TextBoxAUT_Cilindro_Cicloplegia_OD.Text = "0.00"
        TextBoxAUT_Asse_Miosi_OD.Text = "0"
        TextBoxAUT_Asse_Cicloplegia_OD.Text = "0"
        TextBoxAUT_Sfera_Miosi_OS.Text = "0.00"
        TextBoxAUT_Sfera_Cicloplegia_OS.Text = "0.00"
        TextBoxAUT_Cilindro_Miosi_OS.Text = "0.00"
        TextBoxAUT_Cilindro_Cicloplegia_OS.Text = "0.00"
        TextBoxAUT_Asse_Miosi_OS.Text = "0"
        TextBoxAUT_Asse_Cicloplegia_OS.Text = "0"
        TextBoxCHE_K1_OD.Text = "0.00"
        TextBoxCHE_K2_OD.Text = "0.00"
        TextBoxCHE_K1_OS.Text = "0.00"
        TextBoxCHE_K2_OS.Text = "0.00"
        ' The notes box is the only one left completely empty.
        TextBoxNote_Refrazione.Text = ""
    End Sub

    ''' <summary>
    ''' Confirms, then saves the on-screen refraction as a new record, logs it, creates and saves
    ''' the linked exam, conclusions and prescription, and refreshes the lists.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SalvaRefrazioneYesNo = MsgBox("Salvare i dati in una nuova Refrazione?", MsgBoxStyle.YesNo)
        ' A result of 7 (No) leaves the handler before anything is written.
        If SalvaRefrazioneYesNo = 7 Then
            Exit Sub
        End If

        Call SalvaRefrazione()
        ' The log text is the contents of TextBox1 and TextBox2 joined by a space, followed by the
        ' fixed suffix; it is written only after SalvaRefrazione returns.
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Nuova Refrazione Salvata.")
        MsgBox("Refrazione Salvata.", MsgBoxStyle.Information)

        ' Each New* call resets a section before its matching Salva* call, so the linked exam and
        ' conclusions are saved with fresh defaults and not with the text left on screen.
        Call NuovoEsameObiettivo()
        Call SalvaNuovoEsameObiettivoAssociato()
        Call NuovoConclusioni()
        ' The linked prescription is saved last, after the refraction and exam writes above.
        Call SalvaPrescrizioneAssociataRef()

        ' The three lists are reloaded only after all the writes, so each reload runs once with
        ' the final data.
        Call CaricaRefrazioni()
        Call CaricaEsameObiettivo()
        Call CaricaPrescrizioni()
    End Sub

End Class
