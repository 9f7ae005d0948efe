Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxLIU_Cilindro_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Sfera_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Sfera_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Cilindro_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Cilindro_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Sfera_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_L_OS As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRefrazioneID As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRefrazione As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePickerDataRefrazione As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBoxRef_Asse_LAC_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRef_Cilindro_LAC_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_LAC_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_LAC_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_LAC_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_LAC_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_LAC_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Visus_LAC_OS As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRef_Asse_CorrettoPV_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_CorrettoPM_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Asse_CorrettoPL_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_CorrettoPV_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPV_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Sfera_CorrettoPM_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRef_Cilindro_CorrettoPM_OD As System.Windows.Forms.TextBox
End Class
