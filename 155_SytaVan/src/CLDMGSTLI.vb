' Builds and runs the SQL behind two workflows over articles, price lists and discounts. The first
' fills the temporary tables TTSTLI and TTLISTSAR for label and Word printing. The second keeps a
' per-user price-list session in listses that can be loaded, edited, saved back and copied into
' TTSTLI. Temporary rows are scoped by company code plus caller-supplied instid values, while
' listses rows are scoped by company, the current user name from oApp.User.Nome and a session
' number. Most public methods first offer the call to CheckInvokeCustomFunction and run their own
' SQL only when it declines. Failures are rethrown as NTSException, or, in the lookup helpers,
' logged and turned into a default return.
Option Strict Off
Option Explicit On

Imports System.Reflection

''' <summary>
''' Every method is Overridable and works through members reached via Me (OpenRecordset, Execute,
''' TraduciWhere, ValCodiceDb, GetQueryUpdate, CustomClass), so a subclass can replace single steps.
''' SQL is assembled by string concatenation, with CLN__STD.CStrSQL, CDblSQL, CDataSQL and
''' CDataOraSQL formatting each literal and plain Integer values concatenated directly. Methods that
''' take many arguments come in overload chains, where the shorter form fills the newest trailing
''' arguments with 0 and calls the longest form.
''' </summary>
Public Class CLDMGSTLI
    Inherits CLD__BASE

    'Stampa Etichette
    Public Overridable Function GetDataElabora(ByVal strDitta As String, ByVal bopSelezione0 As Boolean, ByVal bopSelezione1 As Boolean, ByVal strQuery As String, ByVal stredCodlsar As String, ByRef ds As DataSet) As Boolean

        ' Shorter overload kept for callers that pass no ordering; it forwards an empty
        ' strOrderBy, so the article query in selection mode 0 is returned in whatever order the
        ' database chooses.
        Try

            Return Me.GetDataElabora(strDitta, bopSelezione0, bopSelezione1, strQuery, "", stredCodlsar, ds)

        Catch ex As Exception

            ' No SQL has been built at this level, so an empty string is passed to GestError as
            ' the statement; the inner overload reports its own SQL when it fails.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    'Stampa Etichette
    Public Overridable Function GetDataElabora(ByVal strDitta As String, ByVal bopSelezione0 As Boolean, ByVal bopSelezione1 As Boolean, ByVal strQuery As String, ByVal strOrderBy As String, ByVal stredCodlsar As String, ByRef ds As DataSet) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' objOutParameter receives the result of a custom implementation if one handles the
            ' call; it stays Nothing otherwise and is then never read.
            Dim objOutParameter As Object = Nothing
            ' The order of this list mirrors the parameter order of the method and must stay that
            ' way, because the ByRef DataSet is read back from position 6 after a custom call.
            Dim arParameters As New ArrayList({strDitta, bopSelezione0, bopSelezione1, strQuery, strOrderBy, stredCodlsar, ds})

            ' When the custom hook reports that it handled the call, its output becomes the return
            ' value and ds is taken from the parameter list, so a replacement can hand back its
            ' own DataSet; with Option Strict Off the Object result converts to Boolean
            ' implicitly.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                ds = arParameters.Item(6)
                Return objOutParameter
            End If

            ' Mode 0 lists the company's articles whose ar_tipoopz is blank or 'O'. The LEFT JOIN
            ' on artfasi yields one row per phase for an article with phase rows, and the CASE
            ' picks af_fase when ar_gesfasi = 'S', else ar_ultfase; for example an article with
            ' ar_gesfasi 'S' and phases 10 and 20 gives two rows with Fase 10 and 20.
            If bopSelezione0 Then
                strSQL = "SELECT ar_codart, ar_descr, ar_desint, ar_note, ar_perqta, ar_unmis, ar_clascon," & _
                                     " ar_gesfasi, ar_ultfase, CASE WHEN (ar_gesfasi = 'S') THEN af_fase" & _
                                     " ELSE ar_ultfase END As Fase" & _
                         " FROM artico LEFT JOIN artfasi ON (artico.codditt = artfasi.codditt)" & _
                         " AND (artico.ar_codart = artfasi.af_codart)" & _
                         " WHERE artico.codditt = " & _
                         CLN__STD.CStrSQL(strDitta) & _
                         " AND artico.ar_tipoopz IN (' ', 'O') "

                ' The user's filter text in strQuery is passed to TraduciWhere together with the
                ' statement built so far, and whatever TraduciWhere leaves in strSQL is what the
                ' ORDER BY text is then added to.
                TraduciWhere(strQuery, strSQL)

                ' strOrderBy is appended verbatim, so it must carry its own leading space and the
                ' ORDER BY keyword; an empty string leaves the query unordered.
                strSQL = strSQL & strOrderBy

            End If

            ' Mode 1 reads articles from the stored price list whose lsa_codlsar matches
            ' stredCodlsar, converted to a number by NTSCInt, and takes the phase from lsa_fase.
            ' It ignores strQuery and strOrderBy, sorting by lsa_riga. Because it assigns strSQL
            ' afresh, it overrides mode 0 when both flags are True.
            If bopSelezione1 Then
                strSQL = "SELECT ar_codart, ar_descr, ar_desint, ar_note, ar_perqta, ar_unmis, ar_clascon," & _
                                 " ar_gesfasi, ar_ultfase, lsa_fase As Fase" & _
                         " FROM artico INNER JOIN listsar ON" & _
                         " (artico.codditt = listsar.codditt) AND (artico.ar_codart = listsar.lsa_codart)" & _
                         " WHERE lsa_codlsar = " & _
                         CLN__STD.NTSCInt(stredCodlsar) & _
                         " AND artico.codditt = " & _
                         CLN__STD.CStrSQL(strDitta) & _
                         " AND artico.ar_tipoopz IN (' ', 'O') ORDER BY lsa_riga"
            End If

            ' The result table is named TTSTLI. Its ar_codart and Fase columns are what
            ' InsertTTLISTSAR later reads from each row it receives.
            ds = Me.OpenRecordset(strSQL, , "TTSTLI")

            ' Returns True on every path that does not throw; the data travels back only through
            ' the ByRef ds.
            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Returns just the filter fragment for the article query, without SELECT or FROM. It is an
    ''' empty string unless bopSelezione0 is True, in which case it is whatever TraduciWhere
    ''' produces from strQuery starting from an empty statement.
    ''' </summary>
    Public Overridable Function GetQueryArtElab(ByVal strDitta As String, ByVal bopSelezione0 As Boolean, ByVal strQuery As String) As String

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            If bopSelezione0 Then
                TraduciWhere(strQuery, strSQL)
            End If

            Return strSQL

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer, ByVal bStampaWordRaggruppata As Boolean, ByVal strQuery As String) As String

        Try

            ' Forwards an empty strOrderBy to the full overload so existing callers keep working
            ' unchanged.
            Return GetQueryStampaWord(strDitta, lIITtstli, lIITTListsar, bStampaWordRaggruppata, strQuery, "")

        Catch ex As Exception

            ' Any failure in the full overload already reaches here as an NTSException and is
            ' wrapped again through GestError with an empty statement.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    'Stampa Word
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer, ByVal bStampaWordRaggruppata As Boolean, ByVal strQuery As String, ByVal strOrderBy As String) As String

        'Declaration
        Dim strSQL As String = ""
        ' Holds the translated user filter, built before the main statement and appended at the
        ' very end so it can narrow the result after the instid conditions.
        Dim strWhere As String = ""
        Dim strMaster As String = ""

        'Try
        Try

            ' Receives the SQL text from a custom implementation if one handles the call.
            Dim objOutParameter As Object = Nothing
            Dim arParameters As New ArrayList({strDitta, lIITtstli, lIITTListsar, bStampaWordRaggruppata, strQuery, strOrderBy})

            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                ' A custom result is normalised with NTSCStr, so a Nothing returned by the hook
                ' becomes whatever NTSCStr makes of it rather than flowing out as an Object.
                Return CLN__STD.NTSCStr(objOutParameter)
            End If

            ' ComponiWhereStampaWord is itself Overridable, so a subclass can change the filter of
            ' the Word print without touching this method.
            strWhere = ComponiWhereStampaWord(strDitta, strQuery)

            ' The select list takes every artico and TTSTLI column, the translated descriptions
            ' from TTLISTSAR, both supplier names through a second alias of anagra, the
            ' descriptions of the VAT, group, subgroup, commission, statistic, family,
            ' ordering-point, sourcing and brand tables, artval texts, and the destination name
            ' exposed as xx_coddest.
            strSQL = "SELECT artico.*, TTSTLI.*, TTLISTSAR.lsa_descr, TTLISTSAR.lsa_desint, TTLISTSAR.lsa_note," & _
                     " anagra.an_descr1 AS an_descr1, anagra_1.an_descr1 AS an_descr1_1," & _
                     " tabciva.tb_desciva, tabgmer.tb_desgmer, tabsgme.tb_dessgme," & _
                     " tabcpar.tb_descpar, tabcsar.tb_descsar, tabcfam.tb_descfam," & _
                     " tabpdon.tb_despdon, tabappr.tb_desappr, tabmarc.tb_desmarc," & _
                     " artval.ax_descr, ax_desint, ax_note, dd_nomdest as xx_coddest"

            ' TTSTLI and TTLISTSAR are INNER-joined on company, article and phase, so a TTSTLI row
            ' appears in the print only when a TTLISTSAR row with the same sta_fase exists. Every
            ' lookup table is LEFT-joined so a missing code never drops the article. artval is
            ' matched on sta_codling and destdiv on sta_conto plus sta_coddest.
            strSQL = strSQL & _
                     " FROM (((((((((((((TTSTLI" & _
                     " INNER JOIN TTLISTSAR ON TTSTLI.codditt = TTLISTSAR.codditt" & _
                     " AND TTSTLI.sta_codart = TTLISTSAR.lsa_codart AND TTSTLI.sta_fase = TTLISTSAR.lsa_fase)" & _
                     " INNER JOIN artico ON artico.codditt = TTSTLI.codditt" & _
                     " AND artico.ar_codart = TTSTLI.sta_codart)" & _
                     " LEFT JOIN anagra ON artico.codditt = anagra.codditt" & _
                     " AND artico.ar_forn = anagra.an_conto)" & _
                     " LEFT JOIN anagra AS anagra_1 ON artico.codditt = anagra_1.codditt" & _
                     " AND artico.ar_forn2 = anagra_1.an_conto) LEFT JOIN tabciva ON" & _
                     " artico.ar_codiva = tabciva.tb_codciva) LEFT JOIN tabgmer" & _
                     " ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer)" & _
                     " LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt" & _
                     " AND artico.ar_sotgru = tabsgme.tb_codsgme) LEFT JOIN tabcpar ON" & _
                     " artico.codditt = tabcpar.codditt AND artico.ar_claprov = tabcpar.tb_codcpar)" & _
                     " LEFT JOIN tabcsar ON artico.codditt = tabcsar.codditt" & _
                     " AND artico.ar_clascon = tabcsar.tb_codcsar) LEFT JOIN tabcfam" & _
                     " ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam)" & _
                     " LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt" & _
                     " AND artico.ar_codpdon = tabpdon.tb_codpdon) LEFT JOIN tabappr ON" & _
                     " artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr)" & _
                     " LEFT JOIN tabmarc ON artico.codditt = tabmarc.codditt" & _
                     " AND artico.ar_codmarc = tabmarc.tb_codmarc) LEFT JOIN" & _
                     " artval ON TTSTLI.codditt = artval.codditt AND TTSTLI.sta_codart = artval.ax_codart AND TTSTLI.sta_codling = artval.ax_codvalu" & _
                     " LEFT JOIN destdiv ON TTSTLI.codditt = destdiv.codditt AND TTSTLI.sta_conto = destdiv.dd_conto" & _
                     " AND TTSTLI.sta_coddest = destdiv.dd_coddest"

            ' Both temporary tables are filtered by their own instid, so the caller must pass the
            ' same two identifiers it used when filling them through InsertTemp or
            ' RiempiTTSTLIDaLISTSES and InsertTTLISTSAR.
            strSQL = strSQL & _
                     " WHERE artico.codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND TTSTLI.instid = " & _
                     lIITtstli & _
                     " AND TTLISTSAR.instid = " & _
                     lIITTListsar

            ' The method only returns the text and runs nothing; executing it is left to the
            ' caller.
            strSQL = strSQL & strWhere

            Return strSQL

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    'Stampa Word
    Public Overridable Function ComponiWhereStampaWord(ByVal strDitta As String, ByVal strQuery As String) As String

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' strDitta is not passed on; the result depends only on strQuery and on what
            ' TraduciWhere does with an empty starting statement.
            TraduciWhere(strQuery, strSQL)

            Return strSQL

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Shorter overload for callers that have no destination code; it forwards 0 as lCoddest, so
    ''' the row is stored with sta_coddest = 0.
    ''' </summary>
    Public Overridable Function InsertTemp(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lProg As Integer, _
      ByVal strAr_codart As String, _
      ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, _
      ByVal dSc3 As Decimal, ByVal dSc4 As Decimal, _
      ByVal dSc5 As Decimal, ByVal dSc6 As Decimal, _
      ByVal dDaQuantsc As Decimal, _
      ByVal dAQuantsc As Decimal, _
      ByVal strUnmissc As String, _
      ByVal dSc1_2 As Decimal, ByVal dSc2_2 As Decimal, _
      ByVal dSc3_2 As Decimal, ByVal dSc4_2 As Decimal, _
      ByVal dSc5_2 As Decimal, ByVal dSc6_2 As Decimal, _
      ByVal dDaQuantsc_2 As Decimal, _
      ByVal dAQuantsc_2 As Decimal, _
      ByVal strUnmissc_2 As String, _
      ByVal dSc1_3 As Decimal, ByVal dSc2_3 As Decimal, _
      ByVal dSc3_3 As Decimal, ByVal dSc4_3 As Decimal, _
      ByVal dSc5_3 As Decimal, ByVal dSc6_3 As Decimal, _
      ByVal dDaQuantsc_3 As Decimal, _
      ByVal dAQuantsc_3 As Decimal, _
      ByVal strUnmissc_3 As String, _
      ByVal dSc1_4 As Decimal, ByVal dSc2_4 As Decimal, _
      ByVal dSc3_4 As Decimal, ByVal dSc4_4 As Decimal, _
      ByVal dSc5_4 As Decimal, ByVal dSc6_4 As Decimal, _
      ByVal dDaQuantsc_4 As Decimal, _
      ByVal dAQuantsc_4 As Decimal, _
      ByVal strUnmissc_4 As String, _
      ByVal dPrezzo1 As Decimal, ByVal stredCodvalu1 As String, _
      ByVal dDaQuant1 As Decimal, _
      ByVal dAQuant1 As Decimal, _
      ByVal dPerqta1 As Decimal, _
      ByVal strUnmis1 As String, _
      ByVal dPrezzo2 As Decimal, ByVal stredCodvalu2 As String, _
      ByVal dDaQuant2 As Decimal, _
      ByVal dAQuant2 As Decimal, _
      ByVal dPerqta2 As Decimal, _
      ByVal strUnmis2 As String, _
      ByVal dPrezzo3 As Decimal, ByVal stredCodvalu3 As String, _
      ByVal dDaQuant3 As Decimal, _
      ByVal dAQuant3 As Decimal, _
      ByVal dPerqta3 As Decimal, _
      ByVal strUnmis3 As String, _
      ByVal dPrezzo4 As Decimal, ByVal stredCodvalu4 As String, _
      ByVal dDaQuant4 As Decimal, _
      ByVal dAQuant4 As Decimal, _
      ByVal dPerqta4 As Decimal, _
      ByVal strUnmis4 As String, _
      ByVal dPrezzo5 As Decimal, ByVal stredCodvalu5 As String, _
      ByVal dDaQuant5 As Decimal, _
      ByVal dAQuant5 As Decimal, _
      ByVal dPerqta5 As Decimal, _
      ByVal strUnmis5 As String, _
      ByVal dFase As Decimal, ByVal stredCodling As String,
      ByVal strPrzNet1 As String, ByVal strPrzNet2 As String, ByVal strPrzNet3 As String, ByVal strPrzNet4 As String, ByVal strPrzNet5 As String,
      ByVal lIITTListsar As Integer, ByVal strAr_note As String, ByVal strAr_descr As String, ByVal strAr_desint As String, ByVal strAr_unmis As String, ByVal strEdConto As String) As Boolean

        Try

            ' Arguments are passed through one for one in the declared order, with the single
            ' extra 0 at the end for lCoddest.
            Return Me.InsertTemp(strDitta, lIITtstli, lProg,
                                 strAr_codart,
                                 dSc1, dSc2,
                                 dSc3, dSc4,
                                 dSc5, dSc6,
                                 dDaQuantsc,
                                 dAQuantsc,
                                 strUnmissc,
                                 dSc1_2, dSc2_2,
                                 dSc3_2, dSc4_2,
                                 dSc5_2, dSc6_2,
                                 dDaQuantsc_2,
                                 dAQuantsc_2,
                                 strUnmissc_2,
                                 dSc1_3, dSc2_3,
                                 dSc3_3, dSc4_3,
                                 dSc5_3, dSc6_3,
                                 dDaQuantsc_3,
                                 dAQuantsc_3,
                                 strUnmissc_3,
                                 dSc1_4, dSc2_4,
                                 dSc3_4, dSc4_4,
                                 dSc5_4, dSc6_4,
                                 dDaQuantsc_4,
                                 dAQuantsc_4,
                                 strUnmissc_4,
                                 dPrezzo1, stredCodvalu1,
                                 dDaQuant1,
                                 dAQuant1,
                                 dPerqta1,
                                 strUnmis1,
                                 dPrezzo2, stredCodvalu2,
                                 dDaQuant2,
                                 dAQuant2,
                                 dPerqta2,
                                 strUnmis2,
                                 dPrezzo3, stredCodvalu3,
                                 dDaQuant3,
                                 dAQuant3,
                                 dPerqta3,
                                 strUnmis3,
                                 dPrezzo4, stredCodvalu4,
                                 dDaQuant4,
                                 dAQuant4,
                                 dPerqta4,
                                 strUnmis4,
                                 dPrezzo5, stredCodvalu5,
                                 dDaQuant5,
                                 dAQuant5,
                                 dPerqta5,
                                 strUnmis5,
                                 dFase, stredCodling,
                                 strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5,
                                 lIITTListsar, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, 0)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Writes one label line into TTSTLI, carrying four discount blocks and five price blocks. It
    ''' also writes the matching article header into TTLISTSAR, so that GetQueryStampaWord's INNER
    ''' JOIN on article and phase finds it. lProg is used both as sta_progr and as lsa_riga.
    ''' </summary>
    Public Overridable Function InsertTemp(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lProg As Integer, _
             ByVal strAr_codart As String, _
             ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, _
             ByVal dSc3 As Decimal, ByVal dSc4 As Decimal, _
             ByVal dSc5 As Decimal, ByVal dSc6 As Decimal, _
             ByVal dDaQuantsc As Decimal, _
             ByVal dAQuantsc As Decimal, _
             ByVal strUnmissc As String, _
             ByVal dSc1_2 As Decimal, ByVal dSc2_2 As Decimal, _
             ByVal dSc3_2 As Decimal, ByVal dSc4_2 As Decimal, _
             ByVal dSc5_2 As Decimal, ByVal dSc6_2 As Decimal, _
             ByVal dDaQuantsc_2 As Decimal, _
             ByVal dAQuantsc_2 As Decimal, _
             ByVal strUnmissc_2 As String, _
             ByVal dSc1_3 As Decimal, ByVal dSc2_3 As Decimal, _
             ByVal dSc3_3 As Decimal, ByVal dSc4_3 As Decimal, _
             ByVal dSc5_3 As Decimal, ByVal dSc6_3 As Decimal, _
             ByVal dDaQuantsc_3 As Decimal, _
             ByVal dAQuantsc_3 As Decimal, _
             ByVal strUnmissc_3 As String, _
             ByVal dSc1_4 As Decimal, ByVal dSc2_4 As Decimal, _
             ByVal dSc3_4 As Decimal, ByVal dSc4_4 As Decimal, _
             ByVal dSc5_4 As Decimal, ByVal dSc6_4 As Decimal, _
             ByVal dDaQuantsc_4 As Decimal, _
             ByVal dAQuantsc_4 As Decimal, _
             ByVal strUnmissc_4 As String, _
             ByVal dPrezzo1 As Decimal, ByVal stredCodvalu1 As String, _
             ByVal dDaQuant1 As Decimal, _
             ByVal dAQuant1 As Decimal, _
             ByVal dPerqta1 As Decimal, _
             ByVal strUnmis1 As String, _
             ByVal dPrezzo2 As Decimal, ByVal stredCodvalu2 As String, _
             ByVal dDaQuant2 As Decimal, _
             ByVal dAQuant2 As Decimal, _
             ByVal dPerqta2 As Decimal, _
             ByVal strUnmis2 As String, _
             ByVal dPrezzo3 As Decimal, ByVal stredCodvalu3 As String, _
             ByVal dDaQuant3 As Decimal, _
             ByVal dAQuant3 As Decimal, _
             ByVal dPerqta3 As Decimal, _
             ByVal strUnmis3 As String, _
             ByVal dPrezzo4 As Decimal, ByVal stredCodvalu4 As String, _
             ByVal dDaQuant4 As Decimal, _
             ByVal dAQuant4 As Decimal, _
             ByVal dPerqta4 As Decimal, _
             ByVal strUnmis4 As String, _
             ByVal dPrezzo5 As Decimal, ByVal stredCodvalu5 As String, _
             ByVal dDaQuant5 As Decimal, _
             ByVal dAQuant5 As Decimal, _
             ByVal dPerqta5 As Decimal, _
             ByVal strUnmis5 As String, _
             ByVal dFase As Decimal, ByVal stredCodling As String, _
             ByVal strPrzNet1 As String, ByVal strPrzNet2 As String, ByVal strPrzNet3 As String, ByVal strPrzNet4 As String, ByVal strPrzNet5 As String, _
             ByVal lIITTListsar As Integer, ByVal strAr_note As String, ByVal strAr_descr As String, ByVal strAr_desint As String, ByVal strAr_unmis As String, ByVal strEdConto As String, _
             ByVal lCoddest As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            Dim objOutParameter As Object = Nothing
            ' Position in this list matches the parameter order; a custom implementation reading
            ' the list by index depends on it, and lCoddest is last.
            Dim arParameters As New ArrayList({strDitta, lIITtstli, lProg, strAr_codart, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dDaQuantsc, dAQuantsc, strUnmissc, dSc1_2, dSc2_2, dSc3_2, dSc4_2, dSc5_2, dSc6_2, dDaQuantsc_2, dAQuantsc_2, strUnmissc_2, dSc1_3, dSc2_3, dSc3_3, dSc4_3, dSc5_3, dSc6_3, dDaQuantsc_3, dAQuantsc_3, strUnmissc_3, dSc1_4, dSc2_4, dSc3_4, dSc4_4, dSc5_4, dSc6_4, dDaQuantsc_4, dAQuantsc_4, _
                                                   strUnmissc_4, dPrezzo1, stredCodvalu1, dDaQuant1, dAQuant1, dPerqta1, strUnmis1, dPrezzo2, stredCodvalu2, dDaQuant2, dAQuant2, dPerqta2, strUnmis2, dPrezzo3, stredCodvalu3, dDaQuant3, dAQuant3, dPerqta3, strUnmis3, dPrezzo4, stredCodvalu4, dDaQuant4, dAQuant4, dPerqta4, strUnmis4, dPrezzo5, stredCodvalu5, dDaQuant5, _
                                                   dAQuant5, dPerqta5, strUnmis5, dFase, stredCodling, strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5, lIITTListsar, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, lCoddest})

            ' If the hook handles the call nothing is inserted here and its result is returned as
            ' Boolean through Option Strict Off conversion.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                Return objOutParameter
            End If

            ' Column order in the INSERT must match the value order below exactly. Discount values
            ' go through CDblSQL, unit and net-price flags through CStrSQL, and currency codes,
            ' language code and account arrive as strings converted by NTSCInt into bare numbers.
            ' sta_fase is written with CDblSQL from a Decimal.
            strSQL = "INSERT INTO TTSTLI (codditt, instid, sta_progr, sta_codart, sta_scont1, sta_scont2, sta_scont3, sta_scont4," & _
                     " sta_scont5, sta_scont6, sta_scdaquant, sta_scaquant, sta_scunmis, sta_scont1_2," & _
                     " sta_scont2_2, sta_scont3_2, sta_scont4_2, sta_scont5_2, sta_scont6_2," & _
                     " sta_scdaquant_2, sta_scaquant_2, sta_scunmis_2, sta_scont1_3, sta_scont2_3," & _
                     " sta_scont3_3, sta_scont4_3, sta_scont5_3, sta_scont6_3, sta_scdaquant_3," & _
                     " sta_scaquant_3, sta_scunmis_3, sta_scont1_4, sta_scont2_4, sta_scont3_4," & _
                     " sta_scont4_4, sta_scont5_4, sta_scont6_4, sta_scdaquant_4, sta_scaquant_4," & _
                     " sta_scunmis_4, sta_prz1, sta_codvalu1," & _
                     " sta_daquant1, sta_aquant1, sta_perqta1," & _
                     " sta_unmis1, sta_prz2, sta_codvalu2," & _
                     " sta_daquant2, sta_aquant2, sta_perqta2," & _
                     " sta_unmis2, sta_prz3, sta_codvalu3," & _
                     " sta_daquant3, sta_aquant3, sta_perqta3," & _
                     " sta_unmis3, sta_prz4, sta_codvalu4," & _
                     " sta_daquant4, sta_aquant4, sta_perqta4," & _
                     " sta_unmis4, sta_prz5, sta_codvalu5," & _
                     " sta_daquant5, sta_aquant5, sta_perqta5," & _
                     " sta_unmis5, sta_fase, sta_codling," & _
                     " sta_prznet1, sta_prznet2, sta_prznet3, sta_prznet4, sta_prznet5, sta_conto, sta_coddest) VALUES (" & _
                     CLN__STD.CStrSQL(strDitta) & _
                     ", " & _
                     lIITtstli & _
                     ", " & _
                     lProg & _
                     ", " & _
                     CLN__STD.CStrSQL(strAr_codart) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmissc) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc1_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmissc_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc1_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmissc_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc1_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmissc_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo1) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodvalu1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta1) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo2) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodvalu2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo3) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodvalu3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo4) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodvalu4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo5) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodvalu5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta5) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dFase) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodling) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet1) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet5) & _
                     ", " & _
                     CLN__STD.NTSCInt(CStr(strEdConto)) & _
                     ", " & _
                     lCoddest & ")"

            ' The TTSTLI row is written first and outside the inner Try, so a failure here aborts
            ' the method before TTLISTSAR is touched and is reported with this statement.
            Execute(strSQL)

            ' Notes are trimmed and cut to their first 50 characters before quoting, lsa_flag is
            ' always 'N' and lsa_desfase is always NULL; lsa_fase repeats dFase so the print join
            ' on phase matches the TTSTLI row above.
            strSQL = "INSERT INTO TTLISTSAR (codditt, instid, lsa_codart, lsa_note, lsa_riga," & _
                     " lsa_flag, lsa_descr, lsa_desint, lsa_unmis, lsa_fase, lsa_desfase) VALUES (" & _
                     CLN__STD.CStrSQL(strDitta) & _
                     ", " & _
                     lIITTListsar & _
                     ", " & _
                     CLN__STD.CStrSQL(strAr_codart) & _
                     ", " & _
                     CLN__STD.CStrSQL(Left(Trim(strAr_note), 50)) & _
                     ", " & _
                     lProg & _
                     ", " & _
                     "'N', " & _
                     CLN__STD.CStrSQL(strAr_descr) & _
                     ", " & _
                     CLN__STD.CStrSQL(strAr_desint) & _
                     ", " & _
                     CLN__STD.CStrSQL(strAr_unmis) & _
                     ", " & _
                     CLN__STD.CDblSQL(dFase) & _
                     ", " & _
                     "NULL)"

            ' Calling InsertTemp several times for the same article and phase reaches this second
            ' insert again, and any error it raises is discarded, so the TTSTLI line is kept even
            ' when no new header is stored.
            Try

                Execute(strSQL)

            Catch ex As Exception
                'Eccezione muta: gli errori (es. chiave primaria duplicata) vengono ignorati

            End Try

            ' Reaching here means the TTSTLI row exists; nothing tells the caller whether the
            ' TTLISTSAR insert succeeded.
            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Removes the lines of one TTSTLI instance that carry no discount and no price at all, then
    ''' removes TTLISTSAR headers left without any line. A line with every sta_scont* and sta_prz*
    ''' equal to 0 is dropped; one with a single discount of 5 is kept.
    ''' </summary>
    Public Overridable Function DeleteTemp(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' Every one of the 24 discount columns and all five price columns must be zero for a
            ' row to match, so a value in any one block keeps the line.
            strSQL = "DELETE FROM TTSTLI WHERE instid = " & _
                     lIITtstli & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND sta_scont1 = 0 AND sta_scont2 = 0 AND sta_scont3 = 0" & _
                     " AND sta_scont4 = 0 AND sta_scont5 = 0 AND sta_scont6 = 0" & _
                     " AND sta_scont1_2 = 0 AND sta_scont2_2 = 0 AND sta_scont3_2 = 0" & _
                     " AND sta_scont4_2 = 0 AND sta_scont5_2 = 0 AND sta_scont6_2 = 0" & _
                     " AND sta_scont1_3 = 0 AND sta_scont2_3 = 0 AND sta_scont3_3 = 0" & _
                     " AND sta_scont4_3 = 0 AND sta_scont5_3 = 0 AND sta_scont6_3 = 0" & _
                     " AND sta_scont1_4 = 0 AND sta_scont2_4 = 0 AND sta_scont3_4 = 0" & _
                     " AND sta_scont4_4 = 0 AND sta_scont5_4 = 0 AND sta_scont6_4 = 0" & _
                     " AND sta_prz1 = 0 AND sta_prz2 = 0 AND sta_prz3 = 0" & _
                     " AND sta_prz4 = 0 AND sta_prz5 = 0"

            ' The delete on TTSTLI must run before the TTLISTSAR cleanup, because that cleanup
            ' looks at the lines still present.
            Execute(strSQL)

            ' A header is kept while at least one TTSTLI line of instance lIITtstli has its
            ' article code, whatever the phase. It is removed once the first delete has taken away
            ' all lines for that article.
            strSQL = "DELETE FROM TTLISTSAR WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & _
                     lIITTListsar & _
                     " AND lsa_codart NOT IN (SELECT sta_codart" & _
                     " FROM TTSTLI WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & _
                     lIITtstli & _
                     ")"

            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Reads at most one TTSTLI row of the company, across every instid, ordered by instid and
    ''' sta_progr. An empty table therefore means the company has no temporary label lines at all.
    ''' </summary>
    Public Overridable Function GetTTstli(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT TOP 1 sta_progr FROM TTSTLI WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " ORDER BY instid, sta_progr"

            ds = Me.OpenRecordset(strSQL, , "TTSTLI")

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Counterpart of DeleteTemp: removes lines that have at least one non-zero discount while all
    ''' five prices are zero, then drops TTLISTSAR headers left orphaned. Lines with only zeros
    ''' survive here and are handled by DeleteTemp.
    ''' </summary>
    Public Overridable Function DeleteTempSconti(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' The OR group spans all 24 discount columns, so a single discount such as
            ' sta_scont3_4 = 2 is enough; any non-zero price keeps the line whatever its
            ' discounts.
            strSQL = "DELETE FROM TTSTLI WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & _
                     lIITtstli & _
                     " AND (sta_scont1 <> 0 OR sta_scont2 <> 0 OR sta_scont3 <> 0" & _
                     " OR sta_scont4 <> 0 OR sta_scont5 <> 0 OR sta_scont6 <> 0 OR sta_scont1_2 <> 0" & _
                     " OR sta_scont2_2 <> 0 OR sta_scont3_2 <> 0 OR sta_scont4_2 <> 0" & _
                     " OR sta_scont5_2 <> 0 OR sta_scont6_2 <> 0 OR sta_scont1_3 <> 0" & _
                     " OR sta_scont2_3 <> 0 OR sta_scont3_3 <> 0 OR sta_scont4_3 <> 0" & _
                     " OR sta_scont5_3 <> 0 OR sta_scont6_3 <> 0 OR sta_scont1_4 <> 0" & _
                     " OR sta_scont2_4 <> 0 OR sta_scont3_4 <> 0 OR sta_scont4_4 <> 0" & _
                     " OR sta_scont5_4 <> 0 OR sta_scont6_4 <> 0)" & _
                     " AND sta_prz1 = 0 AND sta_prz2 = 0 AND sta_prz3 = 0" & _
                     " AND sta_prz4 = 0 AND sta_prz5 = 0"

            Execute(strSQL)

            ' Same orphan rule as in DeleteTemp: it must run after the delete above so that it
            ' sees the reduced TTSTLI contents.
            strSQL = "DELETE FROM TTLISTSAR WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & _
                     lIITTListsar & _
                     " AND lsa_codart NOT IN (SELECT sta_codart" & _
                     " FROM TTSTLI WHERE codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & _
                     lIITtstli & _
                     ")"

            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Copies language-specific article texts from artval into the TTLISTSAR headers of one
    ''' instance. It selects artval rows whose ax_codvalu equals the numeric language code and whose
    ''' article appears among the TTSTLI lines of instance lIITtstli, then updates each header.
    ''' </summary>
    Public Overridable Function ElaboraArtval(ByVal strDitta As String, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer, ByVal stredCodling As String) As Boolean

        'Declaration
        Dim strSQL As String = ""
        Dim dtsTTstli As DataSet = Nothing
        Dim intIndexTTstli As Integer

        'Try
        Try

            ' The join on TTSTLI returns one artval row per matching TTSTLI line, so an article
            ' printed on three lines produces three identical UPDATEs with the same values.
            strSQL = "SELECT artval.* FROM artval INNER JOIN TTSTLI ON artval.codditt = TTSTLI.codditt" & _
                     " AND artval.ax_codart = TTSTLI.sta_codart WHERE TTSTLI.codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND TTSTLI.instid = " & _
                     lIITtstli & _
                     " AND artval.ax_codvalu = " & _
                     CLN__STD.NTSCInt(stredCodling)

            ' The result table is named TTSTLI even though it holds artval columns; the loop below
            ' must address it by that name.
            dtsTTstli = Me.OpenRecordset(strSQL, , "TTSTLI")

            ' An empty result simply skips the loop and the method still returns True.
            For intIndexTTstli = 0 To dtsTTstli.Tables("TTSTLI").Rows.Count - 1

                With dtsTTstli.Tables("TTSTLI").Rows(intIndexTTstli)

                    ' Description and internal description are copied as they are; notes are
                    ' trimmed and cut to 50 characters, the same limit InsertTemp applies to
                    ' lsa_note. Headers are matched on company, instance lIITTListsar and article
                    ' only, so every phase row of that article receives the same texts.
                    strSQL = "UPDATE TTLISTSAR SET lsa_descr = " & _
                             CLN__STD.CStrSQL(.Item("ax_descr")) & _
                             ", " & _
                             "lsa_desint = " & _
                             CLN__STD.CStrSQL(.Item("ax_desint")) & _
                             ", " & _
                             "lsa_note = " & _
                             CLN__STD.CStrSQL(Left(Trim(CLN__STD.NTSCStr(.Item("ax_note"))), 50)) & _
                             " WHERE codditt = " & _
                             CLN__STD.CStrSQL(strDitta) & _
                             " AND instid = " & _
                             lIITTListsar & _
                             " AND lsa_codart = " & _
                             CLN__STD.CStrSQL(.Item("ax_codart"))

                    Execute(strSQL)

                End With

            Next intIndexTTstli

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Existence check for a stored price list: reads at most one listsar row of the company with
    ''' the given code, so the caller tests whether the returned table has rows.
    ''' </summary>
    Public Overridable Function GetListsar(ByVal strDitta As String, ByVal stredCodlsar As String, ByRef ds As DataSet) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT TOP 1 lsa_codlsar FROM listsar WHERE lsa_codlsar = " & _
                     CLN__STD.NTSCInt(stredCodlsar) & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " ORDER BY lsa_codlsar, lsa_riga"

            ds = Me.OpenRecordset(strSQL, , "LISTSAR")

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    Public Overridable Function GetClie(ByVal strDitta As String,
                                        ByVal strWhere As String,
                                        ByRef dttOut As DataTable) As Boolean
        Try
            ' Forwards with bIsCRMUser False, which selects the plain path that lists every
            ' customer and supplier matching the filter, each with destination 0.
            Return GetClie(strDitta, strWhere, dttOut, False)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

    ''' <summary>
    ''' Returns the accounts to print for, as an_conto plus a destination column xx_coddest. The
    ''' shape depends on whether the caller is a CRM user and on the user's supplier permission, and
    ''' on markers inside strWhere that decide which part of the filter applies to suppliers.
    ''' </summary>
    Public Overridable Function GetClie(ByVal strDitta As String,
                                        ByVal strWhere As String,
                                        ByRef dttOut As DataTable,
                                        ByVal bIsCRMUser As Boolean) As Boolean

        ' Stays True unless strWhere starts with "{", in which case suppliers are later filtered
        ' with the full strWhere instead of only its "§" part.
        Dim blnConLeads As Boolean = True

        Dim strSQL As String = ""
        Dim strNotClauseWhere As String = ""
        ' Created up front so the Finally block can clear and dispose it on every path, including
        ' the non-CRM path where it is never filled.
        Dim dttPermessi As New DataTable

        'Try
        Try

            Dim objOutParameter As Object = Nothing
            Dim arParameters As New ArrayList({strDitta, strWhere, dttOut, bIsCRMUser})

            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                ' The ByRef DataTable comes back from position 2 of the parameter list when a
                ' custom implementation handles the call.
                dttOut = arParameters.Item(2)
                Return objOutParameter
            End If

            ' The "{" prefix is a one-character flag: for example "{an_zona = 3" becomes "an_zona
            ' = 3" with blnConLeads False. The remaining text is what every filter below uses.
            If strWhere.Length > 0 Then
                If Left(strWhere, 1) = "{" Then
                    strWhere = Mid(strWhere, 2)
                    blnConLeads = False
                End If
            End If

            If bIsCRMUser Then

                ' Only the first permission row and its opdi_amm value are consulted below.
                dttPermessi = PermessiFornitoriCRM(strDitta)

                ' The leads-only path is taken when the user has no accdito row or its opdi_amm is
                ' "N". Every other value, including blank, grants the combined
                ' customer-and-supplier query.
                If Not (dttPermessi.Rows.Count <> 0 AndAlso CLN__STD.NTSCStr(dttPermessi.Rows(0)("opdi_amm")) <> "N") Then

                    'senza permessi sui fornitori: solo le anagrafiche collegate ai leads
                    strSQL = "SELECT DISTINCT an_conto, le_coddest as xx_coddest FROM anagra" &
                             " INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto" &
                             " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) &
                             " AND an_tipo IN ('C', 'F') " &
                             ComponiWhereStampaWord(strDitta, strWhere)

                    dttOut = Me.OpenRecordset(strSQL)

                Else

                    '------------------------------------------
                    'neutralizziamo destinazione diversa da zero se filtriamo il contocliente
                    If InStr(strWhere, "§", CompareMethod.Binary) > 0 Then
                        ' The supplier filter starts as the text from the first "§" to the end,
                        ' the "§" included. When strWhere contains no "§", strNotClauseWhere stays
                        ' empty.
                        strNotClauseWhere = Mid(strWhere, InStr(strWhere, "§", CompareMethod.Binary))

                        ' The first half cuts before the "§an_tipo = 'C'§" match and the second
                        ' resumes right after "§an_tipo = 'C'", keeping the closing "§". For
                        ' example "X§an_tipo = 'C'§Y" becomes "X§Y", which removes the
                        ' customer-type condition from what suppliers receive.
                        If InStr(strNotClauseWhere, "§an_tipo = 'C'§", CompareMethod.Binary) > 0 Then
                            strNotClauseWhere =
                                Mid(strNotClauseWhere, 1, InStr(strNotClauseWhere, "§an_tipo = 'C'§", CompareMethod.Binary) - 1) &
                                Mid(strNotClauseWhere, InStr(strNotClauseWhere, "§an_tipo = 'C'", CompareMethod.Binary) + ("§an_tipo = 'C'").Length)
                        End If

                        ' Removes a "§le_coddest = 0§" token while keeping its closing "§":
                        ' "X§le_coddest = 0§Y" becomes "X§Y". A "§" left dangling at the end after
                        ' trimming is then cut off.
                        If InStr(strNotClauseWhere, "§le_coddest = 0§", CompareMethod.Binary) > 0 Then
                            strNotClauseWhere =
                                Mid(strNotClauseWhere, 1, InStr(strNotClauseWhere, "§le_coddest = 0§", CompareMethod.Binary) - 1) &
                                Mid(strNotClauseWhere, InStr(strNotClauseWhere, "§le_coddest = 0§", CompareMethod.Binary) + ("§le_coddest = 0§").Length - 1)
                            strNotClauseWhere = strNotClauseWhere.Trim
                            If Right(strNotClauseWhere, 1) = "§" Then strNotClauseWhere = Mid(strNotClauseWhere, 1, strNotClauseWhere.Length - 1)
                        End If

                        ' Handles the token when it is not followed by "§", typically at the end.
                        ' The text resumes one character after the 15-character token, so
                        ' "X§le_coddest = 0" becomes "X", and a trailing "§" is again removed.
                        If InStr(strNotClauseWhere, "§le_coddest = 0", CompareMethod.Binary) > 0 Then
                            strNotClauseWhere =
                                Mid(strNotClauseWhere, 1, InStr(strNotClauseWhere, "§le_coddest = 0", CompareMethod.Binary) - 1) &
                                Mid(strNotClauseWhere, InStr(strNotClauseWhere, "§le_coddest = 0", CompareMethod.Binary) + ("§le_coddest = 0").Length + 1)
                            strNotClauseWhere = strNotClauseWhere.Trim
                            If Right(strNotClauseWhere, 1) = "§" Then strNotClauseWhere = Mid(strNotClauseWhere, 1, strNotClauseWhere.Length - 1)
                        End If

                    End If

                    'clienti collegati ai leads con il filtro, fornitori senza il filtro sulle destinazioni
                    strSQL = "SELECT DISTINCT an_conto, le_coddest as xx_coddest FROM anagra" &
                             " INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto" &
                             " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) &
                             " AND an_tipo = 'C' " &
                             ComponiWhereStampaWord(strDitta, strWhere) &
                             " UNION ALL SELECT DISTINCT an_conto, 0 as xx_coddest FROM anagra" &
                             " WHERE anagra.codditt = " &
                             CLN__STD.CStrSQL(strDitta) &
                             " AND an_tipo = 'F'" &
                             ComponiWhereStampaWord(strDitta, IIf(blnConLeads, strNotClauseWhere, strWhere).ToString)

                    ' Once a clause has been stripped to nothing the translated filter can contain
                    ' an empty " AND () ". Only its first occurrence is cut, keeping the final
                    ' space, so "x AND () y" becomes "x y".
                    If InStr(strSQL, " AND () ", CompareMethod.Binary) > 0 Then
                        strSQL = Mid(strSQL, 1, InStr(strSQL, " AND () ", CompareMethod.Binary) - 1) &
                                 Mid(strSQL, InStr(strSQL, " AND () ", CompareMethod.Binary) + (" AND () ").Length - 1)
                        strSQL = strSQL.Trim
                    End If

                    ' The union returns customers with their lead destinations and suppliers with
                    ' destination 0. Suppliers get strNotClauseWhere when blnConLeads is True and
                    ' the full strWhere when the "{" flag was present.
                    dttOut = Me.OpenRecordset(strSQL)

                End If

            Else

                'cond where senza funzione filtro
                strSQL = "SELECT DISTINCT an_conto, 0 as xx_coddest FROM anagra" &
                         " WHERE anagra.codditt = " &
                         CLN__STD.CStrSQL(strDitta) &
                         " AND an_tipo IN ('C', 'F') " &
                         ComponiWhereStampaWord(strDitta, strWhere)
                ' Without CRM the leads table is not joined at all, so every matching customer or
                ' supplier appears once with xx_coddest 0; AggiungiDestdiv can add destination
                ' rows afterwards.
                dttOut = Me.OpenRecordset(strSQL)

            End If


            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            ' The permission table is released here on success and failure alike; the returned
            ' dttOut is left to the caller.
            dttPermessi.Clear()
            dttPermessi.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Extends the account table from GetClie with one extra row for each account and non-zero
    ''' destination found in listini. Existing rows are kept, so an account listed with destination
    ''' 0 also gains rows such as (101, 2) and (101, 5).
    ''' </summary>
    Public Overridable Function AggiungiDestdiv(ByVal strDitta As String, ByRef dttClie As DataTable) As Boolean

        'Declaration
        Dim drwClie As DataRow
        Dim strSQL As String = ""
        Dim dttListino As New DataTable
        Dim drwListino As DataRow

        'Try
        Try

            ' An empty table returns at once, because the IN list below would otherwise be built
            ' from no values.
            If dttClie.Rows.Count = 0 Then Return True

            strSQL = "SELECT DISTINCT lc_conto, lc_coddest FROM listini " &
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lc_conto <> 0 AND lc_coddest <> 0" &
                        " AND lc_conto IN ("
            ' Accounts equal to 0 are skipped. The IN list is built from the values as text:
            ' accounts 101 and 205 give "lc_conto IN (101,205,".
            For Each drwClie In dttClie.Select("an_conto <> 0")
                strSQL &= CLN__STD.NTSCStr(drwClie.Item("an_conto")) & ","
            Next drwClie

            ' Drops the last character, the trailing comma, before closing the list, turning "IN
            ' (101,205," into "IN (101,205)".
            strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")"

            dttListino = Me.OpenRecordset(strSQL)

            For Each drwListino In dttListino.Rows
                ' The new row fills the first two columns positionally, which in GetClie's result
                ' are an_conto and xx_coddest; a table with a different column order would receive
                ' the values in the wrong fields.
                dttClie.Rows.Add({drwListino.Item("lc_conto"), drwListino.Item("lc_coddest")})
            Next drwListino

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            ' Only Clear is called on dttListino here; the rows already copied into dttClie are
            ' unaffected.
            dttListino.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Oldest overload, without promotion codes or destination. It forwards five zero promotion
    ''' codes and a zero destination straight to the longest overload, bypassing the custom hook of
    ''' the middle overload.
    ''' </summary>
    Public Overridable Function InsertListSes(ByVal strDitta As String, ByVal lSessione As Integer, ByVal strAr_codart As String,
                                              ByVal lClscan As Integer,
                                              ByVal lClscar As Integer,
                                              ByVal dSc1 As Decimal, ByVal dSc2 As Decimal,
                                              ByVal dSc3 As Decimal, ByVal dSc4 As Decimal,
                                              ByVal dSc5 As Decimal, ByVal dSc6 As Decimal,
                                              ByVal dDaQuantsc As Decimal,
                                              ByVal dAQuantsc As Decimal,
                                              ByVal strTiposc As String,
                                              ByVal dtDadatasc As Date,
                                              ByVal dtAdatasc As Date,
                                              ByVal lCodtpro As Integer,
                                              ByVal strNuovoSc As String,
                        ByVal dSc1_2 As Decimal, ByVal dSc2_2 As Decimal,
                        ByVal dSc3_2 As Decimal, ByVal dSc4_2 As Decimal,
                        ByVal dSc5_2 As Decimal, ByVal dSc6_2 As Decimal,
                        ByVal dDaQuantsc_2 As Decimal,
                        ByVal dAQuantsc_2 As Decimal,
                        ByVal strTiposc_2 As String,
                        ByVal dtDadatasc_2 As Date,
                        ByVal dtAdatasc_2 As Date,
                        ByVal lCodtpro_2 As Integer,
                        ByVal strNuovoSc_2 As String,
                        ByVal dSc1_3 As Decimal, ByVal dSc2_3 As Decimal,
                        ByVal dSc3_3 As Decimal, ByVal dSc4_3 As Decimal,
                        ByVal dSc5_3 As Decimal, ByVal dSc6_3 As Decimal,
                        ByVal dDaQuantsc_3 As Decimal,
                        ByVal dAQuantsc_3 As Decimal,
                        ByVal strTiposc_3 As String,
                        ByVal dtDadatasc_3 As Date,
                        ByVal dtAdatasc_3 As Date,
                        ByVal lCodtpro_3 As Integer,
                        ByVal strNuovoSc_3 As String,
                        ByVal dSc1_4 As Decimal, ByVal dSc2_4 As Decimal,
                        ByVal dSc3_4 As Decimal, ByVal dSc4_4 As Decimal,
                        ByVal dSc5_4 As Decimal, ByVal dSc6_4 As Decimal,
                        ByVal dDaQuantsc_4 As Decimal,
                        ByVal dAQuantsc_4 As Decimal,
                        ByVal strTiposc_4 As String,
                        ByVal dtDadatasc_4 As Date,
                        ByVal dtAdatasc_4 As Date,
                        ByVal lCodtpro_4 As Integer,
                        ByVal strNuovoSc_4 As String,
                        ByVal lListino1 As Integer,
                        ByVal dtDadata1 As Date,
                        ByVal dtAdata1 As Date,
                        ByVal strTipo1 As String,
                        ByVal lCodlavo1 As Integer,
                        ByVal dPrezzo1 As Decimal,
                        ByVal dDaQuant1 As Decimal,
                        ByVal dAQuant1 As Decimal,
                        ByVal strUnmis1 As String,
                        ByVal lCodValu1 As Integer,
                        ByVal lProgr1 As Integer,
                        ByVal lListino2 As Integer,
                        ByVal dtDadata2 As Date,
                        ByVal dtAdata2 As Date,
                        ByVal strTipo2 As String,
                        ByVal lCodlavo2 As Integer,
                        ByVal dPrezzo2 As Decimal,
                        ByVal dDaQuant2 As Decimal,
                        ByVal dAQuant2 As Decimal,
                        ByVal strUnmis2 As String,
                        ByVal lCodValu2 As Integer,
                        ByVal lProgr2 As Integer,
                        ByVal lListino3 As Integer,
                        ByVal dtDadata3 As Date,
                        ByVal dtAdata3 As Date,
                        ByVal strTipo3 As String,
                        ByVal lCodlavo3 As Integer,
                        ByVal dPrezzo3 As Decimal,
                        ByVal dDaQuant3 As Decimal,
                        ByVal dAQuant3 As Decimal,
                        ByVal strUnmis3 As String,
                        ByVal lCodValu3 As Integer,
                        ByVal lProgr3 As Integer,
                        ByVal lListino4 As Integer,
                        ByVal dtDadata4 As Date,
                        ByVal dtAdata4 As Date,
                        ByVal strTipo4 As String,
                        ByVal lCodlavo4 As Integer,
                        ByVal dPrezzo4 As Decimal,
                        ByVal dDaQuant4 As Decimal,
                        ByVal dAQuant4 As Decimal,
                        ByVal strUnmis4 As String,
                        ByVal lCodValu4 As Integer,
                        ByVal lProgr4 As Integer,
                        ByVal lListino5 As Integer,
                        ByVal dtDadata5 As Date,
                        ByVal dtAdata5 As Date,
                        ByVal strTipo5 As String,
                        ByVal lCodlavo5 As Integer,
                        ByVal dPrezzo5 As Decimal,
                        ByVal dDaQuant5 As Decimal,
                        ByVal dAQuant5 As Decimal,
                        ByVal strUnmis5 As String,
                        ByVal lCodValu5 As Integer,
                        ByVal lProgr5 As Integer,
                        ByVal dFase As Decimal,
                        ByVal stredCodling As String,
                        ByVal dPerqta As Decimal,
                        ByVal strPrzNet1 As String, ByVal strPrzNet2 As String, ByVal strPrzNet3 As String, ByVal strPrzNet4 As String, ByVal strPrzNet5 As String,
                        ByVal strAr_note As String, ByVal strAr_descr As String, ByVal strAr_desint As String, ByVal strAr_unmis As String, ByVal strEdConto As String) As Boolean

        Try

            Return InsertListSes(strDitta, lSessione, strAr_codart, lClscan, lClscar, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dDaQuantsc, dAQuantsc, strTiposc, dtDadatasc, dtAdatasc, lCodtpro, strNuovoSc, dSc1_2, dSc2_2, dSc3_2, dSc4_2, dSc5_2, dSc6_2, dDaQuantsc_2, dAQuantsc_2, strTiposc_2, dtDadatasc_2, dtAdatasc_2, lCodtpro_2, strNuovoSc_2, dSc1_3, dSc2_3, dSc3_3, dSc4_3, dSc5_3, dSc6_3, dDaQuantsc_3, dAQuantsc_3, strTiposc_3, dtDadatasc_3, dtAdatasc_3, lCodtpro_3, strNuovoSc_3, dSc1_4, dSc2_4, dSc3_4, dSc4_4, dSc5_4, dSc6_4, dDaQuantsc_4, dAQuantsc_4, strTiposc_4, dtDadatasc_4, dtAdatasc_4, lCodtpro_4, strNuovoSc_4, lListino1, dtDadata1, dtAdata1, strTipo1, lCodlavo1, dPrezzo1, dDaQuant1, dAQuant1, strUnmis1, lCodValu1, lProgr1, lListino2, dtDadata2, dtAdata2, strTipo2, lCodlavo2, dPrezzo2, dDaQuant2, dAQuant2, strUnmis2, lCodValu2, lProgr2, lListino3, dtDadata3, dtAdata3, strTipo3, lCodlavo3, dPrezzo3, dDaQuant3, dAQuant3, strUnmis3, lCodValu3, lProgr3, lListino4, dtDadata4, dtAdata4, strTipo4, lCodlavo4, dPrezzo4, dDaQuant4, dAQuant4, strUnmis4, lCodValu4, lProgr4, lListino5, dtDadata5, dtAdata5, strTipo5, lCodlavo5, dPrezzo5, dDaQuant5, dAQuant5, strUnmis5, lCodValu5, lProgr5, dFase, stredCodling, dPerqta, strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, 0, 0, 0, 0, 0, 0)


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Middle overload, with promotion codes but no destination. It offers the call to its own
    ''' custom hook, then forwards to the longest overload with lCoddest 0, where the hook is
    ''' offered again under that overload's signature.
    ''' </summary>
    Public Overridable Function InsertListSes(ByVal strDitta As String, ByVal lSessione As Integer, ByVal strAr_codart As String,
                                              ByVal lClscan As Integer,
                                              ByVal lClscar As Integer,
                                              ByVal dSc1 As Decimal, ByVal dSc2 As Decimal,
                                              ByVal dSc3 As Decimal, ByVal dSc4 As Decimal,
                                              ByVal dSc5 As Decimal, ByVal dSc6 As Decimal,
                                              ByVal dDaQuantsc As Decimal,
                                              ByVal dAQuantsc As Decimal,
                                              ByVal strTiposc As String,
                                              ByVal dtDadatasc As Date,
                                              ByVal dtAdatasc As Date,
                                              ByVal lCodtpro As Integer,
                                              ByVal strNuovoSc As String,
                        ByVal dSc1_2 As Decimal, ByVal dSc2_2 As Decimal,
                        ByVal dSc3_2 As Decimal, ByVal dSc4_2 As Decimal,
                        ByVal dSc5_2 As Decimal, ByVal dSc6_2 As Decimal,
                        ByVal dDaQuantsc_2 As Decimal,
                        ByVal dAQuantsc_2 As Decimal,
                        ByVal strTiposc_2 As String,
                        ByVal dtDadatasc_2 As Date,
                        ByVal dtAdatasc_2 As Date,
                        ByVal lCodtpro_2 As Integer,
                        ByVal strNuovoSc_2 As String,
                        ByVal dSc1_3 As Decimal, ByVal dSc2_3 As Decimal,
                        ByVal dSc3_3 As Decimal, ByVal dSc4_3 As Decimal,
                        ByVal dSc5_3 As Decimal, ByVal dSc6_3 As Decimal,
                        ByVal dDaQuantsc_3 As Decimal,
                        ByVal dAQuantsc_3 As Decimal,
                        ByVal strTiposc_3 As String,
                        ByVal dtDadatasc_3 As Date,
                        ByVal dtAdatasc_3 As Date,
                        ByVal lCodtpro_3 As Integer,
                        ByVal strNuovoSc_3 As String,
                        ByVal dSc1_4 As Decimal, ByVal dSc2_4 As Decimal,
                        ByVal dSc3_4 As Decimal, ByVal dSc4_4 As Decimal,
                        ByVal dSc5_4 As Decimal, ByVal dSc6_4 As Decimal,
                        ByVal dDaQuantsc_4 As Decimal,
                        ByVal dAQuantsc_4 As Decimal,
                        ByVal strTiposc_4 As String,
                        ByVal dtDadatasc_4 As Date,
                        ByVal dtAdatasc_4 As Date,
                        ByVal lCodtpro_4 As Integer,
                        ByVal strNuovoSc_4 As String,
                        ByVal lListino1 As Integer,
                        ByVal dtDadata1 As Date,
                        ByVal dtAdata1 As Date,
                        ByVal strTipo1 As String,
                        ByVal lCodlavo1 As Integer,
                        ByVal dPrezzo1 As Decimal,
                        ByVal dDaQuant1 As Decimal,
                        ByVal dAQuant1 As Decimal,
                        ByVal strUnmis1 As String,
                        ByVal lCodValu1 As Integer,
                        ByVal lProgr1 As Integer,
                        ByVal lListino2 As Integer,
                        ByVal dtDadata2 As Date,
                        ByVal dtAdata2 As Date,
                        ByVal strTipo2 As String,
                        ByVal lCodlavo2 As Integer,
                        ByVal dPrezzo2 As Decimal,
                        ByVal dDaQuant2 As Decimal,
                        ByVal dAQuant2 As Decimal,
                        ByVal strUnmis2 As String,
                        ByVal lCodValu2 As Integer,
                        ByVal lProgr2 As Integer,
                        ByVal lListino3 As Integer,
                        ByVal dtDadata3 As Date,
                        ByVal dtAdata3 As Date,
                        ByVal strTipo3 As String,
                        ByVal lCodlavo3 As Integer,
                        ByVal dPrezzo3 As Decimal,
                        ByVal dDaQuant3 As Decimal,
                        ByVal dAQuant3 As Decimal,
                        ByVal strUnmis3 As String,
                        ByVal lCodValu3 As Integer,
                        ByVal lProgr3 As Integer,
                        ByVal lListino4 As Integer,
                        ByVal dtDadata4 As Date,
                        ByVal dtAdata4 As Date,
                        ByVal strTipo4 As String,
                        ByVal lCodlavo4 As Integer,
                        ByVal dPrezzo4 As Decimal,
                        ByVal dDaQuant4 As Decimal,
                        ByVal dAQuant4 As Decimal,
                        ByVal strUnmis4 As String,
                        ByVal lCodValu4 As Integer,
                        ByVal lProgr4 As Integer,
                        ByVal lListino5 As Integer,
                        ByVal dtDadata5 As Date,
                        ByVal dtAdata5 As Date,
                        ByVal strTipo5 As String,
                        ByVal lCodlavo5 As Integer,
                        ByVal dPrezzo5 As Decimal,
                        ByVal dDaQuant5 As Decimal,
                        ByVal dAQuant5 As Decimal,
                        ByVal strUnmis5 As String,
                        ByVal lCodValu5 As Integer,
                        ByVal lProgr5 As Integer,
                        ByVal dFase As Decimal,
                        ByVal stredCodling As String,
                        ByVal dPerqta As Decimal,
                        ByVal strPrzNet1 As String, ByVal strPrzNet2 As String, ByVal strPrzNet3 As String, ByVal strPrzNet4 As String, ByVal strPrzNet5 As String,
                        ByVal strAr_note As String, ByVal strAr_descr As String, ByVal strAr_desint As String, ByVal strAr_unmis As String, ByVal strEdConto As String,
                        ByVal nCodpromo1 As Integer, ByVal nCodpromo2 As Integer, ByVal nCodpromo3 As Integer, ByVal nCodpromo4 As Integer, ByVal nCodpromo5 As Integer) As Boolean

        Try

            Dim objOutParameter As Object = Nothing
            ' Order must match the parameters of this overload, ending with the five promotion
            ' codes; a custom implementation depends on these positions.
            Dim arParameters As New ArrayList({strDitta, lSessione, strAr_codart, lClscan, lClscar, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dDaQuantsc, dAQuantsc, strTiposc, dtDadatasc, dtAdatasc, lCodtpro, strNuovoSc, dSc1_2, dSc2_2, dSc3_2, dSc4_2, dSc5_2, dSc6_2, dDaQuantsc_2, dAQuantsc_2, strTiposc_2, dtDadatasc_2, dtAdatasc_2, lCodtpro_2, strNuovoSc_2, dSc1_3, dSc2_3, dSc3_3, dSc4_3, dSc5_3, dSc6_3, dDaQuantsc_3, dAQuantsc_3, strTiposc_3, _
                                                   dtDadatasc_3, dtAdatasc_3, lCodtpro_3, strNuovoSc_3, dSc1_4, dSc2_4, dSc3_4, dSc4_4, dSc5_4, dSc6_4, dDaQuantsc_4, dAQuantsc_4, strTiposc_4, dtDadatasc_4, dtAdatasc_4, lCodtpro_4, strNuovoSc_4, lListino1, dtDadata1, dtAdata1, strTipo1, lCodlavo1, dPrezzo1, dDaQuant1, dAQuant1, strUnmis1, lCodValu1, lProgr1, lListino2, dtDadata2, dtAdata2, strTipo2, lCodlavo2, dPrezzo2, _
                                                   dDaQuant2, dAQuant2, strUnmis2, lCodValu2, lProgr2, lListino3, dtDadata3, dtAdata3, strTipo3, lCodlavo3, dPrezzo3, dDaQuant3, dAQuant3, strUnmis3, lCodValu3, lProgr3, lListino4, dtDadata4, dtAdata4, strTipo4, lCodlavo4, dPrezzo4, dDaQuant4, dAQuant4, strUnmis4, lCodValu4, lProgr4, lListino5, dtDadata5, dtAdata5, strTipo5, lCodlavo5, dPrezzo5, dDaQuant5, dAQuant5, strUnmis5, lCodValu5, lProgr5, dFase, stredCodling, dPerqta, _
                                                   strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, nCodpromo1, nCodpromo2, nCodpromo3, nCodpromo4, nCodpromo5})

            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                Return objOutParameter
            End If

            ' Forwards every argument in order and appends 0 as the destination.
            Return InsertListSes(strDitta, lSessione, strAr_codart, lClscan, lClscar, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dDaQuantsc, dAQuantsc, strTiposc, dtDadatasc, dtAdatasc, lCodtpro, strNuovoSc, dSc1_2, dSc2_2, dSc3_2, dSc4_2, dSc5_2, dSc6_2, dDaQuantsc_2, dAQuantsc_2, strTiposc_2, dtDadatasc_2, dtAdatasc_2, lCodtpro_2, strNuovoSc_2, dSc1_3, dSc2_3, dSc3_3, dSc4_3, dSc5_3, dSc6_3, dDaQuantsc_3, dAQuantsc_3, strTiposc_3, dtDadatasc_3, dtAdatasc_3, lCodtpro_3, strNuovoSc_3, dSc1_4, dSc2_4, dSc3_4, dSc4_4, dSc5_4, dSc6_4, dDaQuantsc_4, dAQuantsc_4, strTiposc_4, dtDadatasc_4, dtAdatasc_4, lCodtpro_4, strNuovoSc_4, lListino1, dtDadata1, dtAdata1, strTipo1, lCodlavo1, dPrezzo1, dDaQuant1, dAQuant1, strUnmis1, lCodValu1, lProgr1, lListino2, dtDadata2, dtAdata2, strTipo2, lCodlavo2, dPrezzo2, dDaQuant2, dAQuant2, strUnmis2, lCodValu2, lProgr2, lListino3, dtDadata3, dtAdata3, strTipo3, lCodlavo3, dPrezzo3, dDaQuant3, dAQuant3, strUnmis3, lCodValu3, lProgr3, lListino4, dtDadata4, dtAdata4, strTipo4, lCodlavo4, dPrezzo4, dDaQuant4, dAQuant4, strUnmis4, lCodValu4, lProgr4, lListino5, dtDadata5, dtAdata5, strTipo5, lCodlavo5, dPrezzo5, dDaQuant5, dAQuant5, strUnmis5, lCodValu5, lProgr5, dFase, stredCodling, dPerqta, strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, nCodpromo1, nCodpromo2, nCodpromo3, nCodpromo4, nCodpromo5, 0)

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function
    ''' <summary>
    ''' Writes one price-list session row into listses for the current user. The row carries four
    ''' discount blocks, each with validity dates, promotion type and new-discount flag, and five
    ''' price blocks with list number, dates, type, processing code, currency and progressive. It
    ''' also holds phase, language, quantity factor, net-price flags, account, promotion codes and
    ''' destination.
    ''' </summary>
    Public Overridable Function InsertListSes(ByVal strDitta As String, ByVal lSessione As Integer, ByVal strAr_codart As String,
        ByVal lClscan As Integer,
        ByVal lClscar As Integer,
        ByVal dSc1 As Decimal, ByVal dSc2 As Decimal,
        ByVal dSc3 As Decimal, ByVal dSc4 As Decimal,
        ByVal dSc5 As Decimal, ByVal dSc6 As Decimal,
        ByVal dDaQuantsc As Decimal,
        ByVal dAQuantsc As Decimal,
        ByVal strTiposc As String,
        ByVal dtDadatasc As Date,
        ByVal dtAdatasc As Date,
        ByVal lCodtpro As Integer,
        ByVal strNuovoSc As String,
        ByVal dSc1_2 As Decimal, ByVal dSc2_2 As Decimal,
        ByVal dSc3_2 As Decimal, ByVal dSc4_2 As Decimal,
        ByVal dSc5_2 As Decimal, ByVal dSc6_2 As Decimal,
        ByVal dDaQuantsc_2 As Decimal,
        ByVal dAQuantsc_2 As Decimal,
        ByVal strTiposc_2 As String,
        ByVal dtDadatasc_2 As Date,
        ByVal dtAdatasc_2 As Date,
        ByVal lCodtpro_2 As Integer,
        ByVal strNuovoSc_2 As String,
        ByVal dSc1_3 As Decimal, ByVal dSc2_3 As Decimal,
        ByVal dSc3_3 As Decimal, ByVal dSc4_3 As Decimal,
        ByVal dSc5_3 As Decimal, ByVal dSc6_3 As Decimal,
        ByVal dDaQuantsc_3 As Decimal,
        ByVal dAQuantsc_3 As Decimal,
        ByVal strTiposc_3 As String,
        ByVal dtDadatasc_3 As Date,
        ByVal dtAdatasc_3 As Date,
        ByVal lCodtpro_3 As Integer,
        ByVal strNuovoSc_3 As String,
        ByVal dSc1_4 As Decimal, ByVal dSc2_4 As Decimal,
        ByVal dSc3_4 As Decimal, ByVal dSc4_4 As Decimal,
        ByVal dSc5_4 As Decimal, ByVal dSc6_4 As Decimal,
        ByVal dDaQuantsc_4 As Decimal,
        ByVal dAQuantsc_4 As Decimal,
        ByVal strTiposc_4 As String,
        ByVal dtDadatasc_4 As Date,
        ByVal dtAdatasc_4 As Date,
        ByVal lCodtpro_4 As Integer,
        ByVal strNuovoSc_4 As String,
        ByVal lListino1 As Integer,
        ByVal dtDadata1 As Date,
        ByVal dtAdata1 As Date,
        ByVal strTipo1 As String,
        ByVal lCodlavo1 As Integer,
        ByVal dPrezzo1 As Decimal,
        ByVal dDaQuant1 As Decimal,
        ByVal dAQuant1 As Decimal,
        ByVal strUnmis1 As String,
        ByVal lCodValu1 As Integer,
        ByVal lProgr1 As Integer,
        ByVal lListino2 As Integer,
        ByVal dtDadata2 As Date,
        ByVal dtAdata2 As Date,
        ByVal strTipo2 As String,
        ByVal lCodlavo2 As Integer,
        ByVal dPrezzo2 As Decimal,
        ByVal dDaQuant2 As Decimal,
        ByVal dAQuant2 As Decimal,
        ByVal strUnmis2 As String,
        ByVal lCodValu2 As Integer,
        ByVal lProgr2 As Integer,
        ByVal lListino3 As Integer,
        ByVal dtDadata3 As Date,
        ByVal dtAdata3 As Date,
        ByVal strTipo3 As String,
        ByVal lCodlavo3 As Integer,
        ByVal dPrezzo3 As Decimal,
        ByVal dDaQuant3 As Decimal,
        ByVal dAQuant3 As Decimal,
        ByVal strUnmis3 As String,
        ByVal lCodValu3 As Integer,
        ByVal lProgr3 As Integer,
        ByVal lListino4 As Integer,
        ByVal dtDadata4 As Date,
        ByVal dtAdata4 As Date,
        ByVal strTipo4 As String,
        ByVal lCodlavo4 As Integer,
        ByVal dPrezzo4 As Decimal,
        ByVal dDaQuant4 As Decimal,
        ByVal dAQuant4 As Decimal,
        ByVal strUnmis4 As String,
        ByVal lCodValu4 As Integer,
        ByVal lProgr4 As Integer,
        ByVal lListino5 As Integer,
        ByVal dtDadata5 As Date,
        ByVal dtAdata5 As Date,
        ByVal strTipo5 As String,
        ByVal lCodlavo5 As Integer,
        ByVal dPrezzo5 As Decimal,
        ByVal dDaQuant5 As Decimal,
        ByVal dAQuant5 As Decimal,
        ByVal strUnmis5 As String,
        ByVal lCodValu5 As Integer,
        ByVal lProgr5 As Integer,
        ByVal dFase As Decimal,
        ByVal stredCodling As String,
        ByVal dPerqta As Decimal,
        ByVal strPrzNet1 As String, ByVal strPrzNet2 As String, ByVal strPrzNet3 As String, ByVal strPrzNet4 As String, ByVal strPrzNet5 As String,
        ByVal strAr_note As String, ByVal strAr_descr As String, ByVal strAr_desint As String, ByVal strAr_unmis As String, ByVal strEdConto As String,
        ByVal nCodpromo1 As Integer, ByVal nCodpromo2 As Integer, ByVal nCodpromo3 As Integer, ByVal nCodpromo4 As Integer, ByVal nCodpromo5 As Integer, ByVal lCoddest As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            Dim objOutParameter As Object = Nothing
            Dim arParameters As New ArrayList({strDitta, lSessione, strAr_codart, lClscan, lClscar, dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dDaQuantsc, dAQuantsc, strTiposc, dtDadatasc, dtAdatasc, lCodtpro, strNuovoSc, dSc1_2, dSc2_2, dSc3_2, dSc4_2, dSc5_2, dSc6_2, dDaQuantsc_2, dAQuantsc_2, strTiposc_2, dtDadatasc_2, dtAdatasc_2, lCodtpro_2, strNuovoSc_2, dSc1_3, dSc2_3, dSc3_3, dSc4_3, dSc5_3, dSc6_3, dDaQuantsc_3, dAQuantsc_3, strTiposc_3, _
                                                   dtDadatasc_3, dtAdatasc_3, lCodtpro_3, strNuovoSc_3, dSc1_4, dSc2_4, dSc3_4, dSc4_4, dSc5_4, dSc6_4, dDaQuantsc_4, dAQuantsc_4, strTiposc_4, dtDadatasc_4, dtAdatasc_4, lCodtpro_4, strNuovoSc_4, lListino1, dtDadata1, dtAdata1, strTipo1, lCodlavo1, dPrezzo1, dDaQuant1, dAQuant1, strUnmis1, lCodValu1, lProgr1, lListino2, dtDadata2, dtAdata2, strTipo2, lCodlavo2, dPrezzo2, _
                                                   dDaQuant2, dAQuant2, strUnmis2, lCodValu2, lProgr2, lListino3, dtDadata3, dtAdata3, strTipo3, lCodlavo3, dPrezzo3, dDaQuant3, dAQuant3, strUnmis3, lCodValu3, lProgr3, lListino4, dtDadata4, dtAdata4, strTipo4, lCodlavo4, dPrezzo4, dDaQuant4, dAQuant4, strUnmis4, lCodValu4, lProgr4, lListino5, dtDadata5, dtAdata5, strTipo5, lCodlavo5, dPrezzo5, dDaQuant5, dAQuant5, strUnmis5, lCodValu5, lProgr5, dFase, stredCodling, dPerqta, _
                                                   strPrzNet1, strPrzNet2, strPrzNet3, strPrzNet4, strPrzNet5, strAr_note, strAr_descr, strAr_desint, strAr_unmis, strEdConto, nCodpromo1, nCodpromo2, nCodpromo3, nCodpromo4, nCodpromo5, lCoddest})

            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                Return objOutParameter
            End If

            ' Column and value order must correspond one to one. ls_opnome is the current user
            ' name and not a parameter, so sessions are separated per user; every discount and
            ' price uses its own CDblSQL or CDataSQL call.
            strSQL = "INSERT INTO listses (codditt, ls_opnome, ls_sessione, ls_codart, " & _
                     " ls_scont1, ls_scont2, ls_scont3, ls_scont4, ls_scont5, ls_scont6, ls_scdaquant, ls_scaquant, " & _
                     " ls_tiposc, ls_dadatasc, ls_adatasc, ls_codtpro, ls_clscan, ls_clscar, ls_nuovosc, " & _
                     " ls_scont1_2, ls_scont2_2, ls_scont3_2, ls_scont4_2, ls_scont5_2, ls_scont6_2, ls_scdaquant_2, ls_scaquant_2, " & _
                     " ls_tiposc_2, ls_dadatasc_2, ls_adatasc_2, ls_codtpro_2, ls_nuovosc_2, " & _
                     " ls_scont1_3, ls_scont2_3, ls_scont3_3, ls_scont4_3, ls_scont5_3, ls_scont6_3, ls_scdaquant_3, ls_scaquant_3, " & _
                     " ls_tiposc_3, ls_dadatasc_3, ls_adatasc_3, ls_codtpro_3, ls_nuovosc_3, " & _
                     " ls_scont1_4, ls_scont2_4, ls_scont3_4, ls_scont4_4, ls_scont5_4, ls_scont6_4, ls_scdaquant_4, ls_scaquant_4, " & _
                     " ls_tiposc_4, ls_dadatasc_4, ls_adatasc_4, ls_codtpro_4, ls_nuovosc_4, " & _
                     " ls_progr1, ls_listino1, ls_dadata1, ls_adata1, ls_tipo1, ls_codlavo1," & _
                     " ls_prz1, ls_codvalu1, ls_daquant1, ls_aquant1, ls_unmis1," & _
                     " ls_progr2, ls_listino2, ls_dadata2, ls_adata2, ls_tipo2, ls_codlavo2," & _
                     " ls_prz2, ls_codvalu2, ls_daquant2, ls_aquant2, ls_unmis2," & _
                     " ls_progr3, ls_listino3, ls_dadata3, ls_adata3, ls_tipo3, ls_codlavo3," & _
                     " ls_prz3, ls_codvalu3, ls_daquant3, ls_aquant3, ls_unmis3," & _
                     " ls_progr4, ls_listino4, ls_dadata4, ls_adata4, ls_tipo4, ls_codlavo4," & _
                     " ls_prz4, ls_codvalu4, ls_daquant4, ls_aquant4, ls_unmis4," & _
                     " ls_progr5, ls_listino5, ls_dadata5, ls_adata5, ls_tipo5, ls_codlavo5," & _
                     " ls_prz5, ls_codvalu5, ls_daquant5, ls_aquant5, ls_unmis5," & _
                     " ls_fase, ls_codling, ls_perqta," & _
                     " ls_prznet1, ls_prznet2, ls_prznet3, ls_prznet4, ls_prznet5, ls_conto," & _
                     " ls_modificato1, ls_modificato2, ls_modificato3, ls_modificato4, ls_modificato5, " & _
                     " ls_modificatosc, ls_modificatosc_2, ls_modificatosc_3, ls_modificatosc_4, ls_ultagg, ls_dtorsync, ls_codpromo1, ls_codpromo2, ls_codpromo3, ls_codpromo4, ls_codpromo5, ls_coddest) VALUES (" & _
                     CLN__STD.CStrSQL(strDitta) & _
                     ", " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & _
                     ", " & _
                     lSessione & _
                     ", " & _
                     CLN__STD.CStrSQL(strAr_codart) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc) & _
                     ", " & _
                     CLN__STD.CStrSQL(IIf(strTiposc = "P", "A", strTiposc).ToString) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadatasc) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdatasc) & _
                     ", " & _
                     lCodtpro & _
                     ", " & _
                     lClscan & _
                     "," & _
                     lClscar & _
                     ", " & _
                     CLN__STD.CStrSQL(strNuovoSc) & _
                     "," & _
                     CLN__STD.CDblSQL(dSc1_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_2) & _
                     ", " & _
                     CLN__STD.CStrSQL(IIf(strTiposc_2 = "P", "A", strTiposc_2).ToString) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadatasc_2) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdatasc_2) & _
                     ", " & _
                     lCodtpro_2 & _
                     ", " & _
                     CLN__STD.CStrSQL(strNuovoSc_2) & _
                     "," & _
                     CLN__STD.CDblSQL(dSc1_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_3) & _
                     ", " & _
                     CLN__STD.CStrSQL(IIf(strTiposc_3 = "P", "A", strTiposc_3).ToString) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadatasc_3) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdatasc_3) & _
                     ", " & _
                     lCodtpro_3 & _
                     ", " & _
                     CLN__STD.CStrSQL(strNuovoSc_3) & _
                     "," & _
                     CLN__STD.CDblSQL(dSc1_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc2_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc3_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc4_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc5_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dSc6_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuantsc_4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuantsc_4) & _
                     ", " & _
                     CLN__STD.CStrSQL(IIf(strTiposc_4 = "P", "A", strTiposc_4).ToString) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadatasc_4) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdatasc_4) & _
                     ", " & _
                     lCodtpro_4 & _
                     ", " & _
                     CLN__STD.CStrSQL(strNuovoSc_4) & _
                     "," & _
                     lProgr1 & _
                     ", " & _
                     lListino1 & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadata1) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdata1) & _
                     ", " & _
                     CLN__STD.CStrSQL(strTipo1) & _
                     ", " & _
                     lCodlavo1 & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo1) & _
                     ", " & _
                     lCodValu1 & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant1) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant1) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis1) & _
                     ", " & _
                     lProgr2 & _
                     ", " & _
                     lListino2 & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadata2) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdata2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strTipo2) & _
                     ", " & _
                     lCodlavo2 & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo2) & _
                     ", " & _
                     lCodValu2 & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant2) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis2) & _
                     ", " & _
                     lProgr3 & _
                     ", " & _
                     lListino3 & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadata3) & _
                     ", " & _
                      CLN__STD.CDataSQL(dtAdata3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strTipo3) & _
                     ", " & _
                     lCodlavo3 & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo3) & _
                     ", " & _
                     lCodValu3 & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant3) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis3) & _
                     ", " & _
                     lProgr4 & _
                     ", " & _
                     lListino4 & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadata4) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdata4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strTipo4) & _
                     ", " & _
                     lCodlavo4 & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo4) & _
                     ", " & _
                     lCodValu4 & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant4) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis4) & _
                     ", " & _
                     lProgr5 & _
                     ", " & _
                     lListino5 & _
                     ", " & _
                     CLN__STD.CDataSQL(dtDadata5) & _
                     ", " & _
                     CLN__STD.CDataSQL(dtAdata5) & _
                     ", " & _
                     CLN__STD.CStrSQL(strTipo5) & _
                     ", " & _
                     lCodlavo5 & _
                     ", " & _
                     CLN__STD.CDblSQL(dPrezzo5) & _
                     ", " & _
                     lCodValu5 & _
                     ", " & _
                     CLN__STD.CDblSQL(dDaQuant5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dAQuant5) & _
                     ", " & _
                     CLN__STD.CStrSQL(strUnmis5) & _
                     ", " & _
                     CLN__STD.CDblSQL(dFase) & _
                     ", " & _
                     CLN__STD.NTSCInt(stredCodling) & _
                     ", " & _
                     CLN__STD.CDblSQL(dPerqta) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet1) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet2) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet3) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet4) & _
                     ", " & _
                     CLN__STD.CStrSQL(strPrzNet5) & _
                     ", " & _
                     CLN__STD.NTSCInt(CStr(strEdConto)) & _
                     ",'N', 'N', 'N', 'N', 'N', 'N', 'N', 'N', 'N', " & _
                     CLN__STD.CDataOraSQL(Now) & _
                     ", " & _
                     CLN__STD.CDataOraSQL(Now) & _
                     ", " & _
                     nCodpromo1 & _
                     ", " & _
                     nCodpromo2 & _
                     ", " & _
                     nCodpromo3 & _
                     ", " & _
                     nCodpromo4 & _
                     ", " & _
                     nCodpromo5 & _
                     ", " & _
                     lCoddest & ")"


            ' The nine ls_modificato flags start as 'N', and ls_ultagg and ls_dtorsync both
            ' receive the current date and time. CheckSyncSconti later compares against
            ' ls_dtorsync, so only changes made in the source tables after this insert are
            ' detected.
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Clears, for the current user and company, the rows of session 1 that carry no discount and
    ''' no price. Session 1 is fixed in the SQL whatever number InsertListSes was called with.
    ''' </summary>
    Public Overridable Function DeleteListSes(ByVal strDitta As String) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' All 24 discount columns and all five price columns must be zero, the same rule
            ' DeleteTemp applies to TTSTLI.
            strSQL = "DELETE FROM listses WHERE ls_opnome = " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND ls_sessione = 1 " & _
                     " AND ls_scont1 = 0 AND ls_scont2 = 0 AND ls_scont3 = 0" & _
                     " AND ls_scont4 = 0 AND ls_scont5 = 0 AND ls_scont6 = 0" & _
                     " AND ls_scont1_2 = 0 AND ls_scont2_2 = 0 AND ls_scont3_2 = 0" & _
                     " AND ls_scont4_2 = 0 AND ls_scont5_2 = 0 AND ls_scont6_2 = 0" & _
                     " AND ls_scont1_3 = 0 AND ls_scont2_3 = 0 AND ls_scont3_3 = 0" & _
                     " AND ls_scont4_3 = 0 AND ls_scont5_3 = 0 AND ls_scont6_3 = 0" & _
                     " AND ls_scont1_4 = 0 AND ls_scont2_4 = 0 AND ls_scont3_4 = 0" & _
                     " AND ls_scont4_4 = 0 AND ls_scont5_4 = 0 AND ls_scont6_4 = 0" & _
                     " AND ls_prz1 = 0 AND ls_prz2 = 0 AND ls_prz3 = 0" & _
                     " AND ls_prz4 = 0 AND ls_prz5 = 0"

            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Existence check on session 1 of the current user: at most one row is read, so the caller
    ''' tests whether the returned table is empty. The result table is named TTSTLI although it
    ''' comes from listses.
    ''' </summary>
    Public Overridable Function GetListSes(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT TOP 1 ls_opnome FROM listses WHERE ls_opnome = " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND ls_sessione = 1 "

            ds = Me.OpenRecordset(strSQL, , "TTSTLI")

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Removes session-1 rows of the current user that have at least one non-zero discount while
    ''' all five prices are zero, mirroring DeleteTempSconti on TTSTLI.
    ''' </summary>
    Public Overridable Function DeleteListSesSconti(ByVal strDitta As String) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "DELETE FROM listses WHERE ls_opnome = " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND ls_sessione = 1 " & _
                     " AND (ls_scont1 <> 0 OR ls_scont2 <> 0 OR ls_scont3 <> 0" & _
                     " OR ls_scont4 <> 0 OR ls_scont5 <> 0 OR ls_scont6 <> 0" & _
                     " OR ls_scont1_2 <> 0 OR ls_scont2_2 <> 0 OR ls_scont3_2 <> 0 OR ls_scont4_2 <> 0" & _
                     " OR ls_scont5_2 <> 0 OR ls_scont6_2 <> 0 OR ls_scont1_3 <> 0 OR ls_scont2_3 <> 0" & _
                     " OR ls_scont3_3 <> 0 OR ls_scont4_3 <> 0 OR ls_scont5_3 <> 0 OR ls_scont6_3 <> 0" & _
                     " OR ls_scont1_4 <> 0 OR ls_scont2_4 <> 0 OR ls_scont3_4 <> 0 OR ls_scont4_4 <> 0" & _
                     " OR ls_scont5_4 <> 0 OR ls_scont6_4 <> 0)" & _
                     " AND ls_prz1 = 0 AND ls_prz2 = 0 AND ls_prz3 = 0" & _
                     " AND ls_prz4 = 0 AND ls_prz5 = 0"

            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Empties session 1 of the current user for the company regardless of content, unlike
    ''' DeleteListSes and DeleteListSesSconti which remove only rows matching their value rules.
    ''' </summary>
    Public Overridable Function CancellaListSes(ByVal strDitta As String) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "DELETE FROM listses WHERE ls_opnome = " & _
                     CLN__STD.CStrSQL(oApp.User.Nome) & _
                     " AND codditt = " & _
                     CLN__STD.CStrSQL(strDitta) & _
                     " AND ls_sessione = 1 "

            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Returns every accdito row for the current user and company; callers such as GetClie look
    ''' only at opdi_amm of the first row and treat an empty table as no permission.
    ''' </summary>
    Public Overridable Function PermessiFornitoriCRM(ByVal strDitta As String) As DataTable

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT opdi_amm FROM accdito " &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND opdi_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome)

            Return Me.OpenRecordset(strSQL)

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Reports whether account lConto is linked to a lead whose destination is 0.
    ''' </summary>
    Public Overridable Function PermessiClientiCRM(ByVal strDitta As String, ByVal lConto As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""
        Dim dttOut As DataTable

        'Try
        Try

            ' The condition 0 = leads.le_coddest sits in the join, so leads with other
            ' destinations never count; any number of matches yields True.
            strSQL = "SELECT an_conto FROM anagra" &
                     " INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto AND 0 = leads.le_coddest" &
                     " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND an_conto = " & lConto

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Convenience form that discards the price-list number. Its local 0 is passed by reference and
    ''' overwritten by the full overload.
    ''' </summary>
    Public Overridable Function RitornaClasseScontoAnagra(ByVal strDitta As String, ByVal lConto As Integer) As Integer

        'Try
        Try

            Return RitornaClasseScontoAnagra(strDitta, lConto, 0)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Returns the account's discount class an_clascon and sets nListino to its an_listino. It
    ''' returns 0 and leaves nListino at 0 when the account does not exist.
    ''' </summary>
    Public Overridable Function RitornaClasseScontoAnagra(ByVal strDitta As String, ByVal lConto As Integer, ByRef nListino As Integer) As Integer

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        'Try
        Try

            ' Reset before anything else so that, on a missing account or an error, the caller
            ' never keeps the value it passed in.
            nListino = 0

            Dim objOutParameter As Object = Nothing
            Dim arParameters As New ArrayList({strDitta, lConto, nListino})

            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod(), arParameters, objOutParameter) Then
                ' After a custom call, the price list is read back from position 2 of the
                ' parameter list and both values go through NTSCInt.
                nListino = CLN__STD.NTSCInt(arParameters.Item(2))
                Return CLN__STD.NTSCInt(objOutParameter)
            End If

            strSQL = "SELECT an_clascon, an_listino FROM anagra" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND an_conto = " & lConto

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return 0
            End If

            ' Only the first row is read; codditt plus an_conto is expected to identify one
            ' account.
            nListino = CLN__STD.NTSCInt(dttOut.Rows(0)("an_listino"))
            Return CLN__STD.NTSCInt(dttOut.Rows(0)("an_clascon"))

        Catch ex As Exception
            ' The error is logged through GestError and not rethrown, so the function falls out of
            ' the Catch and returns the Integer default 0, with nListino still 0.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns the article's ar_perqta as Decimal. It returns 0 when the article is missing, and
    ''' also when an error occurs, since the Catch only logs and the function then yields the
    ''' Decimal default.
    ''' </summary>
    Public Overridable Function RitornaPerqtaArticolo(ByVal strDitta As String, ByVal strCodart As String) As Decimal

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT ar_perqta FROM artico" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND ar_codart = " & CLN__STD.CStrSQL(strCodart)

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return 0
            End If

            Return CLN__STD.NTSCDec(dttOut.Rows(0)("ar_perqta"))

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Reports whether account lConto has at least one listini row valid on strDatagg, meaning
    ''' lc_datagg on or before it and lc_datscad on or after it, both bounds inclusive.
    ''' </summary>
    Public Overridable Function ListinoEsistentePerConto(ByVal strDitta As String, ByVal lConto As Integer, ByVal strDatagg As String) As Boolean

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        'Try
        Try

            ' The date string is formatted by CDataSQL for both bounds; ORDER BY lc_progr together
            ' with TOP 1 only decides which single row is read.
            strSQL = "SELECT TOP 1 lc_progr FROM listini" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND lc_conto = " & lConto &
                     " AND lc_datagg <= " & CLN__STD.CDataSQL(strDatagg) &
                     " AND lc_datscad >= " & CLN__STD.CDataSQL(strDatagg) &
                     " ORDER BY lc_progr"

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' On an error the failure is logged and the function returns the Boolean default
            ' False, so callers cannot tell an error from "no price list".
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Same inclusive-date test as ListinoEsistentePerConto, applied to the sconti table for
    ''' account lConto. On an error it again logs and returns False.
    ''' </summary>
    Public Overridable Function ScontiEsistentiPerConto(ByVal strDitta As String, ByVal lConto As Integer, ByVal strDatagg As String) As Boolean

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT TOP 1 so_conto FROM sconti" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND so_conto = " & lConto &
                     " AND so_datagg <= " & CLN__STD.CDataSQL(strDatagg) &
                     " AND so_datscad >= " & CLN__STD.CDataSQL(strDatagg) &
                     " ORDER BY codditt, so_codart, so_conto, so_clscan, so_clscar, so_datagg, so_codtpro, so_daquant, so_fase"

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Reports whether listini has an entry valid on strDatagg for the article, optionally
    ''' restricted to one account. For variant-managed articles the check is made on the code under
    ''' which their prices are stored instead of on the code passed in.
    ''' </summary>
    Public Overridable Function ListinoEsistentePerArticolo(ByVal strDitta As String, ByVal lConto As Integer, ByVal strCodart As String, ByVal strDatagg As String) As Boolean

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""
        Dim strAppoggio As String = ""
        Dim strTmp As String = ""

        'Try
        Try

            ' -- Verifico se sto passando il codice radice o meno
            strSQL = "SELECT ar_gesvar, ar_prevar, ar_codroot, ar_codvar1, ar_codvar2" &
                     " FROM artico " &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     "  AND ar_codart = " & CLN__STD.CStrSQL(strCodart)

            ' The first row is read without a row-count check: an unknown article code makes
            ' Rows(0) throw, which lands in the Catch and the function returns False.
            dttOut = Me.OpenRecordset(strSQL)

            ' ar_gesvar 'S' marks a variant article. ar_prevar "N" looks prices up on the root
            ' alone, and "1" on the root followed by the first variant, so root "ABC" with
            ' ar_codvar1 "01" gives "ABC01". Any other value keeps the code passed in.
            If CLN__STD.NTSCStr(dttOut.Rows(0)("ar_gesvar")).ToUpper = "S" Then
                strTmp = CLN__STD.NTSCStr(dttOut.Rows(0)("ar_prevar"))

                If strTmp = "N" Then
                    strAppoggio = CLN__STD.NTSCStr(dttOut.Rows(0)("ar_codroot"))

                ElseIf strTmp = "1" Then
                    strAppoggio = CLN__STD.NTSCStr(dttOut.Rows(0)("ar_codroot")) & CLN__STD.NTSCStr(dttOut.Rows(0)("ar_codvar1"))

                Else
                    strAppoggio = strCodart

                End If

            Else
                strAppoggio = strCodart

            End If

            ' An lConto of 0 adds no account condition, so any account's price list for that code
            ' counts.
            strSQL = "SELECT TOP 1 lc_progr FROM listini" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND lc_codart = " & CLN__STD.CStrSQL(strAppoggio) &
                     " AND lc_datagg <= " & CLN__STD.CDataSQL(strDatagg) &
                     " AND lc_datscad >= " & CLN__STD.CDataSQL(strDatagg) &
                     IIf(lConto <> 0, " AND lc_conto = " & lConto, "").ToString &
                     " ORDER BY lc_progr"

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Same date and optional account test as ListinoEsistentePerArticolo, but on sconti and with
    ''' the article code used exactly as passed, without resolving a variant root. On an error it
    ''' logs and returns False.
    ''' </summary>
    Public Overridable Function ScontiEsistentiPerArticolo(ByVal strDitta As String, ByVal lConto As Integer, ByVal strCodart As String, ByVal strDatagg As String) As Boolean

        'Declaration
        Dim dttOut As New DataTable
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT TOP 1 so_conto FROM sconti" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND so_codart = " & CLN__STD.CStrSQL(strCodart) &
                     " AND so_datagg <= " & CLN__STD.CDataSQL(strDatagg) &
                     " AND so_datscad >= " & CLN__STD.CDataSQL(strDatagg) &
                     IIf(lConto <> 0, " AND so_conto = " & lConto, "").ToString &
                     " ORDER BY codditt, so_codart, so_conto, so_clscan, so_clscar, so_datagg, so_codtpro, so_daquant, so_fase"

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Copies one listses session of the current user into TTSTLI instance lIITtstli. It returns
    ''' False when the session is empty or when an error occurs, and writes no TTLISTSAR rows, so
    ''' headers must be inserted separately, for example through InsertTTLISTSAR, before
    ''' GetQueryStampaWord can join them.
    ''' </summary>
    Public Overridable Function RiempiTTSTLIDaLISTSES(ByVal strDitta As String, ByVal lSessione As Integer, ByVal lIITtstli As Integer, ByVal lIITTListsar As Integer) As Boolean

        'Declaration
        Dim strSQL = ""
        Dim dttOut As New DataTable
        Dim strColonne As String = ""

        ' The column list drives the INSERT below, and the values are concatenated in exactly this
        ' order. Adding a column means inserting its value at the same position; sta_coddest is
        ' not part of the copy.
        strColonne = "codditt, instid, sta_progr, sta_codart, sta_scont1, sta_scont2, sta_scont3, sta_scont4, sta_scont5, sta_scont6, sta_scdaquant, sta_scaquant, sta_scunmis, sta_prz1, sta_codvalu1, sta_daquant1, sta_aquant1, sta_perqta1, sta_unmis1, sta_prz2, sta_codvalu2, sta_daquant2, sta_aquant2, sta_perqta2, sta_unmis2, sta_prz3, sta_codvalu3, sta_daquant3, sta_aquant3, sta_perqta3, sta_unmis3, sta_prz4, sta_codvalu4, sta_daquant4, sta_aquant4, sta_perqta4, sta_unmis4, sta_fase, sta_codling, sta_prznet1, sta_prznet2, sta_prznet3, sta_prznet4, sta_scont1_2, sta_scont2_2, sta_scont3_2, sta_scont4_2, sta_scont5_2, sta_scont6_2, sta_scdaquant_2, sta_scaquant_2, sta_scunmis_2, sta_scont1_3, sta_scont2_3, sta_scont3_3, sta_scont4_3, sta_scont5_3, sta_scont6_3, sta_scdaquant_3, sta_scaquant_3, sta_scunmis_3, sta_scont1_4, sta_scont2_4, sta_scont3_4, sta_scont4_4, sta_scont5_4, sta_scont6_4, sta_scdaquant_4, sta_scaquant_4, sta_scunmis_4, sta_prz5, sta_codvalu5, sta_daquant5, sta_aquant5, sta_perqta5, sta_unmis5, sta_prznet5, sta_conto"

        'Try
        Try

            strSQL = "SELECT * FROM LISTSES WHERE codditt = " &
                     CLN__STD.CStrSQL(strDitta) &
                     " AND ls_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) &
                     " AND ls_sessione = " & lSessione

            dttOut = Me.OpenRecordset(strSQL)

            ' An empty session returns False before anything is written.
            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            ' sta_progr becomes the position of the row in the result, 1 for the first and n for
            ' the last, not a value stored in listses.
            For intIndex As Integer = 0 To dttOut.Rows.Count - 1

                With dttOut.Rows(intIndex)

                    ' Discount units are written as a single blank and each sta_perqta as the
                    ' literal 1, since listses holds neither; ls_fase and ls_codling pass through
                    ' NTSCInt, prices and discounts through NTSCDec then CDblSQL.
                    strSQL = "INSERT INTO TTSTLI (" & strColonne & ") VALUES (" &
                             CLN__STD.CStrSQL(.Item("codditt")) &
                             ", " & lIITtstli &
                             ", " & intIndex + 1 &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_codart"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont1"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont5"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont6"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scdaquant"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scaquant"))) &
                             ", " & "' ', " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_prz1"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codvalu1")) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_daquant1"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_aquant1"))) &
                             ", " & "1, " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_unmis1"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_prz2"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codvalu2")) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_daquant2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_aquant2"))) &
                             ", " & "1, " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_unmis2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_prz3"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codvalu3")) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_daquant3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_aquant3"))) &
                             ", " & "1, " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_unmis3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_prz4"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codvalu4")) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_daquant4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_aquant4"))) &
                             ", " & "1, " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_unmis4"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_fase")) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codling")) &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_prznet1"))) &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_prznet2"))) &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_prznet3"))) &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_prznet4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont1_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont2_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont3_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont4_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont5_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont6_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scdaquant_2"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scaquant_2"))) &
                             ", " & "' ', " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont1_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont2_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont3_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont4_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont5_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont6_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scdaquant_3"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scaquant_3"))) &
                             ", " & "' ', " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont1_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont2_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont3_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont4_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont5_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scont6_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scdaquant_4"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_scaquant_4"))) &
                             ", " & "' ', " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_prz5"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_codvalu5")) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_daquant5"))) &
                             ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(.Item("ls_aquant5"))) &
                             ", " & "1, " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_unmis5"))) &
                             ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ls_prznet5"))) &
                             ", " & CLN__STD.NTSCInt(.Item("ls_conto")) & ")"

                    ' Each session row becomes its own INSERT; the first failing statement ends
                    ' the loop and the rows already inserted are not removed here.
                    Me.Execute(strSQL)

                End With

            Next intIndex

            Return True

        Catch ex As Exception
            ' Unlike most methods in this class, failures are logged instead of rethrown and
            ' turned into False, so the caller must test the return value.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return False

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Adds one TTLISTSAR header for the article and phase in dtrT, a row shaped like
    ''' GetDataElabora's result with ar_codart and Fase. Texts are copied straight from artico, and
    ''' the header is given the next free line number of the instance.
    ''' </summary>
    Public Overridable Function InsertTTLISTSAR(ByVal strDitta As String, ByVal dtrT As DataRow, ByVal lIITTListsar As Integer) As Boolean

        'Declaration
        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Dim dblRiga As Integer = 1

        'Try
        Try

            strSQL = "SELECT MAX(lsa_riga) AS Riga FROM TTLISTSAR" &
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                     " AND instid = " & lIITTListsar

            dttOut = Me.OpenRecordset(strSQL)

            If dttOut.Rows.Count > 0 Then
                If Not dttOut.Rows(0)("Riga").Equals(System.DBNull.Value) Then
                    dblRiga = CLN__STD.NTSCInt((dttOut.Rows(0)("Riga"))) + 1
                End If
            End If

            dttOut.Clear()
            dttOut.Dispose()

            ' INSERT ... SELECT reads the article from artico, so an unknown ar_codart inserts
            ' nothing and still returns True; notes are cut to 50 characters by SUBSTRING,
            ' matching the limit used elsewhere.
            strSQL = "INSERT INTO TTLISTSAR (codditt, instid, lsa_codart, lsa_note, lsa_riga, lsa_flag, lsa_descr, lsa_desint, lsa_unmis, lsa_fase, lsa_desfase)" &
                     " SELECT codditt, " & lIITTListsar &
                     ", ar_codart, SUBSTRING(ar_note, 1, 50), " & dblRiga & ", 'N', ar_descr, ar_desint, ar_unmis, " & CLN__STD.NTSCInt(dtrT.Item("Fase")) & ", NULL " &
                     " FROM artico WHERE codditt = " &
                     CLN__STD.CStrSQL(strDitta) & " AND ar_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT.Item("ar_codart")))

            Me.Execute(strSQL)

            Return (True)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Loads session lSessione of the current user into dsOut table LISTSES with descriptions of
    ''' account, destination, article, phase, currencies, processing codes, promotions and discount
    ''' classes. It then merges variant rows into their root article, replaces descriptions with
    ''' translated texts where a language is set, and marks the result as unchanged.
    ''' </summary>
    Public Overridable Function GetDataLise(ByVal strDitta As String, ByVal lSessione As Integer, ByRef dsOut As DataSet) As Boolean

        'Declaration
        Dim strSQL As String = ""
        Dim strArtBase As String = ""
        Dim strArt As String = ""
        Dim strDESCART As String = ""
        Dim dttOut As New DataTable

        'Try
        Try

            ' Every listses column comes with joined description columns prefixed xx_. The nine
            ' xx_sync flags are always 'N' here, and ar_codart is carried separately from
            ' ls_codart because ls_codart is rewritten below while ar_codart keeps the real
            ' article code.
            strSQL = "SELECT listses.*, an_descr1 AS xx_desccli, ar_descr AS xx_descart, ar_desint AS xx_desint," &
                     " af_descr AS xx_fase, " &
                     " tablavo1.tb_deslavo AS xx_desclavo1, tabvalu1.tb_desvalu AS xx_descvalu1, " &
                     " tablavo2.tb_deslavo AS xx_desclavo2, tabvalu2.tb_desvalu AS xx_descvalu2, " &
                     " tablavo3.tb_deslavo AS xx_desclavo3, tabvalu3.tb_desvalu AS xx_descvalu3, " &
                     " tablavo4.tb_deslavo AS xx_desclavo4, tabvalu4.tb_desvalu AS xx_descvalu4, " &
                     " tablavo5.tb_deslavo AS xx_desclavo5, tabvalu5.tb_desvalu AS xx_descvalu5, " &
                     " tabtpro1.tb_destpro AS xx_descpromo, tabtpro2.tb_destpro AS xx_descpromo_2, " &
                     " tabtpro3.tb_destpro AS xx_descpromo_3, tabtpro4.tb_destpro AS xx_descpromo_4, " &
                     " tabtpro5.tb_destpro AS xx_descpromo1, tabtpro6.tb_destpro AS xx_descpromo2, " &
                     " tabtpro7.tb_destpro AS xx_descpromo3, tabtpro8.tb_destpro AS xx_descpromo4, " &
                     " tabtpro9.tb_destpro AS xx_descpromo5, " &
                     " tabcscl.tb_descscl AS xx_clscan, tabcsar.tb_descsar AS xx_clscar, " &
                     " 'N' AS xx_sync1, 'N' AS xx_sync2, 'N' AS xx_sync3, 'N' AS xx_sync4, 'N' AS xx_sync5, " &
                     " 'N' AS xx_syncsc, 'N' AS xx_syncsc_2, 'N' AS xx_syncsc_3, 'N' AS xx_syncsc_4, " &
                     " ar_codart, ar_gesvar, ar_prevar, ar_codroot, ar_codvar1, ar_codvar2, ar_codvar3, " &
                     " dd_nomdest as xx_coddest" &
                     " FROM listses LEFT JOIN anagra ON listses.codditt = anagra.codditt AND an_conto = ls_conto " &
                     " LEFT JOIN destdiv ON listses.codditt = destdiv.codditt AND ls_conto = dd_conto AND ls_coddest = dd_coddest" &
                     " LEFT JOIN artico ON listses.codditt = artico.codditt AND ar_codart = ls_codart " &
                     " LEFT JOIN artfasi ON listses.codditt = artfasi.codditt AND af_codart = ls_codart AND af_fase = ls_fase " &
                     " LEFT JOIN tabvalu AS tabvalu1 ON tabvalu1.tb_codvalu = ls_codvalu1 " &
                     " LEFT JOIN tabvalu AS tabvalu2 ON tabvalu2.tb_codvalu = ls_codvalu2 " &
                     " LEFT JOIN tabvalu AS tabvalu3 ON tabvalu3.tb_codvalu = ls_codvalu3 " &
                     " LEFT JOIN tabvalu AS tabvalu4 ON tabvalu4.tb_codvalu = ls_codvalu4 " &
                     " LEFT JOIN tabvalu AS tabvalu5 ON tabvalu5.tb_codvalu = ls_codvalu5 " &
                     " LEFT JOIN tablavo AS tablavo1 ON tablavo1.codditt = listses.codditt AND tablavo1.tb_codlavo = ls_codlavo1 " &
                     " LEFT JOIN tablavo AS tablavo2 ON tablavo2.codditt = listses.codditt AND tablavo2.tb_codlavo = ls_codlavo2 " &
                     " LEFT JOIN tablavo AS tablavo3 ON tablavo3.codditt = listses.codditt AND tablavo3.tb_codlavo = ls_codlavo3 " &
                     " LEFT JOIN tablavo AS tablavo4 ON tablavo4.codditt = listses.codditt AND tablavo4.tb_codlavo = ls_codlavo4 " &
                     " LEFT JOIN tablavo AS tablavo5 ON tablavo5.codditt = listses.codditt AND tablavo5.tb_codlavo = ls_codlavo5 " &
                     " LEFT JOIN tabtpro AS tabtpro1 ON tabtpro1.codditt = listses.codditt AND tabtpro1.tb_codtpro = ls_codtpro " &
                     " LEFT JOIN tabtpro AS tabtpro2 ON tabtpro2.codditt = listses.codditt AND tabtpro2.tb_codtpro = ls_codtpro_2 " &
                     " LEFT JOIN tabtpro AS tabtpro3 ON tabtpro3.codditt = listses.codditt AND tabtpro3.tb_codtpro = ls_codtpro_3 " &
                     " LEFT JOIN tabtpro AS tabtpro4 ON tabtpro4.codditt = listses.codditt AND tabtpro4.tb_codtpro = ls_codtpro_4 " &
                     " LEFT JOIN tabtpro AS tabtpro5 ON tabtpro5.codditt = listses.codditt AND tabtpro5.tb_codtpro = ls_codpromo1 " &
                     " LEFT JOIN tabtpro AS tabtpro6 ON tabtpro6.codditt = listses.codditt AND tabtpro6.tb_codtpro = ls_codpromo2 " &
                     " LEFT JOIN tabtpro AS tabtpro7 ON tabtpro7.codditt = listses.codditt AND tabtpro7.tb_codtpro = ls_codpromo3 " &
                     " LEFT JOIN tabtpro AS tabtpro8 ON tabtpro8.codditt = listses.codditt AND tabtpro8.tb_codtpro = ls_codpromo4 " &
                     " LEFT JOIN tabtpro AS tabtpro9 ON tabtpro9.codditt = listses.codditt AND tabtpro9.tb_codtpro = ls_codpromo5 " &
                     " LEFT JOIN tabcscl ON tabcscl.codditt = listses.codditt AND tb_codcscl = ls_clscan " &
                     " LEFT JOIN tabcsar ON tabcsar.codditt = listses.codditt AND tb_codcsar = ls_clscar " &
                     " WHERE listses.codditt = " &
                     CLN__STD.CStrSQL(strDitta) &
                     " AND ls_sessione = " & lSessione &
                     " AND ls_opnome = " &
                     CLN__STD.CStrSQL(oApp.User.Nome)

            dsOut = Me.OpenRecordset(strSQL, , "LISTSES")

            ' The loop walks variant-managed rows sorted by ar_codart and, within that, by
            ' ar_codroot descending, remembering in strArtBase the root code of the row before.
            ' Only consecutive rows in this order are compared, so two variants of one root
            ' collapse only when they follow each other.
            strArtBase = ""
            strArt = ""

            ' --- Ricerco la radice
            For Each rwRow As DataRow In dsOut.Tables("LISTSES").Select("ar_gesvar = 'S'", "ar_codart, ar_codroot DESC")

                ' ar_prevar "N" maps to the root alone, "1" to root plus first variant, and "S" to
                ' the article itself. For any other value strArt keeps whatever the previous row
                ' left in it.
                Select Case CLN__STD.NTSCStr(rwRow.Item("ar_prevar"))

                    Case "N"
                        strArt = CLN__STD.NTSCStr(rwRow.Item("ar_codroot"))

                    Case "1"
                        strArt = CLN__STD.NTSCStr(rwRow.Item("ar_codroot")) & CLN__STD.NTSCStr(rwRow.Item("ar_codvar1"))

                    Case "S"
                        strArt = CLN__STD.NTSCStr(rwRow.Item("ar_codart"))

                End Select

                ' A row whose resolved code equals the previous one is a further variant of a root
                ' already kept. Rows resolving to an empty code never match, so they are always
                ' kept.
                If strArtBase = strArt And Not strArt = "" Then
                    ' The database delete uses the row's own ls_codart, still the variant code
                    ' because only kept rows are rewritten. It is not restricted by account,
                    ' destination or phase, so every session row of that variant for this user
                    ' goes.
                    strSQL = "DELETE FROM listses " &
                             " WHERE listses.codditt = " &
                             CLN__STD.CStrSQL(strDitta) &
                             " AND ls_sessione = " & lSessione &
                             " AND ls_opnome = " &
                             CLN__STD.CStrSQL(oApp.User.Nome) &
                             " AND ls_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rwRow.Item("ls_codart")))

                    Me.Execute(strSQL)

                    ' Deleting the DataRow as well keeps the loaded table in step with the
                    ' database, and AcceptChanges at the end removes it completely.
                    rwRow.Delete()

                Else

                    ' The first row of each root is kept and relabelled with the root code, so for
                    ' variants "ABC01" and "ABC02" of root "ABC" with ar_prevar "N" one row shown
                    ' as "ABC" remains.
                    rwRow("ls_codart") = strArt

                    ' The article description is refreshed for the new code only when ValCodiceDb
                    ' returns True; otherwise the description loaded for the variant stays.
                    If Me.ValCodiceDb(strArt, strDitta, "ARTICO", "S", strDESCART, Nothing, "", "", "") Then
                        rwRow("xx_descart") = strDESCART
                    End If

                    strArtBase = strArt

                End If

            Next rwRow

            ' Select without a row-state argument returns only current rows, so rows deleted in
            ' the loop above are skipped. The artval lookup uses ls_codart, which for merged
            ' variants is now the root code.
            For Each drwArtval As DataRow In dsOut.Tables("LISTSES").Select("ls_codling <> 0")

                strSQL = "SELECT ax_descr, ax_desint FROM artval" &
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                         " AND ax_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(drwArtval("ls_codart"))) &
                         " AND ax_codvalu = " & CLN__STD.NTSCInt(drwArtval("ls_codling")) &
                         " AND ax_descr IS NOT NULL"

                dttOut = Me.OpenRecordset(strSQL)

                ' Each translated text replaces the loaded one only when it is non-blank after
                ' trimming, so a language row with an empty internal description keeps the
                ' article's own.
                If dttOut.Rows.Count > 0 Then
                    If CLN__STD.NTSCStr(dttOut.Rows(0)("ax_descr")).Trim <> "" Then
                        drwArtval("xx_descart") = CLN__STD.NTSCStr(dttOut.Rows(0)("ax_descr")).Trim
                    End If
                    If CLN__STD.NTSCStr(dttOut.Rows(0)("ax_desint")).Trim <> "" Then
                        drwArtval("xx_desint") = CLN__STD.NTSCStr(dttOut.Rows(0)("ax_desint")).Trim
                    End If
                End If

                dttOut.Clear()
                dttOut.Dispose()

            Next

            ' Accepting every change here makes the rewritten codes, new descriptions and removed
            ' rows the baseline. SaveDataLise, which writes only rows marked Deleted or Modified,
            ' then sees just the user's later edits.
            dsOut.Tables("LISTSES").AcceptChanges()

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        Finally
            dttOut.Clear()
            dttOut.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Writes back user edits made to the LISTSES table loaded by GetDataLise: deleted rows are
    ''' removed from listses first, then modified rows are updated. Rows in the Added state are not
    ''' written, and the DataSet keeps its pending states because AcceptChanges is not called here.
    ''' </summary>
    Public Overridable Function SaveDataLise(ByRef dsIn As DataSet) As Boolean

        'Declaration
        Dim drwRows() As DataRow
        Dim intIndex As Integer
        Dim strSQL As String = ""

        'Try
        Try

            ' Deleted rows can be read only through DataRowVersion.Original, which is why every
            ' key value below asks for that version.
            drwRows = dsIn.Tables("LISTSES").Select("", "", DataViewRowState.Deleted)

            For intIndex = 0 To drwRows.Length - 1

                Try

                    ' The key combines company, user, session, account, destination, article and
                    ' phase. It uses ar_codart rather than ls_codart because GetDataLise may have
                    ' relabelled ls_codart with a variant root that does not exist in the table.
                    strSQL = "DELETE FROM listses WHERE codditt = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("codditt", DataRowVersion.Original)) &
                             " AND ls_opnome = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("ls_opnome", DataRowVersion.Original)) &
                             " AND ls_sessione = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_sessione", DataRowVersion.Original)) &
                             " AND ls_conto = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_conto", DataRowVersion.Original)) &
                             " AND ls_coddest = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_coddest", DataRowVersion.Original)) &
                             " AND ls_codart = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("ar_codart", DataRowVersion.Original)) &
                             " AND ls_fase = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_fase", DataRowVersion.Original))

                    Me.Execute(strSQL)

                Catch ex As Exception
                    'Eccezione muta. Delete acritiche NON devono bloccare il flusso

                End Try

            Next intIndex


            ' ModifiedCurrent returns rows whose current values differ from the baseline set by
            ' AcceptChanges in GetDataLise.
            drwRows = dsIn.Tables("LISTSES").Select("", "", DataViewRowState.ModifiedCurrent)

            For intIndex = 0 To drwRows.Length - 1

                ' The SET list is produced by GetQueryUpdate from the table and the row, given the
                ' "ls_" prefix and "ls_codart". The WHERE clause takes current values and again
                ' matches on ar_codart for the same reason as the delete above.
                strSQL = "UPDATE listses SET " &
                         Me.GetQueryUpdate(dsIn.Tables("LISTSES"), drwRows(intIndex), "ls_", "ls_codart") &
                         " WHERE codditt = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("codditt")) &
                         " AND ls_opnome = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("ls_opnome")) &
                         " AND ls_sessione = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_sessione")) &
                         " AND ls_conto = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_conto")) &
                         " AND ls_coddest = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_coddest")) &
                         " AND ls_codart = " & CLN__STD.CStrSQL(drwRows(intIndex).Item("ar_codart")) &
                         " AND ls_fase = " & CLN__STD.NTSCInt(drwRows(intIndex).Item("ls_fase"))

                Me.Execute(strSQL)

            Next intIndex

            ' An update failure is not swallowed like a delete failure; it stops the loop and is
            ' rethrown, leaving earlier updates in place.
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Fills dttOut with the listini entry lc_progr only if its lc_ultagg is later than dtUltAgg. A
    ''' row means the price list changed after that moment; an empty table means no change or no
    ''' such entry.
    ''' </summary>
    Public Overridable Function CheckSyncListino(ByVal strDitta As String, ByVal lProgr As Integer, ByVal dtUltAgg As Date, ByRef dttOut As DataTable) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT lc_progr FROM listini WHERE codditt = " &
                     CLN__STD.CStrSQL(strDitta) & " AND lc_progr = " & lProgr &
                     " AND lc_ultagg > " & CLN__STD.CDataOraSQL(dtUltAgg)

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Checks whether the sconti row behind one discount block of a listses row changed after the
    ''' row's ls_dtorsync, returning matches in dttOut. strTag picks the block by column suffix: ""
    ''' for the first and "_2" to "_4" for the others, so "_3" reads ls_dadatasc_3, ls_codtpro_3 and
    ''' ls_scdaquant_3.
    ''' </summary>
    Public Overridable Function CheckSyncSconti(ByVal dtrRow As DataRow, ByVal strTag As String, ByRef dttOut As DataTable) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            With dtrRow

                ' The destination condition uses ls_coddest only when ls_conto is non-zero and 0
                ' otherwise, so a row without an account is matched against sconti rows with
                ' destination 0 whatever ls_coddest holds.
                strSQL = "SELECT so_codart FROM sconti WHERE codditt = " &
                     CLN__STD.CStrSQL(.Item("codditt")) &
                     " AND so_codart = " &
                     CLN__STD.CStrSQL(.Item("ls_codart")) &
                     " AND so_conto = " & CLN__STD.NTSCInt(.Item("ls_conto")) &
                     " AND so_coddest = " & IIf(CLN__STD.NTSCInt(.Item("ls_conto")) <> 0, CLN__STD.NTSCInt(.Item("ls_coddest")), 0).ToString &
                     " AND so_clscan = " &
                     CLN__STD.NTSCInt(.Item("ls_clscan")) &
                     " AND so_clscar = " &
                     CLN__STD.NTSCInt(.Item("ls_clscar")) &
                     " AND so_datagg = " &
                     CLN__STD.CDataOraSQL(CLN__STD.NTSCDate(dtrRow.Item("ls_dadatasc" & strTag))) &
                     " AND so_codtpro = " &
                     CLN__STD.NTSCInt(dtrRow.Item("ls_codtpro" & strTag)) &
                     " AND so_daquant = " &
                     CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrRow.Item("ls_scdaquant" & strTag))) &
                     " AND so_fase = " & CLN__STD.NTSCInt(.Item("ls_fase")) &
                     " AND so_ultagg > " & CLN__STD.CDataOraSQL(CLN__STD.NTSCDate(.Item("ls_dtorsync")))

            End With

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Lists the saved filters for the child key strChild that the current user and company may
    ''' see, as columns cod and val.
    ''' </summary>
    Public Overridable Function CaricaFiltri(ByVal strDitta As String, ByVal strChild As String, ByRef dttOut As DataTable) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            ' tb_filtriut blank means visible to all users, 'S' means only users named in
            ' tb_users, and 'N' means everyone except them; tb_filtriditta applies the same rule
            ' to companies through tb_ditte. Spaces are stripped and the list is wrapped in ";",
            ' so "U1; U2" becomes ";U1;U2;" and matches "%;U2;%" but not "%;U;%".
            strSQL = "SELECT tb_codifil AS cod, tb_desifil AS val FROM tabifil " &
                     " WHERE tb_child = " &
                     CLN__STD.CStrSQL(strChild) &
                     " AND (tb_filtriut = ' ' " &
                     " OR (tb_filtriut = 'S' AND ';' + REPLACE(tb_users, ' ', '') + ';' LIKE " &
                     CLN__STD.CStrSQL("%;" & oApp.User.Nome & ";%") & ") " &
                     " OR (tb_filtriut = 'N' AND ';' + REPLACE(tb_users, ' ', '') + ';' NOT LIKE " &
                     CLN__STD.CStrSQL("%;" & oApp.User.Nome & ";%") & ")) " &
                     " AND (tb_filtriditta = ' ' " &
                     " OR (tb_filtriditta = 'S' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' LIKE " &
                     CLN__STD.CStrSQL("%;" & strDitta & ";%") & ") " &
                     " OR (tb_filtriditta = 'N' AND ';' + REPLACE(tb_ditte, ' ', '') + ';' NOT LIKE " &
                     CLN__STD.CStrSQL("%;" & strDitta & ";%") & ")) "

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Reads the stored lines of filter lCod for the given child and form, in mo_ordin order, so
    ''' the caller can rebuild the filter in its saved sequence; an unknown code returns an empty
    ''' table.
    ''' </summary>
    Public Overridable Function LeggiFiltro(ByVal lCod As Integer, ByVal strChild As String, ByVal strForm As String, ByRef dttOut As DataTable) As Boolean

        'Declaration
        Dim strSQL As String = ""

        'Try
        Try

            strSQL = "SELECT movifil.* FROM movifil " &
                     " WHERE mo_codifil = " &
                     lCod & " AND mo_child = " &
                     CLN__STD.CStrSQL(strChild) &
                     " AND mo_form = " &
                     CLN__STD.CStrSQL(strForm) &
                     " ORDER BY mo_ordin"

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

End Class
