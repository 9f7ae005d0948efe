Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class CaclocaCodFisc

    Sub New()
        InitializeComponent()
    End Sub


    '***************************************************Mandare indietro il Codice Fiscale*********************************************
    'fINESTRE
    '**********************************************************************************************************************************


    'assegnacodice

    '**********Impedire ricerca all'interno della combo comune*******



    '********************************************************************






End Class
