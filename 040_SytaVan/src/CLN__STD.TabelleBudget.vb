Partial Public Class CLN__STD
  ''' <summary>
  ''' The numbers of the code tables that the budget dialogs (241 FRMCXNUBU) give NTSSetParamTabe, the
  ''' same that 241 FRMCXSESC passes as numbers (a number only makes the box show its zoom button here).
  ''' </summary>
  Public Enum LC__Tabe As Integer
    TBARTICO = 1
    TBARTFAS = 2
    TBCLIENT = 4
    TBESCOM = 6
    TBCOMMES = 10
    TBCENTR = 97
    TBFAMPRD = 99
    TBNEGOZI = 315
    TBDIVIS = 335
    TBDICVB = 336
  End Enum
End Class
