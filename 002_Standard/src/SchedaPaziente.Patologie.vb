' Drives the pathology section of the patient form. A combo box picks which field is edited in
' TextBoxPatologie, and right-clicking that text box opens a context menu chosen by that field. A
' button builds dosage text from numeric controls, and two more buttons reset the screen or save a
' new record. TextBoxPrescrizioneID is the shared state: "0" or empty means no saved record, so
' changing the field loads nothing; any other value makes the selection handler call CaricaCampo
' for that record. Saving runs SalvaNuova, CaricaPatologie and RicavaID, logs the name, then calls
' Nuova, which sets the ID back to "0" before refilling and highlighting the grid.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus is given on any button, but a menu opens only for a right click. The menu is picked by
    ''' the exact text of ComboBoxCampoPatologia, and the OD and OS variants of a field share one
    ''' menu. Any text not listed, including an empty one, opens nothing. The menu appears at the
    ''' cursor's current screen position, not at the click point relative to the text box.
    ''' </summary>
    Private Sub TextBoxPatologie_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBoxPatologie.MouseDown
        TextBoxPatologie.Focus()
        Select Case ComboBoxCampoPatologia.Text
            Case "Annesi_OD", "Annesi_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuAnnesi.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Congiuntiva_OD", "Congiuntiva_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCongiuntiva.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Cornea_OD", "Cornea_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCornea.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Camera_Anteriore_OD", "Camera_Anteriore_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCameraAnteriore.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Iride_OD", "Iride_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuIride.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Pupilla_OD", "Pupilla_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuPupilla.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Cristallino_OD", "Cristallino_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCristallino.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Fundus_OD", "Fundus_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuFundus.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Gonioscopia_OD", "Gonioscopia_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuGonioscopia.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Test_Hess_Lancaster_OD", "Test_Hess_Lancaster_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuTestHessLancaster.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            ' Both spellings are listed so that either form of the field text opens MenuOCT.
            Case "OCT_OD", "OCT_OS", "Oct_OD", "Oct_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuOCT.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Campo_Visivo_OD", "Campo_Visivo_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCampoVisivo.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Topografia_OD", "Topografia_OS"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuTopografia.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            ' Cover_Test_Lontano and Cover_Test_Vicino open the same MenuCoverTest, so both
            ' cover-test fields offer identical choices.
            Case "Cover_Test_Lontano"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCoverTest.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Cover_Test_Vicino"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuCoverTest.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Motilità_Oculo_Estrinseca"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuMotilitàOculoEstrinseca.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Punto_Prossimo_Convergenza"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuPuntoProssimoConvergenza.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Lang_II"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuLangII.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Test_Ishihara"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuTestIshihara.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Conclusioni"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuConclusioni.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
            Case "Prescrizioni"
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Right
                        MenuPrescrizioni.Show(Control.MousePosition.X, Control.MousePosition.Y)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Swallowing every typed character stops text being typed into the combo box, so the field can
    ''' only come from its list. Arrow keys raise no KeyPress, so they can still change the
    ''' selection.
    ''' </summary>
    Private Sub ComboBoxCampo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxCampoPatologia.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' The prescription panel is visible only while the "Prescrizioni" field is selected, so the
    ''' dosage controls of Button79 appear only for that field.
    ''' </summary>
    Private Sub ComboBoxCampoPatologia_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCampoPatologia.SelectedIndexChanged
        If ComboBoxCampoPatologia.Text = "Prescrizioni" Then
            Panel29.Visible = True
        Else
            Panel29.Visible = False
        End If
        ' Removing before adding keeps exactly one MouseClick subscription however often the
        ' selection changes. RemoveHandler is a no-op when nothing is attached. Without it, each
        ' change would add another copy, and one click would run the handler several times.
        RemoveHandler TextBoxPatologie.MouseClick, AddressOf TextBoxPatologie_MouseClick
        AddHandler TextBoxPatologie.MouseClick, AddressOf TextBoxPatologie_MouseClick
        ' An ID of "0" or empty means no saved record is loaded, so there is nothing to fetch. Any
        ' other value goes through CInt, so it must be numeric text.
        If (TextBoxPrescrizioneID.Text <> "0" And TextBoxPrescrizioneID.Text <> "") Then
            CaricaCampo(ComboBoxCampoPatologia.Text, CInt(TextBoxPrescrizioneID.Text))
        End If
    End Sub
    ''' <summary>
    ''' Appends dosage text to TextBoxPatologie. The plural endings switch only for values above 1,
    ''' so 0 and 1 both take the singular (goccia, volta, giorno). Example: with eye drops, 2 drops,
    ''' 3 times, 7 days, the dosage line reads "S: 2 gocce 3 volte al dì per 7 giorni."
    ''' </summary>
    Private Sub Button79_Click(sender As System.Object, e As System.EventArgs) Handles Button79.Click
        Dim Txt_occhi, Txt_giorni, Txt_precompilati As String
        Txt_occhi = "ia"
        If NumericUpDownGocce.Value > 1 Then
            Txt_occhi = "e"
        End If
        Dim Txt_volte As String
        Txt_volte = "a"
        If NumericUpDownVolte.Value > 1 Then
            Txt_volte = "e"
        End If
        Txt_giorni = "o"
        If NumericUpDownGiorni.Value > 1 Then
            Txt_giorni = "i"
        End If
        ' A leading line break is added only when TextBoxPrecompilati holds text; the text box
        ' that is appended to is not checked.
        Txt_precompilati = ""
        If TextBoxPrecompilati.Text <> "" Then
            Txt_precompilati = vbNewLine
        End If
        ' When RadioButton8 is checked, a new block starts: an advice line (naming the eye from
        ' ComboBoxOcchiPatologia when the eye box is checked), the drug on an "R:" line, then the
        ' dosage on an "S:" line. Otherwise the new dosage is chained to the existing text after "
        ' poi ", with no drug line.
        If RadioButton8.Checked = True Then
            If CheckBoxOcchioPatologia.Checked = True Then
                TextBoxPatologie.Text &= Txt_precompilati & "Si consiglia in " & ComboBoxOcchiPatologia.Text & vbNewLine
            Else
                TextBoxPatologie.Text &= Txt_precompilati & "Si consiglia " & vbNewLine
            End If

            TextBoxPatologie.Text &= "R: " & ComboBoxFarmacoPatologia.Text & vbNewLine
            If CheckBoxOcchioPatologia.Checked = True Then
                TextBoxPatologie.Text &= "S: " & NumericUpDownGocce.Value & " gocc" & Txt_occhi
            Else
                TextBoxPatologie.Text &= "S: Assunzione orale "
            End If
            TextBoxPatologie.Text &= " " & NumericUpDownVolte.Value & " volt" & Txt_volte & " al dì per "
            TextBoxPatologie.Text &= NumericUpDownGiorni.Value & " giorn" & Txt_giorni & "."
        Else
            ' In continuation mode the earlier drug is implied, so only the new schedule is
            ' written after the line break.
            TextBoxPatologie.Text &= " poi " & vbNewLine
            If CheckBoxOcchioPatologia.Checked = True Then
                TextBoxPatologie.Text &= NumericUpDownGocce.Value & " gocc" & Txt_occhi
            Else
                TextBoxPatologie.Text &= " Assunzione orale "
            End If
            TextBoxPatologie.Text &= " " & NumericUpDownVolte.Value & " volt" & Txt_volte & " al dì per "
            TextBoxPatologie.Text &= NumericUpDownGiorni.Value & " giorn" & Txt_giorni & "."
        End If
    End Sub
    ''' <summary>
    ''' Answering No leaves every field untouched. Yes discards unsaved edits through Nuova.
    ''' </summary>
    Private Sub Button84_Click(sender As System.Object, e As System.EventArgs) Handles Button84.Click
        If MsgBox("Preparare la schermata per una nuova Patologia?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            Nuova()
        End If
    End Sub
    ''' <summary>
    ''' Clears every section check box, the record ID, the name and the text, then returns the field
    ''' selector to its first entry.
    ''' </summary>
    Private Sub Nuova()
        CheckBoxAnnesi_OD.Checked = False
        CheckBoxAnnesi_OS.Checked = False
        CheckBoxCongiuntiva_OD.Checked = False
        CheckBoxCongiuntiva_OS.Checked = False
        CheckBoxCornea_OD.Checked = False
        CheckBoxCornea_OS.Checked = False
        CheckBoxCamera_Anteriore_OD.Checked = False
        CheckBoxCamera_Anteriore_OS.Checked = False
        CheckBoxIride_OD.Checked = False
        CheckBoxIride_OS.Checked = False
        CheckBoxPupilla_OD.Checked = False
        CheckBoxPupilla_OS.Checked = False
        CheckBoxCristallino_OD.Checked = False
        CheckBoxCristallino_OS.Checked = False
        CheckBoxFundus_OD.Checked = False
        CheckBoxFundus_OS.Checked = False
        CheckBoxGonioscopia_OD.Checked = False
        CheckBoxGonioscopia_OS.Checked = False
        CheckBoxTest_Hess_Lancaster_OD.Checked = False
        CheckBoxTest_Hess_Lancaster_OS.Checked = False
        CheckBoxOCT_OD.Checked = False
        CheckBoxOCT_OS.Checked = False
        CheckBoxCampo_Visivo_OD.Checked = False
        CheckBoxCampo_Visivo_OS.Checked = False
        CheckBoxTopografia_OD.Checked = False
        CheckBoxTopografia_OS.Checked = False
        CheckBoxCover_Test.Checked = False
        CheckBoxCover_Test2.Checked = False
        CheckBoxMotilità_oculo_estrinseca.Checked = False
        CheckBoxPunto_prossimo_di_convergenza.Checked = False
        CheckBoxLang_II.Checked = False
        CheckBoxTest_ishihara.Checked = False
        CheckBoxConclusioni.Checked = False
        CheckBoxPrescrizioni.Checked = False

        ' The ID is set to "0" before SelectedIndex changes. If that change raises
        ' SelectedIndexChanged, the handler then sees no record and does not call CaricaCampo for
        ' the one just cleared. If the index is already 0, no event fires.
        TextBoxPrescrizioneID.Text = "0"
        TextBoxPatologiaNome.Text = ""
        TextBoxPatologie.Text = ""
        ComboBoxCampoPatologia.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The calls run in order. SalvaNuova stores the record, CaricaPatologie reloads, and RicavaID
    ''' writes the new ID into the box. The log entry reads TextBoxPatologiaNome before Nuova
    ''' empties it, so it must stay ahead of Nuova. Nuova then resets the screen, and the grid is
    ''' refilled and highlighted last so it shows the new entry.
    ''' </summary>
    Private Sub Button96_Click(sender As System.Object, e As System.EventArgs) Handles Button96.Click
        If MsgBox("Salvare i dati in una nuova Patologia " & NomePatologia & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            SalvaNuova()
            CaricaPatologie()
            TextBoxPrescrizioneID.Text = RicavaID()
            SaveOperazioni("Patologia (" & TextBoxPatologiaNome.Text & ") Inserita.")
            MsgBox("Nuova Patologia " & NomePatologia & " Salvata.", MsgBoxStyle.Information)
            Nuova()
            RiempiGrigliaPatologie()
            EvidenziaLineaPatologie()
        End If
    End Sub

End Class
