Imports System.Data.Common

''' <summary>
''' Anagrafiche > Tessere Fidelity > Impostazioni: the values of SetPointFidelity, which the start-up
''' loads into Principale (TextBoxGOLD, TextBoxSILVER, TextBoxIVORY, TextBoxSTAR) and Gestione Tessere
''' explains: the euros of spending for one GOLD, IVORY or STAR point, the products or services for
''' one SILVER point. SALVA writes them and hands them to Principale at once. zImpostazioniFidelity
''' is the same form on the MySQL server.
''' </summary>
Public Class ImpostazioniFidelity

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    ' The box of each point type, in the order of Tipi.
    Private Function Caselle() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4}
    End Function

    Private ReadOnly Tipi() As String = {"GOLD", "SILVER", "IVORY", "STAR"}

    Private Sub ImpostazioniFidelity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        For i As Integer = 0 To 3
            Caselle()(i).Text = Convert.ToString(LeggiValore(Connessione(), "SELECT Valore FROM SetPointFidelity WHERE Tipo=@p0", Tipi(i)))
        Next
        Exit Sub
L0:
        SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo L0
        Principale.Audio("Modifica")
        For Each casella As TextBox In Caselle()
            If Not IsNumeric(casella.Text) OrElse CDbl(casella.Text) <= 0 Then
                MsgBox("Inserire un valore numerico maggiore di zero.", MsgBoxStyle.Exclamation)
                casella.Focus()
                Exit Sub
            End If
        Next
        For i As Integer = 0 To 3
            EseguiComando(Connessione(), "UPDATE SetPointFidelity SET Valore=@p0 WHERE Tipo=@p1", CDbl(Caselle()(i).Text), Tipi(i))
        Next
        Principale.TextBoxGOLD.Text = TextBox1.Text
        Principale.TextBoxSILVER.Text = TextBox2.Text
        Principale.TextBoxIVORY.Text = TextBox3.Text
        Principale.TextBoxSTAR.Text = TextBox4.Text
        MsgBox("Impostazioni salvate.", MsgBoxStyle.Information)
        Exit Sub
L0:
        SegnalaErrore(Me.Name)
    End Sub

End Class
