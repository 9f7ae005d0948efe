' Formats any value as comma-decimal text with at least two decimal digits.
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Entities
Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    Public Function ControlloDecimali(Cifra As Object) As String
        ' Dots become commas first, so 3.5 and "3,5" both arrive here as "3,5".
        Dim RitornoValore As String = Cifra.ToString().Replace(".", ",")

        If RitornoValore.Contains(",") Then
            ' A single decimal digit is padded, so "3,5" becomes "3,50"; longer decimals pass
            ' unchanged.
            If RitornoValore(RitornoValore.Length - 2) = "," Then RitornoValore = RitornoValore & "0"
        Else
            ' Whole numbers get two zero decimals, so 12 becomes "12,00".
            RitornoValore = RitornoValore & ",00"
        End If

        Return RitornoValore
    End Function
End Class
