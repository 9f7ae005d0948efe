Imports System.Data.Common

''' <summary>
''' InsFatturaR on the MySQL server: the same screen and logic, its storage and the supplier's form
''' of the MySQL mode, and the quantity's key check of the MySQL form.
''' </summary>
Partial Public Class zInsFatturaR

    Protected Overrides Function Connessione() As DbConnection
        Return ConnessioneMySql()
    End Function

    Protected Overrides Function SchedaFornitore() As Form
        Return zModFornitore
    End Function

    ''' <summary>
    ''' DatiFatture may hold more than one row on the server: the first heads the invoice.
    ''' </summary>
    Protected Overrides Function PrimaRiga() As String
        Return " LIMIT 1"
    End Function

    Protected Overrides Function DataOra() As Object()
        Return {Principale.DataMySql(Now.Date, "D"), Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second}
    End Function

    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Only digits, backspace and the comma are accepted here. A minus sign cannot be typed in
        ' this box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True

        End If
    End Sub
End Class
