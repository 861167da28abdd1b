Partial Class Frm_Entry
    Inherits System.Windows.Forms.Form

    Public WithEvents Cbo_BD As System.Windows.Forms.ComboBox
    Public WithEvents Txt_Request As System.Windows.Forms.TextBox
    Public WithEvents Txt_BD_M As System.Windows.Forms.TextBox
    Public WithEvents Txt_Total As System.Windows.Forms.TextBox
    Public WithEvents Txt_Recipient As System.Windows.Forms.TextBox
    Public WithEvents Txt_InsuranceNo As System.Windows.Forms.TextBox
    Public WithEvents Txt_Payment As System.Windows.Forms.TextBox
    Public WithEvents Cbo_Insurance As System.Windows.Forms.ComboBox
    Public WithEvents Cmd_Reg As System.Windows.Forms.Button
    Public WithEvents Cbo_Hospitalization As System.Windows.Forms.ComboBox
    Public WithEvents Cmd_Can As System.Windows.Forms.Button
    Public WithEvents Lbl_PublicPay2 As System.Windows.Forms.Label
    Public WithEvents Lbl_PublicPay1 As System.Windows.Forms.Label
    Public WithEvents Lbl_EditMode As System.Windows.Forms.Label
    Public WithEvents Lbl_DataAri As System.Windows.Forms.Label
    Public WithEvents Lbl_RateName As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_5 As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_6 As System.Windows.Forms.Label
    Public WithEvents Lbl_TreatmentName As System.Windows.Forms.Label
    Public WithEvents Lbl_CityName As System.Windows.Forms.Label
    Public WithEvents Lbl_Tel As System.Windows.Forms.Label
    Public WithEvents Lbl_Years As System.Windows.Forms.Label
    Public WithEvents Lbl_Name As System.Windows.Forms.Label
    Public WithEvents Lbl_Treatment As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_3 As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_2 As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_1 As System.Windows.Forms.Label
    Public WithEvents Lbl_Demand As System.Windows.Forms.Label
    Public WithEvents _Lbl_BD_0 As System.Windows.Forms.Label
    Public WithEvents Lbl_City As System.Windows.Forms.Label
    Public WithEvents Lbl_No As System.Windows.Forms.Label
    Public WithEvents _Lbl_Open_4 As System.Windows.Forms.Label
    Public WithEvents Lbl_Pay As System.Windows.Forms.Label
    Public WithEvents Lbl_Mark As System.Windows.Forms.Label
    Public WithEvents Lbl_Hospitalization As System.Windows.Forms.Label
    Public WithEvents Lbl_Rate As System.Windows.Forms.Label
    Public WithEvents Lbl_BD As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lbl_Open As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
End Class
