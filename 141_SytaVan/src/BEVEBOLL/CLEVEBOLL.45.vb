' Builds one document body row from a single note row. The caller appends an empty row to
' dttCorpo, and ScriviRigaNota_InsertInto fills it field by field from dtrMovprb, the header in
' dttET.Rows(0) and the quantities, prices and references passed in. Module flags and the nRicalc
' settings decide whether causals, warehouses, prices, discounts and commissions come from the
' note or keep the values already on the row. Field writes are wrapped by CORPO_InitSetFileds and
' CORPO_EndSetFileds on the last row of dttEC, plus the CORPOIMP pair on dttECIMP when bDocumentoU
' is set, and every exit calls the End methods. Residual values are worked out from row and header
' discounts and rounded through TrovaNdec, and a row that cannot be completed is rejected or
' deleted with False returned.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_STATIS
Imports SytaVan.CLN__CO
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU
    ''' <summary>
    ''' Fills the last row of dttCorpo from the note row dtrMovprb and returns True once the row is
    ''' complete. It returns False on four paths: a blank article code, a required second warehouse
    ''' that cannot be found, a failed ScriviRigaOrdNota_InsertIntoPM check, or an exception. With
    ''' bDocumentoU set, the row also gets "pr" references to this document and lRifRigaT, and all
    ''' its discounts are zeroed.
    ''' </summary>
    Public Overridable Function ScriviRigaNota_InsertInto(ByRef dttCorpo As DataTable, ByRef dtrMovprb As DataRow, _
                                                         ByVal bDocumentoU As Boolean, _
                                                         ByVal strFlevasVersoOrdine As String, ByVal strFlevasVersoNote As String, _
                                                         ByVal nCau1 As Integer, ByVal nCau2 As Integer, ByVal nMag1 As Integer, ByVal nMag2 As Integer, _
                                                         ByVal lRifRigaT As Integer, ByVal ncodiva As Integer, _
                                                         ByVal dColli As Decimal, ByVal dQuant As Decimal, _
                                                         ByVal dPrezzo As Decimal, ByVal dPrezvalc As Decimal) As Boolean
        ' Shared buffer for both table lookups in the warehouse 2 check: the TABTPBF lookup
        ' overwrites what the TABCAUM lookup loaded.
        Dim dttCaum As New DataTable
        ' Residual value computed further down and stored in ec_valdisimp.
        Dim m_nQtadisTot As Decimal = 0
        Dim dtrCorpoBuff As DataRow
        Try
            ' The row to fill must already be the last row of dttCorpo, so the caller has to
            ' append it before calling.
            dtrCorpoBuff = dttCorpo.Rows(dttCorpo.Rows.Count - 1)
            dtrCorpoBuff.Item("codditt") = "."
            dtrCorpoBuff.Item("codditt") = strDittaCorrente
            ' Opens the field-setting phase on the last row of dttEC; each return below, and the
            ' Catch, closes it again with CORPO_EndSetFileds.
            CORPO_InitSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            ' The import-side row in dttECIMP is only opened when bDocumentoU is set, and only
            ' then is it closed on exit.
            If bDocumentoU Then CORPOIMP_InitSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
            ' When the MES/WMS module is on and the article is consumed by MES, the causals and
            ' warehouses come from the note row rather than from nCau1, nCau2, nMag1 and nMag2.
            If bModMES_WMS AndAlso CType(oCleSbDocu, CLESBLINK).IsArtConsumedMes(strDittaCorrente, CLN__STD.NTSCStr(dtrMovprb.Item("mm_codart")), Nothing) Then
                dtrCorpoBuff.Item("ec_causale") = dtrMovprb.Item("mm_causale")
                dtrCorpoBuff.Item("ec_causale2") = dtrMovprb.Item("mm_causale2")
                dtrCorpoBuff.Item("ec_magaz") = dtrMovprb.Item("mm_magaz")
                dtrCorpoBuff.Item("ec_magaz2") = dtrMovprb.Item("mm_magaz2")
            Else
                ' In every other case the causals and warehouses passed in by the caller are used.
                dtrCorpoBuff.Item("ec_causale") = nCau1
                dtrCorpoBuff.Item("ec_causale2") = nCau2
                dtrCorpoBuff.Item("ec_magaz") = nMag1
                dtrCorpoBuff.Item("ec_magaz2") = nMag2
            End If
            dtrCorpoBuff.Item("ec_codart") = dtrMovprb.Item("mm_codart").ToString
            ' A note row without an article code produces no body line: the setters are closed and
            ' the row's pending changes are undone.
            If CLN__STD.NTSCStr(dtrCorpoBuff.Item("ec_codart")).Trim = "" Then
                CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                ' This path undoes the row's changes with RejectChanges, while the later failure
                ' paths remove the row with Delete.
                dttCorpo.Rows(dttCorpo.Rows.Count - 1).RejectChanges()
                Return False
            End If
            'begin Ticket #132146
            'Mantiene i magazzini dell'ordine?
            If bMantieniMagRigheOrdine = True Then
                ' Keeping the order warehouses replaces whatever the MES/WMS branch above chose
                ' with the note's own warehouses.
                dtrCorpoBuff.Item("ec_magaz") = dtrMovprb.Item("mm_magaz")
                dtrCorpoBuff.Item("ec_magaz2") = dtrMovprb.Item("mm_magaz2")

                ' The second warehouse is only forced when all of these hold: the force flag is
                ' set, the note carries no warehouse 2 (0), the header causal is found in TABCAUM,
                ' and its tb_causec is non-zero. Because the checks are joined with AndAlso, the
                ' lookup runs only when the earlier checks pass.
                If bForzaMag2RigheDaTipoBf = True AndAlso CLN__STD.NTSCInt(dtrMovprb.Item("mm_magaz2")) = 0 AndAlso CType(oCldBoll, CLDVEBOLL).ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_causale")), strDittaCorrente, "TABCAUM", "N", "", dttCaum, "", "", "") AndAlso dttCaum.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttCaum.Rows(0).Item("tb_causec")) <> 0 Then
                    'qui posso forzare il v.magaz.2 con il magazzino indicato nel tipo bolla.
                    'verifico se nel tipo documento in testata è prevista l'entrata merce in magaz.2?
                    If CType(oCldBoll, CLDVEBOLL).ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttCaum, "", "", "") AndAlso dttCaum.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttCaum.Rows(0).Item("tb_tmagazz2")) <> 0 Then
                        'E' prevista l'entrata merce in sede dal tipo documento della testata
                        dtrCorpoBuff.Item("ec_magaz2") = CLN__STD.NTSCInt(dttCaum.Rows(0).Item("tb_tmagazz2"))
                    Else
                        'Non è stato indicato il magazzino2 nemmeno in u.m. del tipo doc. e neanche nella nota che si sta movimentando
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133687208491297788, "La causale di magazzino utilizzata in testata documento prevede l'inserimento di un magazzino 2," & vbCrLf & _
                             "ma questo non è indicato nè nella riga di nota di prelievo che si sta evadendo nè nel tipo bolla/fattura utilizzato in testata documento." & vbCrLf & _
                             "Impossibile procedere.")))
                        ' Only the warehouse 2 check stops the copy here. The half-filled row is
                        ' removed, as on the project check below.
                        CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                        ' For example, with bDocumentoU False only dttEC is closed here before the
                        ' row is deleted and False is returned.
                        If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                        dttCorpo.Rows(dttCorpo.Rows.Count - 1).Delete()
                        Return False
                    End If
                End If
            End If
            'end Ticket #132146.

            dtrCorpoBuff.Item("ec_codarfo") = dtrMovprb.Item("mm_codarfo").ToString
            ' The phase is converted to an integer, so a missing mm_fase is stored as whatever
            ' NTSCInt yields for it rather than as a raw null.
            dtrCorpoBuff.Item("ec_fase") = CLN__STD.NTSCInt(dtrMovprb.Item("mm_fase"))
            dtrCorpoBuff.Item("ec_descr") = dtrMovprb.Item("mm_descr")
            dtrCorpoBuff.Item("ec_desint") = dtrMovprb.Item("mm_desint")
            dtrCorpoBuff.Item("ec_controp") = dtrMovprb.Item("mm_controp")
            dtrCorpoBuff.Item("ec_codtpro") = dtrMovprb.Item("mm_codtpro")
            dtrCorpoBuff.Item("ec_note") = dtrMovprb.Item("mm_note")
            ' The stock flag has three cases. An article marked ar_nobolla "S" on a row of type
            ' "B" gets "N". Types "T" and "U" always get "S". Every other row copies the note's
            ' mm_stasino. dttArti.Rows(0) must hold this article's data.
            If CLN__STD.NTSCStr(dtrCorpoBuff.Item("ec_tipork")) = "B" AndAlso CLN__STD.NTSCStr(dttArti.Rows(0).Item("ar_nobolla")) = "S" Then
                'Gestione no bolla! Ticket 97292
                dtrCorpoBuff.Item("ec_stasino") = "N"
            ElseIf CLN__STD.NTSCStr(dtrCorpoBuff.Item("ec_tipork")) = "T" OrElse CLN__STD.NTSCStr(dtrCorpoBuff.Item("ec_tipork")) = "U" Then
                dtrCorpoBuff.Item("ec_stasino") = "S"
            Else
                dtrCorpoBuff.Item("ec_stasino") = dtrMovprb.Item("mm_stasino")
            End If
            dtrCorpoBuff.Item("ec_codiva") = ncodiva
            dtrCorpoBuff.Item("ec_flkit") = dtrMovprb.Item("mm_flkit")
            ' For kit flag "A" or "S" the kit link points at the note's own line number mm_riga;
            ' otherwise the note's existing kit link mm_ktriga is carried over.
            dtrCorpoBuff.Item("ec_ktriga") = CLN__STD.NTSCInt(IIf(dtrMovprb.Item("mm_flkit").ToString = "A" Or dtrMovprb.Item("mm_flkit").ToString = "S", _
                                                dtrMovprb.Item("mm_riga"), dtrMovprb.Item("mm_ktriga")))
            ' An empty note serial number leaves whatever ec_matric already holds.
            If CLN__STD.NTSCStr(dtrMovprb.Item("mm_matric")) <> "" Then dtrCorpoBuff.Item("ec_matric") = dtrMovprb.Item("mm_matric")
            dtrCorpoBuff.Item("ec_commen") = dtrMovprb.Item("mm_commen")
            dtrCorpoBuff.Item("ec_codnomc") = dtrMovprb.Item("mm_codnomc")
            ' These "pr" fields point the row back at the document itself (type "T", its year,
            ' series, number and row lRifRigaT) only when bDocumentoU is set; otherwise they get
            ' null or 0.
            dtrCorpoBuff.Item("ec_prtipo") = IIf(bDocumentoU = True, "T", DBNull.Value)
            dtrCorpoBuff.Item("ec_pranno") = IIf(bDocumentoU = True, dtrCorpoBuff.Item("ec_anno"), 0)
            dtrCorpoBuff.Item("ec_prserie") = IIf(bDocumentoU = True, dtrCorpoBuff.Item("ec_serie"), DBNull.Value)
            dtrCorpoBuff.Item("ec_prnum") = IIf(bDocumentoU = True, dtrCorpoBuff.Item("ec_numdoc"), 0)
            dtrCorpoBuff.Item("ec_prriga") = IIf(bDocumentoU = True, lRifRigaT, 0)
            dtrCorpoBuff.Item("ec_codcfam") = dtrMovprb.Item("mm_codcfam")
            dtrCorpoBuff.Item("ec_codcena") = dtrMovprb.Item("mm_codcena")
            dtrCorpoBuff.Item("ec_commeca") = dtrMovprb.Item("mm_commeca")
            dtrCorpoBuff.Item("ec_subcommeca") = dtrMovprb.Item("mm_subcommeca")
            dtrCorpoBuff.Item("ec_commeca2") = dtrMovprb.Item("mm_commeca2")
            dtrCorpoBuff.Item("ec_subcommeca2") = dtrMovprb.Item("mm_subcommeca2")
            dtrCorpoBuff.Item("ec_codcfam") = dtrMovprb.Item("mm_codcfam")
            dtrCorpoBuff.Item("ec_coddivi") = dtrMovprb.Item("mm_coddivi")
            'begin Ticket #131235
            dtrCorpoBuff.Item("ec_ivmid") = dtrMovprb.Item("mm_ivmid")
            'end Ticket #131235.
            dtrCorpoBuff.Item("ec_misura1") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_misura1"))
            dtrCorpoBuff.Item("ec_misura2") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_misura2"))
            dtrCorpoBuff.Item("ec_misura3") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_misura3"))
            dtrCorpoBuff.Item("ec_unmis") = CLN__STD.NTSCStr(dtrMovprb.Item("mm_unmis"))
            dtrCorpoBuff.Item("ec_colli") = dColli
            dtrCorpoBuff.Item("ec_quant") = dQuant
            dtrCorpoBuff.Item("ec_flprznet") = dtrMovprb.Item("mm_flprznet")
            'Ticket 31086
            dtrCorpoBuff.Item("ec_umprz") = dtrMovprb.Item("mm_umprz")
            dtrCorpoBuff.Item("ec_codappa") = dtrMovprb.Item("mm_codappa")
            dtrCorpoBuff.Item("ec_pmtaskid") = dtrMovprb.Item("mm_pmtaskid")
            ' The Then branch is empty, so note prices are copied only when this test fails. That
            ' happens when the header is type "T" without bDocumentoU, when nRicalcPrezziNota is
            ' neither -1 nor 1, or when it is 1 and the row's ec_prezzo is 0. Example:
            ' nRicalcPrezziNota = 1 and ec_prezzo = 0 leads to the note prices being copied.
            If (dttET.Rows(0).Item("et_tipork").ToString <> "T" OrElse (dttET.Rows(0).Item("et_tipork").ToString = "T" AndAlso bDocumentoU = True)) AndAlso _
                (nRicalcPrezziNota = -1 OrElse (nRicalcPrezziNota = 1 AndAlso CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_prezzo")) <> 0)) Then
            Else
                ' The VAT-inclusive prices are taken unconditionally from the note within this
                ' branch.
                dtrCorpoBuff.Item("ec_prezivav") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_prezivav"))
                dtrCorpoBuff.Item("ec_preziva") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_preziva"))
                dtrCorpoBuff.Item("ec_prezvalc") = dPrezvalc '#122301 prima c'era erroneamente il prezzo non convertito
                '#117930
                If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_valuta")) = 0 AndAlso dPrezvalc = 0 Then
                    dtrCorpoBuff.Item("ec_prezzo") = dPrezzo 'Dopo la gestione valuta il prezzo della riga deve essere visto come in valuta
                End If
                dtrCorpoBuff.Item("ec_prelist") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_prelist"))
                If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" Then
                    If CLN__STD.NTSCDec(dtrMovprb.Item("mm_prezivav")) <> 0 Then dtrCorpoBuff.Item("ec_prezivav") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_prezivav"))
                    If CLN__STD.NTSCDec(dtrMovprb.Item("mm_preziva")) <> 0 Then dtrCorpoBuff.Item("ec_preziva") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_preziva"))
                End If
            End If
            ' Note discounts are copied only when this test fails. That happens when the header is
            ' type "T", when nRicalcScontiNota is neither -1 nor 1, or when it is 1 and all six
            ' row discounts ec_scont1 to ec_scont6 are 0. Unlike prices, bDocumentoU plays no part
            ' here.
            If dttET.Rows(0).Item("et_tipork").ToString <> "T" AndAlso _
               (nRicalcScontiNota = -1 OrElse (nRicalcScontiNota = 1 AndAlso (CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont1")) <> 0 Or _
               CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont2")) <> 0 Or CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont3")) <> 0 Or _
               CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont4")) <> 0 Or CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont5")) <> 0 Or _
               CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont6")) <> 0))) Then
            Else
                ' ec_scontp is copied together with the six cascade discounts, but it is not part
                ' of the test above.
                dtrCorpoBuff.Item("ec_scont1") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont1"))
                dtrCorpoBuff.Item("ec_scont2") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont2"))
                dtrCorpoBuff.Item("ec_scont3") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont3"))
                dtrCorpoBuff.Item("ec_scont4") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont4"))
                dtrCorpoBuff.Item("ec_scont5") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont5"))
                dtrCorpoBuff.Item("ec_scont6") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scont6"))
                dtrCorpoBuff.Item("ec_scontp") = CLN__STD.NTSCDec(dtrMovprb.Item("mm_scontp"))
            End If
            ' A net-price note row clears the six cascade discounts after any copy; ec_scontp and
            ' ec_scontv are left as they are.
            If dtrMovprb.Item("mm_flprznet").ToString = "S" Then
                'Ticket 31086
                dtrCorpoBuff.Item("ec_scont1") = 0
                dtrCorpoBuff.Item("ec_scont2") = 0
                dtrCorpoBuff.Item("ec_scont3") = 0
                dtrCorpoBuff.Item("ec_scont4") = 0
                dtrCorpoBuff.Item("ec_scont5") = 0
                dtrCorpoBuff.Item("ec_scont6") = 0
            End If
            'Se la riga inserita è non fiscale e ha evaso anche parzialmente
            'alcune note questa dovrà avere sconti a zero
            If bDocumentoU Then
                ' With bDocumentoU every discount, including ec_scontp and ec_scontv, ends at 0,
                ' whatever the two blocks above set.
                dtrCorpoBuff.Item("ec_scont1") = 0
                dtrCorpoBuff.Item("ec_scont2") = 0
                dtrCorpoBuff.Item("ec_scont3") = 0
                dtrCorpoBuff.Item("ec_scont4") = 0
                dtrCorpoBuff.Item("ec_scont5") = 0
                dtrCorpoBuff.Item("ec_scont6") = 0
                dtrCorpoBuff.Item("ec_scontp") = 0
                'begin PN02177
                dtrCorpoBuff.Item("ec_scontv") = 0
                'end PN02177
            End If

            ' Agent and modification flags are copied unconditionally; only the commission amounts
            ' and agents below depend on nRicalcProvvNota.
            dtrCorpoBuff.Item("ec_codrepr1") = dtrMovprb.Item("mm_codrepr1")
            dtrCorpoBuff.Item("ec_codrepr2") = dtrMovprb.Item("mm_codrepr2")
            dtrCorpoBuff.Item("ec_codrepr3") = dtrMovprb.Item("mm_codrepr3")
            dtrCorpoBuff.Item("ec_codrepr4") = dtrMovprb.Item("mm_codrepr4")
            dtrCorpoBuff.Item("ec_codrepr5") = dtrMovprb.Item("mm_codrepr5")
            dtrCorpoBuff.Item("ec_codrepr6") = dtrMovprb.Item("mm_codrepr6")
            dtrCorpoBuff.Item("ec_codrepr1out") = dtrMovprb.Item("mm_codrepr1out")
            dtrCorpoBuff.Item("ec_codrepr2out") = dtrMovprb.Item("mm_codrepr2out")
            dtrCorpoBuff.Item("ec_codrepr3out") = dtrMovprb.Item("mm_codrepr3out")
            dtrCorpoBuff.Item("ec_codrepr4out") = dtrMovprb.Item("mm_codrepr4out")
            dtrCorpoBuff.Item("ec_codrepr5out") = dtrMovprb.Item("mm_codrepr5out")
            dtrCorpoBuff.Item("ec_codrepr6out") = dtrMovprb.Item("mm_codrepr6out")
            dtrCorpoBuff.Item("ec_tiporiga") = dtrMovprb.Item("mm_tiporiga")
            dtrCorpoBuff.Item("ec_flprzmod") = dtrMovprb.Item("mm_flprzmod")
            dtrCorpoBuff.Item("ec_flsc1mod") = dtrMovprb.Item("mm_flsc1mod")
            dtrCorpoBuff.Item("ec_flsc2mod") = dtrMovprb.Item("mm_flsc2mod")
            dtrCorpoBuff.Item("ec_flsc3mod") = dtrMovprb.Item("mm_flsc3mod")
            dtrCorpoBuff.Item("ec_flsc4mod") = dtrMovprb.Item("mm_flsc4mod")
            dtrCorpoBuff.Item("ec_flsc5mod") = dtrMovprb.Item("mm_flsc5mod")
            dtrCorpoBuff.Item("ec_flsc6mod") = dtrMovprb.Item("mm_flsc6mod")
            dtrCorpoBuff.Item("ec_flscvmod") = dtrMovprb.Item("mm_flscvmod")
            dtrCorpoBuff.Item("ec_flprov1mod") = dtrMovprb.Item("mm_flprov1mod")
            dtrCorpoBuff.Item("ec_flprov2mod") = dtrMovprb.Item("mm_flprov2mod")
            dtrCorpoBuff.Item("ec_flprov3mod") = dtrMovprb.Item("mm_flprov3mod")
            dtrCorpoBuff.Item("ec_flprov4mod") = dtrMovprb.Item("mm_flprov4mod")
            dtrCorpoBuff.Item("ec_flprov5mod") = dtrMovprb.Item("mm_flprov5mod")
            dtrCorpoBuff.Item("ec_scpercdiff") = dtrMovprb.Item("mm_scpercdiff")
            dtrCorpoBuff.Item("ec_prov1percdiff") = dtrMovprb.Item("mm_prov1percdiff")
            dtrCorpoBuff.Item("ec_prov2percdiff") = dtrMovprb.Item("mm_prov2percdiff")
            dtrCorpoBuff.Item("ec_prov3percdiff") = dtrMovprb.Item("mm_prov3percdiff")
            dtrCorpoBuff.Item("ec_prov4percdiff") = dtrMovprb.Item("mm_prov4percdiff")
            dtrCorpoBuff.Item("ec_prov5percdiff") = dtrMovprb.Item("mm_prov5percdiff")
            ' Commissions are copied only when this test fails. That happens when the header is
            ' type "T", when nRicalcProvvNota is neither -1 nor 1, or when it is 1 and all five
            ' ec_provv to ec_provv5 are 0. The Not(...) OrElse test is true as soon as any of the
            ' five is non-zero.
            If dttET.Rows(0).Item("et_tipork").ToString <> "T" AndAlso _
            (nRicalcProvvNota = -1 OrElse (nRicalcProvvNota = 1 AndAlso _
            (Not (CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_provv")) = 0 AndAlso CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_provv2")) = 0 AndAlso _
             CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_provv3")) = 0 AndAlso _
             CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_provv4")) = 0) OrElse _
             CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_provv5")) <> 0))) Then
            Else
                dtrCorpoBuff.Item("ec_ricimp") = dtrMovprb.Item("mm_flstat")
                ' The current value of bEliminaMessaggioCambioDatiTest is saved, the flag is held
                ' True only while agents and commissions are written, and the saved value is put
                ' back afterwards.
                Dim bEliminaMessaggioCambioDatiTestBak As Boolean = bEliminaMessaggioCambioDatiTest
                bEliminaMessaggioCambioDatiTest = True
                dtrCorpoBuff.Item("ec_flprov1val") = dtrMovprb.Item("mm_flprov1val")
                dtrCorpoBuff.Item("ec_flprov2val") = dtrMovprb.Item("mm_flprov2val")
                dtrCorpoBuff.Item("ec_flprov3val") = dtrMovprb.Item("mm_flprov3val")
                dtrCorpoBuff.Item("ec_flprov4val") = dtrMovprb.Item("mm_flprov4val")
                dtrCorpoBuff.Item("ec_flprov5val") = dtrMovprb.Item("mm_flprov5val")
                dtrCorpoBuff.Item("ec_codagen") = dtrMovprb.Item("mm_codagen")
                dtrCorpoBuff.Item("ec_codagen2") = dtrMovprb.Item("mm_codagen2")
                dtrCorpoBuff.Item("ec_codagen3") = dtrMovprb.Item("mm_codagen3")
                dtrCorpoBuff.Item("ec_codagen4") = dtrMovprb.Item("mm_codagen4")
                dtrCorpoBuff.Item("ec_codagen5") = dtrMovprb.Item("mm_codagen5")
                dtrCorpoBuff.Item("ec_provv") = dtrMovprb.Item("mm_provv")
                dtrCorpoBuff.Item("ec_provv2") = dtrMovprb.Item("mm_provv2")
                dtrCorpoBuff.Item("ec_provv3") = dtrMovprb.Item("mm_provv3")
                dtrCorpoBuff.Item("ec_provv4") = dtrMovprb.Item("mm_provv4")
                dtrCorpoBuff.Item("ec_provv5") = dtrMovprb.Item("mm_provv5")
                bEliminaMessaggioCambioDatiTest = bEliminaMessaggioCambioDatiTestBak
            End If
            dtrCorpoBuff.Item("ec_proorig") = dtrMovprb.Item("mm_proorig")
            dtrCorpoBuff.Item("ec_percvst") = dtrMovprb.Item("mm_percvst")
            dtrCorpoBuff.Item("ec_coldisimp") = dtrMovprb.Item("mm_coldisimp")
            dtrCorpoBuff.Item("ec_qtadisimp") = dtrMovprb.Item("mm_qtadisimp")
            'Aggiunto per gestire più dettagli nel caso del C/Lavoro
            If CLN__STD.NTSCStr(dtrCorpoBuff.Item("ec_umprz")) <> "S" Then
                ' Price times quantity over ec_perqta goes through the row's cascade discounts and
                ' ec_scontp, then ec_scontv is subtracted and the result is rounded. Header
                ' discounts and payment discount follow, and the result is rounded again. Example:
                ' 10 x 3 / 1 with scont1 10 gives 27, and a header et_scont1 of 5 gives 25.65
                ' before rounding. A zero ec_perqta raises an error that ends in the Catch.
                m_nQtadisTot = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dPrezzo * dQuant / _
                               CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_perqta")) * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont1"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont2"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont3"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont4"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont5"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont6"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontp"))) / 100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontv")), CType(oCldBoll, CLDVEBOLL).TrovaNdec(0)) * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100, CType(oCldBoll, CLDVEBOLL).TrovaNdec(0))
            Else
                ' Same chain as above, with dColli in place of dQuant. Example: 4 x 2 packages / 1
                ' with no discounts gives 8.
                m_nQtadisTot = CLN__STD.ArrDbl(CLN__STD.ArrDbl(dPrezzo * dColli / _
                               CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_perqta")) * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont1"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont2"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont3"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont4"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont5"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont6"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontp"))) / 100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontv")), CType(oCldBoll, CLDVEBOLL).TrovaNdec(0)) * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 * _
                               (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100, CType(oCldBoll, CLDVEBOLL).TrovaNdec(0))
            End If
            ' The stored value may be adjusted again by CorreggiValdisimpDaOrdine once the row is
            ' complete.
            dtrCorpoBuff.Item("ec_valdisimp") = m_nQtadisTot
            dtrCorpoBuff.Item("ec_codclie") = dtrMovprb.Item("mm_codclie")
            'Ticket #31738
            If bNonEreditareDateCompDaOrd Then
            Else
                dtrCorpoBuff.Item("ec_datini") = dtrMovprb.Item("mm_datini")
                dtrCorpoBuff.Item("ec_datfin") = dtrMovprb.Item("mm_datfin")
            End If
            'Ordini
            dtrCorpoBuff.Item("ec_ortipo") = dtrMovprb.Item("mm_ortipo")
            dtrCorpoBuff.Item("ec_oranno") = dtrMovprb.Item("mm_oranno")
            dtrCorpoBuff.Item("ec_orserie") = dtrMovprb.Item("mm_orserie")
            dtrCorpoBuff.Item("ec_ornum") = dtrMovprb.Item("mm_ornum")
            dtrCorpoBuff.Item("ec_orriga") = dtrMovprb.Item("mm_orriga")
            ' The order-side settlement flag comes from the caller, separately from the note-side
            ' flag used for ec_npsalcon and ec_inarflevas.
            dtrCorpoBuff.Item("ec_salcon") = strFlevasVersoOrdine
            ' When the order's mo_ultagg reads as an empty string, a fixed 01/01/1900 date is
            ' stored instead.
            If CLN__STD.NTSCStr(dtrMovprb.Item("mo_ultagg")) = "" Then
                dtrCorpoBuff.Item("xxo_orultagg") = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
            Else
                dtrCorpoBuff.Item("xxo_orultagg") = dtrMovprb.Item("mo_ultagg")
            End If

            'Ticket 24864
            dtrCorpoBuff.Item("ec_nptipo") = dtrMovprb.Item("mm_tipork")
            dtrCorpoBuff.Item("ec_npanno") = dtrMovprb.Item("mm_anno")
            dtrCorpoBuff.Item("ec_npserie") = dtrMovprb.Item("mm_serie")
            dtrCorpoBuff.Item("ec_npnum") = dtrMovprb.Item("mm_numdoc")
            ' A non-proforma header ("N") records the note line in ec_npriga; any other value
            ' records it in ec_nppfriga, and the other field is left as it is.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_proforma")) = "N" Then
                dtrCorpoBuff.Item("ec_npriga") = dtrMovprb.Item("mm_riga")
            Else
                dtrCorpoBuff.Item("ec_nppfriga") = dtrMovprb.Item("mm_riga")
            End If
            dtrCorpoBuff.Item("ec_ubicaz") = dtrMovprb.Item("mm_ubicaz")
            dtrCorpoBuff.Item("ec_ubicaz2") = dtrMovprb.Item("mm_ubicaz2")
            dtrCorpoBuff.Item("ec_lotto") = dtrMovprb.Item("mm_lotto")
            dtrCorpoBuff.Item("ec_lottof") = dtrMovprb.Item("mm_lottof")
            'begin Ticket #130356 sublotto di vendita
            dtrCorpoBuff.Item("ec_sublottof") = dtrMovprb.Item("mm_sublottof")
            'end Ticket #130356.

            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "M" AndAlso CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "L" AndAlso CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "T" Then
                ' Residual packages and quantity are taken directly from the caller's dColli and
                ' dQuant.
                dtrCorpoBuff.Item("ec_npcoldis") = dColli
                dtrCorpoBuff.Item("ec_npqtadis") = dQuant
                dtrCorpoBuff.Item("ec_npvaldis") = CLN__STD.ArrDbl(CLN__STD.ArrDbl(CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_prezzo")) * dQuant / _
                                                   CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_perqta")) * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont1"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont2"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont3"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont4"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont5"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont6"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontp"))) / 100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontv")), CType(oCldBoll, CLDVEBOLL).TrovaNdec(0)) * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100, CType(oCldBoll, CLDVEBOLL).TrovaNdec(0))
            Else
                ' Same values as the other branch, stored in the inar* fields.
                dtrCorpoBuff.Item("ec_inarcoldis") = dColli
                dtrCorpoBuff.Item("ec_inarqtadis") = dQuant
                dtrCorpoBuff.Item("ec_inarvaldis") = CLN__STD.ArrDbl(CLN__STD.ArrDbl(CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_prezzo")) * dQuant / _
                                                   CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_perqta")) * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont1"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont2"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont3"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont4"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont5"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scont6"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontp"))) / 100 - CLN__STD.NTSCDec(dtrCorpoBuff.Item("ec_scontv")), CType(oCldBoll, CLDVEBOLL).TrovaNdec(0)) * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 * _
                                                   (100 - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100, CType(oCldBoll, CLDVEBOLL).TrovaNdec(0))
            End If
            ' The note-side settlement flag goes into both the np and inar fields, whichever
            ' branch above ran.
            dtrCorpoBuff.Item("ec_npsalcon") = strFlevasVersoNote
            dtrCorpoBuff.Item("ec_inarflevas") = strFlevasVersoNote
            dtrCorpoBuff.Item("xxo_npultagg") = dtrMovprb.Item("mm_ultagg")
            dtrCorpoBuff.Item("ec_disbas") = dtrMovprb.Item("mm_disbas")
            dtrCorpoBuff.Item("ec_disbasriga") = dtrMovprb.Item("mm_disbasriga")
            dtrCorpoBuff.Item("ec_disbasvers") = dtrMovprb.Item("mm_disbasvers")
            dtrCorpoBuff.Item("ec_dtvaldb") = dtrMovprb.Item("mm_dtvaldb")
            dtrCorpoBuff.Item("ec_ciclo") = dtrMovprb.Item("mm_ciclo")
            dtrCorpoBuff.Item("ec_ciclovers") = dtrMovprb.Item("mm_ciclovers")
            dtrCorpoBuff.Item("ec_descalcprz") = dtrMovprb.Item("mm_descalcprz")
            dtrCorpoBuff.Item("ec_descalcscn") = dtrMovprb.Item("mm_descalcscn")
            dtrCorpoBuff.Item("ec_descalcprv") = dtrMovprb.Item("mm_descalcprv")

            ' The check runs after all the commessa and task fields are set, because it reads
            ' ec_commeca and ec_pmtaskid from the row.
            If bModPM Then
                'verifico se il commessa e il task della nota è gestito con budget vendita e se l'ordine da
                'evadere è stato già evaso anche fatture di vendita.
                'Se la gestione commessa è prevista, il commessa e il task sono gestiti con budget vendita e
                'l'ordine è già stato stato fatturato, allora non deve fare la block, perchè il task e commessa sono bloccati dalle fatture
                'e non è necessario.
                If ScriviRigaOrdNota_InsertIntoPM(dttCorpo, bDocumentoU, lRifRigaT, CLN__STD.NTSCInt(dtrCorpoBuff.Item("ec_commeca")), CLN__STD.NTSCInt(dtrCorpoBuff.Item("ec_pmtaskid"))) = False Then
                    CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                    If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                    dttCorpo.Rows(dttCorpo.Rows.Count - 1).Delete()
                    Return False
                End If
            End If


            dtrCorpoBuff.Item("ec_tctaglia") = dtrMovprb.Item("mm_tctaglia")
            dtrCorpoBuff.Item("ec_tcindtagl") = dtrMovprb.Item("mm_tcindtagl")


            ' The cut-related xxo_ fields are carried over only for bDocumentoU rows.
            If bDocumentoU Then
                dtrCorpoBuff.Item("xxo_tcindtaglf") = dtrMovprb.Item("xxo_tcindtaglf")
                dtrCorpoBuff.Item("xxo_tctagliaf") = dtrMovprb.Item("xxo_tctagliaf")
            End If


            'begin Ticket #27056 PA - Origine esterna
            If CLN__STD.NTSCStr(dtrMovprb.Item("mm_paeorigv")).Trim <> "" Then
                dtrCorpoBuff.Item("ec_paeorigv") = dtrMovprb.Item("mm_paeorigv")
            End If
            'end Ticket #27056

            dtrCorpoBuff.Item("ec_codutcn") = dtrMovprb.Item("mm_codutcn")

            ' Runs last, once every field the adjustment may read is in place.
            CType(oCldBoll, CLDVEBOLL).CorreggiValdisimpDaOrdine(dttCorpo.Rows(dttCorpo.Rows.Count - 1))
            dtrCorpoBuff = Nothing


            ' Normal exit: the setters are closed only after all fields, including the adjustment
            ' above, are written.
            CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))


            Return True

        Catch ex As Exception
            ' On an exception the setters are closed and GestErr handles the error. The function
            ' then returns its default False, and the half-filled row is not removed from
            ' dttCorpo.
            CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))

            'begin 29424.
            GestErr(ex, Me, "")
            'end 29424.
        End Try

    End Function
End Class
