Option Strict Off
Option Explicit On

''' <summary>
''' What the sales documents (141 CLEVEBOLL on 500 CLEMGDOCU) ask of the common entity: series and
''' plant checks, the company notes of new documents, picking, alerts, currency conversion.
''' Modules this installation does not hold (picking files, retail, workflow, PDF archive) answer
''' that there is nothing to do.
''' </summary>
Partial Public Class CLELBMENU

  ''' <summary>AccconfGetBlocchi for a document model (the blocks are the same for every model here).</summary>
  Public Overridable Function AccconfGetBlocchi(ByVal strDitta As String, ByVal strTipo As String, ByRef dttBlocchi As DataTable, ByVal strModello As String) As Boolean
    Return AccconfGetBlocchi(strDitta, strTipo, dttBlocchi)
  End Function

  ''' <summary>TestPreCancellaRegistrazione without the reason.</summary>
  Public Overridable Function TestPreCancellaRegistrazione(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer,
                                                           ByVal strPnInt As String, ByVal bMsg As Boolean) As Boolean
    Dim strMsg As String = ""
    Return TestPreCancellaRegistrazione(strDitta, strDatreg, lNumreg, strPnInt, bMsg, strMsg)
  End Function

  ''' <summary>TestPreCancellaRegistrazione with the table of the settlements (not kept apart here).</summary>
  Public Overridable Function TestPreCancellaRegistrazioneEx(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer,
                                                             ByVal strPnInt As String, ByVal bMsg As Boolean, ByRef strMsg As String, ByRef dtSaldature As Object) As Boolean
    Return TestPreCancellaRegistrazione(strDitta, strDatreg, lNumreg, strPnInt, bMsg, strMsg)
  End Function

  ''' <summary>The folder of the picking files (no picking terminal here: none).</summary>
  Public Overridable Function GetPikDir() As String
    Return ""
  End Function

  ''' <summary>Writes the picking list of a document (no picking terminal here: nothing to write).</summary>
  Public Overridable Function CreaPicking(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function

  ''' <summary>The PDF archive of an issued document (no archive module here: nothing to do).</summary>
  Public Overridable Function CreazionePDFDocumento(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function

  ''' <summary>The notes new documents of type strTipork take on date dtData (option BSVEBOLL\OPZIONI\NoteNuoviDoc<tipo>), "" when none.</summary>
  Public Overridable Function GetNoteCF(ByVal strDitta As String, ByVal dtData As Date, ByVal strTipork As String) As String
    Return ocldBase.GetSettingBusDitt(strDitta, "BSVEBOLL", "OPZIONI", ".", "NoteNuoviDoc" & strTipork, "", " ", "")
  End Function

  ''' <summary>Sends the workflow notifications (no workflow here).</summary>
  Public Overridable Function WfEseguiUpdateNotifiche() As Boolean
    Return True
  End Function

  ''' <summary>The stock of an article at a warehouse from the external production system (not connected: 0).</summary>
  Public Overridable Function TrovaEsistDaXpro(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nPar1 As Integer, ByVal lLotto As Integer,
                                               ByVal nFase As Integer, ByVal strPar As String, ByVal nPar2 As Integer, ByVal nPar3 As Integer, ByRef decQtaMovSatuz As Decimal) As Decimal
    decQtaMovSatuz = 0
    Return 0
  End Function

  ''' <summary>Whether warehouse nMagaz belongs to a subcontractor (tabmaga.tb_terzista "S").</summary>
  Public Overridable Function IsTerzista(ByVal strDitta As String, ByVal nMagaz As Integer) As Boolean
    Dim dtt As New DataTable
    If Not ocldBase.ValCodiceDb(nMagaz.ToString, strDitta, "TABMAGA", "N", "", dtt, "", "", "") Then Return False
    Return dtt.Rows.Count > 0 AndAlso dtt.Columns.Contains("tb_terzista") AndAlso NTSCStr(dtt.Rows(0)!tb_terzista) = "S"
  End Function

  ''' <summary>Whether a series may be used by a point of sale working offline (no offline points of sale here: yes).</summary>
  Public Overridable Function GPVDiscCheckSerieAbilitata(ByVal strDitta As String, ByVal strSerie As String) As Boolean
    Return True
  End Function

  ''' <summary>Whether the series may be used by the plant the operator works on (plants without series limits here: yes).</summary>
  Public Overridable Function CheckSerieStabAbilitata(ByVal strDitta As String, ByVal dtoGestStab As CLE__BASN.GestStab, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String) As Boolean
    Return True
  End Function

  ''' <summary>The data of a drop-shipping document agree with its origin (no drop shipping here: yes).</summary>
  Public Overridable Function DS_ControllaCoerenzaDati(ByVal strDitta As String, ByVal dtrTestata As DataRow, ByRef strMsg As String) As Boolean
    strMsg = ""
    Return True
  End Function

  ''' <summary>The document models that model strModello takes up (column modello; no model chains here: none).</summary>
  Public Overridable Function ListaModelliCheSonoEvasiDaModello(ByVal strDitta As String, ByVal strModello As String) As DataTable
    Dim dtt As New DataTable("MODELLI")
    dtt.Columns.Add("modello", GetType(String))
    Return dtt
  End Function

  ''' <summary>An empty alert table: codditt, strMsg.</summary>
  Public Overridable Function CreaDynasetAlert() As DataTable
    Dim dtt As New DataTable("ALERT")
    dtt.Columns.Add("codditt", GetType(String))
    dtt.Columns.Add("strMsg", GetType(String))
    Return dtt
  End Function

  ''' <summary>Raises the alerts of dttAlert as messages of the common entity.</summary>
  Public Overridable Function Verifica_Genera_Alert(ByVal nTipo As Integer, ByVal strDitta As String, ByVal strProg As String, ByVal nPar1 As Integer, ByVal nPar2 As Integer, ByVal dttAlert As DataTable) As Boolean
    For Each dtr As DataRow In dttAlert.Rows
      ThrowRemoteEvent(New NTSEventArgs("", NTSCStr(dtr!strMsg)))
    Next
    Return True
  End Function

  ''' <summary>An amount in currency nValuta at rate dCambio into the home currency (bInValuta False) or back; currency 0 is the home one.</summary>
  Public Overridable Function ConvImpEur(ByVal bInValuta As Boolean, ByVal dImporto As Decimal, ByVal nValuta As Integer, ByVal dtData As Date, ByVal dCambio As Decimal) As Decimal
    If nValuta = 0 OrElse dCambio = 0 Then Return dImporto
    If bInValuta Then Return Math.Round(dImporto * dCambio, 2, MidpointRounding.AwayFromZero)
    Return Math.Round(dImporto / dCambio, 2, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>The supplier code of article strCodart for account lConto (codarfo), "" when none; bDaDb tells whether it came from the table.</summary>
  Public Overridable Function TrovaCodarfoDaCodart(ByVal strCodart As String, ByVal lConto As Integer, ByVal strDitta As String, ByRef bDaDb As Boolean, ByVal strMatric As String) As String
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT caf_codarfo FROM codarfo WHERE codditt = @p0 AND caf_conto = @p1 AND caf_codart = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, strCodart)
    bDaDb = dtt.Rows.Count > 0
    If Not bDaDb Then Return ""
    Return NTSCStr(dtt.Rows(0)(0))
  End Function
End Class
