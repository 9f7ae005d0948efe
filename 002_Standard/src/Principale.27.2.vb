' Handlers for part of the main MDI window's menu open child forms. Most of them first need the
' database check controlli() to return 0; any other value shows a database-problem message, and
' ReFunControlli is set back to 0 afterwards. The Visual Pro and SistemaTS items must also pass
' ControlloIntegrità, and they open their form only when TextBoxiAccount holds "0". Novità and
' NovitàStop keep a viewed flag for each code in the Novità table of the Jet database whose path
' is in TextBox5. Novità registers unknown codes as unseen and reports the flag, and NovitàStop
' marks a code as seen.
Imports System.Data.OleDb
Imports System.Drawing

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Menu"
#Region "Amazon"
    ''' <summary>
    ''' Regolamento is closed and shown again but, unlike the other forms here, it is not made an
    ''' MDI child, so it opens as a separate window.
    ''' </summary>
    Private Sub ToolStripMenuItem62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem62.Click
        If controlli() = 0 Then
            Regolamento.Close()
            Regolamento.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' ReFunControlli goes back to 0 on both branches of the check.
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem63.Click
        If controlli() = 0 Then
            RaccoltaPunti.MdiParent = Me
            RaccoltaPunti.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem64.Click
        ' Only a Yes answer opens the site; Process.Start hands the URL to the shell, which opens
        ' it in the default browser.
        If MsgBox("Potrai scegliere i tuoi Premi dal sito Amazon.it secondo le modalità indicate nel 'Regolamento'." & vbNewLine & "Aprire il sito Amazon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Process.Start("https://www.amazon.it/")
        End If
    End Sub
    Private Sub ToolStripMenuItem65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem65.Click
        If controlli() = 0 Then
            RitiraPremi.MdiParent = Me
            RitiraPremi.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem66.Click
        If controlli() = 0 Then
            PromozioneBonus.MdiParent = Me
            PromozioneBonus.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
#End Region
#End Region
#Region "Novità"
    ''' <summary>
    ''' Returns True only when Codice already has a row whose Visualizzato is non-zero. An unknown
    ''' code is inserted with Visualizzato 0 and reported as False, so the first call for a code
    ''' registers it. Example: code 7, never seen, gives a count of 0, an insert of (7,0) and False;
    ''' after NovitàStop(7) the count is 1, Visualizzato is 1 and the result is True. Database
    ''' errors are not caught here, and Finally only closes the connection.
    ''' </summary>
    Function Novità(ByVal Codice) As Boolean
        Dim DBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim RitVisual As Boolean = False
        Try
            If DBConn.State = ConnectionState.Closed Then DBConn.Open()
            Dim SqlCmd As String = "SELECT count(*) FROM Novità WHERE Codice=?"
            Dim DBComm As New OleDbCommand(SqlCmd, DBConn)
            ' Concatenating with an empty string passes Codice as text, and a Nothing code becomes
            ' an empty string.
            DBComm.Parameters.AddWithValue("?", "" & Codice)
            Dim Leggi As OleDbDataReader = DBComm.ExecuteReader()
            Leggi.Read()
            Dim contatore = Leggi.Item(0)
            Leggi.Close()
            ' The existence count decides between reading the stored flag and inserting a new
            ' unseen row.
            If contatore > 0 Then
                SqlCmd = "SELECT Visualizzato FROM Novità WHERE Codice=?"
                Dim DBComm2 As New OleDbCommand(SqlCmd, DBConn)
                DBComm2.Parameters.AddWithValue("?", "" & Codice)
                Dim Leggi2 As OleDbDataReader = DBComm2.ExecuteReader()
                Leggi2.Read()
                If Leggi2.Item(0) = 0 Then RitVisual = False Else RitVisual = True
                Leggi2.Close()
            Else
                SqlCmd = "INSERT INTO Novità (Codice,Visualizzato) VALUES (?,0)"
                Dim DBComm2 As New OleDbCommand(SqlCmd, DBConn)
                DBComm2.Parameters.AddWithValue("?", "" & Codice)
                Dim DBDA2 As OleDbDataAdapter = DBComm2.ExecuteScalar
                RitVisual = False
            End If
        Finally
            If DBConn.State = ConnectionState.Open Then DBConn.Close()
        End Try
        Return RitVisual
    End Function
    ''' <summary>
    ''' Sets Visualizzato to 1 for Codice so later Novità calls return True; a code with no row is
    ''' left as it is, because the UPDATE matches nothing.
    ''' </summary>
    Sub NovitàStop(ByVal Codice)
        Dim DBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        If DBConn.State = ConnectionState.Closed Then DBConn.Open()
        Dim SqlCmd As String = "UPDATE Novità SET Visualizzato=1 WHERE Codice=?"
        Dim DBComm As New OleDbCommand(SqlCmd, DBConn)
        DBComm.Parameters.AddWithValue("?", "" & Codice)
        Dim DBDA As OleDbDataAdapter = DBComm.ExecuteScalar

        If DBConn.State = ConnectionState.Open Then DBConn.Close()
    End Sub
#End Region
#Region "Visual Pro"
    Private Sub VisualOperazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualOperazioniToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            ' A failed integrity check leaves the handler at once, before ReFunControlli is reset.
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then Exit Sub
            ' The form opens only when the account field holds "0"; any other value ends the
            ' handler with no message.
            If TextBoxiAccount.Text = "0" Then
                VisualProOperazioni.Close()
                VisualProOperazioni.MdiParent = Me
                VisualProOperazioni.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' Keeps the Visual Operazioni item visible exactly when ToolStripMenuItem53 is visible.
    ''' </summary>
    Private Sub ToolStripMenuItem53_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem53.VisibleChanged
        If ToolStripMenuItem53.Visible = True Then
            VisualOperazioniToolStripMenuItem.Visible = True
        Else
            VisualOperazioniToolStripMenuItem.Visible = False
        End If
    End Sub
#End Region
#Region "Rubrica"
    ''' <summary>
    ''' Unlike the other items, Partners opens without the database check.
    ''' </summary>
    Private Sub PartnersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartnersToolStripMenuItem.Click
        Audio("Click")
        Partners.Close()
        Partners.MdiParent = Me
        Partners.Show()
    End Sub
#End Region
#Region "SistemaTS"
    Private Sub DatiPropietarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiPropietarioToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            ' All three SistemaTS items use the "Fatture" integrity key and the same account rule
            ' as Visual Pro.
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Me
                SistemaTSdati.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub InvioDatiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvioDatiToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSGestione.Close()
                SistemaTSGestione.MdiParent = Me
                SistemaTSGestione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub InvioRapidoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvioRapidoToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSRapido.Close()
                SistemaTSRapido.MdiParent = Me
                SistemaTSRapido.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
#End Region

End Class
