Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__CFGLOTOTTMG
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLSUtility
Imports DevExpress.Data
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Math
Imports System.Reflection
Imports System.Data.SqlClient
Imports SytaVan.CLS__LOGIN
Imports SytaVan.CLS__CPTM
Imports SytaVan.CLE__APP
Imports SytaVan.NTSConstants
Imports SytaVan.CLN_COSTANTI
Imports SytaVan.CLE__LEGENDA
Imports SytaVan.CLS__XML
Imports SytaVan.CLE__USERSTATISTICS
Imports SytaVan.CLE__PREZZOUNMIS

' The members the pieces of FRMVEBOLL_T call and none of them holds, as FRMVEBOLL has them, fitted to this
' window (lines on controls and members it does not have - the layout list, the side panel, the retail frames,
' the transport costs button, a few header fields - left out; its own Open stands for FRMVEBOLL's Apri):
' Salva (FRMVEBOLL.45.vb), RipristinaDocumento (FRMVEBOLL.45.vb), ApriAnagraficaPrivata (FRMVEBOLL.44.vb),
' SetUnboundFiled (FRMVEBOLL.45.vb), InizProtocollo (FRMVEBOLL.45.vb), SetBlocchiRetail (FRMVEBOLL.44.vb),
' CheckRiapriDocSuSalva (FRMVEBOLL.25.vb), Ripristina (FRMVEBOLL.45.vb), ApriScadenze (FRMVEBOLL.45.vb),
' MagazzinoSecondario (FRMVEBOLL.44.vb), RiapriDoc (FRMVEBOLL.45.vb),
' RiapriFattDopoDDTSalvato (FRMVEBOLL.53.vb). All but ApriAnagraficaPrivata, InizProtocollo, ApriScadenze and
' MagazzinoSecondario run their logic in FRMVEBOLL.Versioni.vb, shared with FRMVEBOLL_F.
Partial Public Class FRMVEBOLL_T
    Public bInClosing As Boolean = False         'indica se il controllo è in chisura
    Public lNumRigQualit As Long = 0
    Public bSalvaSilent As Boolean = False               ' Serve in caso di salvataggio automatico da DataCollection (disattiva win messages sulla procedura di salvataggio)

    ''' <summary>
    ''' Salva il documento sulla base dati.
    ''' </summary>
    Public Overridable Function Salva(ByVal nStampa As Integer, bAllowCancel As Boolean) As Boolean
        Return FRMVEBOLL.SalvaVersione(Me, oCleBoll, dsBoll, dcBollRighe, tsBoll, tlbSalva, ckXx_przbol, cbTipoDoc, edAnnoDoc, edNumDoc,
                                       edEt_codchia, bSalvaSilent, bInClosing, lNumRigQualit, nCarProdInVendita, CheckRiapriDocSuSalva(),
                                       bCreaCarProd, strLastPrezzoInbolla, AddressOf RicalcoloPromozioni, AddressOf RiapriDoc,
                                       AddressOf RiapriFattDopoDDTSalvato)
    End Function

    Public Overridable Function RipristinaDocumento() As Boolean
        Return FRMVEBOLL.RipristinaDocumentoVersione(Me, oCleBoll, tsBoll, AddressOf Ripristina)
    End Function

    Public Overridable Function ApriAnagraficaPrivata(ByVal bAutoOpen As Boolean) As Boolean
        Dim objNewArg As CLE__CLDP = Nothing
        Try
            ' Without bAutoOpen nothing opens and the call still succeeds.
            If Not bAutoOpen Then
                Return True
            End If

            objNewArg = New CLE__CLDP
            objNewArg.Ditta = DittaCorrente
            objNewArg.strNomProg = "BSVEBOLL"

            With oCleBoll.dttET.Rows(0)
                objNewArg.bPar1 = False
                ' The same slot-to-column mapping is used going out and coming back (strPar1..5,
                ' strParam, strOpen). Any change must be made on both sides.
                objNewArg.strPar1 = NTSCStr(.Item("et_andescr1"))
                objNewArg.strPar2 = NTSCStr(.Item("et_andescr2"))
                objNewArg.strPar3 = NTSCStr(.Item("et_anindir"))
                objNewArg.strPar4 = NTSCStr(.Item("et_ancitta"))
                objNewArg.strPar5 = NTSCStr(.Item("et_ancap"))
                objNewArg.strParam = NTSCStr(.Item("et_anprov"))
                objNewArg.strOpen = NTSCStr(.Item("et_ancodfis"))
            End With

            oMenu.RunChild("SytaVan", "FRMMGANPR", "", DittaCorrente, "", "BNMGDOCU", objNewArg, "", True, True)

            ' bPar1 is set to False before the child runs. Fields are copied back only when it
            ' comes back True, so a cancelled edit leaves the row untouched.
            If objNewArg.bPar1 Then
                With oCleBoll.dttET.Rows(0)
                    objNewArg.bPar1 = False
                    .Item("et_andescr1") = objNewArg.strPar1
                    .Item("et_andescr2") = objNewArg.strPar2
                    .Item("et_anindir") = objNewArg.strPar3
                    .Item("et_ancitta") = objNewArg.strPar4
                    .Item("et_ancap") = objNewArg.strPar5
                    .Item("et_anprov") = objNewArg.strParam
                    .Item("et_ancodfis") = objNewArg.strOpen
                End With
                ' Rebuilds the display text of the account: "descr1 descr2", then a line break,
                ' the address, another line break, and "cap city (prov)".
                dsBoll.Tables("TESTA").Rows(0).Item("xx_conto") = dsBoll.Tables("TESTA").Rows(0).Item("et_andescr1").ToString & " " & dsBoll.Tables("TESTA").Rows(0).Item("et_andescr2").ToString & vbCrLf & dsBoll.Tables("TESTA").Rows(0).Item("et_anindir").ToString & vbCrLf & dsBoll.Tables("TESTA").Rows(0).Item("et_ancap").ToString & " " & dsBoll.Tables("TESTA").Rows(0).Item("et_ancitta").ToString & " (" & dsBoll.Tables("TESTA").Rows(0).Item("et_anprov").ToString & ")"
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Setta alcuni valori che non vengono ricalcolati automaticamente...
    ''' </summary>
    Public Overridable Sub SetUnboundFiled(ByVal nStato As Integer)
        FRMVEBOLL.AzzeraNonLegati(Me, nStato, New NTSTextBox() {edSconto, edPreList, edUltCost, edDispon, edDispNetta, edOrdinato, edImpegnato,
                                  edTotSpese, edTotSpesev, edTotImponib, edTotImponibv, edTotIva, edTotIvav, edTotale, edTotalev, edResiduo, edResiduov})
    End Sub

    ''' <summary>
    ''' Gestisce gli enabled dei numeri e delle serie
    ''' </summary>
    Public Overridable Function InizProtocollo() As Boolean
        Try
            ' Both branches leave the protocol number, alpha and IVA register fields non-editable.
            ' Types L and J with strAutoNumProt "S" go through GctlSetVisEnab instead of setting
            ' Enabled directly.
            If (oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "L" Or oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "J") And oCleBoll.strAutoNumProt = "S" Then
                'Protocolli automatici, non si editano ...
                GctlSetVisEnab(Me.edEt_numprot, False)
                GctlSetVisEnab(Me.edEt_alfpro, False)
                GctlSetVisEnab(Me.edEt_nregiva, False)
            Else
                Me.edEt_numprot.Enabled = False
                Me.edEt_alfpro.Enabled = False
                Me.edEt_nregiva.Enabled = False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>SetBlocchiRetail of FRMVEBOLL (FRMVEBOLL.BlocchiRetail) with this window's controls.</summary>
    Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
        Return FRMVEBOLL.BlocchiRetail(Me, oCleBoll, bReset, bCa2InCG,
            New Object() {tlbRettificaTotdoc, tlbRicalcolaColliQta, tlbInsRiga, tlbNotaPrel, tlbSelOrdini, tlbSelRigheOrdini, tlbRigheOrdBarcode,
                          tlbSelezLottoUbicaz, tlbSelezAcconti, tlbDaDettConai, tlbScaricaMagaz, tlbIntegraRighe, tlbSelezArtAcc, tlbSelezArtSucc,
                          tlbSelezDaTerm, tlbDaLista, tlbImport, tlbInsRigheDaFigliDB, tlbGiub, tlbSiub, edet_datdoc, edEt_conto, edEt_codpaga,
                          edEt_scopag, edEt_datapag, edEt_scont1, edEt_scont2, ckEt_scorpo, ckEt_flspinc, ckEt_flboll, edEt_codese, edEt_listino,
                          edEt_speacc, edEt_speaccv, edEt_speimb, edEt_speimbv, edEt_abbuono, edEt_abbuonov, edEt_pagato, edEt_pagatov},
            cbTipoDoc, New Object() {tlbBolleCtoLav, tlbBolleCtoVis, tlbCarichiProdAperti}, tlbSelectDeselect, New Object() {fmContratti, fmPromozioni},
            New Object() {fmCa, edEt_tipobf, edEt_causale, edEt_causcap, edEt_magaz, edEt_magaz2, edEt_magimp}, tlbRicalcPrzScnPro, grvRighe,
            New NTSGridColumn() {ec_codart, ec_fase, ec_unmis, ec_colli, ec_quant, ec_prezzo, ec_preziva, ec_prezvalc, ec_scont1, ec_scont2,
                                 ec_scont3, ec_scont4, ec_scont5, ec_scont6, ec_codiva, ec_stasino},
            New NTSGridColumn() {ec_datini, ec_datfin, ec_codcena, ec_codcfam, ec_commeca, ec_subcommeca, ec_coddivi})
    End Function

	''' <summary>
	''' False when closing, on a production load, or on error. True when the setting is -1, when it
	''' is 1 and the menu item is checked, or when the recent list holds more than one document.
	''' </summary>
	Public Overridable Function CheckRiapriDocSuSalva() As Boolean
		Return FRMVEBOLL.RiapriDocSuSalva(Me, oCleBoll, bInClosing, bCreaCarProd, tlbRiapriDopoSalva, dttOpens)
	End Function

    ''' <summary>
    ''' Ripristina il documento
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean
        Return FRMVEBOLL.RipristinaVersione(Me, oCleBoll, grvRighe, dcBollRighe, tlbApriDocPrec, tlbApriDocSucc, edNumDoc,
                                            Sub() tlbApri_ItemClick(tlbApri, Nothing), AddressOf SetStato)
    End Function

    ''' <summary>
    ''' Gestione apertura scadenze
    ''' </summary>
    Public Overridable Function ApriScadenze() As Boolean

        Dim nCnt As Integer = 0
        Dim oFrm As FRMVEDTSC = Nothing

        Try
            Cursor = Cursors.WaitCursor

            If Not oCleBoll.ApriScadenze() Then
                Return False
            End If

            Cursor = Cursors.Default
            oFrm = CType(NTSNewFormModal("FRMVEDTSC"), FRMVEDTSC)
            oFrm.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFrm.ocleDocu = oCleBoll
            oFrm.ShowDialog()
            ' A cancelled dialog, or one with no changes, leaves the header untouched.
            If Not oFrm.bOk OrElse Not oFrm.bHasChangesDTSC Then
                Return False
            End If

            'Ok, devo aver caricato delle scadenze
            For nCnt = 1 To 8
                ' Copies the eight payment slots by control name suffix 1 to 8. An empty date is
                ' stored as DBNull.
                Me.oCleBoll.dttET.Rows(0).Item("et_tippaga_" & nCnt.ToString) = NTSCInt(CType(oFrm.pnSpese.Controls("cbEt_tippaga_" & nCnt.ToString), NTSComboBox).SelectedValue)
                If CType(oFrm.pnSpese.Controls("edEt_datsca_" & nCnt.ToString), NTSTextBoxData).Text = "" Then
                    Me.oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCnt.ToString) = DBNull.Value
                Else
                    Me.oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCnt.ToString) = CType(oFrm.pnSpese.Controls("edEt_datsca_" & nCnt.ToString), NTSTextBoxData).Text
                End If
                Me.oCleBoll.dttET.Rows(0).Item("et_impsca_" & nCnt.ToString) = NTSCDec(CType(oFrm.pnSpese.Controls("edEt_impsca_" & nCnt.ToString), NTSTextBoxNum).Text)
                Me.oCleBoll.dttET.Rows(0).Item("et_impscav_" & nCnt.ToString) = NTSCDec(CType(oFrm.pnSpese.Controls("edEt_impscav_" & nCnt.ToString), NTSTextBoxNum).Text)
            Next nCnt
            ' Raised only after all eight slots have been copied.
            Me.oCleBoll.bModifCastScad = True

            oFrm.Dispose()
            ' Cleared after Dispose so the Finally does not dispose the form a second time.
            oFrm = Nothing

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If oFrm IsNot Nothing Then
                oFrm.Dispose()
            End If
            oFrm = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

    Public Overridable Function MagazzinoSecondario() As Boolean
        Dim dtbTemp As New DataTable
        Try
            ' Labels and edEt_magaz2 are reset on every call, so a previous causale's load/unload
            ' labels never carry over.
            lbEt_magaz.Text = oApp.Tr(Me, 128657082841250000, "Magazzino 1")
            lbEt_magaz2.Text = oApp.Tr(Me, 128657082900156250, "Magazzino 2")
            edEt_magaz2.Enabled = False
            ' NTSCInt returns an Integer, and VB's And with a Boolean works bitwise: True is -1
            ' and False is 0. A causale of 5 with a type other than "T" gives 5 And -1 = 5, which
            ' counts as true. Any type "T" gives 0 and the causale check is skipped.
            If NTSCInt(edEt_causale.Text) And (cbTipoDoc.SelectedValue <> "T") Then
                If oMenu.ValCodiceDb(NTSCInt(edEt_causale.Text).ToString, DittaCorrente, "TABCAUM", "N", , dtbTemp) Then
                    ' Only a causale with a secondary causale (tb_causec > 0) brings in the second
                    ' warehouse.
                    If NTSCInt(dtbTemp.Rows(0).Item("tb_causec")) > 0 Then
                        GctlSetVisEnab(edEt_magaz2, False)
                        ' With tb_esist = 1 the first warehouse is the load side; any other value
                        ' swaps the labels.
                        If NTSCInt(dtbTemp.Rows(0).Item("tb_esist")) = 1 Then
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118168912000, "Magaz. carico")
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118237590000, "Magaz. scarico")
                        Else
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118182328000, "Magaz. carico")
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118249914000, "Magaz. scarico")
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function

    Public Overridable Function RiapriDoc() As Boolean
        Return FRMVEBOLL.RiapriDocVersione(Me, oCleBoll, dsBoll, dcBoll, dcBollc, dcBollRighe, cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc,
                                           tlbNuovoDocDaPrec, tlbSalva, tlbCancella, grRighe, grvRighe, AddressOf SetStato,
                                           AddressOf NumeroPost, AddressOf Bindcontrols)
    End Function

    Public Overridable Sub RiapriFattDopoDDTSalvato() 'Hnd_VEBOLL
        FRMVEBOLL.RiapriFattDopoDDT(Me, oCleBoll)
    End Sub


    ' The secondary warehouse follows the type, reason and warehouse (as this version's FRMVEBOLL_F.17.vb has it).
    Public Overridable Sub edEt_tipobf_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_tipobf.Validated
        Try

            ' Causale, magazzino and tipobf all affect the secondary warehouse, so each one reruns
            ' MagazzinoSecondario.
            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_causale_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_causale.Validated
        Try

            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_magaz_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_magaz.Validated
        Try

            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

End Class
