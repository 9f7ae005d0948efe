' Normalizes the text of many numeric entry boxes on the SchedaPaziente form as the user moves
' focus into and out of them. The boxes fall into three groups: LPR, AUT, and CHE K1/K2. Boxes are
' mostly handled in pairs: an Enter handler blanks the default text so typing starts from an empty
' field, and a Leave handler puts the default back when the text is empty or not numeric. Sfera
' and Cilindro boxes default to "0.00" and go through Controllovalore on leaving, and K1/K2 boxes
' default to "0.00" and go through ControllovaloreCheratometria. Asse boxes default to "0" and
' keep whatever numeric text was typed. The handlers share no state beyond each box's own Text.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports System.Threading.Thread
Imports System.Web
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Math
Imports System.IO.Ports
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.Compression
Imports BusinessLogic
Imports Microsoft.VisualBasic
Imports System
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''' LETTURA REFRAZIONE PRELIMINARE SU CRISTALLI LIQUIDI ''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub TextBoxLPR_Sfera_V_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_V_OD.Leave
        ' Falls back to "0.00" when the text is blank or IsNumeric rejects it, so the call below
        ' gets either numeric text the user typed or "0.00". For example, "abc" becomes "0.00",
        ' while "-1.25" is kept. VB's Or evaluates both operands, so IsNumeric also runs on empty
        ' text.
        If TextBoxLPR_Sfera_V_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Sfera_V_OD.Text) Then
            TextBoxLPR_Sfera_V_OD.Text = "0.00"
        End If
        ' Controllovalore's return value replaces the box text, so whatever form it returns is
        ' what the user sees and what later reads of this box get. This runs on every Leave,
        ' including right after a reset to "0.00".
        TextBoxLPR_Sfera_V_OD.Text = Controllovalore(TextBoxLPR_Sfera_V_OD.Text)
    End Sub

    ''' <summary>
    ''' Clears the text only when it is exactly "0.00", so the user can type a value without
    ''' deleting the default first. Any other text, even "0" or "0.0", is left alone because the
    ''' comparison is an exact string match.
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_L_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_L_OS.Enter
        If TextBoxLPR_Sfera_L_OS.Text = "0.00" Then
            TextBoxLPR_Sfera_L_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the text in two stages: first the "0.00" fallback, then Controllovalore. Because of
    ''' this order, Controllovalore is never handed blank or non-numeric text.
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_L_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_L_OS.Leave
        If TextBoxLPR_Sfera_L_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Sfera_L_OS.Text) Then
            TextBoxLPR_Sfera_L_OS.Text = "0.00"
        End If
        TextBoxLPR_Sfera_L_OS.Text = Controllovalore(TextBoxLPR_Sfera_L_OS.Text)
    End Sub

    ''' <summary>
    ''' Together with its Leave partner this makes a round trip: a box showing "0.00" is blanked on
    ''' entry, and if the user leaves without typing, the blank text is restored to "0.00" on exit.
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_M_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_M_OS.Enter
        If TextBoxLPR_Sfera_M_OS.Text = "0.00" Then
            TextBoxLPR_Sfera_M_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Text is checked only when focus is lost; nothing blocks non-numeric keystrokes while typing.
    ''' So "1,5x" stays visible until this handler replaces it with "0.00".
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_M_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_M_OS.Leave
        If TextBoxLPR_Sfera_M_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Sfera_M_OS.Text) Then
            TextBoxLPR_Sfera_M_OS.Text = "0.00"
        End If
        TextBoxLPR_Sfera_M_OS.Text = Controllovalore(TextBoxLPR_Sfera_M_OS.Text)
    End Sub

    ''' <summary>
    ''' The check runs on every focus gain, so re-entering a box that holds "0.00" blanks it again
    ''' each time.
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_V_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_V_OS.Enter
        If TextBoxLPR_Sfera_V_OS.Text = "0.00" Then
            TextBoxLPR_Sfera_V_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' IsNumeric follows the current culture's number format, so whether a comma or a dot decimal
    ''' is accepted here depends on the regional settings. Rejected text becomes "0.00".
    ''' </summary>
    Private Sub TextBoxLPR_Sfera_V_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Sfera_V_OS.Leave
        If TextBoxLPR_Sfera_V_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Sfera_V_OS.Text) Then
            TextBoxLPR_Sfera_V_OS.Text = "0.00"
        End If
        TextBoxLPR_Sfera_V_OS.Text = Controllovalore(TextBoxLPR_Sfera_V_OS.Text)
    End Sub

    ''' <summary>
    ''' Cilindro boxes repeat the Sfera pattern with the same "0.00" default and the same
    ''' Controllovalore call, so any change to Controllovalore changes what both groups store.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_L_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_L_OD.Enter
        If TextBoxLPR_Cilindro_L_OD.Text = "0.00" Then
            TextBoxLPR_Cilindro_L_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A value such as "+0.75" passes IsNumeric and reaches Controllovalore as typed. Text like
    ''' "--1" fails and is replaced by "0.00" first.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_L_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_L_OD.Leave
        If TextBoxLPR_Cilindro_L_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_L_OD.Text) Then
            TextBoxLPR_Cilindro_L_OD.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_L_OD.Text = Controllovalore(TextBoxLPR_Cilindro_L_OD.Text)
    End Sub

    ''' <summary>
    ''' Only the exact default is cleared, so a value entered earlier is kept for editing when the
    ''' user returns to the box.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_M_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_M_OD.Enter
        If TextBoxLPR_Cilindro_M_OD.Text = "0.00" Then
            TextBoxLPR_Cilindro_M_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Sets Text twice when the fallback applies, first to "0.00" and then to Controllovalore's
    ''' result, and only once when the typed text is numeric.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_M_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_M_OD.Leave
        If TextBoxLPR_Cilindro_M_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_M_OD.Text) Then
            TextBoxLPR_Cilindro_M_OD.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_M_OD.Text = Controllovalore(TextBoxLPR_Cilindro_M_OD.Text)
    End Sub

    ''' <summary>
    ''' The Handles clause binds this method to the Enter event of exactly this control, which is
    ''' why each box has its own handler pair.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_V_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_V_OD.Enter
        If TextBoxLPR_Cilindro_V_OD.Text = "0.00" Then
            TextBoxLPR_Cilindro_V_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Trace: the user types "abc" and tabs away. IsNumeric("abc") is False, so the text becomes
    ''' "0.00", and then the result of Controllovalore("0.00") is shown.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_V_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_V_OD.Leave
        If TextBoxLPR_Cilindro_V_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_V_OD.Text) Then
            TextBoxLPR_Cilindro_V_OD.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_V_OD.Text = Controllovalore(TextBoxLPR_Cilindro_V_OD.Text)
    End Sub

    ''' <summary>
    ''' Uses the same exact-match clearing of "0.00" as the other Cilindro boxes.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_L_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_L_OS.Enter
        If TextBoxLPR_Cilindro_L_OS.Text = "0.00" Then
            TextBoxLPR_Cilindro_L_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Text with surrounding spaces is judged by IsNumeric rather than trimmed, and if accepted it
    ''' is passed on to Controllovalore exactly as typed.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_L_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_L_OS.Leave
        If TextBoxLPR_Cilindro_L_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_L_OS.Text) Then
            TextBoxLPR_Cilindro_L_OS.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_L_OS.Text = Controllovalore(TextBoxLPR_Cilindro_L_OS.Text)
    End Sub

    ''' <summary>
    ''' Blanks only the exact "0.00" default.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_M_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_M_OS.Enter
        If TextBoxLPR_Cilindro_M_OS.Text = "0.00" Then
            TextBoxLPR_Cilindro_M_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads the box by name rather than through sender, so it acts on this box only, even though
    ''' it has the standard event signature.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_M_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_M_OS.Leave
        If TextBoxLPR_Cilindro_M_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_M_OS.Text) Then
            TextBoxLPR_Cilindro_M_OS.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_M_OS.Text = Controllovalore(TextBoxLPR_Cilindro_M_OS.Text)
    End Sub

    Private Sub TextBoxLPR_Cilindro_V_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_V_OS.Enter
        If TextBoxLPR_Cilindro_V_OS.Text = "0.00" Then
            TextBoxLPR_Cilindro_V_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only tests the text and never converts it to a number, so the box value stays text
    ''' throughout.
    ''' </summary>
    Private Sub TextBoxLPR_Cilindro_V_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Cilindro_V_OS.Leave
        If TextBoxLPR_Cilindro_V_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Cilindro_V_OS.Text) Then
            TextBoxLPR_Cilindro_V_OS.Text = "0.00"
        End If
        TextBoxLPR_Cilindro_V_OS.Text = Controllovalore(TextBoxLPR_Cilindro_V_OS.Text)
    End Sub

    ''' <summary>
    ''' Asse boxes use "0" as their default, not "0.00". The Enter check matches only "0", so a box
    ''' showing "0.00" would not be cleared.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_L_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_L_OD.Enter
        If TextBoxLPR_Asse_L_OD.Text = "0" Then
            TextBoxLPR_Asse_L_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' No normalizing call follows for Asse boxes: any text IsNumeric accepts, such as "180" or
    ''' "-5", stays exactly as typed, and no range is enforced here.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_L_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_L_OD.Leave
        If TextBoxLPR_Asse_L_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_L_OD.Text) Then
            TextBoxLPR_Asse_L_OD.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Because the default is "0", text such as "00" is not treated as the placeholder and is left
    ''' in place.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_M_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_M_OD.Enter
        If TextBoxLPR_Asse_M_OD.Text = "0" Then
            TextBoxLPR_Asse_M_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A non-numeric entry such as "90°" fails IsNumeric and is replaced by "0", so the typed
    ''' digits are lost.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_M_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_M_OD.Leave
        If TextBoxLPR_Asse_M_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_M_OD.Text) Then
            TextBoxLPR_Asse_M_OD.Text = "0"
        End If
    End Sub

    Private Sub TextBoxLPR_Asse_V_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_V_OD.Enter
        If TextBoxLPR_Asse_V_OD.Text = "0" Then
            TextBoxLPR_Asse_V_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A blank box becomes "0", so after this handler runs an Asse box is never empty.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_V_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_V_OD.Leave
        If TextBoxLPR_Asse_V_OD.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_V_OD.Text) Then
            TextBoxLPR_Asse_V_OD.Text = "0"
        End If
    End Sub

    Private Sub TextBoxLPR_Asse_L_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_L_OS.Enter
        If TextBoxLPR_Asse_L_OS.Text = "0" Then
            TextBoxLPR_Asse_L_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A decimal such as "12.5" is accepted and kept, because no rounding or integer check follows
    ''' the IsNumeric test.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_L_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_L_OS.Leave
        If TextBoxLPR_Asse_L_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_L_OS.Text) Then
            TextBoxLPR_Asse_L_OS.Text = "0"
        End If
    End Sub

    Private Sub TextBoxLPR_Asse_M_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_M_OS.Enter
        If TextBoxLPR_Asse_M_OS.Text = "0" Then
            TextBoxLPR_Asse_M_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxLPR_Asse_M_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_M_OS.Leave
        If TextBoxLPR_Asse_M_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_M_OS.Text) Then
            TextBoxLPR_Asse_M_OS.Text = "0"
        End If
    End Sub

    Private Sub TextBoxLPR_Asse_V_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_V_OS.Enter
        If TextBoxLPR_Asse_V_OS.Text = "0" Then
            TextBoxLPR_Asse_V_OS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Like every Asse Leave handler, this one only substitutes "0" and makes no further rewrite.
    ''' </summary>
    Private Sub TextBoxLPR_Asse_V_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLPR_Asse_V_OS.Leave
        If TextBoxLPR_Asse_V_OS.Text = "" Or Not IsNumeric(TextBoxLPR_Asse_V_OS.Text) Then
            TextBoxLPR_Asse_V_OS.Text = "0"
        End If
    End Sub

   

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''' Refrattometro AUTOMATICO'''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub TextBoxAUT_Sfera_Miosi_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Miosi_OD.Enter
        ' AUT boxes reuse the LPR rules. Sfera and Cilindro boxes default to "0.00" and are
        ' normalized by Controllovalore; Asse boxes default to "0" and keep what was typed.
        If TextBoxAUT_Sfera_Miosi_OD.Text = "0.00" Then
            TextBoxAUT_Sfera_Miosi_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Trace: "2" passes IsNumeric and is handed to Controllovalore, whose return value replaces
    ''' the "2".
    ''' </summary>
    Private Sub TextBoxAUT_Sfera_Miosi_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Miosi_OD.Leave
        If TextBoxAUT_Sfera_Miosi_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Sfera_Miosi_OD.Text) Then
            TextBoxAUT_Sfera_Miosi_OD.Text = "0.00"
        End If
        TextBoxAUT_Sfera_Miosi_OD.Text = Controllovalore(TextBoxAUT_Sfera_Miosi_OD.Text)
    End Sub

    Private Sub TextBoxAUT_Sfera_Cicloplegia_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Cicloplegia_OD.Enter
        If TextBoxAUT_Sfera_Cicloplegia_OD.Text = "0.00" Then
            TextBoxAUT_Sfera_Cicloplegia_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Miosi and Cicloplegia boxes are handled independently, so a value in one never fills or
    ''' changes the other.
    ''' </summary>
    Private Sub TextBoxAUT_Sfera_Cicloplegia_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Cicloplegia_OD.Leave
        If TextBoxAUT_Sfera_Cicloplegia_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Sfera_Cicloplegia_OD.Text) Then
            TextBoxAUT_Sfera_Cicloplegia_OD.Text = "0.00"
        End If
        TextBoxAUT_Sfera_Cicloplegia_OD.Text = Controllovalore(TextBoxAUT_Sfera_Cicloplegia_OD.Text)
    End Sub

    Private Sub TextBoxAUT_Sfera_Miosi_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Miosi_OS.Enter
        If TextBoxAUT_Sfera_Miosi_OS.Text = "0.00" Then
            TextBoxAUT_Sfera_Miosi_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Sfera_Miosi_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Miosi_OS.Leave
        If TextBoxAUT_Sfera_Miosi_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Sfera_Miosi_OS.Text) Then
            TextBoxAUT_Sfera_Miosi_OS.Text = "0.00"
        End If
        TextBoxAUT_Sfera_Miosi_OS.Text = Controllovalore(TextBoxAUT_Sfera_Miosi_OS.Text)
    End Sub

    Private Sub TextBoxAUT_Sfera_Cicloplegia_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Cicloplegia_OS.Enter
        If TextBoxAUT_Sfera_Cicloplegia_OS.Text = "0.00" Then
            TextBoxAUT_Sfera_Cicloplegia_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Sfera_Cicloplegia_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Sfera_Cicloplegia_OS.Leave
        If TextBoxAUT_Sfera_Cicloplegia_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Sfera_Cicloplegia_OS.Text) Then
            TextBoxAUT_Sfera_Cicloplegia_OS.Text = "0.00"
        End If
        TextBoxAUT_Sfera_Cicloplegia_OS.Text = Controllovalore(TextBoxAUT_Sfera_Cicloplegia_OS.Text)
    End Sub

    ''' <summary>
    ''' Each AUT Cilindro box, Miosi and Cicloplegia for OD and OS, gets the same Enter/Leave pair
    ''' as the AUT Sfera boxes.
    ''' </summary>
    Private Sub TextBoxAUT_Cilindro_Miosi_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Miosi_OD.Enter
        If TextBoxAUT_Cilindro_Miosi_OD.Text = "0.00" Then
            TextBoxAUT_Cilindro_Miosi_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Cilindro_Miosi_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Miosi_OD.Leave
        If TextBoxAUT_Cilindro_Miosi_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Cilindro_Miosi_OD.Text) Then
            TextBoxAUT_Cilindro_Miosi_OD.Text = "0.00"
        End If
        TextBoxAUT_Cilindro_Miosi_OD.Text = Controllovalore(TextBoxAUT_Cilindro_Miosi_OD.Text)
    End Sub

    Private Sub TextBoxAUT_Cilindro_Cicloplegia_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Cicloplegia_OD.Enter
        If TextBoxAUT_Cilindro_Cicloplegia_OD.Text = "0.00" Then
            TextBoxAUT_Cilindro_Cicloplegia_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The fallback runs before the normalizing call; swapping the two statements would let blank
    ''' text reach Controllovalore.
    ''' </summary>
    Private Sub TextBoxAUT_Cilindro_Cicloplegia_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Cicloplegia_OD.Leave
        If TextBoxAUT_Cilindro_Cicloplegia_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Cilindro_Cicloplegia_OD.Text) Then
            TextBoxAUT_Cilindro_Cicloplegia_OD.Text = "0.00"
        End If
        TextBoxAUT_Cilindro_Cicloplegia_OD.Text = Controllovalore(TextBoxAUT_Cilindro_Cicloplegia_OD.Text)
    End Sub

    Private Sub TextBoxAUT_Cilindro_Miosi_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Miosi_OS.Enter
        If TextBoxAUT_Cilindro_Miosi_OS.Text = "0.00" Then
            TextBoxAUT_Cilindro_Miosi_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Cilindro_Miosi_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Miosi_OS.Leave
        If TextBoxAUT_Cilindro_Miosi_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Cilindro_Miosi_OS.Text) Then
            TextBoxAUT_Cilindro_Miosi_OS.Text = "0.00"
        End If
        TextBoxAUT_Cilindro_Miosi_OS.Text = Controllovalore(TextBoxAUT_Cilindro_Miosi_OS.Text)
    End Sub

    Private Sub TextBoxAUT_Cilindro_Cicloplegia_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Cicloplegia_OS.Enter
        If TextBoxAUT_Cilindro_Cicloplegia_OS.Text = "0.00" Then
            TextBoxAUT_Cilindro_Cicloplegia_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Cilindro_Cicloplegia_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Cilindro_Cicloplegia_OS.Leave
        If TextBoxAUT_Cilindro_Cicloplegia_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Cilindro_Cicloplegia_OS.Text) Then
            TextBoxAUT_Cilindro_Cicloplegia_OS.Text = "0.00"
        End If
        TextBoxAUT_Cilindro_Cicloplegia_OS.Text = Controllovalore(TextBoxAUT_Cilindro_Cicloplegia_OS.Text)
    End Sub

    ''' <summary>
    ''' AUT Asse boxes mirror the LPR Asse boxes: a "0" default, exact-match clearing on Enter, and
    ''' no normalizing call on Leave.
    ''' </summary>
    Private Sub TextBoxAUT_Asse_Miosi_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Miosi_OD.Enter
        If TextBoxAUT_Asse_Miosi_OD.Text = "0" Then
            TextBoxAUT_Asse_Miosi_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' "abc" becomes "0", while "175" stays "175".
    ''' </summary>
    Private Sub TextBoxAUT_Asse_Miosi_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Miosi_OD.Leave
        If TextBoxAUT_Asse_Miosi_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Asse_Miosi_OD.Text) Then
            TextBoxAUT_Asse_Miosi_OD.Text = "0"
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Cicloplegia_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Cicloplegia_OD.Enter
        If TextBoxAUT_Asse_Cicloplegia_OD.Text = "0" Then
            TextBoxAUT_Asse_Cicloplegia_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Cicloplegia_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Cicloplegia_OD.Leave
        If TextBoxAUT_Asse_Cicloplegia_OD.Text = "" Or Not IsNumeric(TextBoxAUT_Asse_Cicloplegia_OD.Text) Then
            TextBoxAUT_Asse_Cicloplegia_OD.Text = "0"
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Miosi_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Miosi_OS.Enter
        If TextBoxAUT_Asse_Miosi_OS.Text = "0" Then
            TextBoxAUT_Asse_Miosi_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Miosi_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Miosi_OS.Leave
        If TextBoxAUT_Asse_Miosi_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Asse_Miosi_OS.Text) Then
            TextBoxAUT_Asse_Miosi_OS.Text = "0"
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Cicloplegia_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Cicloplegia_OS.Enter
        If TextBoxAUT_Asse_Cicloplegia_OS.Text = "0" Then
            TextBoxAUT_Asse_Cicloplegia_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxAUT_Asse_Cicloplegia_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAUT_Asse_Cicloplegia_OS.Leave
        If TextBoxAUT_Asse_Cicloplegia_OS.Text = "" Or Not IsNumeric(TextBoxAUT_Asse_Cicloplegia_OS.Text) Then
            TextBoxAUT_Asse_Cicloplegia_OS.Text = "0"
        End If
    End Sub

    '''''''''''''''''''''''
    '''''''''''' Cheratometro ''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''

 
    Private Sub TextBoxCHE_K1_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K1_OD.Enter
        ' K1 and K2 boxes use the same "0.00" placeholder as the Sfera and Cilindro boxes, so
        ' entering one that still shows "0.00" clears it.
        If TextBoxCHE_K1_OD.Text = "0.00" Then
            TextBoxCHE_K1_OD.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' The fallback keeps ControllovaloreCheratometria from ever receiving blank or non-numeric
    ''' text.
    ''' </summary>
    Private Sub TextBoxCHE_K1_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K1_OD.Leave
        If TextBoxCHE_K1_OD.Text = "" Or Not IsNumeric(TextBoxCHE_K1_OD.Text) Then
            TextBoxCHE_K1_OD.Text = "0.00"
        End If
        ' ControllovaloreCheratometria, not Controllovalore, rewrites K1 and K2 text, so changes
        ' to Controllovalore leave these four boxes unaffected.
        TextBoxCHE_K1_OD.Text = ControllovaloreCheratometria(TextBoxCHE_K1_OD.Text)
    End Sub

    Private Sub TextBoxCHE_K1_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K1_OS.Enter
        If TextBoxCHE_K1_OS.Text = "0.00" Then
            TextBoxCHE_K1_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxCHE_K1_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K1_OS.Leave
        If TextBoxCHE_K1_OS.Text = "" Or Not IsNumeric(TextBoxCHE_K1_OS.Text) Then
            TextBoxCHE_K1_OS.Text = "0.00"
        End If
        ' Same two-stage rewrite: "abc" becomes "0.00", and then ControllovaloreCheratometria's
        ' result replaces it.
        TextBoxCHE_K1_OS.Text = ControllovaloreCheratometria(TextBoxCHE_K1_OS.Text)
    End Sub

    Private Sub TextBoxCHE_K2_OD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K2_OD.Enter
        If TextBoxCHE_K2_OD.Text = "0.00" Then
            TextBoxCHE_K2_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxCHE_K2_OD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K2_OD.Leave
        If TextBoxCHE_K2_OD.Text = "" Or Not IsNumeric(TextBoxCHE_K2_OD.Text) Then
            TextBoxCHE_K2_OD.Text = "0.00"
        End If
        ' For K2 the order is the same: fallback first, then the ControllovaloreCheratometria
        ' result is written back.
        TextBoxCHE_K2_OD.Text = ControllovaloreCheratometria(TextBoxCHE_K2_OD.Text)
    End Sub

    Private Sub TextBoxCHE_K2_OS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K2_OS.Enter
        If TextBoxCHE_K2_OS.Text = "0.00" Then
            TextBoxCHE_K2_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxCHE_K2_OS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCHE_K2_OS.Leave
        If TextBoxCHE_K2_OS.Text = "" Or Not IsNumeric(TextBoxCHE_K2_OS.Text) Then
            TextBoxCHE_K2_OS.Text = "0.00"
        End If
        TextBoxCHE_K2_OS.Text = ControllovaloreCheratometria(TextBoxCHE_K2_OS.Text)
    End Sub
End Class
