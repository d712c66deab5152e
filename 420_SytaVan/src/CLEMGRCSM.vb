Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer of the minimum stock recalculation (FRMMGRCSM, with the list FRMMGLIAR of the
''' manual run). For the articles that the selection picks (or their article/warehouse rows of
''' ARTMAGA) it takes the unloads of the period, corrects them by the sales trend of two periods,
''' makes the daily average (on working days when weekends are left out) and from it, times the
''' coverage days, the new minimum stock, rounded up to the rounding step and kept within the
''' increase and decrease limits of the old one. The rows go into TTARTINVF (one window's rows by
''' instid); an automatic run writes them to the articles at once, a manual one after the list.
''' </summary>
Public Class CLEMGRCSM
  Inherits CLE__BASN

  Public oCldRcsm As CLDMGRCSM
  ''' <summary>Whether an article selection was made (strWhereFiar).</summary>
  Public bSeleziona As Boolean = False
  ''' <summary>The article filter of the conditional zoom.</summary>
  Public strWhereFiar As String = ""
  ''' <summary>This window's instance id in TTARTINVF.</summary>
  Public lIITTArticox As Integer = 0
  ''' <summary>Work on the minimum stock by article and warehouse (ARTMAGA) instead of the article's.</summary>
  Public bAggiornaARTMAGA As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGRCSM"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldRcsm = CType(ocldBase, CLDMGRCSM)
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  ''' <summary>Clears this window's rows of the work table.</summary>
  Public Overridable Function SvuotaTmpTable(ByVal strTabella As String, ByVal lInstId As Integer) As Boolean
    Try
      Return oCldRcsm.SvuotaTmpTable(oApp.Ditta, strTabella, lInstId)
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>
  ''' A warehouse code of the range: 0 and 9999 (the open ends) stand for no warehouse; any other
  ''' must exist, and its description is given back.
  ''' </summary>
  Public Overridable Function edCodmaga_Validated(ByVal strDitta As String, ByVal strControl As String, ByVal nCodmaga As Integer, ByRef strDescodmag As String) As Boolean
    Try
      strDescodmag = ""
      If nCodmaga = 0 OrElse nCodmaga = 9999 Then Return True
      If Not oCldRcsm.DesMagazzino(strDitta, nCodmaga, strDescodmag) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice magazzino |" & nCodmaga & "| inesistente.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Function CheckEsistenzaDati(ByVal strDitta As String, ByVal strWhere As String, ByVal bPolriord As Boolean, ByVal bScomin As Boolean) As Boolean
    Try
      Return oCldRcsm.ContaArticoli(strDitta, strWhere, bPolriord, bScomin) > 0
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Function CheckEsistenzaDatiARTMAGA(ByVal strDitta As String, ByVal strWhere As String, ByVal bPolriord As Boolean, ByVal bScomin As Boolean, _
                                                        ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, ByVal nMagIni As Integer, ByVal nMagFin As Integer) As Boolean
    Try
      Return oCldRcsm.ContaArticoliARTMAGA(strDitta, strWhere, bPolriord, bScomin, bSoloPropria, bSelMag, nMagIni, nMagFin) > 0
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>The days of the period, Saturdays and Sundays left out when asked (at least 1).</summary>
  Public Overridable Function GiorniPeriodo(ByVal dtIni As Date, ByVal dtFin As Date, ByVal bEscludiFestivi As Boolean) As Integer
    Dim nGiorni As Integer = 0
    Dim dt As Date = dtIni.Date
    While dt <= dtFin.Date
      If Not bEscludiFestivi OrElse (dt.DayOfWeek <> DayOfWeek.Saturday AndAlso dt.DayOfWeek <> DayOfWeek.Sunday) Then nGiorni += 1
      dt = dt.AddDays(1)
    End While
    Return Math.Max(nGiorni, 1)
  End Function

  ''' <summary>The sums of dtt's column strVal by article (and by warehouse when bPerMagaz), keyed "article|warehouse".</summary>
  Private Function Somme(ByVal dtt As DataTable, ByVal strArt As String, ByVal strMag As String, ByVal strVal As String, ByVal bPerMagaz As Boolean) As Dictionary(Of String, Decimal)
    Dim dic As New Dictionary(Of String, Decimal)
    For Each dtr As DataRow In dtt.Rows
      Dim strKey As String = NTSCStr(dtr(strArt)) & "|" & If(bPerMagaz, NTSCInt(dtr(strMag)), 0)
      If Not dic.ContainsKey(strKey) Then dic(strKey) = 0
      dic(strKey) += NTSCDec(dtr(strVal))
    Next
    Return dic
  End Function

  Private Function Valore(ByVal dic As Dictionary(Of String, Decimal), ByVal strKey As String) As Decimal
    If dic.ContainsKey(strKey) Then Return dic(strKey)
    Return 0
  End Function

  ''' <summary>
  ''' Computes the new minimum stock of the selected articles into TTARTINVF (this window's rows,
  ''' cleared first). An automatic run (not bElabManuale) then writes it to the articles and gives
  ''' their number in nNumArtAggiornati.
  ''' </summary>
  Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal strWhere As String, ByVal lInstId As Integer, _
                                             ByVal strDataIni As String, ByVal strDataFin As String, _
                                             ByVal bPolriord As Boolean, ByVal bScomin As Boolean, _
                                             ByVal bTutti As Boolean, ByVal bSoloPropria As Boolean, ByVal bSelMag As Boolean, _
                                             ByVal nMagIni As Integer, ByVal nMagFin As Integer, _
                                             ByVal nScorteGG As Integer, ByVal bForzaRRFence As Boolean, _
                                             ByVal bVendite As Boolean, ByVal bProduzione As Boolean, ByVal bAltri As Boolean, _
                                             ByVal bDataOrdine As Boolean, ByVal bDataConsegna As Boolean, _
                                             ByVal bNonMovimentati As Boolean, ByVal dArrotond As Decimal, _
                                             ByVal dPercMax As Decimal, ByVal dPercMin As Decimal, _
                                             ByVal bElabManuale As Boolean, ByVal bTrend As Boolean, _
                                             ByVal strPrimoIni As String, ByVal strPrimoFin As String, _
                                             ByVal strSecondoIni As String, ByVal strSecondoFin As String, _
                                             ByRef nNumArtAggiornati As Integer, ByVal bEscludiFestivi As Boolean) As Boolean
    Try
      nNumArtAggiornati = 0
      Dim dtIni As Date = NTSCDate(strDataIni)
      Dim dtFin As Date = NTSCDate(strDataFin)
      Dim bArtmaga As Boolean = bAggiornaARTMAGA
      oCldRcsm.SvuotaTmpTable(strDitta, "TTARTINVF", lInstId)

      Dim dttArt As DataTable = oCldRcsm.LeggiArticoli(strDitta, strWhere, bPolriord, bScomin, bArtmaga, bSoloPropria, bSelMag, nMagIni, nMagFin)
      Dim dicScar As Dictionary(Of String, Decimal) = Somme(oCldRcsm.LeggiScarichi(strDitta, dtIni, dtFin, bVendite, bProduzione, bAltri, bSoloPropria, bSelMag, nMagIni, nMagFin), _
                                                            "mm_codart", "mm_magaz", "xx_scarichi", bArtmaga)
      Dim dicTrend1 As New Dictionary(Of String, Decimal)
      Dim dicTrend2 As New Dictionary(Of String, Decimal)
      If bTrend Then
        dicTrend1 = Somme(oCldRcsm.LeggiScarichi(strDitta, NTSCDate(strPrimoIni), NTSCDate(strPrimoFin), bVendite, bProduzione, bAltri, bSoloPropria, bSelMag, nMagIni, nMagFin), _
                          "mm_codart", "mm_magaz", "xx_scarichi", bArtmaga)
        dicTrend2 = Somme(oCldRcsm.LeggiScarichi(strDitta, NTSCDate(strSecondoIni), NTSCDate(strSecondoFin), bVendite, bProduzione, bAltri, bSoloPropria, bSelMag, nMagIni, nMagFin), _
                          "mm_codart", "mm_magaz", "xx_scarichi", bArtmaga)
      End If
      Dim dttPro As DataTable = oCldRcsm.LeggiProgressivi(strDitta, bSoloPropria, bSelMag, nMagIni, nMagFin)
      Dim dicEsist As Dictionary(Of String, Decimal) = Somme(dttPro, "ap_codart", "ap_magaz", "ap_esist", bArtmaga)
      Dim dicImpeg As Dictionary(Of String, Decimal) = Somme(dttPro, "ap_codart", "ap_magaz", "ap_impeg", bArtmaga)
      Dim dicOrdin As Dictionary(Of String, Decimal) = Somme(dttPro, "ap_codart", "ap_magaz", "ap_ordin", bArtmaga)
      Dim dttImp As DataTable = oCldRcsm.LeggiImpegni(strDitta, dtIni, dtFin, bDataConsegna, bSoloPropria, bSelMag, nMagIni, nMagFin)
      Dim dicImpRes As Dictionary(Of String, Decimal) = Somme(dttImp, "mo_codart", "mo_magaz", "xx_residuo", bArtmaga)
      Dim dicImpTot As Dictionary(Of String, Decimal) = Somme(dttImp, "mo_codart", "mo_magaz", "xx_totale", bArtmaga)
      Dim nGiorni As Integer = GiorniPeriodo(dtIni, dtFin, bEscludiFestivi)

      Dim dttTmp As New DataTable("TTARTINVF")
      For Each strCol As String In New String() {"ar_codart", "ar_descr", "ar_polriord", "xx_magaz", "xx_fase"}
        dttTmp.Columns.Add(strCol, GetType(String))
      Next
      For Each strCol As String In New String() {"ar_magaz", "ar_fase"}
        dttTmp.Columns.Add(strCol, GetType(Integer))
      Next
      For Each strCol As String In New String() {"ar_conver", "ar_qtacon2", "ar_pesoca", "ar_scomin", "ar_rrfence", "ar_minord", "ar_scomax", _
                                                 "ar_misura1", "ar_misura2", "ar_misura3", "ar_ricar1", "ar_ricar2", "ar_pesonet", "ar_volume"}
        dttTmp.Columns.Add(strCol, GetType(Decimal))
      Next

      For Each dtrArt As DataRow In dttArt.Rows
        ' An article with a reorder fence keeps its stock unless the run forces it.
        If NTSCDec(dtrArt!ar_rrfence) <> 0 AndAlso Not bForzaRRFence Then Continue For
        Dim strKey As String = NTSCStr(dtrArt!ar_codart) & "|" & If(bArtmaga, NTSCInt(dtrArt!ar_magaz), 0)
        Dim dScarichi As Decimal = Valore(dicScar, strKey)
        If dScarichi = 0 AndAlso Not bNonMovimentati Then Continue For

        ' Trend: the change of the unloads of the first period against the second, in percent.
        Dim dTrend As Decimal = 0
        If bTrend AndAlso Valore(dicTrend2, strKey) <> 0 Then
          dTrend = Math.Round((Valore(dicTrend1, strKey) - Valore(dicTrend2, strKey)) * 100D / Valore(dicTrend2, strKey), 2)
        End If
        Dim dScarRett As Decimal = dScarichi * (1D + dTrend / 100D)
        Dim dMediaGG As Decimal = dScarRett / nGiorni
        Dim dNuova As Decimal = dMediaGG * nScorteGG
        If dArrotond > 0 Then dNuova = Math.Ceiling(dNuova / dArrotond) * dArrotond
        If dNuova < 0 Then dNuova = 0
        Dim dVecchia As Decimal = NTSCDec(dtrArt!ar_scomin)
        If dVecchia > 0 Then
          If dPercMax > 0 AndAlso dNuova > dVecchia * (1D + dPercMax / 100D) Then dNuova = dVecchia * (1D + dPercMax / 100D)
          If dPercMin > 0 AndAlso dNuova < dVecchia * (1D - dPercMin / 100D) Then dNuova = dVecchia * (1D - dPercMin / 100D)
        End If

        Dim dEsist As Decimal = Valore(dicEsist, strKey)
        Dim dtr As DataRow = dttTmp.NewRow
        dtr!ar_codart = dtrArt!ar_codart
        dtr!ar_descr = NTSCStr(dtrArt!ar_descr)
        dtr!ar_polriord = NTSCStr(dtrArt!ar_polriord)
        dtr!ar_magaz = NTSCInt(dtrArt!ar_magaz)
        dtr!ar_fase = NTSCInt(dtrArt!ar_fase)
        dtr!xx_magaz = NTSCStr(dtrArt!xx_magaz)
        dtr!xx_fase = ""
        dtr!ar_conver = dScarichi
        dtr!ar_qtacon2 = Math.Round(dMediaGG, 6)
        dtr!ar_pesoca = Math.Round(dNuova, 6)
        dtr!ar_scomin = dVecchia
        dtr!ar_rrfence = NTSCDec(dtrArt!ar_rrfence)
        dtr!ar_minord = NTSCDec(dtrArt!ar_minord)
        dtr!ar_scomax = NTSCDec(dtrArt!ar_scomax)
        dtr!ar_misura1 = Valore(dicImpRes, strKey)
        dtr!ar_misura2 = Valore(dicImpTot, strKey)
        dtr!ar_ricar1 = dEsist
        dtr!ar_ricar2 = dEsist - Valore(dicImpeg, strKey)
        dtr!ar_misura3 = dEsist - Valore(dicImpeg, strKey) + Valore(dicOrdin, strKey)
        dtr!ar_pesonet = Math.Round(dScarRett, 6)
        dtr!ar_volume = dTrend
        dttTmp.Rows.Add(dtr)
      Next
      oCldRcsm.ScriviTTARTINVF(strDitta, lInstId, dttTmp)

      If Not bElabManuale Then
        Return AggiornaScortaMinima(strDitta, lInstId, nNumArtAggiornati)
      End If
      nNumArtAggiornati = dttTmp.Rows.Count
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>Writes the new minimum stock of this window's rows to the articles (or ARTMAGA); their number in nNumArtAggiornati.</summary>
  Public Overridable Function AggiornaScortaMinima(ByVal strDitta As String, ByVal lInstId As Integer, ByRef nNumArtAggiornati As Integer) As Boolean
    Try
      nNumArtAggiornati = oCldRcsm.AggiornaScortaMinima(strDitta, lInstId, bAggiornaARTMAGA, oApp.User.Nome)
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  ''' <summary>This window's rows of TTARTINVF for the list of the manual run; the new minimum stock is the one column edited.</summary>
  Public Overridable Function ApriTTARTICOX(ByVal strDitta As String, ByVal lInstId As Integer, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      strNomeTabella = "TTARTINVF"
      If Not oCldRcsm.ApriTTARTINVF(strDitta, lInstId, ds) Then Return False
      For Each dc As DataColumn In ds.Tables("TTARTINVF").Columns
        dc.ReadOnly = False
      Next
      dsShared = ds
      AddHandler dsShared.Tables("TTARTINVF").ColumnChanged, AddressOf AfterColUpdate
      AddHandler dsShared.Tables("TTARTINVF").RowDeleted, AddressOf AfterRowDeleted
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function

  Public Overridable Sub AfterRowDeleted(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
    bHasChanges = True
  End Sub

  ''' <summary>A new minimum stock can't be negative.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    Try
      For Each dtr As DataRow In dsShared.Tables("TTARTINVF").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        If NTSCDec(dtr!ar_pesoca) < 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Articolo |" & NTSCStr(dtr!ar_codart) & "|: la nuova scorta minima non può essere negativa.")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
    End Try
    Return False
  End Function
End Class
