Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As PrintDialog





End Class
