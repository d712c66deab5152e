Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' The numbers of the code tables a field looks up (NTSSetParamTabe's nTabe: the field gets its
  ''' zoom), as the other programs pass them: 141's document forms name them.
  ''' </summary>
  Public Const VS__CLIFOR As Integer = 3
  Public Const VS__CONTO As Integer = 4
  Public Const VS__DESTDIV As Integer = 8
  Public Const VS__SUBCOMMESSA As Integer = 11
  Public Const VS__BANC1ABI As Integer = 48
  Public Const VS__BANC2BAB As Integer = 49
  Public Const VS__ASPETTO As Integer = 59
  Public Const VS__CODBANC As Integer = 62
  Public Const VS__AGENTE As Integer = 69
  Public Const VS__CAUSTRA As Integer = 87
  Public Const VS__CODCENA As Integer = 97
  Public Const VS__CODCFAMIGLIA As Integer = 99
  Public Const VS__ESENZION As Integer = 110
  Public Const VS__CONTI As Integer = 127
  Public Const VS__LISTINO As Integer = 193
  Public Const VS__MAGAZ As Integer = 200
  Public Const VS__MODTRASP As Integer = 205
  Public Const VS__NATURA_TRANSAZIONE As Integer = 211
  Public Const VS__PAGAMENTO As Integer = 215
  Public Const VS__PORTO As Integer = 225
  Public Const VS__TIPORIT As Integer = 233
  Public Const VS__CODRSTA As Integer = 247
  Public Const VS__CODSTAG As Integer = 263
  Public Const VS__MODELLO As Integer = 283
  Public Const VS__VALUTA As Integer = 301
  Public Const VS__VETTOR As Integer = 304
  Public Const VS__DIVISIONI As Integer = 335
  Public Const VS__MODERO As Integer = 350
  Public Const VS__MODINC As Integer = 351

  ''' <summary>The job code table (a job field's NTSSetParamTabe).</summary>
  Public Class CLE__COMMESSA
    Public Const VS__COMMESSA As Integer = 10
  End Class

  ''' <summary>The states of a document form (SetStato): 0 no document (the list), 1 a document open.</summary>
  Public Enum StatoFunzionale As Integer
    Elenco = 0
    Documento = 1
  End Enum

  ''' <summary>A three-state flag (an option that is on, off or left to the program).</summary>
  Public Enum TRIBOOL As Integer
    _FALSE = 0
    _TRUE = 1
    _UNDEFINED = 2
  End Enum

  ''' <summary>The numbers of the code tables of the work-centre dialogs (NTSSetParamNUMTabe), as the other programs pass them.</summary>
  Public Enum DMTAB As Integer
    CENTRO = 98
    OPERAI = 125
  End Enum
End Class
