Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    '' INSERISCI RIGA

    'clickta al click della riga nel datagridview
    ''CANCELLA RIGA

    'controllo se ci sta l'articolo esente artiva 

    'RIMUOVI TUTTI GLI ELEMENTI DELLA FATTURA


    'PULISCI AREA CLIENTI

    'scelta pagamento non from tastiera

End Class
