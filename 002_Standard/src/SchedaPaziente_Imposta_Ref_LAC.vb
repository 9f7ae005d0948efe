' Keeps the numeric text boxes on this form ready for typing as focus moves through them. Each
' Enter handler blanks a box that still holds its zero placeholder, so typing starts in an empty
' field. The matching Leave handler writes the placeholder back if the box is left empty or holds
' text IsNumeric rejects. Boxes whose placeholder is "0.00" then pass their text through
' Controllovalore and keep its result, while boxes whose placeholder is "0" keep accepted text as
' typed. The handlers share no state beyond the Text of their own control.
Partial Public Class SchedaPaziente
    Inherits Form

    'LAC OD
    Private Sub TextBoxRef_Cilindro_LAC_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_LAC_OD.Leave
        ' Both operands of Or are always evaluated, and an empty string also fails IsNumeric, so
        ' blank and non-numeric text alike become "0.00" here.
        If TextBoxRef_Cilindro_LAC_OD.Text = "" Or IsNumeric(TextBoxRef_Cilindro_LAC_OD.Text) = False Then TextBoxRef_Cilindro_LAC_OD.Text = "0.00"
        ' This runs after the fallback, so Controllovalore receives either the literal "0.00" or
        ' text IsNumeric accepted; its return value overwrites the box, so the user sees
        ' Controllovalore's output, not the raw entry.
        TextBoxRef_Cilindro_LAC_OD.Text = Controllovalore(TextBoxRef_Cilindro_LAC_OD.Text)
    End Sub

    'CorrettoPL OS
    Private Sub TextBoxRef_Cilindro_CorrettoPL_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPL_OS.Enter
        ' The test is an exact string match: "0.00" is blanked, but "0", "0.0" or "-0.00" stay in
        ' the box for the user to edit.
        If TextBoxRef_Cilindro_CorrettoPL_OS.Text = "0.00" Then TextBoxRef_Cilindro_CorrettoPL_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPL_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPL_OS.Leave
        ' IsNumeric parses by the current culture, so whether an entry such as "1,25" counts as a
        ' number depends on the machine's regional settings; rejected text is discarded, not
        ' corrected.
        If TextBoxRef_Cilindro_CorrettoPL_OS.Text = "" Or IsNumeric(TextBoxRef_Cilindro_CorrettoPL_OS.Text) = False Then TextBoxRef_Cilindro_CorrettoPL_OS.Text = "0.00"
        ' Reassigning Text happens as focus departs, so the value left behind after tabbing away
        ' is the normalized one.
        TextBoxRef_Cilindro_CorrettoPL_OS.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPL_OS.Text)
    End Sub

    'CorrettoPM OS
    Private Sub TextBoxRef_Cilindro_CorrettoPM_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPM_OS.Enter
        ' Only the exact placeholder is blanked, so a value entered earlier survives when the user
        ' comes back to this box.
        If TextBoxRef_Cilindro_CorrettoPM_OS.Text = "0.00" Then TextBoxRef_Cilindro_CorrettoPM_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPM_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPM_OS.Leave
        ' Example: leaving with "abc" first sets "0.00", so Controllovalore gets "0.00", never
        ' "abc".
        If TextBoxRef_Cilindro_CorrettoPM_OS.Text = "" Or IsNumeric(TextBoxRef_Cilindro_CorrettoPM_OS.Text) = False Then TextBoxRef_Cilindro_CorrettoPM_OS.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPM_OS.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPM_OS.Text)
    End Sub

    'CorrettoPV OS
    Private Sub TextBoxRef_Cilindro_CorrettoPV_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPV_OS.Enter
        ' If the user enters and leaves without typing, the Leave handler undoes this blank by
        ' restoring "0.00" before normalizing.
        If TextBoxRef_Cilindro_CorrettoPV_OS.Text = "0.00" Then TextBoxRef_Cilindro_CorrettoPV_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Cilindro_CorrettoPV_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_CorrettoPV_OS.Leave
        ' The fallback must come before the Controllovalore call; swapping the two steps would
        ' hand Controllovalore text that IsNumeric has not checked.
        If TextBoxRef_Cilindro_CorrettoPV_OS.Text = "" Or IsNumeric(TextBoxRef_Cilindro_CorrettoPV_OS.Text) = False Then TextBoxRef_Cilindro_CorrettoPV_OS.Text = "0.00"
        TextBoxRef_Cilindro_CorrettoPV_OS.Text = Controllovalore(TextBoxRef_Cilindro_CorrettoPV_OS.Text)
    End Sub

    'LAC OS
    Private Sub TextBoxRef_Cilindro_LAC_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_LAC_OS.Enter
        ' Blanking the placeholder keeps the first keystroke from being added to "0.00".
        If TextBoxRef_Cilindro_LAC_OS.Text = "0.00" Then TextBoxRef_Cilindro_LAC_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Cilindro_LAC_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Cilindro_LAC_OS.Leave
        ' For example, leaving this box with "1.2.3" fails IsNumeric and is replaced by "0.00"
        ' before normalizing.
        If TextBoxRef_Cilindro_LAC_OS.Text = "" Or IsNumeric(TextBoxRef_Cilindro_LAC_OS.Text) = False Then TextBoxRef_Cilindro_LAC_OS.Text = "0.00"
        TextBoxRef_Cilindro_LAC_OS.Text = Controllovalore(TextBoxRef_Cilindro_LAC_OS.Text)
    End Sub

    'Asse LAC OD
    Private Sub TextBoxRef_Asse_CorrettoPL_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPL_OD.Enter
        ' Axis boxes use "0" rather than "0.00" as placeholder; this Enter test and the Leave
        ' fallback must use the same string for the clear-and-restore round trip to work.
        If TextBoxRef_Asse_CorrettoPL_OD.Text = "0" Then TextBoxRef_Asse_CorrettoPL_OD.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPL_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPL_OD.Leave
        ' Axis text never goes through Controllovalore: accepted entries such as "45" or "45.5"
        ' stay exactly as typed, and only empty or non-numeric text becomes "0".
        If TextBoxRef_Asse_CorrettoPL_OD.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPL_OD.Text) = False Then TextBoxRef_Asse_CorrettoPL_OD.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPM_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPM_OD.Enter
        ' Text such as "00" or "0.0" is not the placeholder and is left in place.
        If TextBoxRef_Asse_CorrettoPM_OD.Text = "0" Then TextBoxRef_Asse_CorrettoPM_OD.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPM_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPM_OD.Leave
        ' No range is enforced here; any text IsNumeric accepts, e.g. "400" or "-10", is kept
        ' unchanged.
        If TextBoxRef_Asse_CorrettoPM_OD.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPM_OD.Text) = False Then TextBoxRef_Asse_CorrettoPM_OD.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPV_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPV_OD.Enter
        If TextBoxRef_Asse_CorrettoPV_OD.Text = "0" Then TextBoxRef_Asse_CorrettoPV_OD.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPV_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPV_OD.Leave
        ' Example: entering with "0" clears the box; leaving with "x" writes "0"; leaving with
        ' "90" keeps "90".
        If TextBoxRef_Asse_CorrettoPV_OD.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPV_OD.Text) = False Then TextBoxRef_Asse_CorrettoPV_OD.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_LAC_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_LAC_OD.Enter
        If TextBoxRef_Asse_LAC_OD.Text = "0" Then TextBoxRef_Asse_LAC_OD.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_LAC_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_LAC_OD.Leave
        ' Only the fallback runs, so accepted values keep the user's formatting: "090" stays "090"
        ' rather than being rewritten.
        If TextBoxRef_Asse_LAC_OD.Text = "" Or IsNumeric(TextBoxRef_Asse_LAC_OD.Text) = False Then TextBoxRef_Asse_LAC_OD.Text = "0"
    End Sub

    'Asse CorrettoPL OS
    Private Sub TextBoxRef_Asse_CorrettoPL_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPL_OS.Enter
        ' Same exact-match blanking as the OD axis boxes, with "0" as placeholder.
        If TextBoxRef_Asse_CorrettoPL_OS.Text = "0" Then TextBoxRef_Asse_CorrettoPL_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPL_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPL_OS.Leave
        ' Rejected text is overwritten with no message to the user, so a mistyped axis silently
        ' becomes "0".
        If TextBoxRef_Asse_CorrettoPL_OS.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPL_OS.Text) = False Then TextBoxRef_Asse_CorrettoPL_OS.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPM_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPM_OS.Enter
        If TextBoxRef_Asse_CorrettoPM_OS.Text = "0" Then TextBoxRef_Asse_CorrettoPM_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPM_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPM_OS.Leave
        ' Because the fallback writes "0", the Enter handler blanks the box again on the next
        ' visit after an invalid entry.
        If TextBoxRef_Asse_CorrettoPM_OS.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPM_OS.Text) = False Then TextBoxRef_Asse_CorrettoPM_OS.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPV_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPV_OS.Enter
        If TextBoxRef_Asse_CorrettoPV_OS.Text = "0" Then TextBoxRef_Asse_CorrettoPV_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_CorrettoPV_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_CorrettoPV_OS.Leave
        ' Here too an empty box and a non-numeric one end up alike, holding "0".
        If TextBoxRef_Asse_CorrettoPV_OS.Text = "" Or IsNumeric(TextBoxRef_Asse_CorrettoPV_OS.Text) = False Then TextBoxRef_Asse_CorrettoPV_OS.Text = "0"
    End Sub

    Private Sub TextBoxRef_Asse_LAC_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_LAC_OS.Enter
        ' A box showing "0" after an earlier Leave is the placeholder and is cleared here.
        If TextBoxRef_Asse_LAC_OS.Text = "0" Then TextBoxRef_Asse_LAC_OS.Text = ""
    End Sub

    Private Sub TextBoxRef_Asse_LAC_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxRef_Asse_LAC_OS.Leave
        ' The OS axis boxes repeat the OD logic field for field; a change to one side's rule needs
        ' the same change on the other.
        If TextBoxRef_Asse_LAC_OS.Text = "" Or IsNumeric(TextBoxRef_Asse_LAC_OS.Text) = False Then TextBoxRef_Asse_LAC_OS.Text = "0"
    End Sub

    'LIU Sfera OD
    Private Sub TextBoxLIU_Sfera_L_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_L_OD.Enter
        ' The LIU sphere boxes follow the decimal pattern: placeholder "0.00", blanked on Enter
        ' only on an exact match.
        If TextBoxLIU_Sfera_L_OD.Text = "0.00" Then TextBoxLIU_Sfera_L_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_L_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_L_OD.Leave
        ' Blank or non-numeric text falls back to "0.00" so the next line always has numeric text
        ' to work on.
        If TextBoxLIU_Sfera_L_OD.Text = "" Or IsNumeric(TextBoxLIU_Sfera_L_OD.Text) = False Then TextBoxLIU_Sfera_L_OD.Text = "0.00"
        ' Whatever Controllovalore returns becomes the box's text; if it returns something other
        ' than "0.00" for zero, the Enter test above will not blank it next time.
        TextBoxLIU_Sfera_L_OD.Text = Controllovalore(TextBoxLIU_Sfera_L_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Sfera_M_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_M_OD.Enter
        If TextBoxLIU_Sfera_M_OD.Text = "0.00" Then TextBoxLIU_Sfera_M_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_M_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_M_OD.Leave
        ' Example: leaving with "" writes "0.00" and then calls Controllovalore("0.00").
        If TextBoxLIU_Sfera_M_OD.Text = "" Or IsNumeric(TextBoxLIU_Sfera_M_OD.Text) = False Then TextBoxLIU_Sfera_M_OD.Text = "0.00"
        TextBoxLIU_Sfera_M_OD.Text = Controllovalore(TextBoxLIU_Sfera_M_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Sfera_V_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_V_OD.Enter
        If TextBoxLIU_Sfera_V_OD.Text = "0.00" Then TextBoxLIU_Sfera_V_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_V_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_V_OD.Leave
        ' The fallback string here must match the Enter handler's "0.00" for the placeholder to
        ' clear on the next visit.
        If TextBoxLIU_Sfera_V_OD.Text = "" Or IsNumeric(TextBoxLIU_Sfera_V_OD.Text) = False Then TextBoxLIU_Sfera_V_OD.Text = "0.00"
        TextBoxLIU_Sfera_V_OD.Text = Controllovalore(TextBoxLIU_Sfera_V_OD.Text)
    End Sub

    'LIU Sfera OS
    Private Sub TextBoxLIU_Sfera_L_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_L_OS.Enter
        ' The OS sphere boxes use the same placeholder as the OD ones, so both sides clear and
        ' restore identically.
        If TextBoxLIU_Sfera_L_OS.Text = "0.00" Then TextBoxLIU_Sfera_L_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_L_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_L_OS.Leave
        If TextBoxLIU_Sfera_L_OS.Text = "" Or IsNumeric(TextBoxLIU_Sfera_L_OS.Text) = False Then TextBoxLIU_Sfera_L_OS.Text = "0.00"
        ' The value is normalized on every Leave, including when the user left the text untouched.
        TextBoxLIU_Sfera_L_OS.Text = Controllovalore(TextBoxLIU_Sfera_L_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Sfera_M_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_M_OS.Enter
        If TextBoxLIU_Sfera_M_OS.Text = "0.00" Then TextBoxLIU_Sfera_M_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_M_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_M_OS.Leave
        If TextBoxLIU_Sfera_M_OS.Text = "" Or IsNumeric(TextBoxLIU_Sfera_M_OS.Text) = False Then TextBoxLIU_Sfera_M_OS.Text = "0.00"
        ' Non-numeric input is replaced before normalizing, so no exception-prone text reaches
        ' Controllovalore from this handler.
        TextBoxLIU_Sfera_M_OS.Text = Controllovalore(TextBoxLIU_Sfera_M_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Sfera_V_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_V_OS.Enter
        If TextBoxLIU_Sfera_V_OS.Text = "0.00" Then TextBoxLIU_Sfera_V_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Sfera_V_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Sfera_V_OS.Leave
        If TextBoxLIU_Sfera_V_OS.Text = "" Or IsNumeric(TextBoxLIU_Sfera_V_OS.Text) = False Then TextBoxLIU_Sfera_V_OS.Text = "0.00"
        ' Same fallback-then-normalize sequence as the other sphere boxes.
        TextBoxLIU_Sfera_V_OS.Text = Controllovalore(TextBoxLIU_Sfera_V_OS.Text)
    End Sub

    'LIU Cilindro OD
    Private Sub TextBoxLIU_Cilindro_L_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_L_OD.Enter
        ' The LIU cylinder boxes use the same "0.00" placeholder as the sphere boxes.
        If TextBoxLIU_Cilindro_L_OD.Text = "0.00" Then TextBoxLIU_Cilindro_L_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_L_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_L_OD.Leave
        If TextBoxLIU_Cilindro_L_OD.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_L_OD.Text) = False Then TextBoxLIU_Cilindro_L_OD.Text = "0.00"
        ' Example: a typed "-0.75" passes IsNumeric, skips the fallback and is replaced by
        ' Controllovalore's result for "-0.75".
        TextBoxLIU_Cilindro_L_OD.Text = Controllovalore(TextBoxLIU_Cilindro_L_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Cilindro_M_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_M_OD.Enter
        If TextBoxLIU_Cilindro_M_OD.Text = "0.00" Then TextBoxLIU_Cilindro_M_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_M_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_M_OD.Leave
        If TextBoxLIU_Cilindro_M_OD.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_M_OD.Text) = False Then TextBoxLIU_Cilindro_M_OD.Text = "0.00"
        ' Normalization runs on the text as it stands after the fallback, never on the text seen
        ' when the box was entered.
        TextBoxLIU_Cilindro_M_OD.Text = Controllovalore(TextBoxLIU_Cilindro_M_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Cilindro_V_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_V_OD.Enter
        If TextBoxLIU_Cilindro_V_OD.Text = "0.00" Then TextBoxLIU_Cilindro_V_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_V_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_V_OD.Leave
        If TextBoxLIU_Cilindro_V_OD.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_V_OD.Text) = False Then TextBoxLIU_Cilindro_V_OD.Text = "0.00"
        ' An entry such as "--1" fails IsNumeric and is reset to "0.00" before this call.
        TextBoxLIU_Cilindro_V_OD.Text = Controllovalore(TextBoxLIU_Cilindro_V_OD.Text)
    End Sub

    'LIU Cilindro OS
    Private Sub TextBoxLIU_Cilindro_L_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_L_OS.Enter
        If TextBoxLIU_Cilindro_L_OS.Text = "0.00" Then TextBoxLIU_Cilindro_L_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_L_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_L_OS.Leave
        ' For the OS cylinder boxes, blank and invalid text share the "0.00" fallback.
        If TextBoxLIU_Cilindro_L_OS.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_L_OS.Text) = False Then TextBoxLIU_Cilindro_L_OS.Text = "0.00"
        TextBoxLIU_Cilindro_L_OS.Text = Controllovalore(TextBoxLIU_Cilindro_L_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Cilindro_M_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_M_OS.Enter
        If TextBoxLIU_Cilindro_M_OS.Text = "0.00" Then TextBoxLIU_Cilindro_M_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_M_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_M_OS.Leave
        If TextBoxLIU_Cilindro_M_OS.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_M_OS.Text) = False Then TextBoxLIU_Cilindro_M_OS.Text = "0.00"
        ' The box ends with Controllovalore's output whether the user typed a value or the
        ' fallback supplied one.
        TextBoxLIU_Cilindro_M_OS.Text = Controllovalore(TextBoxLIU_Cilindro_M_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Cilindro_V_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_V_OS.Enter
        If TextBoxLIU_Cilindro_V_OS.Text = "0.00" Then TextBoxLIU_Cilindro_V_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Cilindro_V_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Cilindro_V_OS.Leave
        If TextBoxLIU_Cilindro_V_OS.Text = "" Or IsNumeric(TextBoxLIU_Cilindro_V_OS.Text) = False Then TextBoxLIU_Cilindro_V_OS.Text = "0.00"
        ' This is the last cylinder box; its handlers match the others in both placeholder and
        ' order of steps.
        TextBoxLIU_Cilindro_V_OS.Text = Controllovalore(TextBoxLIU_Cilindro_V_OS.Text)
    End Sub

    'LIU Asse OD
    Private Sub TextBoxLIU_Asse_L_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_L_OD.Enter
        ' The LIU axis boxes switch back to the "0" placeholder used by the other axis boxes.
        If TextBoxLIU_Asse_L_OD.Text = "0" Then TextBoxLIU_Asse_L_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_L_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_L_OD.Leave
        ' As with the other axis boxes, accepted text is kept verbatim and Controllovalore is not
        ' called.
        If TextBoxLIU_Asse_L_OD.Text = "" Or IsNumeric(TextBoxLIU_Asse_L_OD.Text) = False Then TextBoxLIU_Asse_L_OD.Text = "0"
    End Sub

    Private Sub TextBoxLIU_Asse_M_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_M_OD.Enter
        If TextBoxLIU_Asse_M_OD.Text = "0" Then TextBoxLIU_Asse_M_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_M_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_M_OD.Leave
        ' Example: leaving with "180" keeps "180"; leaving with "" restores "0".
        If TextBoxLIU_Asse_M_OD.Text = "" Or IsNumeric(TextBoxLIU_Asse_M_OD.Text) = False Then TextBoxLIU_Asse_M_OD.Text = "0"
    End Sub

    Private Sub TextBoxLIU_Asse_V_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_V_OD.Enter
        If TextBoxLIU_Asse_V_OD.Text = "0" Then TextBoxLIU_Asse_V_OD.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_V_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_V_OD.Leave
        ' Decimal input such as "12.5" passes IsNumeric and is kept, since no whole-number check
        ' is made here.
        If TextBoxLIU_Asse_V_OD.Text = "" Or IsNumeric(TextBoxLIU_Asse_V_OD.Text) = False Then TextBoxLIU_Asse_V_OD.Text = "0"
    End Sub

    'LIU Asse OS
    Private Sub TextBoxLIU_Asse_L_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_L_OS.Enter
        ' The Enter test compares against "0" exactly, so "0.00" typed into an axis box is not
        ' cleared.
        If TextBoxLIU_Asse_L_OS.Text = "0" Then TextBoxLIU_Asse_L_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_L_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_L_OS.Leave
        ' The OS axis fallback matches the OD one, so both eyes' boxes reset to the same "0".
        If TextBoxLIU_Asse_L_OS.Text = "" Or IsNumeric(TextBoxLIU_Asse_L_OS.Text) = False Then TextBoxLIU_Asse_L_OS.Text = "0"
    End Sub

    Private Sub TextBoxLIU_Asse_M_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_M_OS.Enter
        If TextBoxLIU_Asse_M_OS.Text = "0" Then TextBoxLIU_Asse_M_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_M_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_M_OS.Leave
        ' Only the two failing cases, empty and non-numeric, change the text here.
        If TextBoxLIU_Asse_M_OS.Text = "" Or IsNumeric(TextBoxLIU_Asse_M_OS.Text) = False Then TextBoxLIU_Asse_M_OS.Text = "0"
    End Sub

    Private Sub TextBoxLIU_Asse_V_OS_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_V_OS.Enter
        If TextBoxLIU_Asse_V_OS.Text = "0" Then TextBoxLIU_Asse_V_OS.Text = ""
    End Sub

    Private Sub TextBoxLIU_Asse_V_OS_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLIU_Asse_V_OS.Leave
        ' Same silent reset to "0" as the other axis boxes; valid values pass through untouched.
        If TextBoxLIU_Asse_V_OS.Text = "" Or IsNumeric(TextBoxLIU_Asse_V_OS.Text) = False Then TextBoxLIU_Asse_V_OS.Text = "0"
    End Sub

    'LPR Sfera OD
    Private Sub TextBoxLPR_Sfera_L_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLPR_Sfera_L_OD.Enter
        ' The LPR sphere boxes go back to the "0.00" placeholder and the decimal pattern.
        If TextBoxLPR_Sfera_L_OD.Text = "0.00" Then TextBoxLPR_Sfera_L_OD.Text = ""
    End Sub

    Private Sub TextBoxLPR_Sfera_L_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLPR_Sfera_L_OD.Leave
        ' The fallback ensures Controllovalore on the next line gets numeric text or "0.00".
        If TextBoxLPR_Sfera_L_OD.Text = "" Or IsNumeric(TextBoxLPR_Sfera_L_OD.Text) = False Then TextBoxLPR_Sfera_L_OD.Text = "0.00"
        ' The box keeps Controllovalore's return value in place of what the user typed.
        TextBoxLPR_Sfera_L_OD.Text = Controllovalore(TextBoxLPR_Sfera_L_OD.Text)
    End Sub

    Private Sub TextBoxLPR_Sfera_M_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLPR_Sfera_M_OD.Enter
        If TextBoxLPR_Sfera_M_OD.Text = "0.00" Then TextBoxLPR_Sfera_M_OD.Text = ""
    End Sub

    Private Sub TextBoxLPR_Sfera_M_OD_Leave(sender As Object, e As System.EventArgs) Handles TextBoxLPR_Sfera_M_OD.Leave
        If TextBoxLPR_Sfera_M_OD.Text = "" Or IsNumeric(TextBoxLPR_Sfera_M_OD.Text) = False Then TextBoxLPR_Sfera_M_OD.Text = "0.00"
        ' Example: leaving with "two" writes "0.00", then stores Controllovalore("0.00").
        TextBoxLPR_Sfera_M_OD.Text = Controllovalore(TextBoxLPR_Sfera_M_OD.Text)
    End Sub

    Private Sub TextBoxLPR_Sfera_V_OD_Enter(sender As Object, e As System.EventArgs) Handles TextBoxLPR_Sfera_V_OD.Enter
        ' Blanking the exact "0.00" placeholder lets the user type a sphere value directly into an
        ' empty box.
        If TextBoxLPR_Sfera_V_OD.Text = "0.00" Then TextBoxLPR_Sfera_V_OD.Text = ""
    End Sub

End Class
