Partial Class FRM__SPAR
    Inherits FRM__CHIL
#Region " Codice generato da Progettazione Windows Form "

    Public WithEvents lbPz_Val1 As SytaVan.NTSLabel
    Public WithEvents lbPz_Op1 As SytaVan.NTSLabel
    Public WithEvents lb5 As SytaVan.NTSLabel
    Public WithEvents lb4 As SytaVan.NTSLabel
    Public WithEvents lb3 As SytaVan.NTSLabel
    Public WithEvents lb2 As SytaVan.NTSLabel
    Public WithEvents lb1 As SytaVan.NTSLabel
    Public WithEvents edPz_Val5 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val4 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val3 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val2 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val1 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Op5 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op4 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op3 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op2 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op1 As SytaVan.NTSComboBox
    Public WithEvents lbPz_Descam1 As SytaVan.NTSLabel
    Public WithEvents edPz_Descam5 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam4 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam3 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam2 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam1 As SytaVan.NTSTextBoxStr
    Public WithEvents lb10 As SytaVan.NTSLabel
    Public WithEvents lb9 As SytaVan.NTSLabel
    Public WithEvents lb8 As SytaVan.NTSLabel
    Public WithEvents lb7 As SytaVan.NTSLabel
    Public WithEvents lb6 As SytaVan.NTSLabel
    Public WithEvents edPz_Val10 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val9 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val8 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val7 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Val6 As SytaVan.NTSTextBoxStr
    Public WithEvents cbPz_Op10 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op9 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op8 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op7 As SytaVan.NTSComboBox
    Public WithEvents cbPz_Op6 As SytaVan.NTSComboBox
    Public WithEvents edPz_Descam10 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam9 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam8 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam7 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_Descam6 As SytaVan.NTSTextBoxStr
    Public WithEvents edPz_strOprel As SytaVan.NTSTextBoxStr
    Public WithEvents edDisplayfiltri As SytaVan.NTSMemoBox
    Public WithEvents cmdRicarica As SytaVan.NTSButton
#End Region

End Class
