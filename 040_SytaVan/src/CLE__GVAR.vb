Option Strict Off
Option Explicit On

''' <summary>Global options that the programs read; the start or the company settings set them.</summary>
<Serializable()> Public Class CLE__GVAR
  Public bIgnoraLimiteNumeroMassimoDecimali As Boolean = False
  Public bModelliDoc As Boolean = False
  Public nAutocompleteAnagraSuCod As Integer = 0
  Public nAutocompleteArticoSuCod As Integer = 0
  Public bAutoCompleteIgnoraCF As Boolean = False
  Public bGestAccconf As Boolean = False
  Public nGestAccconfMagaz As Integer = 0
  Public nUsaBulkInsert As Integer = 0
  Public IvaSpeseIncassoDaImponibMaggiore As Boolean = False
  Public GestioneTempiUomoMacchina As Boolean = False
  Public strZoomScartaDescrPrefix As String = ""
  Public UsaVersioneDistinta As Boolean = False
  Public SpesePiedeIvateDocScorporo As Boolean = False
  Public bSpesePiedeIvateDocScorporo As Boolean = False
  Public strSconClCliDaList As String = ""
  Public strConsideraIvaCompresa As String = ""
  Public bRilevaContrattiDaContoFatt As Boolean = False
  Public DeterminaBolliSuOperazEsenti As Boolean = False
  Public CicliEsterni As Boolean = False
End Class
