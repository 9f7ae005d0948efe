' Saves, updates and deletes rows of the OC_Patologie table from the pathology editor on the
' patient form. Each checkbox becomes an "S" or "N" flag in a matching _CK column. SalvaNuova
' inserts a new row with these flags, the name from TextBoxPatologiaNome and empty text columns.
' ModificaCampi rewrites the flags and name of the row whose ID is in TextBoxPrescrizioneID, and
' ModificaTestoCampi then fills one Testo_ column at a time. All of them share the form's
' objConnection, and the button handlers ask for confirmation, run the database step, log it
' through SaveOperazioni and refresh the grid.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO.Path


Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts a new pathology row from the current checkbox state and name. Every Testo_ column is
    ''' written as an empty string, so the texts must be filled in later, one column at a time, by
    ''' ModificaTestoCampi once the row has an ID.
    ''' </summary>
    Private Sub SalvaNuova()

        ' There are 34 flags: 13 for OD, 13 for OS and 8 shared ones. Each starts as "N" and
        ' becomes "S" only if its checkbox is ticked, so an unticked box always stores "N" and
        ' never NULL.
        Dim Campo_Annesi_OD As String = "N"
        Dim Campo_Congiuntiva_OD As String = "N"
        Dim Campo_Cornea_OD As String = "N"
        Dim Campo_Camera_Anteriore_OD As String = "N"
        Dim Campo_Iride_OD As String = "N"
        Dim Campo_Pupilla_OD As String = "N"
        Dim Campo_Cristallino_OD As String = "N"
        Dim Campo_Fundus_OD As String = "N"
        Dim Campo_Gonioscopia_OD As String = "N"
        Dim Campo_Test_Hess_Lancaster_OD As String = "N"
        Dim Campo_OCT_OD As String = "N"
        Dim Campo_Campo_Visivo_OD As String = "N"
        Dim Campo_Topografia_OD As String = "N"
        Dim Campo_Annesi_OS As String = "N"
        Dim Campo_Congiuntiva_OS As String = "N"
        Dim Campo_Cornea_OS As String = "N"
        Dim Campo_Camera_Anteriore_OS As String = "N"
        Dim Campo_Iride_OS As String = "N"
        Dim Campo_Pupilla_OS As String = "N"
        Dim Campo_Cristallino_OS As String = "N"
        Dim Campo_Fundus_OS As String = "N"
        Dim Campo_Gonioscopia_OS As String = "N"
        Dim Campo_Test_Hess_Lancaster_OS As String = "N"
        Dim Campo_OCT_OS As String = "N"
        Dim Campo_Campo_Visivo_OS As String = "N"
        Dim Campo_Topografia_OS As String = "N"
        Dim Campo_Cover_Test As String = "N"
        Dim Campo_Cover_Test2 As String = "N"
        Dim Campo_Motilità_Oculo_Estrinseca As String = "N"
        Dim Campo_Punto_Prossimo_Convergenza As String = "N"
        Dim Campo_Lang_II As String = "N"
        Dim Campo_Test_ishihara As String = "N"
        Dim Campo_Conclusioni As String = "N"
        Dim Campo_Prescrizioni As String = "N"

        ' Each If maps one checkbox to its flag. The flag name matches the column name without the
        ' _CK suffix. When adding a new field, add the variable, this test, the column and the
        ' value together.
        If CheckBoxAnnesi_OD.Checked = True Then
            Campo_Annesi_OD = "S"
        End If

        If CheckBoxCongiuntiva_OD.Checked = True Then
            Campo_Congiuntiva_OD = "S"
        End If

        If CheckBoxCornea_OD.Checked = True Then
            Campo_Cornea_OD = "S"
        End If

        If CheckBoxCamera_Anteriore_OD.Checked = True Then
            Campo_Camera_Anteriore_OD = "S"
        End If

        If CheckBoxIride_OD.Checked = True Then
            Campo_Iride_OD = "S"
        End If

        If CheckBoxPupilla_OD.Checked = True Then
            Campo_Pupilla_OD = "S"
        End If

        If CheckBoxCristallino_OD.Checked = True Then
            Campo_Cristallino_OD = "S"
        End If

        If CheckBoxFundus_OD.Checked = True Then
            Campo_Fundus_OD = "S"
        End If

        If CheckBoxGonioscopia_OD.Checked = True Then
            Campo_Gonioscopia_OD = "S"
        End If

        If CheckBoxTest_Hess_Lancaster_OD.Checked = True Then
            Campo_Test_Hess_Lancaster_OD = "S"
        End If

        If CheckBoxOCT_OD.Checked = True Then
            Campo_OCT_OD = "S"
        End If

        If CheckBoxCampo_Visivo_OD.Checked = True Then
            Campo_Campo_Visivo_OD = "S"
        End If

        If CheckBoxTopografia_OD.Checked = True Then
            Campo_Topografia_OD = "S"
        End If

        If CheckBoxAnnesi_OS.Checked = True Then
            Campo_Annesi_OS = "S"
        End If

        If CheckBoxCongiuntiva_OS.Checked = True Then
            Campo_Congiuntiva_OS = "S"
        End If

        If CheckBoxCornea_OS.Checked = True Then
            Campo_Cornea_OS = "S"
        End If

        If CheckBoxCamera_Anteriore_OS.Checked = True Then
            Campo_Camera_Anteriore_OS = "S"
        End If

        If CheckBoxIride_OS.Checked = True Then
            Campo_Iride_OS = "S"
        End If

        If CheckBoxPupilla_OS.Checked = True Then
            Campo_Pupilla_OS = "S"
        End If

        If CheckBoxCristallino_OS.Checked = True Then
            Campo_Cristallino_OS = "S"
        End If

        If CheckBoxFundus_OS.Checked = True Then
            Campo_Fundus_OS = "S"
        End If

        If CheckBoxGonioscopia_OS.Checked = True Then
            Campo_Gonioscopia_OS = "S"
        End If

        If CheckBoxTest_Hess_Lancaster_OS.Checked = True Then
            Campo_Test_Hess_Lancaster_OS = "S"
        End If

        If CheckBoxOCT_OS.Checked = True Then
            Campo_OCT_OS = "S"
        End If

        If CheckBoxCampo_Visivo_OS.Checked = True Then
            Campo_Campo_Visivo_OS = "S"
        End If

        If CheckBoxTopografia_OS.Checked = True Then
            Campo_Topografia_OS = "S"
        End If

        If CheckBoxCover_Test.Checked = True Then
            Campo_Cover_Test = "S"
        End If

        If CheckBoxCover_Test2.Checked = True Then
            Campo_Cover_Test2 = "S"
        End If

        If CheckBoxMotilità_oculo_estrinseca.Checked = True Then
            Campo_Motilità_Oculo_Estrinseca = "S"
        End If

        If CheckBoxPunto_prossimo_di_convergenza.Checked = True Then

            Campo_Punto_Prossimo_Convergenza = "S"
        End If

        If CheckBoxLang_II.Checked = True Then
            Campo_Lang_II = "S"
        End If

        If CheckBoxTest_ishihara.Checked = True Then
            Campo_Test_ishihara = "S"

        End If

        If CheckBoxConclusioni.Checked = True Then
            Campo_Conclusioni = "S"
        End If

        If CheckBoxPrescrizioni.Checked = True Then
            Campo_Prescrizioni = "S"
        End If

        ' The connection is a form-level field shared by every method here. It is opened only when
        ' Closed, so a connection that is already open is reused as is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand1 As OleDbCommand
        Dim objDataAdapter1 As OleDbDataAdapter

        Dim sql As Object

        ' The column list and the VALUES list below are matched by position, not by name. Each
        ' line here pairs a _CK flag with its Testo_ column, and each line in VALUES gives that
        ' flag followed by ''.
        sql = "INSERT INTO OC_Patologie ("
        sql = sql & "Campo_Annesi_OD_CK, Testo_Annesi_OD,"
        sql = sql & "Campo_Congiuntiva_OD_CK, Testo_Congiuntiva_OD,"
        sql = sql & "Campo_Cornea_OD_CK, Testo_Cornea_OD,"
        sql = sql & "Campo_Camera_Anteriore_OD_CK, Testo_Camera_Anteriore_OD,"
        sql = sql & "Campo_Iride_OD_CK, Testo_Iride_OD,"
        sql = sql & "Campo_Pupilla_OD_CK, Testo_Pupilla_OD,"
        sql = sql & "Campo_Cristallino_OD_CK, Testo_Cristallino_OD,"
        sql = sql & "Campo_Fundus_OD_CK, Testo_Fundus_OD,"
        sql = sql & "Campo_Gonioscopia_OD_CK, Testo_Gonioscopia_OD,"
        sql = sql & "Campo_Test_Hess_Lancaster_OD_CK, Testo_Test_Hess_Lancaster_OD,"
        sql = sql & "Campo_OCT_OD_CK, Testo_OCT_OD,"
        sql = sql & "Campo_Campo_Visivo_OD_CK, Testo_Campo_Visivo_OD,"
        sql = sql & "Campo_Topografia_OD_CK, Testo_Topografia_OD,"
        sql = sql & "Campo_Annesi_OS_CK, Testo_Annesi_OS,"
        sql = sql & "Campo_Congiuntiva_OS_CK, Testo_Congiuntiva_OS,"
        sql = sql & "Campo_Cornea_OS_CK, Testo_Cornea_OS,"
        sql = sql & "Campo_Camera_Anteriore_OS_CK, Testo_Camera_Anteriore_OS,"
        sql = sql & "Campo_Iride_OS_CK, Testo_Iride_OS,"
        sql = sql & "Campo_Pupilla_OS_CK, Testo_Pupilla_OS,"
        sql = sql & "Campo_Cristallino_OS_CK, Testo_Cristallino_OS,"
        sql = sql & "Campo_Fundus_OS_CK, Testo_Fundus_OS,"
        sql = sql & "Campo_Gonioscopia_OS_CK, Testo_Gonioscopia_OS,"
        sql = sql & "Campo_Test_Hess_Lancaster_OS_CK, Testo_Test_Hess_Lancaster_OS,"
        sql = sql & "Campo_OCT_OS_CK, Testo_OCT_OS,"
        sql = sql & "Campo_Campo_Visivo_OS_CK, Testo_Campo_Visivo_OS,"
        sql = sql & "Campo_Topografia_OS_CK, Testo_Topografia_OS,"
        sql = sql & "Campo_Cover_Test_CK, Testo_Cover_Test,"
        sql = sql & "Campo_Motilità_Oculo_Estrinseca_CK, Testo_Motilità_Oculo_Estrinseca,"
        sql = sql & "Campo_Punto_Prossimo_Convergenza_CK, Testo_Punto_Prossimo_Convergenza,"
        sql = sql & "Campo_Lang_II_CK, Testo_Lang_II,"
        sql = sql & "Campo_Test_ishihara_CK, Testo_Test_ishihara,"
        sql = sql & "Campo_Conclusioni_CK, Testo_Conclusioni,"
        sql = sql & "Campo_Prescrizioni_CK, Testo_Prescrizioni,"
        ' Descrizione and the Cover_Test2 pair come last and out of the eye order. The final
        ' VALUES line must keep this same order: name, then flag, then empty text.
        sql = sql & "Descrizione,Campo_Cover_Test2_CK,Testo_Cover_Test2)"
        sql = sql & " VALUES ("
        ' Each flag is quoted as a one-letter literal, followed by '' for the empty text column.
        ' For example, a ticked Annesi OD gives 'S','' here.
        sql = sql & "'" & Campo_Annesi_OD & "','',"
        sql = sql & "'" & Campo_Congiuntiva_OD & "','',"
        sql = sql & "'" & Campo_Cornea_OD & "','',"
        sql = sql & "'" & Campo_Camera_Anteriore_OD & "','',"
        sql = sql & "'" & Campo_Iride_OD & "','',"
        sql = sql & "'" & Campo_Pupilla_OD & "','',"
        sql = sql & "'" & Campo_Cristallino_OD & "','',"
        sql = sql & "'" & Campo_Fundus_OD & "','',"
        sql = sql & "'" & Campo_Gonioscopia_OD & "','',"
        sql = sql & "'" & Campo_Test_Hess_Lancaster_OD & "','',"
        sql = sql & "'" & Campo_OCT_OD & "','',"
        sql = sql & "'" & Campo_Campo_Visivo_OD & "','',"
        sql = sql & "'" & Campo_Topografia_OD & "','',"
        sql = sql & "'" & Campo_Annesi_OS & "','',"
        sql = sql & "'" & Campo_Congiuntiva_OS & "','',"
        sql = sql & "'" & Campo_Cornea_OS & "','',"
        sql = sql & "'" & Campo_Camera_Anteriore_OS & "','',"
        sql = sql & "'" & Campo_Iride_OS & "','',"
        sql = sql & "'" & Campo_Pupilla_OS & "','',"
        sql = sql & "'" & Campo_Cristallino_OS & "','',"
        sql = sql & "'" & Campo_Fundus_OS & "','',"
        sql = sql & "'" & Campo_Gonioscopia_OS & "','',"
        sql = sql & "'" & Campo_Test_Hess_Lancaster_OS & "','',"
        sql = sql & "'" & Campo_OCT_OS & "','',"
        sql = sql & "'" & Campo_Campo_Visivo_OS & "','',"
        sql = sql & "'" & Campo_Topografia_OS & "','',"
        sql = sql & "'" & Campo_Cover_Test & "','',"
        sql = sql & "'" & Campo_Motilità_Oculo_Estrinseca & "','',"
        sql = sql & "'" & Campo_Punto_Prossimo_Convergenza & "','',"
        sql = sql & "'" & Campo_Lang_II & "','',"
        sql = sql & "'" & Campo_Test_ishihara & "','',"
        sql = sql & "'" & Campo_Conclusioni & "','',"
        sql = sql & "'" & Campo_Prescrizioni & "','',"
        ' Doubling single quotes keeps an apostrophe inside the SQL literal. A name such as
        ' dell'occhio is sent as 'dell''occhio' and stored with one apostrophe. The flags need no
        ' escaping because they can only be "S" or "N".
        sql = sql & "'" & TextBoxPatologiaNome.Text.Replace("'", "''") & "','" & Campo_Cover_Test2 & "','')"

        objCommand1 = New OleDbCommand(sql, objConnection)
        ' ExecuteScalar runs the INSERT. An INSERT returns no result set, so the value assigned is
        ' Nothing, and the new row's ID is not read back here.
        objDataAdapter1 = objCommand1.ExecuteScalar()

        ' No Try block surrounds the command. If it throws, the method exits before this close and
        ' the shared connection stays open; the open check above then reuses it on the next call.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub DataGridViewPrecompilati_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewPrecompilati.CellContentClick

    End Sub

    ''' <summary>
    ''' Saves the checkbox flags and name of the pathology being edited. The prompt shows
    ''' NomePatologia, while the log below uses the text box name.
    ''' </summary>
    Private Sub Button95_Click(sender As Object, e As EventArgs) Handles Button95.Click
        If MsgBox("Salvare l'associazione di campi alla Patologia " & NomePatologia & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' CaricaPatologie runs after the update, so anything it reads from the table already
        ' includes the new flags and name.
        ModificaCampi()
        CaricaPatologie()

        ' The name is read from TextBoxPatologiaNome for the log before Nuova is called.
        SaveOperazioni("Patologia (" & TextBoxPatologiaNome.Text & ") Modificata.")

        MsgBox("Associazione dei campi alla Patologia Salvata.", MsgBoxStyle.Information)

        Nuova()
        RiempiGrigliaPatologie()
        EvidenziaLineaPatologie()

    End Sub

    ''' <summary>
    ''' Rewrites the flags and Descrizione of the existing row whose ID is in TextBoxPrescrizioneID.
    ''' The Testo_ columns are not in the SET list, so text saved earlier for a field survives even
    ''' if its checkbox is now cleared.
    ''' </summary>
    Private Sub ModificaCampi()

        ' This builds the flags with the same 34 defaults and checkbox tests as SalvaNuova. Both
        ' lists must change together, or an insert and a later update would store different
        ' columns.
        Dim Campo_Annesi_OD As String = "N"
        Dim Campo_Congiuntiva_OD As String = "N"
        Dim Campo_Cornea_OD As String = "N"
        Dim Campo_Camera_Anteriore_OD As String = "N"
        Dim Campo_Iride_OD As String = "N"
        Dim Campo_Pupilla_OD As String = "N"
        Dim Campo_Cristallino_OD As String = "N"
        Dim Campo_Fundus_OD As String = "N"
        Dim Campo_Gonioscopia_OD As String = "N"
        Dim Campo_Test_Hess_Lancaster_OD As String = "N"
        Dim Campo_OCT_OD As String = "N"
        Dim Campo_Campo_Visivo_OD As String = "N"
        Dim Campo_Topografia_OD As String = "N"
        Dim Campo_Annesi_OS As String = "N"
        Dim Campo_Congiuntiva_OS As String = "N"
        Dim Campo_Cornea_OS As String = "N"
        Dim Campo_Camera_Anteriore_OS As String = "N"
        Dim Campo_Iride_OS As String = "N"
        Dim Campo_Pupilla_OS As String = "N"
        Dim Campo_Cristallino_OS As String = "N"
        Dim Campo_Fundus_OS As String = "N"
        Dim Campo_Gonioscopia_OS As String = "N"
        Dim Campo_Test_Hess_Lancaster_OS As String = "N"
        Dim Campo_OCT_OS As String = "N"
        Dim Campo_Campo_Visivo_OS As String = "N"
        Dim Campo_Topografia_OS As String = "N"
        Dim Campo_Cover_Test As String = "N"
        Dim Campo_Cover_Test2 As String = "N"
        Dim Campo_Motilità_Oculo_Estrinseca As String = "N"
        Dim Campo_Punto_Prossimo_Convergenza As String = "N"
        Dim Campo_Lang_II As String = "N"
        Dim Campo_Test_ishihara As String = "N"
        Dim Campo_Conclusioni As String = "N"
        Dim Campo_Prescrizioni As String = "N"

        If CheckBoxAnnesi_OD.Checked = True Then
            Campo_Annesi_OD = "S"
        End If

        If CheckBoxCongiuntiva_OD.Checked = True Then
            Campo_Congiuntiva_OD = "S"
        End If

        If CheckBoxCornea_OD.Checked = True Then
            Campo_Cornea_OD = "S"
        End If

        If CheckBoxCamera_Anteriore_OD.Checked = True Then
            Campo_Camera_Anteriore_OD = "S"
        End If

        If CheckBoxIride_OD.Checked = True Then
            Campo_Iride_OD = "S"
        End If

        If CheckBoxPupilla_OD.Checked = True Then
            Campo_Pupilla_OD = "S"
        End If

        If CheckBoxCristallino_OD.Checked = True Then
            Campo_Cristallino_OD = "S"
        End If

        If CheckBoxFundus_OD.Checked = True Then
            Campo_Fundus_OD = "S"
        End If

        If CheckBoxGonioscopia_OD.Checked = True Then
            Campo_Gonioscopia_OD = "S"
        End If

        If CheckBoxTest_Hess_Lancaster_OD.Checked = True Then
            Campo_Test_Hess_Lancaster_OD = "S"
        End If

        If CheckBoxOCT_OD.Checked = True Then
            Campo_OCT_OD = "S"
        End If

        If CheckBoxCampo_Visivo_OD.Checked = True Then
            Campo_Campo_Visivo_OD = "S"
        End If

        If CheckBoxTopografia_OD.Checked = True Then
            Campo_Topografia_OD = "S"
        End If

        If CheckBoxAnnesi_OS.Checked = True Then
            Campo_Annesi_OS = "S"
        End If

        If CheckBoxCongiuntiva_OS.Checked = True Then
            Campo_Congiuntiva_OS = "S"
        End If

        If CheckBoxCornea_OS.Checked = True Then
            Campo_Cornea_OS = "S"
        End If

        If CheckBoxCamera_Anteriore_OS.Checked = True Then
            Campo_Camera_Anteriore_OS = "S"
        End If

        If CheckBoxIride_OS.Checked = True Then
            Campo_Iride_OS = "S"
        End If

        If CheckBoxPupilla_OS.Checked = True Then
            Campo_Pupilla_OS = "S"
        End If

        If CheckBoxCristallino_OS.Checked = True Then
            Campo_Cristallino_OS = "S"
        End If

        If CheckBoxFundus_OS.Checked = True Then
            Campo_Fundus_OS = "S"
        End If

        If CheckBoxGonioscopia_OS.Checked = True Then
            Campo_Gonioscopia_OS = "S"
        End If

        If CheckBoxTest_Hess_Lancaster_OS.Checked = True Then
            Campo_Test_Hess_Lancaster_OS = "S"
        End If

        If CheckBoxOCT_OS.Checked = True Then
            Campo_OCT_OS = "S"
        End If

        If CheckBoxCampo_Visivo_OS.Checked = True Then
            Campo_Campo_Visivo_OS = "S"
        End If

        If CheckBoxTopografia_OS.Checked = True Then
            Campo_Topografia_OS = "S"
        End If

        If CheckBoxCover_Test.Checked = True Then
            Campo_Cover_Test = "S"
        End If

        If CheckBoxCover_Test2.Checked = True Then
            Campo_Cover_Test2 = "S"
        End If

        If CheckBoxMotilità_oculo_estrinseca.Checked = True Then
            Campo_Motilità_Oculo_Estrinseca = "S"
        End If

        If CheckBoxPunto_prossimo_di_convergenza.Checked = True Then
            Campo_Punto_Prossimo_Convergenza = "S"
        End If

        If CheckBoxLang_II.Checked = True Then
            Campo_Lang_II = "S"
        End If

        If CheckBoxTest_ishihara.Checked = True Then
            Campo_Test_ishihara = "S"

        End If

        If CheckBoxConclusioni.Checked = True Then
            Campo_Conclusioni = "S"
        End If

        If CheckBoxPrescrizioni.Checked = True Then
            Campo_Prescrizioni = "S"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand1 As OleDbCommand
        Dim objDataAdapter1 As OleDbDataAdapter

        Dim sql As Object

        ' Each assignment is written by name, so unlike the INSERT the order of the pairs does not
        ' matter.
        sql = "UPDATE OC_Patologie  SET "
        sql = sql & "Campo_Annesi_OD_CK='" & Campo_Annesi_OD & "', Campo_Congiuntiva_OD_CK='" & Campo_Congiuntiva_OD & "', Campo_Cornea_OD_CK='" & Campo_Cornea_OD & "',"
        sql = sql & "Campo_Camera_Anteriore_OD_CK='" & Campo_Camera_Anteriore_OD & "', Campo_Iride_OD_CK='" & Campo_Iride_OD & "', Campo_Pupilla_OD_CK='" & Campo_Pupilla_OD & "',"
        sql = sql & "Campo_Cristallino_OD_CK='" & Campo_Cristallino_OD & "',Campo_Fundus_OD_CK='" & Campo_Fundus_OD & "',"
        sql = sql & "Campo_Gonioscopia_OD_CK='" & Campo_Gonioscopia_OD & "',Campo_Test_Hess_Lancaster_OD_CK='" & Campo_Test_Hess_Lancaster_OD & "',Campo_OCT_OD_CK='" & Campo_OCT_OD & "',"
        sql = sql & "Campo_Campo_Visivo_OD_CK='" & Campo_Campo_Visivo_OD & "',Campo_Topografia_OD_CK='" & Campo_Topografia_OD & "',"
        sql = sql & "Campo_Annesi_OS_CK='" & Campo_Annesi_OS & "', Campo_Congiuntiva_OS_CK='" & Campo_Congiuntiva_OS & "', Campo_Cornea_OS_CK='" & Campo_Cornea_OS & "',"
        sql = sql & "Campo_Camera_Anteriore_OS_CK='" & Campo_Camera_Anteriore_OS & "', Campo_Iride_OS_CK='" & Campo_Iride_OS & "', Campo_Pupilla_OS_CK='" & Campo_Pupilla_OS & "',"
        sql = sql & "Campo_Cristallino_OS_CK='" & Campo_Cristallino_OS & "',Campo_Fundus_OS_CK='" & Campo_Fundus_OS & "',"
        sql = sql & "Campo_Gonioscopia_OS_CK='" & Campo_Gonioscopia_OS & "',Campo_Test_Hess_Lancaster_OS_CK='" & Campo_Test_Hess_Lancaster_OS & "',Campo_OCT_OS_CK='" & Campo_OCT_OS & "',"
        sql = sql & "Campo_Campo_Visivo_OS_CK='" & Campo_Campo_Visivo_OS & "',Campo_Topografia_OS_CK='" & Campo_Topografia_OS & "',"
        sql = sql & "Campo_Cover_Test_CK='" & Campo_Cover_Test & "',"
        sql = sql & "Campo_Motilità_Oculo_Estrinseca_CK='" & Campo_Motilità_Oculo_Estrinseca & "',"
        sql = sql & "Campo_Punto_Prossimo_Convergenza_CK='" & Campo_Punto_Prossimo_Convergenza & "',"
        sql = sql & "Campo_Lang_II_CK='" & Campo_Lang_II & "',"
        sql = sql & "Campo_Test_ishihara_CK='" & Campo_Test_ishihara & "',"
        sql = sql & "Campo_Conclusioni_CK='" & Campo_Conclusioni & "',"
        sql = sql & "Campo_Prescrizioni_CK='" & Campo_Prescrizioni & "',"
        ' The name is escaped the same way as in the INSERT, by doubling single quotes.
        sql = sql & "Descrizione='" & TextBoxPatologiaNome.Text.Replace("'", "''") & "',Campo_Cover_Test2_CK='" & Campo_Cover_Test2 & "'"
        ' Val reads the leading number and CLng makes it a whole number. For example, "15" gives
        ' ID=15, while an empty or non-numeric box gives 0, so the update then matches only a row
        ' whose ID is 0.
        sql = sql & " WHERE ID=" & CLng(Val(TextBoxPrescrizioneID.Text))
        objCommand1 = New OleDbCommand(sql, objConnection)
        objDataAdapter1 = objCommand1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Saves the text of the single field chosen in ComboBoxCampoPatologia into the current row. It
    ''' does not change any flag.
    ''' </summary>
    Private Sub Button92_Click(sender As Object, e As EventArgs) Handles Button92.Click
        If MsgBox("Salvare Il testo del campo associato alla Patologia?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ModificaTestoCampi()
        SaveOperazioni("Campo (" & ComboBoxCampoPatologia.Text & ") Salvato in Patologia (" & TextBoxPatologiaNome.Text & ") Inserita.")
        MsgBox("Associazione del testo alla  Salvata.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Writes TextBoxPatologie into one Testo_ column of the row identified by
    ''' TextBoxPrescrizioneID. The row must already exist, so SalvaNuova has to run first for a new
    ''' pathology.
    ''' </summary>
    Private Sub ModificaTestoCampi()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand1 As OleDbCommand
        Dim objDataAdapter1 As OleDbDataAdapter

        Dim sql As Object

        sql = "UPDATE OC_Patologie  SET "
        ' The column name is "Testo_" plus the combo text. For example, Cornea_OD becomes
        ' [Testo_Cornea_OD]. The brackets allow names with spaces or accents, such as Motilità.
        ' Any "]" is removed so it cannot close the bracket early. The two cover tests' items are
        ' mapped to their columns, as in CaricaCampo.
        Dim NomeCampo As String = ComboBoxCampoPatologia.Text
        If NomeCampo = "Cover_Test_Lontano" Then NomeCampo = "Cover_Test"
        If NomeCampo = "Cover_Test_Vicino" Then NomeCampo = "Cover_Test2"
        ' The text is escaped by doubling single quotes. The ID follows the same Val and CLng rule
        ' as ModificaCampi, so an empty ID box targets ID 0.
        sql = sql & "[Testo_" & NomeCampo.Replace("]", "") & "]='" & TextBoxPatologie.Text.Replace("'", "''") & "' WHERE ID=" & CLng(Val(TextBoxPrescrizioneID.Text))

        objCommand1 = New OleDbCommand(sql, objConnection)
        objDataAdapter1 = objCommand1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current pathology after confirmation, then clears the editor state and refreshes
    ''' the grid.
    ''' </summary>
    Private Sub Button90_Click(sender As Object, e As EventArgs) Handles Button90.Click
        If MsgBox("Eliminare la Patologia " & NomePatologia & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Elimina()

        ' The ID is set to "0" right after the delete, so any later save, text update or delete
        ' that reads this box no longer points at the removed row.
        TextBoxPrescrizioneID.Text = "0"

        ' The grid is refilled here and again after Nuova, so the deleted row disappears before
        ' CaricaPatologie and the log run.
        RiempiGrigliaPatologie()

        TextBoxPatologie.Text = ""

        CaricaPatologie()

        ' The log still shows the deleted pathology's name because TextBoxPatologiaNome is read
        ' before Nuova is called.
        SaveOperazioni("Patologia (" & TextBoxPatologiaNome.Text & ") Eliminata.")
        MsgBox("Patologia Eliminata.", MsgBoxStyle.Information)

        Nuova()
        RiempiGrigliaPatologie()
        EvidenziaLineaPatologie()
    End Sub

    ''' <summary>
    ''' Removes the OC_Patologie row whose ID is in TextBoxPrescrizioneID, using the same Val and
    ''' CLng conversion and the same open and close handling as the other database methods.
    ''' </summary>
    Private Sub Elimina()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand1 As OleDbCommand
        Dim objDataAdapter1 As OleDbDataAdapter

        Dim sql As Object

        ' The statement deletes at most the rows matching that single ID. If the box holds no
        ' number, the ID becomes 0.
        sql = "DELETE * FROM OC_Patologie WHERE ID=" & CLng(Val(TextBoxPrescrizioneID.Text))
        objCommand1 = New OleDbCommand(sql, objConnection)
        objDataAdapter1 = objCommand1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the pathology grid and highlights the current row, without changing the database.
    ''' </summary>
    Private Sub Button89_Click(sender As Object, e As EventArgs) Handles Button89.Click
        RiempiGrigliaPatologie()
        EvidenziaLineaPatologie()
    End Sub

    ''' <summary>
    ''' Marks the current grid row in yellow. All rows are first painted white, so the yellow from
    ''' an earlier selection never stays behind. The RowCount check skips everything on an empty
    ''' grid.
    ''' </summary>
    Private Sub EvidenziaLineaPatologie()
        If DataGridViewPatologie.RowCount > 0 Then
            For K As Integer = 0 To DataGridViewPatologie.RowCount - 1
                DataGridViewPatologie.Rows(K).DefaultCellStyle.BackColor = Color.White
            Next
            ' CurrentRow is the row that has the focused cell. After a refill this is usually the
            ' first row, so the highlight follows whatever row the grid selected.
            DataGridViewPatologie.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

End Class
