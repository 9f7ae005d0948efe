' Part of a form whose handlers prepare the screen when it is shown and keep related options in
' step. On showing, the year selector is set to the current year, then the client combo, the list
' and the numbering are filled, and any later year change reruns the numbering. Other handlers
' show privacy notices about identifying clients only by ID.
Imports System.Data.OleDb
Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' Only ticking reacts, and unticking leaves CheckBox11 as it is. An empty TextBox2 ticks
        ' CheckBox11, and any text clears it.
        If CheckBox2.Checked = True Then
            If TextBox2.Text <> "" Then
                CheckBox11.Checked = False
            Else
                CheckBox11.Checked = True
            End If
        End If
    End Sub

    Private Sub Stampabusta_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Set before the fills so the calls after it run with the current year. A change of value
        ' here also raises ValueChanged, which runs the numbering as well.
        NumericUpDown1.Value() = Date.Today.Year
        riempicomboclienti()
        riempilista()
        Calcolanumerazione()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Calcolanumerazione()
    End Sub
    Private Sub CheckBox12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox12.CheckedChanged
        ' The warning appears only on unticking: the 'Solo ID' option stays required unless the
        ' document is not given to third parties.
        If CheckBox12.Checked = False Then
            MsgBox("ATTENZIONE! Per essere in linea con il nuovo GDPR (Regolamento Privacy 2018) " & vbCrLf & "Se il clòiente non ha ancora firmato il nuovo consenso alla Privacy." & vbCrLf & "L'opzione 'Solo ID' deve essere spuntata." & vbCrLf & vbCrLf & "Se il documento non deve essere consegnato a TERZI allora è possibile rimuovere il flag.")
        End If
    End Sub

    Private Sub PictureBox8_Click(sender As Object, e As EventArgs) Handles PictureBox8.Click
        Dim stampa As String = ""
        stampa &= "In linea con il nuovo Regolamento Ue 2016/679 (noto come GDPR) i dati vengono 'ANONIMIZZATI' mediante l'uso dell'ID del cliente."
        MsgBox(stampa, MsgBoxStyle.Information)
    End Sub
End Class
