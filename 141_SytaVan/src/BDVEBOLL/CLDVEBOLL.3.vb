' Adds read-only lookups to the document class. Each one builds SQL text from a company code and
' document keys (type, year, series, number and sometimes row) and runs it through OpenRecordset.
' Results come back as a Boolean plus a ByRef value or DataTable. ApriDocumento fills one shared
' DataSet through a fixed chain of loader steps, and each step must succeed before the next one
' runs. ApriDocumentoGetOrdSalcon compares the mm_salcon flag on document rows with the flag on
' their linked rows. Every method catches exceptions, passes them to GestErr and then yields
' False, either explicitly or as the Boolean default.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports SytaVan.CLE__CLAS
Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Data Una ditta, Cliente, Anno, Serie e N.documento controlla se esiste un 
    ''' documento di Fatturazione Acconti
    ''' </summary>
    ''' <param name="strDitta">Codice Ditta</param>
    ''' <param name="lProgr">Ritorna il progressivo del documento di acconto</param>
    Public Overridable Function DocumentoPresenteinTabellaACCONTI(ByVal strDitta As String, ByVal dtrR As DataRow, ByRef lProgr As Integer) As Boolean
        ' The key is taken from dtrR's et_tipork, et_anno, et_serie and et_numdoc and matched
        ' against the ac_tm...fatt columns of acconti for strDitta. Text values go through
        ' CStrSQL, while numbers are concatenated as they are.
        Dim strSQL As String = ""
        Dim dttTmp As New DataTable
        Try
            With dtrR
                strSQL = "SELECT ac_progr " & _
                         "FROM acconti " & _
                         "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                         " AND ac_tmtiporkfatt = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " " & _
                         " AND ac_tmannofatt = " & NTSCInt(.Item("et_anno")) & " " & _
                         " AND ac_tmseriefatt = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " " & _
                         " AND ac_tmnumdocfatt = " & NTSCInt(.Item("et_numdoc"))
                dttTmp = Me.OpenRecordset(strSQL)

                ' Only the first returned row is read, and there is no ORDER BY, so if several
                ' acconti rows match, lProgr takes whichever one the database returns first. When
                ' nothing matches or an error occurs, lProgr is not assigned and keeps the
                ' caller's value.
                If dttTmp.Rows.Count > 0 Then
                    lProgr = NTSCInt(dttTmp.Rows(0).Item("ac_progr"))
                    Return True
                End If
            End With

            Return False

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        Finally
            ' Finally runs after either Return and after the Catch. dttTmp is then the table from
            ' OpenRecordset if the query ran, or otherwise the empty table created at declaration.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns True when at least one testmag header of type 'A' or 'D' exists for account lConto
    ''' with tm_flspinc = 'S' and a nonzero tm_speinc. Its date must lie between strDatini and
    ''' strDatfin, and BETWEEN includes both ends. TOP 1 is enough because only existence is tested.
    ''' </summary>
    Public Overridable Function CheckAltriDocNelMese_SpeseIncSoloSuPrimaFatt(ByVal strDitta As String, ByVal lConto As Integer, _
                                                                            ByVal strDatini As String, ByVal strDatfin As String) As Boolean
        Dim strSQL As String = ""
        Dim dttTMP As New DataTable
        Try
            strSQL = "SELECT TOP 1 tm_tipork FROM testmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                     " AND tm_tipork IN ('A', 'D') " & _
                     " AND tm_conto = " & lConto & " " & _
                     " AND tm_datdoc BETWEEN " & CDataSQL(strDatini) & " AND " & CDataSQL(strDatfin) & " " & _
                     " AND tm_flspinc = 'S' " & _
                     " AND tm_speinc <> 0"

            dttTMP = OpenRecordset(strSQL)

            If dttTMP.Rows.Count > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            ' No Return follows GestErr here, so after an exception the function ends with the
            ' Boolean default, False.
            GestErr(ex, Me)
        Finally
            dttTMP.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Passes straight through to the base implementation. The override only wraps it in a local
    ''' handler, so an exception from the base becomes a GestErr call and a False result instead of
    ''' propagating.
    ''' </summary>
    Public Overrides Function ChekEsistenzaFinale(ByVal strDitta As String, ByVal strCodart As String, _
                                                  ByVal nFase As Integer, ByVal nMagaz As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Try
            Return MyBase.ChekEsistenzaFinale(strDitta, strCodart, nFase, nMagaz, dttOut)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try


    End Function

    ''' <summary>
    ''' Searches movcla for a row whose mc_in keys point at this document, and at row lRiga when
    ''' lRiga &gt; 0, but whose mc_ou keys name a different document or row. The Boolean only
    ''' reports that the query ran, so callers must check dttTmp.Rows.Count to learn whether such a
    ''' link exists.
    ''' </summary>
    Public Overridable Function CheckCancelDocRiga_movcla(ByVal strDitta As String, ByVal strTipo As String, _
                                                   ByVal nAnno As Integer, ByVal strSerie As String, _
                                                   ByVal lNumdoc As Integer, ByVal lRiga As Integer, _
                                                   ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT TOP 1 mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga " & _
                     "FROM movcla " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                     " AND mc_intipo = " & CStrSQL(strTipo) & " " & _
                     " AND mc_inanno = " & nAnno & " " & _
                     " AND mc_inserie = " & CStrSQL(strSerie) & " " & _
                     " AND mc_innum = " & lNumdoc & " " & _
                     IIf(lRiga > 0, " AND mc_inriga = " & lRiga & " ", "").ToString & _
                     " AND (mc_outipo <> " & CStrSQL(strTipo) & " " & _
                     " OR mc_ouanno <> " & nAnno & " " & _
                     " OR mc_ouserie <> " & CStrSQL(strSerie) & " " & _
                     " OR mc_ounum <> " & lNumdoc & " " & _
                     (IIf(lRiga > 0, " OR mc_ouriga <> " & lRiga & " ", "").ToString) & ")"

            dttTmp = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Same shape as the movcla check, but run on movmag. It finds movmag rows whose mm_cl keys
    ''' refer to this document (and row, when lRiga &gt; 0) while their own mm_tipork, mm_anno,
    ''' mm_serie, mm_numdoc and mm_riga identify a different document or row. lRiga = 0 again drops
    ''' both row comparisons.
    ''' </summary>
    Public Overridable Function CheckCancelDocRiga_movcla2(ByVal strDitta As String, ByVal strTipo As String, _
                                                           ByVal nAnno As Integer, ByVal strSerie As String, _
                                                           ByVal lNumdoc As Integer, ByVal lRiga As Integer, _
                                                           ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga " & _
                     "FROM movmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                     " AND mm_cltipo = " & CStrSQL(strTipo) & " " & _
                     " AND mm_clanno = " & nAnno & " " & _
                     " AND mm_clserie = " & CStrSQL(strSerie) & " " & _
                     " AND mm_clnum = " & lNumdoc & " " & _
                     IIf(lRiga > 0, " AND mm_clriga = " & lRiga & " ", "").ToString & _
                     " AND (mm_tipork <> " & CStrSQL(strTipo) & " " & _
                     " OR mm_anno <> " & nAnno & " " & _
                     " OR mm_serie <> " & CStrSQL(strSerie) & " " & _
                     " OR mm_numdoc <> " & lNumdoc & " " & _
                     (IIf(lRiga > 0, " OR mm_riga <> " & lRiga & " ", "").ToString) & ")"

            ' True only means the query completed. An empty dttTmp means no other movmag row
            ' references this document through the mm_cl columns.
            dttTmp = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Identical to the previous check except that the incoming reference is read from the mm_cc
    ''' columns instead of mm_cl. The two checks must stay in step if the key layout changes.
    ''' </summary>
    Public Overridable Function CheckCancelDocRiga_movcla3(ByVal strDitta As String, ByVal strTipo As String, _
                                                           ByVal nAnno As Integer, ByVal strSerie As String, _
                                                           ByVal lNumdoc As Integer, ByVal lRiga As Integer, _
                                                           ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga " & _
                     "FROM movmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                     " AND mm_cctipo = " & CStrSQL(strTipo) & " " & _
                     " AND mm_ccanno = " & nAnno & " " & _
                     " AND mm_ccserie = " & CStrSQL(strSerie) & " " & _
                     " AND mm_ccnum = " & lNumdoc & " " & _
                     IIf(lRiga > 0, " AND mm_ccriga = " & lRiga & " ", "").ToString & _
                     " AND (mm_tipork <> " & CStrSQL(strTipo) & " " & _
                     " OR mm_anno <> " & nAnno & " " & _
                     " OR mm_serie <> " & CStrSQL(strSerie) & " " & _
                     " OR mm_numdoc <> " & lNumdoc & " " & _
                     (IIf(lRiga > 0, " OR mm_riga <> " & lRiga & " ", "").ToString) & ")"

            ' As in the other two checks, the caller decides from dttTmp.Rows.Count; the return
            ' value does not carry the answer.
            dttTmp = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Reads the movordtc row that dtrRow points to through its ec_ortipo, ec_oranno, ec_orserie,
    ''' ec_ornum and ec_orriga columns. It returns 24 numbered columns each of mo_quant, mo_quapre
    ''' and mo_quaeva, which is 72 values per row.
    ''' </summary>
    Public Overridable Function TCOOrdiniCollegati(ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            With dtrRow

                ' The company code comes from dtrRow's own codditt column, not from a parameter.
                ' CStrSQL here receives the raw Item objects, whereas other methods first convert
                ' them with NTSCStr.
                strSQL = " SELECT mo_quant01, mo_quant02, mo_quant03, mo_quant04, mo_quant05, mo_quant06, " & _
                         " mo_quant07, mo_quant08, mo_quant09, mo_quant10, mo_quant11, mo_quant12, " & _
                         " mo_quant13, mo_quant14, mo_quant15, mo_quant16, mo_quant17, mo_quant18, " & _
                         " mo_quant19, mo_quant20, mo_quant21, mo_quant22, mo_quant23, mo_quant24, " & _
                         " mo_quapre01, mo_quapre02, mo_quapre03, mo_quapre04, mo_quapre05, mo_quapre06, " & _
                         " mo_quapre07, mo_quapre08, mo_quapre09, mo_quapre10, mo_quapre11, mo_quapre12, " & _
                         " mo_quapre13, mo_quapre14, mo_quapre15, mo_quapre16, mo_quapre17, mo_quapre18, " & _
                         " mo_quapre19, mo_quapre20, mo_quapre21, mo_quapre22, mo_quapre23, mo_quapre24, " & _
                         " mo_quaeva01, mo_quaeva02, mo_quaeva03, mo_quaeva04, mo_quaeva05, mo_quaeva06, " & _
                         " mo_quaeva07, mo_quaeva08, mo_quaeva09, mo_quaeva10, mo_quaeva11, mo_quaeva12, " & _
                         " mo_quaeva13, mo_quaeva14, mo_quaeva15, mo_quaeva16, mo_quaeva17, mo_quaeva18, " & _
                         " mo_quaeva19, mo_quaeva20, mo_quaeva21, mo_quaeva22, mo_quaeva23, mo_quaeva24 " & _
                         "FROM movordtc  " & _
                         "WHERE codditt = " & CStrSQL(.Item("codditt")) & " " & _
                         " AND mo_tipork = " & CStrSQL(.Item("ec_ortipo")) & " " & _
                         " AND mo_anno = " & NTSCInt(.Item("ec_oranno")) & " " & _
                         " AND mo_serie = " & CStrSQL(.Item("ec_orserie")) & " " & _
                         " AND mo_numord = " & NTSCInt(.Item("ec_ornum")) & " " & _
                         " AND mo_riga = " & NTSCInt(.Item("ec_orriga"))

            End With

            ' The key names a single order row, so dttOut normally holds zero or one rows. An
            ' empty table means the referenced order row is not in movordtc.
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Returns every nnmatrics row of account nConto for the company, with no filter on article or
    ''' destination. If the account has none, dttOut is an empty table.
    ''' </summary>
    Public Overridable Function GetParcoMatricoleConto(ByVal strDitta As String, ByVal nConto As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = " select rl_matric, rl_codart, rl_conto, rl_coddest " & _
                     " from nnmatrics " & _
                     " where codditt = " & CStrSQL(strDitta) & " " & _
                     " AND rl_conto = " & nConto

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try


    End Function

    ''' <summary>
    ''' Apre dataset documento
    ''' </summary>
    Public Overridable Function ApriDocumento(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet, ByVal bModTCO As Boolean, ByVal bModPM As Boolean, ByVal nOrdrig As Integer) As Boolean
        ' testmag and movmag are the defaults. Types "W" and ")" switch to testprb and movprb.
        ' Only the TESTMAGC step and the MOVMAG decoding step receive these names; the other steps
        ' get strTipoDoc and decide on their own.
        Dim strTableTestata As String = "testmag"
        Dim strTableRighe As String = "movmag"
        Try
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strTableTestata = "testprb"
                strTableRighe = "movprb"
            End If

            ' The steps run in this fixed order on the same DataSet. The first one that returns
            ' False ends the method with False, and AcceptChanges is then skipped.
            If Not ApriDocumento_LanciaStoredProceduresTESTMAG(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiColonneDecodificaTESTMAG(strDitta, ds) Then
                Return False
            End If


            If Not ApriDocumento_AggiungiTabellaTESTMAGC(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, strTableTestata, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiColonneDecodificaTESTMAGC(strDitta, ds) Then
                Return False
            End If

            If Not ApriDocumento_LanciaStoredProceduresMOVMAG(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, nOrdrig, ds) Then
                Return False
            End If

            ' The production step runs between loading and decoding the rows. It receives bModTCO
            ' and bModPM, as does the TCO step further down.
            If Not ApriDocumentoProd(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds, bModTCO, bModPM) Then
                Return False
            End If


            If Not ApriDocumento_AggiungiColonneDecodificaMOVMAG(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strTableRighe, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiTabellaMOVMATR(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiTabellaMOVCLA(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiTabellaMOVCONA(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If

            If Not ApriDocumentoTCO(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds, bModTCO, bModPM) Then
                Return False
            End If

            ' Of the document keys, only lNumdoc is passed to this step, together with bModPM.
            If Not ApriDocumento_AggiungiTabellaPROESEC(strDitta, bModPM, lNumdoc, ds) Then
                Return False
            End If

            If Not ApriDocumento_AggiungiTabellaSCHETRASP(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If

            ' The result of ApriDataSetAllole is discarded through Call, so a failure there does
            ' not stop loading and the ACCONTI step still runs.
            Call ApriDataSetAllole(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, ds)

            If Not ApriDocumento_AggiungiTabellaACCONTI(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds) Then
                Return False
            End If


            ' AcceptChanges marks every row loaded so far as Unchanged. Only edits made after
            ' opening then appear as Added, Modified or Deleted.
            ds.AcceptChanges()
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Apre i dataset del documento con una stored
    ''' </summary>
    Public Overridable Function ApriDocumentoGetOrdSalcon(ByVal strDitta As String,
                                         ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                         ByRef dttOrdOut As DataTable, ByRef dttNotaOut As DataTable, ByRef dttLavcentOut As DataTable) As Boolean
        Dim strSQL As String = ""
        ' Types "W" and ")" read their rows from movprb instead of movmag, which follows the same
        ' rule as ApriDocumento.
        Dim strTableRighe As String = "movmag"
        Try
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strTableRighe = "movprb"
            End If
            ' Joins the document rows to MOVORD through the mm_or keys and keeps only rows whose
            ' mm_salcon differs from the order's mo_flevas. GROUP BY folds repeated combinations
            ' of row, mm_salcon and mo_flevas into one result row.
            strSQL = "SELECT " & strTableRighe & ".mm_riga, " & strTableRighe & ".mm_salcon, " & _
                     "MOVORD.mo_flevas " & _
                     " FROM " & strTableRighe & " INNER JOIN MOVORD ON " & strTableRighe & ".codditt = MOVORD.codditt " & _
                     " AND " & strTableRighe & ".mm_orriga = MOVORD.mo_riga AND " & strTableRighe & ".mm_ornum = MOVORD.mo_numord " & _
                     " AND " & strTableRighe & ".mm_orserie = MOVORD.mo_serie AND " & strTableRighe & ".mm_oranno = MOVORD.mo_anno " & _
                     " AND " & strTableRighe & ".mm_ortipo = MOVORD.mo_tipork " & _
                     " WHERE " & strTableRighe & ".codditt = " & CStrSQL(strDitta) & _
                     " AND " & strTableRighe & ".mm_tipork = " & CStrSQL(strTipoDoc) & _
                     " AND " & strTableRighe & ".mm_anno = " & nAnno & _
                     " AND " & strTableRighe & ".mm_serie = " & CStrSQL(strSerie) & _
                     " AND " & strTableRighe & ".mm_numdoc = " & lNumdoc & _
                     " AND " & strTableRighe & ".mm_salcon <> MOVORD.mo_flevas " & _
                     " GROUP BY " & strTableRighe & ".mm_riga, " & strTableRighe & ".mm_salcon, " & _
                     "MOVORD.mo_flevas "

            dttOrdOut = OpenRecordset(strSQL)
            ' Runs only when the rows come from movmag. It pairs each MOVMAG row with the movprb
            ' row named by its mm_np keys and keeps the pairs whose mm_salcon differ, returning
            ' the movprb value as xx_salcon. For "W" and ")", dttNotaOut is left as the caller
            ' passed it.
            If strTipoDoc <> "W" AndAlso strTipoDoc <> ")" Then
                strSQL = "SELECT MOVMAG.mm_riga, MOVMAG.mm_salcon, movprb.mm_salcon as xx_salcon FROM MOVMAG INNER JOIN movprb" &
                    " ON MOVMAG.codditt = movprb.codditt  AND MOVMAG.mm_npriga = movprb.mm_riga AND MOVMAG.mm_npnum = movprb." &
                    "mm_numdoc  AND MOVMAG.mm_npserie = movprb.mm_serie AND MOVMAG.mm_npanno = movprb.mm_anno  AND MOVMAG.mm_n" &
                    "ptipo = movprb.mm_tipork  WHERE MOVMAG.codditt = " & CStrSQL(strDitta) & " AND MOVMAG.mm_tipork = " & CStrSQL(strTipoDoc) & " " &
                    "AND MOVMAG.mm_anno = " & nAnno & " AND MOVMAG.mm_serie = " & CStrSQL(strSerie) & " AND MOVMAG.mm_numdoc =" &
                    " " & lNumdoc & " AND MOVMAG.mm_salcon <> movprb.mm_salcon  GROUP BY MOVMAG.mm_riga, MOVMAG.mm_salcon, mo" &
                    "vprb.mm_salcon "
                dttNotaOut = OpenRecordset(strSQL)
            End If
            ' Only for type "T": lavcent rows are compared with the attivit row that matches their
            ' lce_or keys, including the phase. Rows whose lce_flevas differs from at_flevas are
            ' returned. For any other type, dttLavcentOut is not assigned.
            If strTipoDoc = "T" Then
                strSQL = "SELECT lavcent.lce_riga, lavcent.lce_rigaa, lavcent.lce_flevas, attivit.at_flevas " &
                    " FROM lavcent INNER JOIN attivit ON (lavcent.codditt = attivit.codditt) AND " &
                    " (lavcent.lce_orfase = attivit.at_fase) AND (lavcent.lce_orriga = attivit.at_riga) AND " &
                    " (lavcent.lce_ornum = attivit.at_numord) AND (lavcent.lce_orserie = attivit.at_serie) AND " &
                    " (lavcent.lce_oranno = attivit.at_anno) AND (lavcent.lce_ortipo = attivit.at_tipork) " &
                    " WHERE lavcent.codditt = " & CStrSQL(strDitta) &
                    " AND lavcent.lce_tipork = " & CStrSQL(strTipoDoc) &
                    " AND lavcent.lce_anno = " & nAnno &
                    " AND lavcent.lce_serie = " & CStrSQL(strSerie) &
                    " AND lavcent.lce_numdoc = " & lNumdoc &
                    " AND lavcent.lce_flevas <> attivit.at_flevas " &
                    " GROUP BY lavcent.lce_riga, lavcent.lce_rigaa, lavcent.lce_flevas, attivit.at_flevas "

                dttLavcentOut = OpenRecordset(strSQL)
            End If

            ' True means the queries ran. An empty output table means no mismatch was found for
            ' that link.
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

End Class
