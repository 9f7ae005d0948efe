' Binds any number of values to an OleDb command as positional parameters.
Partial Class PartitaDoppia
    Inherits System.Windows.Forms.Form



    Private Shared Sub AggiungiParametri(ByVal comando As OleDb.OleDbCommand, ByVal ParamArray valori() As Object)
        For Each valore As Object In valori
            ' OleDb ignores the name, so values must follow the order of the "?" placeholders.
            comando.Parameters.AddWithValue("?", valore)
        Next
    End Sub


End Class
