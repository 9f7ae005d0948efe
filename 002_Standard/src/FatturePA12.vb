Public Class FatturePA12

    Public Sub TabFtPa12()
    End Sub

End Class
