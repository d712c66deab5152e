''' <summary>
''' The table numbers that FRMMGPEAC hands to NTSSetParamTabe (the constants module of the larger
''' program, named by FRMMGPEAC.7.vb's Imports). The values are those FRMMGPEAC_F writes as literals;
''' TAB__COVG, which only FRMMGPEAC uses, follows TAB__COVE.
''' </summary>
Public Module BenericoConst
  Public Const TAB__ANAG As Integer = 6
  Public Const TAB__CAUC As Integer = 86
  Public Const TAB__CAUM As Integer = 87
  Public Const TAB__CIVA As Integer = 110
  Public Const TAB__COVE As Integer = 127
  Public Const TAB__COVG As Integer = 128
  Public Const TAB__MAGA As Integer = 200
  Public Const TAB__TPBF As Integer = 283
End Module
