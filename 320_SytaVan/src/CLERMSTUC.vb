Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Makes the load units (UdC) of received goods from their documents: PrepararaDati picks the
''' rows of the documents that a filter row names, InserDati puts each document's rows into a
''' virtual load unit of its own (tpallet tp_tipo "V", its rows in mpallet, each row pointing to
''' the document row it comes from). The unit's id is "8" followed by the counter "UC" of the
''' company, as the goods receipt program numbers its units. Data through the base data class.
''' </summary>
Public Class CLERMSTUC
  Inherits CLE__BASN

  ''' <summary>Init as the goods receipt entity calls it: no remoting.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String) As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  ''' <summary>The document kind of a filter's xx_tipo: F invoice received (L), D delivery note received (M), N and Z as they are.</summary>
  Protected Overridable Function TipoRk(ByVal strTipo As String) As String
    Select Case NTSCStr(strTipo)
      Case "F" : Return "L"
      Case "D" : Return "M"
      Case Else : Return NTSCStr(strTipo)
    End Select
  End Function

  ''' <summary>
  ''' The rows of the documents of kind xx_tipo and year xx_anno that the filter row dtrFiltro
  ''' lets through: account xx_daconto..xx_aconto, date xx_dadata..xx_adata, number
  ''' xx_danumdoc..xx_anumdoc, carrier xx_davett..xx_avett and, with xx_soloserie "S", series
  ''' xx_serie. False, with a message, when there are none.
  ''' </summary>
  Public Overridable Function PrepararaDati(ByVal strDitta As String, ByVal dtrFiltro As DataRow, ByRef dttOut As DataTable) As Boolean
    Try
      Dim strSQL As String = "SELECT testmag.tm_conto, testmag.tm_datdoc, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga," &
        " movmag.mm_codart, movmag.mm_unmis, movmag.mm_quant, movmag.mm_colli, movmag.mm_fase, movmag.mm_lotto, movmag.mm_commeca" &
        " FROM testmag INNER JOIN movmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno" &
        " AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" &
        " WHERE testmag.codditt = @p0 AND testmag.tm_tipork = @p1 AND testmag.tm_anno = @p2 AND testmag.tm_conto BETWEEN @p3 AND @p4" &
        " AND testmag.tm_datdoc BETWEEN @p5 AND @p6 AND testmag.tm_numdoc BETWEEN @p7 AND @p8 AND COALESCE(testmag.tm_vettor, 0) BETWEEN @p9 AND @p10" &
        " AND COALESCE(RTRIM(movmag.mm_codart), '') <> ''"
      If NTSCStr(dtrFiltro!xx_soloserie) = "S" Then strSQL &= " AND testmag.tm_serie = @p11"
      dttOut = ocldBase.OpenRecordsetPar(strSQL & " ORDER BY movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga", CLE__APP.DBTIPO.DBAZI,
                                        strDitta, TipoRk(NTSCStr(dtrFiltro!xx_tipo)), NTSCInt(dtrFiltro!xx_anno), NTSCInt(dtrFiltro!xx_daconto), NTSCInt(dtrFiltro!xx_aconto),
                                        NTSCDate(dtrFiltro!xx_dadata), NTSCDate(dtrFiltro!xx_adata), NTSCInt(dtrFiltro!xx_danumdoc), NTSCInt(dtrFiltro!xx_anumdoc),
                                        NTSCInt(dtrFiltro!xx_davett), NTSCInt(dtrFiltro!xx_avett), NTSCStr(dtrFiltro!xx_serie))
      If dttOut.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130126480000000001, "Nessun documento da cui generare le unità di carico.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' One virtual load unit per document of dttIn (PrepararaDati), its rows those of the document.
  ''' A document that already has a load unit is left as it is: its key goes in strDupKey and a
  ''' line in strMess.
  ''' </summary>
  Public Overridable Function InserDati(ByVal strDitta As String, ByVal dtrFiltro As DataRow, ByVal dttIn As DataTable, ByRef strMess As String, ByRef strDupKey As String) As Boolean
    Try
      strMess = "" : strDupKey = ""
      Dim strDoc As String = ""
      Dim strIdpall As String = ""
      Dim nRiga As Integer = 0
      Dim bSalta As Boolean = False
      For Each dtr As DataRow In dttIn.Rows
        Dim strChiave As String = NTSCStr(dtr!mm_tipork) & "/" & NTSCInt(dtr!mm_anno) & "/" & NTSCStr(dtr!mm_serie) & "/" & NTSCInt(dtr!mm_numdoc)
        If strChiave <> strDoc Then
          strDoc = strChiave
          nRiga = 0
          Dim dttEsiste As DataTable = ocldBase.OpenRecordsetPar("SELECT mp_idpall FROM mpallet WHERE codditt = @p0 AND mp_mxtipork = @p1 AND mp_mxanno = @p2 AND mp_mxserie = @p3" &
                                                                 " AND mp_mxnumdoc = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(dtr!mm_tipork), NTSCInt(dtr!mm_anno),
                                                                 NTSCStr(dtr!mm_serie), NTSCInt(dtr!mm_numdoc))
          bSalta = dttEsiste.Rows.Count > 0
          If bSalta Then
            strDupKey = strChiave
            strMess &= oApp.Tr(Me, 130126480000000002, "Documento |" & strChiave & "| già nell'unità di carico |" & NTSCStr(dttEsiste.Rows(0)!mp_idpall) & "|") & vbCrLf
            Continue For
          End If
          Dim lNum As Integer = ocldBase.LegNuma(strDitta, "UC", "", 0, True)
          ocldBase.AggNuma(strDitta, "UC", "", 0, lNum, True, True, "", Nothing)
          strIdpall = "8" & lNum.ToString
          ocldBase.ExecutePar("INSERT INTO tpallet (codditt, tp_idpall, tp_tipo, tp_generico, tp_ricsped, tp_despall, tp_datins) VALUES (@p0, @p1, 'V', 'N', 'R', @p2, @p3)",
                              CLE__APP.DBTIPO.DBAZI, strDitta, strIdpall, "Doc. " & strChiave, Now)
        ElseIf bSalta Then
          Continue For
        End If
        nRiga += 1
        ocldBase.ExecutePar("INSERT INTO mpallet (codditt, mp_idpall, mp_riga, mp_codart, mp_unmis, mp_quant, mp_colli, mp_fase, mp_lotto, mp_commeca, mp_conto, mp_datins," &
                            " mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strIdpall, nRiga, NTSCStr(dtr!mm_codart), NTSCStr(dtr!mm_unmis), NTSCDec(dtr!mm_quant), NTSCDec(dtr!mm_colli),
                            NTSCInt(dtr!mm_fase), NTSCInt(dtr!mm_lotto), NTSCInt(dtr!mm_commeca), NTSCInt(dtr!tm_conto), Now, NTSCStr(dtr!mm_tipork), NTSCInt(dtr!mm_anno),
                            NTSCStr(dtr!mm_serie), NTSCInt(dtr!mm_numdoc), NTSCInt(dtr!mm_riga))
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
