Option Strict Off
Option Explicit On

''' <summary>
''' What the document entities hand to CLELBMENU's promotion members (CalcolaPromozioni,
''' AnnullaPromozioni, CalcolaOmaggiDaPromozioni): the document's header and body tables, the
''' promotions and gifts found, and the settings (Parametri).
''' Created through NTSIstanziaDll("BN__STD.NTSPromozioni"), which finds the heir
''' SytaVan.CLN__STD.NTSPromozioni in BN__STD.NTSPromozioni.dll (part 269).
''' </summary>
Public Class NTSPromozioni
  Public dttEt As DataTable = Nothing
  Public dttEc As DataTable = Nothing
  Public dttPromo As DataTable = Nothing
  Public dttOmaggi As DataTable = Nothing
  Public dsPromoOmaggi As DataSet = Nothing
  Public Parametri As New ParametriPromo

  Public Class ParametriPromo
    Public strDitta As String = ""
    Public bDaOfferta As Boolean = False
    Public strCodRepc As String = " "
    Public strPromoNoStornoResi As String = ""
    Public nPeacIvainc As Integer = 0
    Public strStampaRigaOmaggi As String = ""
    Public lCodivaOmaggi As Integer = 0
    Public strOmaggiDesel As String = ""
    Public lCausaleScontiPiede As Integer = 0
    Public bMovimQtaLotti As Boolean = False
    Public nIncremContatoreRiga As Integer = 1
  End Class
End Class
