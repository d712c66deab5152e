Option Strict Off
Option Explicit On

''' <summary>
''' What the sales documents (141 CLEVEBOLL on 500 CLEMGDOCU) ask of the common entity: series and
''' plant checks, the company notes of new documents, picking, alerts, currency conversion, the PDF
''' of a document. Modules this installation does not hold (picking files, retail, workflow) answer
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

  ''' <summary>
  ''' The PDF of an issued document (option GeneraAllole): the document's layout (BSVEBOLL.RPT of the
  ''' report folder) printed through the report engine (CRPE_NET, loaded as CLE__MENU loads it) to the
  ''' folder Pdf of the company's documents (AscDir), and attached to the document (allole, type "O",
  ''' row nRigadoc, 0 the whole document) in place of the one made before. Without the layout, or when
  ''' the engine fails, it says so and gives False; bMsg tells where the PDF was written.
  ''' </summary>
  Public Overridable Function CreazionePDFDocumento(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                    ByVal lNumdoc As Integer, ByVal nRigadoc As Integer, ByVal bMsg As Boolean) As Boolean
    Dim strRpt As String = IO.Path.Combine(oApp.RptDir, "BSVEBOLL.RPT")
    Try
      If Not IO.File.Exists(strRpt) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000267040, "Report '|" & strRpt & "|' non trovato: il PDF del documento non è stato creato.")))
        Return False
      End If
      Dim strCartella As String = IO.Path.Combine(oApp.AscDir, "Pdf")
      Dim strNome As String = "Doc_" & strTipork.Replace(")", "P").Replace("(", "Q") & "_" & nAnno & "_" & strSerie.Trim & "_" & lNumdoc & ".pdf"
      IO.Directory.CreateDirectory(strCartella)
      Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(DirParti(oApp.NetDir, "CRPE_NET"), "CRPE_NET.dll"))
      Dim oCrpe As Object = Activator.CreateInstance(asm.GetType("SytaVan.CRPE_NET", True))
      oCrpe.oApp = oApp
      Dim nJob As Integer = oCrpe.Load(strRpt)
      oCrpe.SetJob(nJob, "Ditta", strDitta)
      oCrpe.SetJob(nJob, "bPrintToVideo", False)
      oCrpe.SetConnection(nJob)
      oCrpe.RecordSelectionFormula(nJob, "{testmag.codditt} = " & CStrSQL(strDitta) & " AND {testmag.tm_tipork} = " & CStrSQL(strTipork) & " AND {testmag.tm_anno} = " & nAnno &
                                   " AND {testmag.tm_serie} = " & CStrSQL(strSerie) & " AND {testmag.tm_numdoc} = " & lNumdoc)
      Dim nPagine As Integer = 0
      oCrpe.ExportToDiskPdf(nJob, IO.Path.Combine(strCartella, strNome), False, nPagine)
      Dim strWhere As String = " WHERE codditt = @p0 AND ao_tipo = 'O' AND ao_tipodoc = @p1 AND ao_annodoc = @p2 AND ao_seriedoc = @p3 AND ao_numdoc = @p4" &
                               " AND COALESCE(ao_rigadoc, 0) = @p5 AND ao_nomedoc = @p6"
      ocldBase.ExecutePar("DELETE FROM allole" & strWhere, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc, nRigadoc, strNome)
      Dim nProgr As Integer = NTSCInt(ocldBase.OpenRecordsetPar("SELECT MAX(ao_progress) FROM allole WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)) + 1
      ocldBase.ExecutePar("INSERT INTO allole (codditt, ao_progress, ao_tipo, ao_tipodoc, ao_annodoc, ao_seriedoc, ao_numdoc, ao_rigadoc, ao_nomedoc, ao_cartella, ao_descr)" &
                          " VALUES (@p0, @p1, 'O', @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", CLE__APP.DBTIPO.DBAZI,
                          strDitta, nProgr, strTipork, nAnno, strSerie, lNumdoc, nRigadoc, strNome, strCartella, "PDF del documento")
      If bMsg Then ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130100000000267041, "PDF del documento creato: |" & IO.Path.Combine(strCartella, strNome) & "|")))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The notes new documents of type strTipork take on date dtData (option BSVEBOLL\OPZIONI\NoteNuoviDoc<tipo>), "" when none.</summary>
  Public Overridable Function GetNoteCF(ByVal strDitta As String, ByVal dtData As Date, ByVal strTipork As String) As String
    Return ocldBase.GetSettingBusDitt(strDitta, "BSVEBOLL", "OPZIONI", ".", "NoteNuoviDoc" & strTipork, "", " ", "")
  End Function

  ''' <summary>Sends the workflow notifications (no workflow here).</summary>
  Public Overridable Function WfEseguiUpdateNotifiche() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The stock of an article at a warehouse and phase from its lot progressives (lotcpro), of lot lLotto
  ''' and location strUbicaz and job lCommeca when given (else of all): lp_esist, with the ordered,
  ''' reserved and committed quantities in dOrdinato, dPrenotato and dImpegnato.
  ''' </summary>
  Public Overridable Function TrovaEsistDaXpro(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal lCommeca As Integer, ByVal lLotto As Integer,
                                               ByVal nFase As Integer, ByVal strUbicaz As String, ByRef dOrdinato As Decimal, ByRef dPrenotato As Decimal, ByRef dImpegnato As Decimal) As Decimal
    Dim strSQL As String = "SELECT SUM(lp_esist) AS xx_esist, SUM(lp_ordin) AS xx_ordin, SUM(lp_prenot) AS xx_prenot, SUM(lp_impeg) AS xx_impeg FROM lotcpro" &
                           " WHERE codditt = @p0 AND lp_codart = @p1 AND lp_magaz = @p2 AND lp_fase = @p3"
    Dim lstVal As New List(Of Object)(New Object() {strDitta, strCodart, nMagaz, nFase})
    If lLotto <> 0 Then strSQL &= " AND lp_lotto = @p" & lstVal.Count : lstVal.Add(lLotto)
    If strUbicaz.Trim <> "" Then strSQL &= " AND lp_ubicaz = @p" & lstVal.Count : lstVal.Add(strUbicaz)
    If lCommeca <> 0 Then strSQL &= " AND lp_commeca = @p" & lstVal.Count : lstVal.Add(lCommeca)
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    dOrdinato = NTSCDec(dtt.Rows(0)!xx_ordin)
    dPrenotato = NTSCDec(dtt.Rows(0)!xx_prenot)
    dImpegnato = NTSCDec(dtt.Rows(0)!xx_impeg)
    Return NTSCDec(dtt.Rows(0)!xx_esist)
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

  ''' <summary>An amount of the company's currency in currency nValuta, as CLD__BASE.ConvImpEur gives it (rate dCambio or the day's, tb_moltdiv, rounded as a price with bPrezzo).</summary>
  Public Overridable Function ConvImpEur(ByVal bPrezzo As Boolean, ByVal dImporto As Decimal, ByVal nValuta As Integer, ByVal dtData As Date, ByVal dCambio As Decimal) As Decimal
    Return ocldBase.ConvImpEur(bPrezzo, dImporto, nValuta, dtData, dCambio)
  End Function

  ''' <summary>The supplier code of article strCodart for account lConto (codarfo), "" when none; bDaDb tells whether it came from the table.</summary>
  Public Overridable Function TrovaCodarfoDaCodart(ByVal strCodart As String, ByVal lConto As Integer, ByVal strDitta As String, ByRef bDaDb As Boolean, ByVal strMatric As String) As String
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT caf_codarfo FROM codarfo WHERE codditt = @p0 AND caf_conto = @p1 AND caf_codart = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, strCodart)
    bDaDb = dtt.Rows.Count > 0
    If Not bDaDb Then Return ""
    Return NTSCStr(dtt.Rows(0)(0))
  End Function
End Class
