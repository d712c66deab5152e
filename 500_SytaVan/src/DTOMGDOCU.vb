Option Strict Off
Option Explicit On

''' <summary>What the document entity hands to its MES archiving hook (ArchiviaOrdineMes_Pers).</summary>
<Serializable()>
Public Class DTOMGDOCU_ArchiviazioneMes
End Class

''' <summary>The document whose scorporo (prices with VAT) VariazioneScorporo/VariazioneScorporoDoc changes, and the outcome.</summary>
<Serializable()>
Public Class DTOMGDOCU_ParamVariazScorpo
  Public bConScorporo As Boolean = False
  Public bDaEvasione As Boolean = False
  Public strTipoRk As String = ""
  Public nAnno As Integer = 0
  Public strSerie As String = ""
  Public lNumdoc As Integer = 0
  Public strOut As String = ""
End Class

''' <summary>The outcome of the credit check of a customer (CheckFidoInsol).</summary>
<Serializable()>
Public Class DTOMGDOCU_ParamFido
  Public bBloccaSalvataggio As Boolean = False
  Public bSforamentoFido As Boolean = False
  Public bSforamentoInsoluti As Boolean = False
  Public bSforamentoRD As Boolean = False
End Class

''' <summary>The states of a row sent to the shop-floor system (ec_statusmes).</summary>
Public NotInheritable Class StatusMES
  Public Const Scheduled_BC_SC As String = "SC"
  Public Const Imported_BC_IM As String = "IM"
End Class

''' <summary>How a picking note takes the priority of the orders it takes up (option EreditaPrioritaOrdiniSuNotePrelArr).</summary>
Public Enum EreditaPrioritaOrdiniSuNotePrel
  NO = 0
  Massima = 1
  Minima = 2
End Enum

''' <summary>The link of a document program to the shop-floor system (MES): the entity of the MES exchange implements it.</summary>
Public Interface CLESBLINK
  ''' <summary>Whether article strCodart is consumed by the shop-floor system (its stock moves come from there).</summary>
  Function IsArtConsumedMes(ByVal strDitta As String, ByVal strCodart As String, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
End Interface

''' <summary>The recalculation chosen in FRMMGRICA (the document entity's dtoRicalcolaDoc).</summary>
<Serializable()>
Public Class DTORicalcolaDoc
  Public bRicalcPrezzi As Boolean = True
End Class
