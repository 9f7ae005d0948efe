Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxAUT_Sfera_Miosi_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Asse_Cicloplegia_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Asse_Miosi_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Sfera_Cicloplegia_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Cilindro_Cicloplegia_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Cilindro_Miosi_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Sfera_Miosi_OS As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLPR_Asse_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Asse_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLPR_Asse_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Cilindro_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLPR_Sfera_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Sfera_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLPR_Cilindro_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Cilindro_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Sfera_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Asse_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Asse_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Asse_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Cilindro_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Sfera_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Sfera_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Cilindro_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Cilindro_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLPR_Sfera_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCHE_K2_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCHE_K1_OS As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
End Class
