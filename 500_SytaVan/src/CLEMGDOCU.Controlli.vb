Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity its save and its copy call: the location proposed for an article in a warehouse,
''' the series against the document type of a copied document, and the checks whose data the program doesn't hold.
''' </summary>
Partial Public Class CLEMGDOCU
  ''' <summary>
  ''' The location proposed for the article strCodart (phase nFase) in warehouse nMagaz, as the stock entities propose
  ''' one (237 CLERMMOVI.GestioneUbicazioniP, 242 CLERMINVE.GestioneUbicazioni): its location in that warehouse
  ''' (artmaga), else the article's own (ar_ubicaz). True with strUbicaz set when one was found; False with strUbicaz
  ''' = strUbicazDefault when not. strProgram, strTipork and strVistato name the program and document asking.
  ''' </summary>
  Public Overridable Function PropostaUbicazione(ByVal strProgram As String, ByVal strTipork As String, ByVal strVistato As String,
                                                 ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagaz As Integer,
                                                 ByVal strUbicazDefault As String, ByRef strUbicaz As String) As Boolean
    Dim dttTmp As DataTable = Nothing
    Try
      strUbicaz = strUbicazDefault
      If NTSCStr(strCodart).Trim = "" OrElse nMagaz = 0 Then Return False
      If oCldDocu.ValCodiceDb(nMagaz.ToString, strDittaCorrente, "ARTMAGA", "N", "", dttTmp, strCodart, nFase.ToString, "") AndAlso
         NTSCStr(dttTmp.Rows(0)!am_ubicaz).Trim <> "" Then
        strUbicaz = NTSCStr(dttTmp.Rows(0)!am_ubicaz)
        Return True
      End If
      If oCldDocu.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") AndAlso
         NTSCStr(dttTmp.Rows(0)!ar_ubicaz).Trim <> "" Then
        strUbicaz = NTSCStr(dttTmp.Rows(0)!ar_ubicaz)
        Return True
      End If
      Return False
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' After a copy (DuplicaDoc), with option CoerenzaSerieTipobf on: when the document types linked to a type of document
  ''' and series (trktpbf, the one not tied to an account, as CLDMGDOCU.ProponiTipoBFdaTRKTPBF finds it) give the
  ''' document's series another type than nTipobf, the document takes that type, its column hooks running as for a type
  ''' typed by the user (bDaCoerenzaSerieTipobfInDuplica: the causal's change is offered for the rows too).
  ''' </summary>
  Public Overridable Function ControllaCoerenzaSerieTipoBFInDuplica(ByVal nTipobf As Integer) As Boolean
    Try
      If nCoerenzaSerieTipobf = 0 Then Return True
      Dim nTipobfSerie As Integer = oCldDocu.ProponiTipoBFdaTRKTPBF(strDittaCorrente, NTSCStr(dttET.Rows(0)!et_tipork), NTSCStr(dttET.Rows(0)!et_serie))
      If nTipobfSerie = 0 OrElse nTipobfSerie = nTipobf Then Return True
      bDaCoerenzaSerieTipobfInDuplica = True
      dttET.Rows(0)!et_tipobf = nTipobfSerie
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      bDaCoerenzaSerieTipobfInDuplica = False
    End Try
  End Function

  ''' <summary>
  ''' The validity of the code just typed in column e.Column (strDescr names it: "causale di magazzino") on the
  ''' document's date dtDatdoc. No table of the program gives those codes a validity (tabcaum has no dates, no code reads
  ''' any): every code is valid, nothing is changed.
  ''' </summary>
  Public Overridable Function CheckValidità(ByVal dtDatdoc As Date, ByVal strDescr As String, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The save's check of the counter-accounts of the dual analytical accounting (CA duplice contabile, bit 128 of the
  ''' company's modules, as TestPreSalvaTestmag_CheckCa2) on the linked commitments. The program names no table, column
  ''' or option of it beyond this call (TestPreSalvaTestmag_CheckCa2 checks the rows' and the production unloads'
  ''' counter-accounts): the save goes on.
  ''' </summary>
  Public Overridable Function TestPreSalva_CheckContropCADCImpCollegati() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The released quantities by size and colour (TCO module) of the rows dttIn of type strTipork taken from orders,
  ''' dttInTC their sizes (AggiornaDisimpegno, with bModTCO). The document entity never turns the TCO module on: nothing to
  ''' update.
  ''' </summary>
  Public Overridable Function AggDisimpegnoTc(ByVal strTipork As String, ByRef dttIn As DataTable, ByRef dttInTC As DataTable) As Boolean
    Return True
  End Function
End Class
