' Saves a patient's refraction measurements from the form's text boxes as one new row of
' OC_Refrazione, resets those same text boxes to fixed defaults, and handles the
' confirm-and-modify button for refraction data. SalvaRefrazione and CancellaDatiRefrazione work
' on the same set of 94 text boxes, so any box added to one should be added to the other. The
' insert uses the form-level objConnection, which it opens only if closed and closes afterwards,
' and the form-level ID, which identifies the client the row belongs to.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Web.UI.WebControls
Imports System.Threading.Thread
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one INSERT with a column list and a matching value list, binds every text box as a
    ''' positional parameter, and runs it. IDCliente and Data are written straight into the SQL
    ''' text; the other 94 columns are parameters. Each call adds a new row, so saving the same form
    ''' twice gives two rows with the same client and date.
    ''' </summary>
    Private Sub SalvaRefrazione()

        ' State 0 is ConnectionState.Closed, so an already open connection is reused rather than
        ' opened twice, which would throw.
        If objConnection.State = 0 Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter

        Dim condition As String

        ' The columns after IDCliente and Data fall into blocks per eye (OD then OS): Ref has 17
        ' per eye, LIU 12, LP 9 and AUT 6, followed by four CHE values, Nota1 and DP.
        condition = "INSERT INTO OC_Refrazione (IDCliente, Data,"

        ' In each Ref block, Visus has five columns (Naturale, L, M, V, LAC), while Sfera,
        ' Cilindro and Asse have four (L, M, V, LAC).
        condition = condition & "Ref_Visus_Naturale_OD,Ref_Visus_L_OD,Ref_Visus_M_OD,Ref_Visus_V_OD,Ref_Visus_LAC_OD,"
        condition = condition & "Ref_Sfera_L_OD,Ref_Sfera_M_OD,Ref_Sfera_V_OD,Ref_Sfera_LAC_OD,"
        condition = condition & "Ref_Cilindro_L_OD,Ref_Cilindro_M_OD,Ref_Cilindro_V_OD,Ref_Cilindro_LAC_OD,"
        condition = condition & "Ref_Asse_L_OD,Ref_Asse_M_OD,Ref_Asse_V_OD,Ref_Asse_LAC_OD,"
        condition = condition & "Ref_Visus_Naturale_OS,Ref_Visus_L_OS,Ref_Visus_M_OS,Ref_Visus_V_OS,Ref_Visus_LAC_OS,"
        condition = condition & "Ref_Sfera_L_OS,Ref_Sfera_M_OS,Ref_Sfera_V_OS,Ref_Sfera_LAC_OS,"
        condition = condition & "Ref_Cilindro_L_OS,Ref_Cilindro_M_OS,Ref_Cilindro_V_OS,Ref_Cilindro_LAC_OS,"
        condition = condition & "Ref_Asse_L_OS,Ref_Asse_M_OS,Ref_Asse_V_OS,Ref_Asse_LAC_OS,"
        ' LIU blocks carry only L, M and V columns for Visus, Sfera, Cilindro and Asse, with no
        ' Naturale or LAC, giving 12 columns per eye.
        condition = condition & "LIU_Visus_L_OD,LIU_Visus_M_OD,LIU_Visus_V_OD,"
        condition = condition & "LIU_Sfera_L_OD,LIU_Sfera_M_OD,LIU_Sfera_V_OD,"
        condition = condition & "LIU_Cilindro_L_OD,LIU_Cilindro_M_OD,LIU_Cilindro_V_OD,"
        condition = condition & "LIU_Asse_L_OD,LIU_Asse_M_OD,LIU_Asse_V_OD,"
        condition = condition & "LIU_Visus_L_OS,LIU_Visus_M_OS,LIU_Visus_V_OS,"
        condition = condition & "LIU_Sfera_L_OS,LIU_Sfera_M_OS,LIU_Sfera_V_OS,"
        condition = condition & "LIU_Cilindro_L_OS,LIU_Cilindro_M_OS,LIU_Cilindro_V_OS,"
        condition = condition & "LIU_Asse_L_OS,LIU_Asse_M_OS,LIU_Asse_V_OS,"
        ' LP blocks have no Visus columns, only Sfera, Cilindro and Asse at L, M and V, giving 9
        ' per eye.
        condition = condition & "LP_Sfera_L_OD,LP_Sfera_M_OD,LP_Sfera_V_OD,"
        condition = condition & "LP_Cilindro_L_OD,LP_Cilindro_M_OD,LP_Cilindro_V_OD,"
        condition = condition & "LP_Asse_L_OD,LP_Asse_M_OD,LP_Asse_V_OD,"
        condition = condition & "LP_Sfera_L_OS,LP_Sfera_M_OS,LP_Sfera_V_OS,"
        condition = condition & "LP_Cilindro_L_OS,LP_Cilindro_M_OS,LP_Cilindro_V_OS,"
        condition = condition & "LP_Asse_L_OS,LP_Asse_M_OS,LP_Asse_V_OS,"
        ' AUT columns pair a Miosi and a Cicloplegia value for Sfera, Cilindro and Asse, giving 6
        ' per eye.
        condition = condition & "AUT_Sfera_Miosi_OD,AUT_Sfera_Cicloplegia_OD,"
        condition = condition & "AUT_Cilindro_Miosi_OD,AUT_Cilindro_Cicloplegia_OD,"
        condition = condition & "AUT_Asse_Miosi_OD,AUT_Asse_Cicloplegia_OD,"
        condition = condition & "AUT_Sfera_Miosi_OS,AUT_Sfera_Cicloplegia_OS,"
        condition = condition & "AUT_Cilindro_Miosi_OS,AUT_Cilindro_Cicloplegia_OS,"
        condition = condition & "AUT_Asse_Miosi_OS,AUT_Asse_Cicloplegia_OS,"
        condition = condition & "CHE_K1_OD,CHE_K2_OD,"
        ' The list ends with the four CHE columns, then Nota1 and DP, which take the last two
        ' placeholders.
        condition = condition & "CHE_K1_OS,CHE_K2_OS, Nota1, DP) "

        ' ID is concatenated as a bare number and the date as a #month/day/year# literal built
        ' from the picker's parts, so a picker value on day 5 of month 3 gives #3/5/<year>#. Month
        ' comes first whatever the machine's locale is, and the picker's time of day is not
        ' stored.
        condition = condition & "VALUES (" & ID & ", #" & DateTimePickerDataRefrazione.Value.Month & "/" & DateTimePickerDataRefrazione.Value.Day & "/" & DateTimePickerDataRefrazione.Value.Year & "#,"
        ' The placeholder lines mirror the column lines one to one: 34 for the two Ref blocks
        ' here.
        condition = condition & "?,?,?,?,?,"
        condition = condition & "?,?,?,?,"
        condition = condition & "?,?,?,?,"
        condition = condition & "?,?,?,?,"
        condition = condition & "?,?,?,?,?,"
        condition = condition & "?,?,?,?,"
        condition = condition & "?,?,?,?,"
        condition = condition & "?,?,?,?,"
        ' These 14 lines of three cover the 24 LIU columns and the 18 LP columns, 42 placeholders
        ' in all.
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        condition = condition & "?,?,?,"
        ' These 9 lines of two cover the 12 AUT columns, the 4 CHE columns, then Nota1 and DP: 18
        ' placeholders, giving 94 with the earlier 76.
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?,"
        condition = condition & "?,?)"

        ' The command runs on the shared form connection, and no transaction is attached.
        objCommand = New OleDb.OleDbCommand(condition, objConnection)

        ' OleDb binds "?" placeholders by position and ignores the parameter names, so these 94
        ' AddWithValue calls must keep the column order above exactly. Swapping two lines silently
        ' stores values in the wrong columns. A missing line leaves a placeholder without a value
        ' and the insert fails. The Ref L, M and V columns take the CorrettoPL, CorrettoPM and
        ' CorrettoPV boxes.
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_Naturale_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPL_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPM_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPV_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_LAC_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPL_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPM_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPV_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_LAC_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPL_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPM_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPV_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_LAC_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPL_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPM_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPV_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_LAC_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_Naturale_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPL_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPM_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_CorrettoPV_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Visus_LAC_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPL_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPM_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_CorrettoPV_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Sfera_LAC_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPL_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPM_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_CorrettoPV_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Cilindro_LAC_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPL_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPM_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_CorrettoPV_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRef_Asse_LAC_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Visus_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Sfera_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Cilindro_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLIU_Asse_V_OS.Text)
        ' The LP columns are filled from the TextBoxLPR_ boxes, in the same Sfera, Cilindro, Asse
        ' by L, M, V order.
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_L_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_M_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_V_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Sfera_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Cilindro_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_L_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_M_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxLPR_Asse_V_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Sfera_Miosi_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Sfera_Cicloplegia_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Cilindro_Miosi_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Cilindro_Cicloplegia_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Asse_Miosi_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Asse_Cicloplegia_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Sfera_Miosi_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Sfera_Cicloplegia_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Cilindro_Miosi_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Cilindro_Cicloplegia_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Asse_Miosi_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxAUT_Asse_Cicloplegia_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxCHE_K1_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxCHE_K2_OD.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxCHE_K1_OS.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxCHE_K2_OS.Text)
        ' The note box goes to Nota1 and TextBoxRefDP to DP, matching the last two names in the
        ' column list.
        objCommand.Parameters.AddWithValue("?", TextBoxNote_Refrazione.Text)
        objCommand.Parameters.AddWithValue("?", TextBoxRefDP.Text)

        ' The statement is run with ExecuteScalar; for an INSERT this performs the write, and no
        ' rows come back.
        objAdapter = objCommand.ExecuteScalar()
        ' State 1 is ConnectionState.Open. If the command throws, control leaves the method before
        ' this line and the connection keeps the state it had after the open above.
        If objConnection.State = 1 Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then restores the refraction boxes to their defaults. Only the
    ''' form is changed; no database call is made here.
    ''' </summary>
    Private Sub Button93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button93.Click

        ' A YesNo box returns only Yes or No, so anything other than No goes on to the reset.
        If MsgBox("Resettare i dati della Refrazione?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' After this call, a later SalvaRefrazione would store the default strings rather than
        ' empty values.
        CancellaDatiRefrazione()

        MsgBox("Dati Refrazione resettati.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Writes a fixed default into every box that SalvaRefrazione reads, all 94 of them, including
    ''' DP and the note. The assignments are independent, so their order does not matter.
    ''' </summary>
    Private Sub CancellaDatiRefrazione()

        ' DP, like every Asse box, resets to the integer-style "0", while dioptre-style boxes get
        ' "0.00".
        TextBoxRefDP.Text = "0"
        ' Every Visus box, in Ref and LIU for both eyes, resets to "/10", a value with nothing
        ' before the slash.
        TextBoxRef_Visus_Naturale_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPL_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPM_OD.Text = "/10"
        TextBoxRef_Visus_CorrettoPV_OD.Text = "/10"
        TextBoxRef_Visus_LAC_OD.Text = "/10"
        ' Every Sfera and Cilindro box, and each CHE K box further down, resets to the two-decimal
        ' "0.00".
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
        ' The note is the only box cleared to an empty string rather than to a placeholder value.
        TextBoxNote_Refrazione.Text = ""

    End Sub

    ''' <summary>
    ''' Asks for confirmation, applies the changes through ModificaRefrazione, records an operation
    ''' log entry, and then tells the user.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Answering No leaves before anything is written, so neither the change nor the log entry
        ' happens.
        If MsgBox("Modificare i dati della Refrazione?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ModificaRefrazione()
        ' The log text joins TextBox1 and TextBox2 with a space and adds a fixed suffix, so "A"
        ' and "B" give "A B - Refrazione Modificata.". It runs after ModificaRefrazione, so an
        ' exception there means no entry is logged.
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Refrazione Modificata.")
        ' This message appears only after both calls above have returned without an exception.
        MsgBox("Refrazione Modificata.", MsgBoxStyle.Information)

    End Sub

End Class
