Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxRef_Cilindro_CorrettoPL_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPL_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPV_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPM_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPL_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_Naturale_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_CorrettoPV_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_CorrettoPM_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_CorrettoPL_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_CorrettoPV_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPV_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPM_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_CorrettoPM_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_CorrettoPL_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPL_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPV_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPM_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_CorrettoPL_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_Naturale_OS As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCHE_K2_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCHE_K1_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAUT_Asse_Cicloplegia_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Asse_Miosi_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAUT_Sfera_Cicloplegia_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAUT_Cilindro_Cicloplegia_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAUT_Cilindro_Miosi_OD As System.Windows.Forms.TextBox
End Class
