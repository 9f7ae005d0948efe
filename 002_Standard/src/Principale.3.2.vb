Imports MySql.Data.MySqlClient
Imports IMAPI_CDBurner
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

End Class
