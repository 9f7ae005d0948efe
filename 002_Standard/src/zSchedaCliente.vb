''' <summary>
''' SchedaCliente on the MySQL server (iAnagrafica), opened by zAnagraficaClienti and zInsCliente: the
''' card's data there, and the z twins of the forms it opens.
''' </summary>
Public Class zSchedaCliente

    Protected Overrides ReadOnly Property Remota() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
