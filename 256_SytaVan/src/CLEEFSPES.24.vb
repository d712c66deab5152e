' Adds an account from the ANAGRA table as a new header row for the current quadro
' (strInquQuadro), and wraps two calls to the oCldSpes data layer. AggiungiQuadro looks up the
' account and builds a row in dsShared SPTESTATE. The quadro decides which identifier is used,
' which personal or company fields are filled and which state code is looked up in TABSTAT. The
' finished row is then copied field by field into dsTestateShared SPTESTATE, together with a state
' description. ApriDati and AzzeraNumeratore pass strDittaCorrente to oCldSpes. All three methods
' handle exceptions the same way: GestErrorCallThrow decides between rethrowing an NTSException
' and raising a remote event.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    '********************************************************************
    '* proprieta'
    '********************************************************************


    '********************************************************************
    Public Overridable Sub AggiungiQuadro(ByVal lConto As Integer)
        '********************************************************************
        Dim bRet As Boolean
        Dim drCurr As DataRow
        Dim tbConto As DataTable
        Dim strFormaGiuridica As String
        Dim strStato As String
        Dim lStato As Integer
        Dim drCurr2 As DataRow
        Dim bConcPIeCFNulli As Boolean

        ' The ConsentiPIeCFNulli option, default "-1", decides whether an account with no usable
        ' VAT number or tax code still gets an identifier (its trimmed description) in the FA, SA
        ' and BL branches below.
        bConcPIeCFNulli = oCldSpes.GetSettingBusDitt(strDittaCorrente, "BSEFSPES", "OPZIONI", _
                                                              ".", "ConsentiPIeCFNulli", "-1", " ", "-1")

        ' lStato stays 0 unless a state code greater than 0 ends up in the row; the state
        ' description is looked up only when lStato is above 0.
        lStato = 0
        strStato = ""

        tbConto = New DataTable
        ' A single tbTabstat serves every TABSTAT lookup in this call and is cleared and disposed
        ' again in Finally.
        Dim tbTabstat As New DataTable

        Try
            ' ValCodiceDb fills tbConto with the account record. On False the method exits before
            ' any row is added, and Finally still runs. Every later read uses Rows(0), so a True
            ' result is taken to mean at least one row.
            bRet = ocldBase.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", "", tbConto, , , )
            If bRet = False Then Exit Sub

            'Inserisco dati
            dsShared.Tables("SPTESTATE").Rows.Add()
            ' The row just added is the last one, so Count - 1 reaches it.
            drCurr = dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)

            drCurr("xxx_sel") = "N"
            drCurr("codditt") = strDittaCorrente
            drCurr("spt_quadro") = strInquQuadro
            drCurr("spt_conto") = lConto
            drCurr("spt_tipoconto") = NTSCStr(tbConto.Rows(0).Item("an_tipo"))

            drCurr("xx_conto") = NTSCStr(tbConto.Rows(0).Item("an_descr1"))

            ' spt_picfok starts as "S" and is set to "N" only when a branch below finds an
            ' identifier it rejects.
            drCurr("spt_picfok") = "S"
            ' FA and SA choose the identifier in order. First the VAT number, if not blank and not
            ' "0", checked with CheckCfpi mode 2. Then the tax code, checked with mode 3. Then,
            ' only if the option allows, the description. Example: an_pariva "0" and an_codfis
            ' "ABC" give spt_idenCF "ABC", validated in mode 3.
            Select Case strInquQuadro
                Case "FA", "SA"
                    If NTSCStr(tbConto.Rows(0).Item("an_pariva")).Trim <> "" And NTSCStr(tbConto.Rows(0).Item("an_pariva")).Trim <> "0" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_pariva"))
                        If oApp.CheckCfpi(2, NTSCStr(tbConto.Rows(0).Item("an_pariva"))) = False Then
                            drCurr("spt_picfok") = "N"
                        End If
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_codfis")).Trim <> "" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_codfis"))
                        If oApp.CheckCfpi(3, NTSCStr(tbConto.Rows(0).Item("an_codfis"))) = False Then
                            drCurr("spt_picfok") = "N"
                        End If
                    Else
                        ' With the option off, spt_idenCF is not set and spt_picfok stays "S".
                        ' With it on, the flag becomes "N" only when an_tpsogiva is "N".
                        If bConcPIeCFNulli Then
                            drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_descr1")).Trim
                            If NTSCStr(tbConto.Rows(0).Item("an_tpsogiva")) = "N" Then
                                drCurr("spt_picfok") = "N"
                            End If
                        End If
                    End If

                ' BL uses the same first two sources, but the tax code is validated only when
                ' an_tpsogiva is "N". It then falls back to the foreign VAT number and the foreign
                ' tax code, neither of which is validated, and finally to the description.
                Case "BL"

                    If NTSCStr(tbConto.Rows(0).Item("an_pariva")).Trim <> "" And NTSCStr(tbConto.Rows(0).Item("an_pariva")).Trim <> "0" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_pariva"))
                        If oApp.CheckCfpi(2, NTSCStr(tbConto.Rows(0).Item("an_pariva"))) = False Then
                            drCurr("spt_picfok") = "N"
                        End If
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_codfis")).Trim <> "" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_codfis"))
                        If NTSCStr(tbConto.Rows(0).Item("an_tpsogiva")) = "N" Then
                            If oApp.CheckCfpi(3, NTSCStr(tbConto.Rows(0).Item("an_codfis"))) = False Then
                                drCurr("spt_picfok") = "N"
                            End If
                        End If
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_estpariva")).Trim <> "" And NTSCStr(tbConto.Rows(0).Item("an_estpariva")).Trim <> "0" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_estpariva"))
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_codfisest")).Trim <> "" Then
                        drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_codfisest"))
                    Else
                        If bConcPIeCFNulli Then
                            drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_descr1")).Trim
                        End If
                    End If

                ' Every other quadro uses the account code itself as the identifier, and
                ' spt_picfok stays "S".
                Case Else
                    drCurr("spt_idenCF") = NTSCStr(tbConto.Rows(0).Item("an_conto"))

            End Select

            ' 0 means no state; these become the TABSTAT tb_cod770 value only when a lookup below
            ' succeeds.
            drCurr("spt_statestnasc") = 0
            drCurr("spt_statest") = 0

            drCurr("spt_nolleas") = " "

            ' All amounts start at zero, so the copy into the second table reads numbers for every
            ' amount column.
            drCurr("spt_imponibatt") = 0
            drCurr("spt_impostaatt") = 0
            drCurr("spt_ivanonespatt") = 0
            drCurr("spt_impserv") = 0
            drCurr("spt_imponibvaratt") = 0
            drCurr("spt_impvaratt") = 0
            drCurr("spt_imponibpass") = 0
            drCurr("spt_impostapass") = 0
            drCurr("spt_ivanonesppass") = 0
            drCurr("spt_imponibvarpass") = 0
            drCurr("spt_impvarpass") = 0
            drCurr("xx_opattive") = 0
            drCurr("xx_oppassive") = 0

            ' Only BL, FN, SE and TU get name data, split on an_persfg: "F" fills the person
            ' fields and the state of birth, "G" fills the company fields and the state. Any other
            ' an_persfg value leaves them all unset. Every other quadro gets the VAT number
            ' instead.
            Select Case strInquQuadro

                Case "BL", "FN", "SE", "TU"
                    strFormaGiuridica = NTSCStr(tbConto.Rows(0).Item("an_persfg"))
                    Select Case strFormaGiuridica
                        Case "F"
                            drCurr("spt_cognome") = NTSCStr(tbConto.Rows(0).Item("an_cognome"))
                            drCurr("spt_nome") = NTSCStr(tbConto.Rows(0).Item("an_nome"))
                            drCurr("spt_datnasc") = NTSCStr(tbConto.Rows(0).Item("an_datnasc"))
                            drCurr("spt_comuest") = NTSCStr(tbConto.Rows(0).Item("an_citnasc"))
                            drCurr("spt_provest") = NTSCStr(tbConto.Rows(0).Item("an_pronasc"))

                            If NTSCStr(tbConto.Rows(0).Item("an_stato")).Trim <> "" Then
                                ' On a successful lookup the state's tb_cod770 becomes the state
                                ' of birth. A failed lookup leaves the 0 set above.
                                bRet = oCldSpes.ValCodiceDb(NTSCStr(tbConto.Rows(0).Item("an_stato")), strDittaCorrente, "TABSTAT", "S", "", tbTabstat)
                                If bRet = True Then
                                    drCurr("spt_statestnasc") = NTSCStr(tbTabstat.Rows(0).Item("tb_cod770"))
                                End If
                                ' The table is emptied after each lookup, so Rows(0) in a later
                                ' lookup cannot see stale data.
                                tbTabstat.Clear()
                                tbTabstat.Dispose()
                            End If

                        Case "G"
                            drCurr("spt_ragsoc") = NTSCStr(tbConto.Rows(0).Item("an_descr1"))

                            drCurr("spt_cittest") = NTSCStr(tbConto.Rows(0).Item("an_citta"))

                            If NTSCStr(tbConto.Rows(0).Item("an_stato")).Trim <> "" Then
                                ' The same lookup as for a person, but the result goes to
                                ' spt_statest.
                                bRet = oCldSpes.ValCodiceDb(NTSCStr(tbConto.Rows(0).Item("an_stato")), strDittaCorrente, "TABSTAT", "S", "", tbTabstat)
                                If bRet = True Then
                                    drCurr("spt_statest") = NTSCStr(tbTabstat.Rows(0).Item("tb_cod770"))
                                End If
                                tbTabstat.Clear()
                                tbTabstat.Dispose()
                            End If
                            drCurr("spt_indirest") = NTSCStr(tbConto.Rows(0).Item("an_indir"))

                    End Select

                Case Else
                    drCurr("spt_pariva") = NTSCStr(tbConto.Rows(0).Item("an_pariva"))

            End Select

            ' The empty Case deliberately leaves spt_codfis unset for these quadri; all others
            ' copy the tax code.
            Select Case strInquQuadro
                Case "BL", "FN", "SE", "FR", "NR", "TU"
                Case Else
                    drCurr("spt_codfis") = NTSCStr(tbConto.Rows(0).Item("an_codfis"))
            End Select


            ' For BL and SE, spt_idiva takes the first non-blank of foreign VAT number, foreign
            ' tax code and domestic tax code. Unlike the identifier logic above, "0" is not
            ' skipped here.
            Select Case strInquQuadro
                Case "BL", "SE"
                    If NTSCStr(tbConto.Rows(0).Item("an_estpariva")).Trim <> "" Then
                        drCurr("spt_idiva") = NTSCStr(tbConto.Rows(0).Item("an_estpariva"))
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_codfisest")).Trim <> "" Then
                        drCurr("spt_idiva") = NTSCStr(tbConto.Rows(0).Item("an_codfisest"))
                    ElseIf NTSCStr(tbConto.Rows(0).Item("an_codfis")).Trim <> "" Then
                        drCurr("spt_idiva") = NTSCStr(tbConto.Rows(0).Item("an_codfis"))
                    End If
            End Select

            drCurr = Nothing

            ' AcceptChanges turns the added row from Added into Unchanged.
            dsShared.Tables("SPTESTATE").AcceptChanges()


            '---------------------------------------------
            'Da testate:
            'Aggiungi dati 
            dsTestateShared.Tables("SPTESTATE").Rows.Add()
            ' The second table gets a copy of the same row. The source is re-read through Count -
            ' 1, which is the row added above only while nothing else appends to dsShared in
            ' between.
            drCurr2 = dsTestateShared.Tables("SPTESTATE").Rows(dsTestateShared.Tables("SPTESTATE").Rows.Count - 1)

            drCurr2("xxx_sel") = "N"
            drCurr2("codditt") = strDittaCorrente
            drCurr2("spt_quadro") = strInquQuadro
            ' The source row is the one filled above, so every value, including unset fields, is
            ' passed through NTSCStr, NTSCInt or NTSCDec before it is stored.
            drCurr2("spt_idencf") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_idencf"))
            drCurr2("spt_tipoconto") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_tipoconto"))
            drCurr2("spt_conto") = NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_conto"))

            drCurr2("xx_conto") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("xx_conto"))

            drCurr2("spt_pariva") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_pariva"))
            drCurr2("spt_codfis") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_codfis"))
            drCurr2("spt_cognome") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_cognome"))
            drCurr2("spt_nome") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_nome"))
            drCurr2("spt_ragsoc") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_ragsoc"))
            drCurr2("spt_datnasc") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_datnasc"))
            drCurr2("spt_comuest") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_comuest"))
            drCurr2("spt_provest") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_provest"))

            drCurr2("spt_statestnasc") = NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statestnasc"))
            drCurr2("spt_cittest") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_cittest"))
            drCurr2("spt_statest") = NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statest"))
            drCurr2("spt_indirest") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_indirest"))
            drCurr2("spt_idiva") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_idiva"))
            drCurr2("spt_nolleas") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_nolleas"))

            drCurr2("spt_imponibatt") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_imponibatt"))
            drCurr2("spt_impostaatt") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_impostaatt"))
            drCurr2("spt_ivanonespatt") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_ivanonespatt"))
            drCurr2("spt_impserv") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_impserv"))
            drCurr2("spt_imponibvaratt") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_imponibvaratt"))
            drCurr2("spt_impvaratt") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_impvaratt"))
            drCurr2("spt_imponibpass") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_imponibpass"))
            drCurr2("spt_impostapass") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_impostapass"))
            drCurr2("spt_ivanonesppass") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_ivanonesppass"))
            drCurr2("spt_imponibvarpass") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_imponibvarpass"))
            drCurr2("spt_impvarpass") = NTSCDec(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_impvarpass"))


            ' The operation counters are always set to 0 here rather than copied.
            drCurr2("xx_opattive") = 0
            drCurr2("xx_oppassive") = 0
            drCurr2("spt_picfok") = NTSCStr(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_picfok"))

            ' The state of birth wins over the state for the description. Example: spt_statestnasc
            ' 0 and spt_statest 12 give lStato 12, and RitornaTabstat(12) fills xx_desstat. If
            ' both are 0, xx_desstat is not set.
            If NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statestnasc")) > 0 Then
                lStato = NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statestnasc"))
            ElseIf NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statest")) > 0 Then
                lStato = NTSCInt(dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)("spt_statest"))
            End If
            If lStato > 0 Then
                drCurr2("xx_desstat") = oCldSpes.RitornaTabstat(lStato)
            End If

            drCurr2 = Nothing

            ' The copied row is also accepted, and the flag is reset, so adding a quadro row is
            ' not reported as a pending edit.
            dsTestateShared.Tables("SPTESTATE").AcceptChanges()

            bTestateHasChanges = False
            '---------------------------------------------



        Catch ex As Exception

            ' GestErrorCallThrow chooses between propagating the error as an NTSException and
            ' reporting it through a remote event. In the event case the method simply returns.
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally
            ' This runs on every path, including the early exit after a failed account lookup.
            tbConto.Clear()
            tbConto.Dispose()
            tbTabstat.Clear()
            tbTabstat.Dispose()
        End Try

    End Sub

    '********************************************************************
    Public Overridable Function ApriDati() As Boolean
        '********************************************************************
        Try
            ' Loads data for the current company and lApspIdelab into dsShared, with dttTestata
            ' passed along. If an exception is reported through the event instead of rethrown, the
            ' function result is never assigned and the method returns False.
            ApriDati = oCldSpes.ApriDati(strDittaCorrente, lApspIdelab, dttTestata, dsShared)
        Catch ex As Exception

            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    '********************************************************************
    Public Overridable Function AzzeraNumeratore() As Boolean
        '** WRAPPER **
        '********************************************************************
        Try
            ' Passes only the current company. As in ApriDati, an error reported by event leaves
            ' the result at False.
            AzzeraNumeratore = oCldSpes.AzzeraNumeratore(strDittaCorrente)
        Catch ex As Exception

            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Function

End Class
