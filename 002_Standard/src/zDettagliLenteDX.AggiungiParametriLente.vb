' Binds the current lens identifier and the form's text box values as named parameters on a MySQL
' command, so the caller's SQL can refer to them by name.
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.IO
Imports System.Net.Mail
Imports System.Xml.XPath
Imports MySql.Data.MySqlClient
Imports System.Data.SqlTypes

Partial Public Class zDettagliLenteDX







    ''' <summary>
    ''' AddWithValue appends to cmd's parameter collection, so the command should reach this method
    ''' without these names already set.
    ''' </summary>
    Private Sub AggiungiParametriLente(ByVal cmd As MySqlCommand)

        cmd.Parameters.AddWithValue("@Lente", IDLente)
        cmd.Parameters.AddWithValue("@TipoLente", TextBox3.Text)
        cmd.Parameters.AddWithValue("@Fornitore", TextBox4.Text)
        cmd.Parameters.AddWithValue("@TipoIndice", TextBox5.Text)
        cmd.Parameters.AddWithValue("@Trattamento", TextBox6.Text)
        cmd.Parameters.AddWithValue("@Colorazione", TextBox7.Text)
        cmd.Parameters.AddWithValue("@Lotto", TextBox8.Text)
        ' Numeric fields are bound as their raw text strings, and an empty box binds an empty
        ' string rather than DBNull.
        cmd.Parameters.AddWithValue("@Sfero", TextBox9.Text)
        cmd.Parameters.AddWithValue("@Cyl", TextBox10.Text)
        cmd.Parameters.AddWithValue("@Asse", TextBox18.Text)
        cmd.Parameters.AddWithValue("@Addd", TextBox21.Text)
        cmd.Parameters.AddWithValue("@Dp", TextBox22.Text)
        cmd.Parameters.AddWithValue("@TI", TextBox23.Text)
        cmd.Parameters.AddWithValue("@Diametri", TextBox24.Text)
        ' The SQL placeholder must use this exact spelling.
        cmd.Parameters.AddWithValue("@ClesseFiltro", TextBox29.Text)

    End Sub






End Class
