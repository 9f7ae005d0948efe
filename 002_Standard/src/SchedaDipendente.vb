Imports System.Data.Common

''' <summary>
''' The employee's card, from the phone book (the employee of its current row) or from the register
''' (VISUALIZZA LA SCHEDA): the employee's data, shown and saved. The phone book and the register
''' of both storages open it, so it works on the storage the program is set to (TextBoxiAnagrafica).
''' </summary>
Public Class SchedaDipendente

    Private Function Remoto() As Boolean
        Return Principale.TextBoxiAnagrafica.Text <> "0"
    End Function

    Protected Overrides Function Connessione() As DbConnection
        Return If(Remoto(), ConnessioneMySql(), ConnessioneAccess())
    End Function

    Protected Overrides Function Elenco() As Form
        Return If(Remoto(), zAnagraficaDipendenti, AnagraficaDipendenti)
    End Function

    Protected Overrides Function Scelto() As Integer
        If Elenco().Visible Then Return MyBase.Scelto()
        Return IDScelto(If(Remoto(), zRubricaTelefonica, RubricaTelefonica), "DataGridView4")
    End Function

End Class
