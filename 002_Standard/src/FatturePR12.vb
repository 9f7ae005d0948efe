Public Class FatturePR12

    Public Sub TabFtPr12()
    End Sub

End Class
