Option Strict Off
Option Explicit On

''' <summary>What the sales document forms (141 FRMVEBOLL) ask of the application.</summary>
Partial Public Class CLE__APP
  ''' <summary>As MsgBoxInfo; bNonBloccante (the message only informs, the job goes on) changes nothing in how it is shown here.</summary>
  Public Sub MsgBoxInfo(ByVal strErrore As String, ByVal bNonBloccante As Boolean)
    MsgBoxInfo(strErrore)
  End Sub

  ''' <summary>An information that would close by itself after nMillisecondi: shown as MsgBoxInfo.</summary>
  Public Sub MsgBoxInfoPopUp(ByVal strErrore As String, Optional ByVal nMillisecondi As Integer = 0)
    MsgBoxInfo(strErrore)
  End Sub

  ''' <summary>A Yes/No question of weight (a deletion), No the default: as MsgBoxInfoYesNo_DefNo.</summary>
  Public Function MsgBoxInfoRedYesNo_DefNo(ByVal strErrore As String) As DialogResult
    Return MsgBoxInfoYesNo_DefNo(strErrore)
  End Function

  ''' <summary>
  ''' The interface configuration of the company: with it the document forms hide the document
  ''' types, fields and columns of what the company doesn't manage. No company has one here
  ''' (Gest_Abilitato False: the forms show everything); asked anyway, every area counts as
  ''' managed and every count is the most the forms have.
  ''' </summary>
  Partial Public Class ConfUIDitta
    Public Function Gest_Abilitato(ByVal strDitta As String) As Boolean
      Return False
    End Function
    Public Function Gest_Appalti(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ArticoliAccessori(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ArticoliBarcode(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ArticoliFase(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ArticoliKit(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ClavAttivo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ClavPassivo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Colli(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Commesse(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Conai(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_ContabilitaAnalitica(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Corrispettivi(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_CvisPassivo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_DocScorporo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Intrastat(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Lotti(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Matricole(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_NoteArrivo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_NotePrelievo(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_OggettiOLE(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Provvigioni(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_RicevuteFiscali(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Ubicazioni(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Gest_Valuta(ByVal strDitta As String) As Boolean
      Return True
    End Function
    Public Function Num_AgentiDoc(ByVal strDitta As String) As Integer
      Return 5
    End Function
    Public Function Num_DestinazioniDoc(ByVal strDitta As String) As Integer
      Return 2
    End Function
    Public Function Num_MisureRiga(ByVal strDitta As String) As Integer
      Return 3
    End Function
    Public Function Num_ScontiRiga(ByVal strDitta As String) As Integer
      Return 6
    End Function
    Public Function Num_VettoriDoc(ByVal strDitta As String) As Integer
      Return 2
    End Function
  End Class

  ''' <summary>
  ''' Module bits of the company's key (ModuliDittaDitt) the document forms test: Intrastat is the bit
  ''' CLEVEBOLL tests for the combined nomenclature (262144); the acceptance tests (collaudi) module has
  ''' no bit in the keys of this installation (0: never on).
  ''' </summary>
  Public Enum ModuliDitta As Integer
    Modulo_COLLAUDI = 0
    Modulo_INTRASTAT = 262144
  End Enum
End Class
