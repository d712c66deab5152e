' Decides, for a document already invoiced, whether edits held in memory differ from what is
' stored. Both functions take the edited header row dtrT, read the stored testmag header through
' the caller's connection by company, type, year, series and number, and compare it field by
' field. The first function also matches the edited lines in dttR against the stored movmag lines.
' The second checks commission totals and, when a company option allows, agent codes. True signals
' a difference; False means no difference, a document outside the check, or an error reported
' through GestErr.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN
Imports SytaVan.CLN__CFG
Imports SytaVan.CLD_PNTPRIME
Imports SytaVan.CLE__APP
Imports SytaVan.CLDCOSTEXT
Imports SytaVan.CLDMGDOCU
Imports SytaVan.CLN_RULES
Imports SytaVan.CLN_STAMPA
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing

#End Region

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ''' <summary>
    ''' Returns True as soon as a header field, the line count or a line's values differ from the
    ''' stored document. Returns False when nothing differs or the document is out of scope. Header
    ''' checks run first, so a header difference returns without reading movmag.
    ''' </summary>
    Public Overridable Function VariazioneCampiSpecificiDocumentoFatturato(ByVal dtrT As DataRow, _
                                                                           ByVal dttR As DataTable, _
                                                                           ByRef dbConn As Common.DbConnection) As Boolean

        Dim Sql As String = ""
        ' Holds first the testmag result and then the movmag result; the Finally block clears and
        ' disposes whichever table it holds last.
        Dim dtbPrime As New DataTable


        Try

            With dtrT

                ' A document flagged "N" is never compared, so the answer is False.
                If NTSCStr(.Item("et_flfatt")) = "N" Then Return False

                ' Only types B, M, F and T go on; any other type returns False before any database
                ' read.
                If NTSCStr(.Item("et_tipork")) <> "B" AndAlso _
                    NTSCStr(.Item("et_tipork")) <> "M" AndAlso _
                    NTSCStr(.Item("et_tipork")) <> "F" AndAlso _
                    NTSCStr(.Item("et_tipork")) <> "T" Then Return False


                'Abilitare filtro su FlagRielabInModDocCont
                If Val(GetSettingBusDitt(NTSCStr(.Item("codditt")), _
                                          "BSVEBOLL", _
                                          "OPZIONI", _
                                          ".", _
                                          "AttSempreFlagRielabInModDocCont", _
                                          "0", _
                                          "".PadLeft(1), "0")) <> 0 Then Return True

                ' Key values are embedded with CStrSQL for text and NTSCInt for numbers; the key
                ' selects the one header, and only Rows(0) is used below.
                Sql = "SELECT * FROM testmag " & _
                      "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " " & _
                      "AND tm_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " " & _
                      "AND tm_anno = " & NTSCInt(.Item("et_anno")) & " " & _
                      "AND tm_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " " & _
                      "AND tm_numdoc = " & NTSCInt(.Item("et_numdoc")) & " " & _
                      "ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"

                ' The read goes through the connection passed by reference, so it shares the
                ' caller's connection.
                dtbPrime = OpenRecordset(Sql, , dbConn)

                ' With no stored header there is nothing to compare against, so the result is
                ' False.
                If dtbPrime.Rows.Count = 0 Then Return False

                With dtbPrime.Rows(0)
                    ' Both sides of each pair go through the same NTSC conversion, and one
                    ' mismatch is enough. For example, et_scont1 10 against tm_scont1 5 returns
                    ' True without looking at the lines.
                    If NTSCDate(dtrT("et_datdoc")) <> NTSCDate(.Item("tm_datdoc")) OrElse _
                       NTSCInt(dtrT("et_conto")) <> NTSCInt(.Item("tm_conto")) OrElse _
                       NTSCInt(dtrT("et_coddest")) <> NTSCInt(.Item("tm_coddest")) OrElse _
                       NTSCInt(dtrT("et_codpaga")) <> NTSCInt(.Item("tm_codpaga")) OrElse _
                       NTSCDate(dtrT("et_datapag")) <> NTSCDate(.Item("tm_datapag")) OrElse _
                       NTSCInt(dtrT("et_abi")) <> NTSCInt(.Item("tm_abi")) OrElse _
                       NTSCInt(dtrT("et_cab")) <> NTSCInt(.Item("tm_cab")) OrElse _
                       NTSCInt(dtrT("et_codbanc")) <> NTSCInt(.Item("tm_codbanc")) OrElse _
                       NTSCStr(dtrT("et_cig")) <> NTSCStr(.Item("tm_cig")) OrElse _
                       NTSCStr(dtrT("et_cup")) <> NTSCStr(.Item("tm_cup")) OrElse _
                       NTSCStr(dtrT("et_riferimpa")) <> NTSCStr(.Item("tm_riferimpa")) OrElse _
                       NTSCInt(dtrT("et_contfatt")) <> NTSCInt(.Item("tm_contfatt")) OrElse _
                       NTSCInt(dtrT("et_codese")) <> NTSCInt(.Item("tm_codese")) OrElse _
                       NTSCInt(dtrT("et_codivaspeinc")) <> NTSCInt(.Item("tm_codivaspeinc")) OrElse _
                       NTSCDec(dtrT("et_scont1")) <> NTSCDec(.Item("tm_scont1")) OrElse _
                       NTSCDec(dtrT("et_scont2")) <> NTSCDec(.Item("tm_scont2")) OrElse _
                       NTSCDec(dtrT("et_scopag")) <> NTSCDec(.Item("tm_scopag")) OrElse _
                       NTSCDec(dtrT("et_scopagaf")) <> NTSCDec(.Item("tm_scopagaf")) OrElse _
                       NTSCDec(dtrT("et_pagato")) <> NTSCDec(.Item("tm_pagato")) OrElse _
                       NTSCDec(dtrT("et_pagatov")) <> NTSCDec(.Item("tm_pagatov")) OrElse _
                       NTSCDec(dtrT("et_abbuono")) <> NTSCDec(.Item("tm_abbuono")) OrElse _
                       NTSCDec(dtrT("et_totmerce")) <> NTSCDec(.Item("tm_totmerce")) OrElse _
                       NTSCDec(dtrT("et_totmercev")) <> NTSCDec(.Item("tm_totmercev")) OrElse _
                       NTSCDec(dtrT("et_percomp")) <> NTSCDec(.Item("tm_percomp")) OrElse _
                       NTSCDec(dtrT("et_perrite")) <> NTSCDec(.Item("tm_perrite")) OrElse _
                       NTSCDec(dtrT("et_perenas")) <> NTSCDec(.Item("tm_perenas")) OrElse _
                       NTSCDec(dtrT("et_speinc")) <> NTSCDec(.Item("tm_speinc")) OrElse _
                       NTSCDec(dtrT("et_speincv")) <> NTSCDec(.Item("tm_speincv")) OrElse _
                       NTSCDec(dtrT("et_speacc")) <> NTSCDec(.Item("tm_speacc")) OrElse _
                       NTSCDec(dtrT("et_speaccv")) <> NTSCDec(.Item("tm_speaccv")) OrElse _
                       NTSCDec(dtrT("et_bolli")) <> NTSCDec(.Item("tm_bolli")) OrElse _
                       NTSCDec(dtrT("et_bolliv")) <> NTSCDec(.Item("tm_bolliv")) OrElse _
                       NTSCDec(dtrT("et_speimb")) <> NTSCDec(.Item("tm_speimb")) OrElse _
                       NTSCDec(dtrT("et_speimbv")) <> NTSCDec(.Item("tm_speimbv")) Then
                        Return True
                    End If
                End With

                ' The header table is released before the variable is reused for the line query.
                dtbPrime.Clear() : dtbPrime.Dispose()

                ' Lines come back ordered by mm_riga, but the check below does not depend on their
                ' order.
                Sql = "SELECT * FROM movmag " & _
                      "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " " & _
                      "AND mm_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " " & _
                      "AND mm_anno = " & NTSCInt(.Item("et_anno")) & " " & _
                      "AND mm_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " " & _
                      "AND mm_numdoc = " & NTSCInt(.Item("et_numdoc")) & " " & _
                      "ORDER BY codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"

                dtbPrime = OpenRecordset(Sql, , dbConn)

                ' With no stored lines the result is False, even if dttR holds rows.
                If dtbPrime.Rows.Count = 0 Then Return False

                ' A count difference is a change by itself; for example, 3 stored lines against 4
                ' edited rows returns True.
                If dtbPrime.Rows.Count <> dttR.Rows.Count Then Return True

                With dtbPrime
                    Dim i As Integer = Nothing
                    For i = 0 To .Rows.Count - 1
                        With .Rows(i)
                            ' Each stored line needs at least one dttR row matching all eight
                            ' values. The filter is a DataTable expression, so values are
                            ' formatted with CDblSQL, CStrSQL and CDataSQL. Matching tests
                            ' existence, not pairing: one dttR row can satisfy several stored
                            ' lines.
                            If dttR.Select("ec_valore = " & CDblSQL(NTSCDec(.Item("mm_valore"))) & " " & _
                                           "AND ec_valorev = " & CDblSQL(NTSCDec(.Item("mm_valorev"))) & " " & _
                                           "AND ec_stasino = " & CStrSQL(NTSCStr(.Item("mm_stasino"))) & " " & _
                                           "AND ec_codiva = " & NTSCInt(.Item("mm_codiva")) & " " & _
                                           "AND ec_controp = " & NTSCInt(.Item("mm_controp")) & " " & _
                                           "AND ec_contocontr = " & NTSCInt(.Item("mm_contocontr")) & " " & _
                                           "AND ec_datini = " & CDataSQL(NTSCDate(.Item("mm_datini"))) & " " & _
                                           "AND ec_datfin = " & CDataSQL(NTSCDate(.Item("mm_datfin")))).Length = 0 Then Return True
                        End With
                    Next
                End With

                ' Reached only when the header matched and every stored line found a counterpart.
                Return False

            End With

        Catch ex As Exception

            ' Errors are reported through GestErr and then treated as no difference.
            GestErr(ex, Me, "")

            Return False

        Finally
            ' Runs on every exit, including the early Returns inside the Try.
            dtbPrime.Clear() : dtbPrime.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Compares commission totals, and under a company option agent codes, between the edited
    ''' header and the stored testmag header. Only header fields take part in the comparison.
    ''' </summary>
    Public Overridable Function VariazioneProvvigioniDocumentoFatturato(ByVal dtrT As DataRow, _
                                          ByVal dttR As DataTable, _
                                          ByRef dbConn As Common.DbConnection) As Boolean

        Dim Sql As String = ""

        Try

            ' Only type "B" documents not flagged "N" are checked. For example, a type "F"
            ' document returns False here, while the first function would compare it.
            If NTSCStr(dtrT("et_tipork")) <> "B" OrElse _
               NTSCStr(dtrT("et_flfatt")) = "N" Then Return False

            With dtrT

                ' The multi-line literal keeps its line breaks, which SQL treats as whitespace.
                ' Key values are formatted as in the first function.
                Sql = String.Format("SELECT * FROM testmag WHERE codditt = {0}
                               AND tm_tipork = {1} AND tm_anno = {2}
                               AND tm_serie = {3} AND tm_numdoc = {4}",
                               CStrSQL(NTSCStr(.Item("codditt"))), _
                               CStrSQL(NTSCStr(.Item("et_tipork"))), NTSCInt(.Item("et_anno")), _
                               CStrSQL(NTSCStr(.Item("et_serie"))), NTSCInt(.Item("et_numdoc")))

                Dim dttPrime As DataTable = OpenRecordset(Sql, , dbConn)

                ' With no stored header the result is False.
                If dttPrime.Rows.Count = 0 Then Return False

                With dttPrime.Rows(0)

                    ' All ten commission totals are compared pairwise; any mismatch returns True
                    ' before the company option is read.
                    If NTSCDec(dtrT("et_totprov")) <> NTSCDec(.Item("tm_totprov")) OrElse _
                       NTSCDec(dtrT("et_totprov2")) <> NTSCDec(.Item("tm_totprov2")) OrElse _
                       NTSCDec(dtrT("et_totprov3")) <> NTSCDec(.Item("tm_totprov3")) OrElse _
                       NTSCDec(dtrT("et_totprov4")) <> NTSCDec(.Item("tm_totprov4")) OrElse _
                       NTSCDec(dtrT("et_totprov5")) <> NTSCDec(.Item("tm_totprov5")) OrElse _
                       NTSCDec(dtrT("et_totprov6")) <> NTSCDec(.Item("tm_totprov6")) OrElse _
                       NTSCDec(dtrT("et_totprov7")) <> NTSCDec(.Item("tm_totprov7")) OrElse _
                       NTSCDec(dtrT("et_totprov8")) <> NTSCDec(.Item("tm_totprov8")) OrElse _
                       NTSCDec(dtrT("et_totprov9")) <> NTSCDec(.Item("tm_totprov9")) OrElse _
                       NTSCDec(dtrT("et_totprov10")) <> NTSCDec(.Item("tm_totprov10")) Then Return True

                    Dim dtbAnadit As New DataTable
                    ' Loads the company's ANADITAC record into dtbAnadit; its first row supplies
                    ' ac_mandatiagente.
                    ValCodiceDb(NTSCStr(dtrT("codditt")), _
                                NTSCStr(dtrT("codditt")), _
                                "ANADITAC", "S", "", dtbAnadit, "", "", "")

                    ' Agent codes 1 to 10 count only when this option is "S"; otherwise only the
                    ' totals decide.
                    If NTSCStr(dtbAnadit.Rows(0)("ac_mandatiagente")) = "S" Then
                        If NTSCInt(dtrT("et_codagen")) <> NTSCInt(.Item("tm_codagen")) OrElse _
                           NTSCInt(dtrT("et_codagen2")) <> NTSCInt(.Item("tm_codagen2")) OrElse _
                           NTSCInt(dtrT("et_codagen3")) <> NTSCInt(.Item("tm_codagen3")) OrElse _
                           NTSCInt(dtrT("et_codagen4")) <> NTSCInt(.Item("tm_codagen4")) OrElse _
                           NTSCInt(dtrT("et_codagen5")) <> NTSCInt(.Item("tm_codagen5")) OrElse _
                           NTSCInt(dtrT("et_codagen6")) <> NTSCInt(.Item("tm_codagen6")) OrElse _
                           NTSCInt(dtrT("et_codagen7")) <> NTSCInt(.Item("tm_codagen7")) OrElse _
                           NTSCInt(dtrT("et_codagen8")) <> NTSCInt(.Item("tm_codagen8")) OrElse _
                           NTSCInt(dtrT("et_codagen9")) <> NTSCInt(.Item("tm_codagen9")) OrElse _
                           NTSCInt(dtrT("et_codagen10")) <> NTSCInt(.Item("tm_codagen10")) Then Return True
                    End If
                End With

                ' Reached only when no comparison found a difference, just before returning False.
                dttPrime.Clear() : dttPrime.Dispose()

            End With

            ' No commission or agent difference was found.
            Return False

        Catch ex As Exception
            ' Same error handling as the first function: report through GestErr and answer False.
            GestErr(ex, Me, "")
            Return False
        End Try

    End Function
End Class
