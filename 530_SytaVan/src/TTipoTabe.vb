''' <summary>
''' The code tables that FRMTECOBA (075) hands to NTSSetParamTabe (the field is a code of that
''' table and shows its zoom button). Only the
''' members called are here, with the table numbers the other screens pass for the same tables
''' (86 the accounting causali, as the payment causali fields; 62 the banks, as FRMVEBANC's code).
''' </summary>
Public Enum TTipoTabe As Integer
  CausaleCompetenza = 86
  CodiceBanche = 62
End Enum
