' Drives a document-editing form: it checks the focused grid row, opens a price-list picker and
' writes the chosen price back into the row, binds header controls to "testa" columns, fills three
' code/description combos, and shows the effective discount of a body row against its list price.
' ApriVisualizzaListini and CalcolaSceffAppl both read the shared grid grvRighe, the document data
' in dsGsor/oCleGsor and header editors such as edEt_valuta. Bindcontrols must run after the
' controls exist, and CaricaCombo supplies the lists that cbEt_blocco and cbEt_acuradi show for
' their bound codes.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__LIST
Imports SytaVan.CLE__FRWK
Imports SytaVan.CLEORGSOR
Imports SytaVan.CLEMGDOCU
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base

#End Region

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region "Procedure da tabella ET"

#End Region

#Region "Sezione dei metodi"

    ''' <summary>
    ''' Returns True only when a price has actually been written into the focused row. nTipoCol
    ''' matters only for a document with currency 0: 0 writes ec_prezzo, any other value writes
    ''' ec_preziva. Every early exit shows a message and returns False, except when no price comes
    ''' back.
    ''' </summary>
    Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean
        Dim oCleLs As CLE__CLDP = Nothing
        Dim oArrTipoProv() As String = Nothing
        Dim nTemp As Integer = 0
        Dim dtrPrzLst As DataRow

        Try

            ' Ricerco i listini utent associati all'articolo
            ' Ricerco tutti i listini validi
            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128680972342812500, "Posizionarsi prima su una riga di griglia in una colonna prezzo"))
                Return False

            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128680973032031250, "Inserire prima il codice articolo"))
                Return False
            End If
            ' Rows whose ec_umprz is "S" are refused, since the returned price would be written
            ' without any unit conversion.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480725404383, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & "riferiti ad una unità di misura diversa dalla principale."))
                Return False
            End If

            ' Reads header row 0, so a loaded header row is assumed; documents of type "H" pass
            ' only when oCleGsor.bTerzista is set.
            If oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" And Not oCleGsor.bTerzista Then

                oApp.MsgBoxErr(oApp.Tr(Me, 128776135985532000, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Return False
            End If


            ' The parameter object carries input and output: strPar1 is the article, strPar2 the
            ' document date text, dPar1 the phase and dPar3 the account. dPar4, dPar5 and ctlPar1
            ' are reset first so that any value seen after RunChild comes from the child form.
            oCleLs = New CLE__CLDP
            oCleLs.Ditta = DittaCorrente
            oCleLs.strNomProg = "BNORGSOR"
            oCleLs.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString ' la chiave 'articolo
            oCleLs.strPar2 = (edet_datdoc).Text  ' la data qui te la passa, non cambia mai durante il documento
            oCleLs.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))

            oCleLs.dPar3 = NTSCInt(edEt_conto.Text)

            oCleLs.dPar4 = 0

            oCleLs.dPar5 = 0
            oCleLs.ctlPar1 = Nothing

            ' Opens FRMMGLIST with oCleLs; once the call returns, dPar4 is read as the chosen
            ' price, dPar5 as its currency and ctlPar1 as the chosen list row.
            oMenu.RunChild("SytaVan" _
                              , "FRMMGLIST" _
                              , "" _
                              , DittaCorrente _
                              , "" _
                              , "BNMGDOCU" _
                              , oCleLs _
                              , "" _
                              , True, True) ' indico che sto usando oCleLs


            ' A zero dPar4, including the reset value left when nothing was picked, ends the
            ' method with no message and no change to the row.
            If oCleLs.dPar4 = 0 Then
                Return False
            End If
            ' Se è diverso dalla riga del file pf_listini
            If NTSCInt(edEt_valuta.Text) <> NTSCInt(oCleLs.dPar5) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048480855563965, "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta (|" & oCleLs.dPar5.ToString & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
                Return False
            End If


            ' ctlPar1 is cast to a DataRow; when present, its lc_codtpro and lc_netto are copied
            ' so the row keeps the price type and net flag of the chosen list.
            If Not oCleLs.ctlPar1 Is Nothing Then

                dtrPrzLst = oCleLs.ctlPar1

                ' setto il riferimento al codice tipo prezzo e alla modalità di sconto che li deriva dai listini utenti
                grvRighe.NTSGetCurrentDataRow("ec_codtpro") = dtrPrzLst("lc_codtpro")

                grvRighe.NTSGetCurrentDataRow("ec_flprznet") = dtrPrzLst("lc_netto")
            End If

            ' Se sono in valuta scrivo il prezzo in valuta
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = oCleLs.dPar4
            Else
                If nTipoCol = 0 Then
                    grvRighe.NTSGetCurrentDataRow("ec_prezzo") = oCleLs.dPar4
                Else
                    grvRighe.NTSGetCurrentDataRow("ec_preziva") = oCleLs.dPar4
                End If
            End If

            ' Focus moves on only after a successful write.
            grvRighe.NTSMoveNextColunn()

            Return True

        Catch ex As Exception
            ' The error is logged and shown, and the Function then returns Boolean's default,
            ' False.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Clears every binding on the form, assigns each header control its "testa.&lt;column&gt;"
    ''' field, and then rebinds. Calling it again repeats the whole cycle from a clean state.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            NTSFormClearDataBinding(Me)

            ckEt_flevas.NTSText.NTSDbField = "testa.et_flevas"
            ckEt_flboll.NTSText.NTSDbField = "testa.et_flboll"
            ckEt_flspinc.NTSText.NTSDbField = "testa.et_flspinc"
            ckEt_scorpo.NTSText.NTSDbField = "testa.et_scorpo"
            ckEt_flstam.NTSText.NTSDbField = "testa.et_flstam"
            edEt_cambio.NTSDbField = "testa.et_cambio"
            edEt_valuta.NTSDbField = "testa.et_valuta"
            edEt_scont2.NTSDbField = "testa.et_scont2"
            edEt_scont1.NTSDbField = "testa.et_scont1"
            edEt_scopag.NTSDbField = "testa.et_scopag"
            edEt_codpaga.NTSDbField = "testa.et_codpaga"
            edEt_datapag.NTSDbField = "testa.et_datapag"
            edEt_listino.NTSDbField = "testa.et_listino"
            edEt_codbanc.NTSDbField = "testa.et_codbanc"
            edEt_banc2.NTSDbField = "testa.et_banc2"
            edEt_banc1.NTSDbField = "testa.et_banc1"
            edEt_cab.NTSDbField = "testa.et_cab"
            edEt_abi.NTSDbField = "testa.et_abi"
            edEt_vettor.NTSDbField = "testa.et_vettor"
            edEt_magaz2.NTSDbField = "testa.et_magaz2"
            edEt_riferim.NTSDbField = "testa.et_riferim"
            edEt_datcons.NTSDbField = "testa.et_datcons"
            edEt_codese.NTSDbField = "testa.et_codese"
            edEt_magaz.NTSDbField = "testa.et_magaz"
            edEt_codagen.NTSDbField = "testa.et_codagen"
            edEt_tipobf.NTSDbField = "testa.et_tipobf"
            cbEt_blocco.NTSDbField = "testa.et_blocco"
            edEt_totprov.NTSDbField = "testa.et_totprov"
            edEt_impprov.NTSDbField = "testa.et_impprov"
            edEt_pesonetto.NTSDbField = "testa.et_pesonetto"
            edEt_peso.NTSDbField = "testa.et_peso"
            edEt_totcoll.NTSDbField = "testa.et_totcoll"
            edEt_porto.NTSDbField = "testa.et_porto"
            cbEt_acuradi.NTSDbField = "testa.et_acuradi"
            edEt_vettor2.NTSDbField = "testa.et_vettor2"
            edEt_coddest2.NTSDbField = "testa.et_coddest2"
            edEt_codaspe.NTSDbField = "testa.et_codaspe"
            edEt_aspetto.NTSDbField = "testa.et_aspetto"
            edEt_caustra.NTSDbField = "testa.et_caustra"
            edEt_abbuonov.NTSDbField = "testa.et_abbuonov"
            edEt_abbuono.NTSDbField = "testa.et_abbuono"
            edEt_pagatov.NTSDbField = "testa.et_pagatov"
            edEt_pagato.NTSDbField = "testa.et_pagato"
            edEt_totomagv.NTSDbField = "testa.et_totomagv"
            edEt_totomag.NTSDbField = "testa.et_totomag"
            edEt_totdocv.NTSDbField = "testa.et_totdocv"
            edEt_totdoc.NTSDbField = "testa.et_totdoc"
            edEt_totmercev.NTSDbField = "testa.et_totmercev"
            edEt_totmerce.NTSDbField = "testa.et_totmerce"
            edEt_bolliv.NTSDbField = "testa.et_bolliv"
            edEt_bolli.NTSDbField = "testa.et_bolli"
            edEt_speincv.NTSDbField = "testa.et_speincv"
            edEt_speinc.NTSDbField = "testa.et_speinc"
            edEt_speimbv.NTSDbField = "testa.et_speimbv"
            edEt_speimb.NTSDbField = "testa.et_speimb"
            edEt_speaccv.NTSDbField = "testa.et_speaccv"
            edEt_speacc.NTSDbField = "testa.et_speacc"
            edEt_note.NTSDbField = "testa.et_note"
            edEt_cup.NTSDbField = "testa.et_cup"
            edEt_cig.NTSDbField = "testa.et_cig"
            edEt_riferimpa.NTSDbField = "testa.et_riferimpa"
            edEt_coddest.NTSDbField = "testa.et_coddest"
            edEt_conto.NTSDbField = "testa.et_conto"
            edet_datdoc.NTSDbField = "testa.et_datdoc"
            edEt_controp.NTSDbField = "testa.et_controp"
            lbXx_tipobf.NTSDbField = "testa.xx_tipobf"
            lbXx_valuta.NTSDbField = "testa.xx_valuta"
            lbXx_codpaga.NTSDbField = "testa.xx_codpaga"
            lbXx_codbanc.NTSDbField = "testa.xx_codbanc"
            lbXx_vettor.NTSDbField = "testa.xx_vettor"
            lbXx_magaz2.NTSDbField = "testa.xx_magaz2"
            lbXx_codese.NTSDbField = "testa.xx_codese"
            lbXx_magaz.NTSDbField = "testa.xx_magaz"
            lbXx_codagen.NTSDbField = "testa.xx_codagen"
            lbXx_porto.NTSDbField = "testa.xx_porto"
            lbXx_vettor2.NTSDbField = "testa.xx_vettor2"
            lbXx_coddest2.NTSDbField = "testa.xx_coddest2"
            lbXx_caustra.NTSDbField = "testa.xx_caustra"
            lbXx_coddest.NTSDbField = "testa.xx_coddest"
            lbXx_conto.NTSDbField = "testa.xx_conto"
            lbXx_totquant.NTSDbField = "testa.xx_totquant"

            ' These two calls run after every field name has been set, so they bind the controls
            ' against the new names for both the header and the row data.
            NTSFormAddDataBinding(dcGsor, Me)
            NTSFormAddDataBinding(dcGsorRighe, Me)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Builds three in-memory tables with a "cod" column that is stored in the bound field and a
    ''' "val" column that is displayed. A bound value missing from these codes has no matching entry
    ''' to display.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim oDtbTipoDoc As DataTable, oDtbAcuDirD As DataTable
        Dim oDtbBlocco As DataTable
        Dim strFunctName As String

        Try

            oDtbTipoDoc = New DataTable
            oDtbAcuDirD = New DataTable
            oDtbBlocco = New DataTable

            oDtbTipoDoc.Columns.Add("cod", GetType(String))
            oDtbTipoDoc.Columns.Add("val", GetType(String))

            oDtbTipoDoc.Rows.Add(New Object() {"R", "Impegno cliente"})
            oDtbTipoDoc.Rows.Add(New Object() {"O", "Ordine fornitore"})
            oDtbTipoDoc.Rows.Add(New Object() {"Q", "Preventivo"})

            cbTipoDoc.DataSource = oDtbTipoDoc
            cbTipoDoc.ValueMember = "cod"
            cbTipoDoc.DisplayMember = "val"


            oDtbAcuDirD.Columns.Add("cod", GetType(String))
            oDtbAcuDirD.Columns.Add("val", GetType(String))

            ' The "none" entry uses a single space as its code, not an empty string.
            oDtbAcuDirD.Rows.Add(New Object() {" ", "(Nessuno)"})
            oDtbAcuDirD.Rows.Add(New Object() {"D", "Destinatario"})
            oDtbAcuDirD.Rows.Add(New Object() {"M", "Mittente"})
            oDtbAcuDirD.Rows.Add(New Object() {"V", "Vettore"})

            cbEt_acuradi.DataSource = oDtbAcuDirD
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"

            oDtbBlocco.Columns.Add("cod", GetType(String))
            oDtbBlocco.Columns.Add("val", GetType(String))
            oDtbBlocco.Rows.Add(New Object() {"N", "Nessun blocco"})
            oDtbBlocco.Rows.Add(New Object() {"B", "Blocco fisso"})
            oDtbBlocco.Rows.Add(New Object() {"F", "Blocco fuori Fido"})
            oDtbBlocco.Rows.Add(New Object() {"I", "Blocco insoluti"})
            oDtbBlocco.Rows.Add(New Object() {"R", "Blocco RD Scadute"})

            cbEt_blocco.DataSource = oDtbBlocco
            cbEt_blocco.ValueMember = "cod"
            cbEt_blocco.DisplayMember = "val"

        Catch ex As Exception
            strFunctName = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Looks up the CORPO row whose ec_riga equals nRiga and shows its list price in edPreList and
    ''' its effective discount in edSconto. Example: price 100 with scont1 10 and scont2 5 gives
    ''' 100×0.90×0.95 = 85.5; with a list price of 120 the discount is (120−85.5)/120×100 = 28.75.
    ''' </summary>
    Public Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        Dim dPrezzo As Decimal = 0
        Dim dScPotenziale As Decimal = 0
        Dim dScoCorpi As Decimal = 0
        Dim dPrezListino As Decimal = 0
        Try
            Dim dtrDatiArt As DataRow() = dsGsor.Tables("CORPO").Select("ec_riga = " & nRiga.ToString)

            ' When no row matches, both display fields keep their previous contents.
            If dtrDatiArt.Length = 0 Then
                Exit Sub
            End If
            ' The VAT-inclusive price ec_preziva is used only when the header has et_scorpo "S"
            ' and oCleGsor.bPrelistIvato is set; otherwise ec_prezzo is used.
            If dsGsor.Tables("TESTA").Rows(0)("et_scorpo").ToString = "S" And oCleGsor.bPrelistIvato Then
                dPrezzo = NTSCDec(dtrDatiArt(0)("ec_preziva"))
            Else
                dPrezzo = NTSCDec(dtrDatiArt(0)("ec_prezzo"))
            End If
            ' The percentage discounts compound instead of adding, so 10 and 5 give 14.5% rather
            ' than 15%. The value discount ec_scontv is subtracted once, after all percentages.
            dScoCorpi = (((((((dPrezzo * (100 - NTSCDec(dtrDatiArt(0)("ec_scont1"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scont2"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scont3"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scont4"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scont5"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scont6"))) / 100) _
    * (100 - NTSCDec(dtrDatiArt(0)("ec_scontp"))) / 100) - NTSCDec(dtrDatiArt(0)("ec_scontv"))

            dPrezListino = NTSCDec(dtrDatiArt(0)("ec_prelist"))
            edPreList.Text = dPrezListino.ToString

            ' Checking both values for zero avoids dividing by a zero list price; if either is
            ' zero the display is "0". The percentage then passes through ArrDbl with 2 before
            ' display.
            If dScoCorpi <> 0 And dPrezListino <> 0 Then
                edSconto.Text = ArrDbl((((dPrezListino - dScoCorpi) / dPrezListino) * 100), 2).ToString
            Else
                edSconto.Text = "0"

            End If

        Catch ex As Exception
            ' Unlike the other methods, errors are wrapped in an NTSException and rethrown, so the
            ' caller has to handle the failure.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Sub

#End Region

End Class
