' Fatture Elettroniche PR v1.2: the screen of FatturePA12 for the e-invoices to private customers
' (PR12), and their tables at start-up.
Public Class FatturePR12

    Protected Overrides ReadOnly Property TipoTrasmissione As String
        Get
            Return "PR12"
        End Get
    End Property

    Public Sub TabFtPr12()
        CreaTabelle("PR12")
    End Sub

End Class
