' Wraps a string in double quotes as one command-line argument, escaping embedded quotes and the
' backslashes before them.
Imports System.Data.OleDb

Partial Public Class Backup

    Private Function QuoteArgument(ByVal value As String) As String
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so the closing quote stays unescaped, e.g. C:\dir\
        ' becomes "C:\dir\\".
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\+)$", "$1$1")
        Return """" & value & """"
    End Function

End Class
