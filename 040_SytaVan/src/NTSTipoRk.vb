Option Strict Off
Option Explicit On

''' <summary>
''' The warehouse document types (tm_tipork / et_tipork / mm_tipork), by name: the letter after the
''' double underscore is the code stored (ParentesiChiusa is ")").
''' </summary>
Public Class NTSTipoRk
  Public Class Tipi
    Public Const Fatt_Imm_Em__A As String = "A"
    Public Const DDT_Em__B As String = "B"
    Public Const Corrispettivo__C As String = "C"
    Public Const Nota_Add_Em__E As String = "E"
    Public Const Ric_Fisc_Em__F As String = "F"
    Public Const Nota_Acc_Ric__J As String = "J"
    Public Const Fatt_Imm_Ric__L As String = "L"
    Public Const Nota_Acc_Em__N As String = "N"
    Public Const Fatt_Ric_Fisc_Em__S As String = "S"
    Public Const Car_Prod__T As String = "T"
    Public Const Scar_Prod__U As String = "U"
    Public Const Nota_Prel__W As String = "W"
    Public Const Bolla_Mov_Int__Z As String = "Z"
    Public Const Nota_Arr__ParentesiChiusa As String = ")"
  End Class
End Class
