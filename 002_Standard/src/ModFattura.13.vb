Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' Runs on every close request. The handler never sets e.Cancel, so the form closes whether or
    ''' not the lock is released.
    ''' </summary>
    Private Sub ModFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The text is compared as a number, so it must hold a numeric value. Any value other than
        ' zero means online invoicing is active.
        If Principale.TextBoxFOL.Text <> 0 Then
            ' The lock stays held while the insert or delete screen is still showing. Only when
            ' both are hidden is it released. And evaluates both Visible properties every time.
            If InsFattura.Visible = False And DelFattura.Visible = False Then
                ' Releases the online invoice lock taken for editing, before this form goes away.
                SbloccaFattureOnline()
            End If
        End If
    End Sub

End Class
