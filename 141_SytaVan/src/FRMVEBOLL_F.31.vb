' Form logic for editing a sales document whose header lives in the TESTA table and whose lines
' live in CORPO of dsBoll, with oCleBoll holding the document state and rules. Bindcontrols ties
' the header controls to TESTA columns, and CaricaCombo fills the code/description lists that
' other methods test by code. CalcolaSceffAppl turns one CORPO line's price and discounts into an
' overall discount against its list price. FileRegcassa checks the document type, saves, and hands
' the document to oCleBoll for cash-register output. When bCreaCarProd is set, FileRegcassa then
' runs CreaCaricoProduzione, which builds a type "T" document from the last saved document's keys.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.Data.SqlClient
Imports SytaVan.CLN_VEND

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL


    Public Overridable Sub Bindcontrols()
        ' oCleBoll.bNonValidare is raised for the whole rebinding so field changes fired while
        ' controls are rebound skip validation; the Finally block lowers it again even if binding
        ' fails.
        Try
            oCleBoll.bNonValidare = True

            ' Existing bindings are removed first so that rerunning this method does not leave
            ' controls bound twice.
            NTSFormClearDataBinding(Me)

            ckEt_proforma.ntstext.NTSDbField = "testa.et_soloasa"
            ckEt_flboll.ntstext.NTSDbField = "testa.et_flboll"
            ckEt_flspinc.ntstext.NTSDbField = "testa.et_flspinc"
            ckEt_scorpo.ntstext.NTSDbField = "testa.et_scorpo"

            edEt_cambio.NTSDbField = "testa.et_cambio"
            edEt_valuta.NTSDbField = "testa.et_valuta"
            edEt_scont2.NTSDbField = "testa.et_scont2"
            edEt_scont1.NTSDbField = "testa.et_scont1"
            edEt_scopag.NTSDbField = "testa.et_scopag"
            edEt_codpaga.NTSDbField = "testa.et_codpaga"
            edEt_datapag.NTSDbField = "testa.et_datapag"
            edEt_listino.NTSDbField = "testa.et_listino"

            edEt_codcfam.NTSDbField = "testa.et_codcfam"
            edEt_codbanc.NTSDbField = "testa.et_codbanc"
            edEt_banc2.NTSDbField = "testa.et_banc2"
            edEt_banc1.NTSDbField = "testa.et_banc1"
            edEt_cab.NTSDbField = "testa.et_cab"
            edEt_abi.NTSDbField = "testa.et_abi"

            edEt_vettor.NTSDbField = "testa.et_vettor"
            edEt_magaz2.NTSDbField = "testa.et_magaz2"
            edEt_riferim.NTSDbField = "testa.et_riferim"
            edEt_codese.NTSDbField = "testa.et_codese"
            edEt_magaz.NTSDbField = "testa.et_magaz"
            edEt_codagen.NTSDbField = "testa.et_codagen"
            edEt_tipobf.NTSDbField = "testa.et_tipobf"

            edEt_totprov.NTSDbField = "testa.et_totprov"
            edEt_impprov.NTSDbField = "testa.et_impprov"
            edEt_datpar.NTSDbField = "testa.et_datpar"
            edEt_numpar.NTSDbField = "testa.et_numpar"
            edEt_alfpar.NTSDbField = "testa.et_alfpar"
            edEt_annpar.NTSDbField = "testa.et_annpar"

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
            edEt_pagato2.NTSDbField = "testa.et_pagato2"
            edEt_resto.NTSDbField = "testa.et_resto"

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

            ' Labels are bound to the xx_ columns of the same TESTA table, next to the code field
            ' they sit beside, and are display only.
            lbXx_controp.NTSDbField = "testa.xx_controp"
            lbXx_tipobf.NTSDbField = "testa.xx_tipobf"
            lbXx_valuta.NTSDbField = "testa.xx_valuta"
            lbXx_codpaga.NTSDbField = "testa.xx_codpaga"
            lbXx_codcfam.NTSDbField = "testa.xx_codcfam"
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
            lbXx_causale.NTSDbField = "testa.xx_causale"

            edEt_causale.NTSDbField = "testa.et_causale"
            ckEt_proforma.ntstext.NTSDbField = "testa.et_proforma"
            ckEt_flboll.ntstext.NTSDbField = "testa.et_flboll"
            ckEt_flprov.ntstext.NTSDbField = "testa.et_flprov"
            ckEt_flscdb.ntstext.NTSDbField = "testa.et_flscdb"

            ckXx_przbol.ntstext.NTSDbField = "testa.xx_przbol"
            edEt_oriniz.NTSDbField = "testa.et_oriniz"
            edEt_dtiniz.NTSDbField = "testa.et_dtiniz"

            ckEt_flboll.ntstext.NTSDbField = "testa.et_flboll"

            lbXx_totquant.NTSDbField = "testa.xx_totquant"

            edEt_codntra.NTSDbField = "testa.et_codntra"
            lbXx_codntra.NTSDbField = "testa.xx_codntra"
            cbEt_intra.NTSDbField = "testa.et_intra"


            ' Runs only after every NTSDbField above has been assigned, so the binding pass for
            ' the three data controllers sees the final field names.
            NTSFormAddDataBinding(dcBoll, Me)
            NTSFormAddDataBinding(dcBollc, Me)
            NTSFormAddDataBinding(dcBollRighe, Me)

        Catch ex As Exception
            ' Errors are logged and shown through GestError and then swallowed, so callers carry
            ' on with whatever bindings were made before the failure.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleBoll.bNonValidare = False
        End Try
    End Sub

    Public Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        Dim rwCorpo() As DataRow
        Dim dPreCalc As Decimal = 0
        Dim dSconto As Decimal = 0
        Dim dPreList As Decimal = 0

        Try

            ' Finds the CORPO line by ec_riga; if none matches, the method exits and leaves
            ' edPreList and edSconto as they were.
            rwCorpo = dsBoll.Tables("CORPO").Select("ec_riga = " & nRiga.ToString)

            If rwCorpo.Length = 0 Then Exit Sub

            ' The VAT-inclusive price ec_preziva is the base only when the header is marked
            ' scorporo "S" and oCleBoll.bPrelistIvato is set; every other case uses ec_prezzo.
            ' TESTA is assumed to hold a row 0.
            If dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" And oCleBoll.bPrelistIvato Then
                dPreCalc = NTSCDec(rwCorpo(0)("ec_preziva"))
            Else
                dPreCalc = NTSCDec(rwCorpo(0)("ec_prezzo"))
            End If

            ' Applies ec_scont1 to ec_scont6 and then ec_scontp one after another as percentages,
            ' each on the already discounted value, then subtracts the flat ec_scontv. Example:
            ' price 100, scont1 10, scont2 5, others 0, scontv 0.5 gives 100 × 0.90 = 90, × 0.95 =
            ' 85.5, minus 0.5 = 85.
            dSconto = ((((((((((((((dPreCalc * (100 - NTSCDec(rwCorpo(0)("ec_scont1")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scont2")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scont3")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scont4")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scont5")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scont6")))) / 100) * (100 - NTSCDec(rwCorpo(0)("ec_scontp")))) / 100) - NTSCDec(rwCorpo(0)("ec_scontv"))

            dPreList = NTSCDec(rwCorpo(0)("ec_prelist"))

            edPreList.Text = dPreList.ToString

            ' Both values must be nonzero, which also avoids dividing by a zero list price. With
            ' list price 100 and net 85, (100 − 85) / 100 × 100 = 15, rounded to 2 decimals.
            ' Otherwise "0" is shown.
            If dSconto <> 0 And dPreList <> 0 Then
                edSconto.Text = ArrDbl((((dPreList - dSconto) / dPreList) * 100), 2).ToString
            Else
                edSconto.Text = "0"
            End If
        Catch ex As Exception
            ' Unlike the other methods here, the error is wrapped in an NTSException and rethrown,
            ' so the caller must handle it.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    ''' <summary>
    ''' Each list is an in-memory table with columns cod and val; the control stores cod and shows
    ''' val.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim oDtTipoDoc As New DataTable
        Dim oDtAcuradi As New DataTable
        Dim oDtTmp As New DataTable
        Dim oDtIntra As New DataTable

        Try
            'Tipo documento
            oDtTipoDoc.Columns.Add("cod", GetType(String))
            oDtTipoDoc.Columns.Add("val", GetType(String))
            ' FileRegcassa tests these codes for "C" and "F", and CreaCaricoProduzione selects
            ' "T".
            oDtTipoDoc.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
            oDtTipoDoc.Rows.Add(New Object() {"B", "DDT emesso"})
            oDtTipoDoc.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
            oDtTipoDoc.Rows.Add(New Object() {"E", "Nota di Addeb. emessa"})
            oDtTipoDoc.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
            oDtTipoDoc.Rows.Add(New Object() {"I", "Riemissione Ric.Fiscali"})
            oDtTipoDoc.Rows.Add(New Object() {"J", "Nota Accr. ricevuta"})
            oDtTipoDoc.Rows.Add(New Object() {"L", "Fattura Imm. ricevuta"})
            oDtTipoDoc.Rows.Add(New Object() {"M", "DDT ricevuto"})
            oDtTipoDoc.Rows.Add(New Object() {"N", "Nota Accr. emessa"})
            oDtTipoDoc.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})
            oDtTipoDoc.Rows.Add(New Object() {"T", "Carico da produzione"})
            oDtTipoDoc.Rows.Add(New Object() {"Z", "Bolla di mov. interna"})

            cbTipoDoc.DataSource = oDtTipoDoc
            cbTipoDoc.ValueMember = "cod"
            cbTipoDoc.DisplayMember = "val"

            'Acuradi
            oDtTmp.Columns.Add("cod", GetType(String))
            oDtTmp.Columns.Add("val", GetType(String))
            ' The "no value" entry uses a single space as its code, not an empty string.
            oDtTmp.Rows.Add(New Object() {" ", "(Nessuno)"})
            oDtTmp.Rows.Add(New Object() {"D", "Destinatario"})
            oDtTmp.Rows.Add(New Object() {"M", "Mittente"})
            oDtTmp.Rows.Add(New Object() {"V", "Vettore"})

            cbEt_acuradi.DataSource = oDtTmp
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"

            'Intrastat
            oDtIntra.Columns.Add("cod", GetType(String))
            oDtIntra.Columns.Add("val", GetType(String))
            oDtIntra.Rows.Add(New Object() {"N", "No intrastat"})
            oDtIntra.Rows.Add(New Object() {"C", "Cessione"})
            oDtIntra.Rows.Add(New Object() {"A", "Acquisto"})
            oDtIntra.AcceptChanges()
            cbEt_intra.DataSource = oDtIntra
            cbEt_intra.ValueMember = "cod"
            cbEt_intra.DisplayMember = "val"

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function CreaCaricoProduzione() As Boolean
        Dim oDtTesta As New DataTable
        Dim oDtMagex As New DataTable
        Dim oDtCorpo As New DataTable
        Dim oDtBase As New DataTable

        Try
            ' The flag is cleared at the start, so one request from FileRegcassa triggers at most
            ' one run even if this method fails later.
            bCreaCarProd = False

            Me.Cursor = Cursors.WaitCursor

            ' Reads the stock movements of the last saved document into oDtMagex, oDtCorpo and
            ' oDtBase. The Boolean passed here is True only when nCarProdInVendita equals 1. A
            ' False result aborts, and an empty oDtMagex means there is nothing to load, which
            ' counts as success.
            If oCleBoll.GetMovmagPerAutoCarprod(strLastTipork, nLastAnno, strLastSerie, lLastNumdoc, IIf(nCarProdInVendita = 1, True, False), oDtMagex, oDtCorpo, oDtBase) Then
                If oDtMagex.Rows.Count = 0 Then
                    Return True
                End If
            Else
                Return False
            End If

            ' The question defaults to Yes; answering No is treated as success, not as failure.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129948680777947365, "Creare il carico da produzione per gli articoli appena scaricati?")) = Windows.Forms.DialogResult.No Then
                Return True
            End If

            ' Keeps the document type that was selected before it is switched to "T" for the new
            ' document.
            strLastTiporktmp = cbTipoDoc.SelectedValue

            cbTipoDoc.SelectedValue = "T"
            edAnnoDoc.Text = nLastAnno.ToString
            ' The new document takes the year of the source document and a single-space series.
            edSerieDoc.Text = " "

            ' Copy takes an independent snapshot of the source header before the new-document
            ' handler resets the form, and this snapshot is passed to CreaCarprodDaDocEmesso.
            oDtTesta = dsBoll.Tables("TESTA").Copy()

            tlbNuovo_ItemClick(tlbNuovo, Nothing)

            ' The wait cursor is set again after the new-document handler has run.
            Me.Cursor = Cursors.WaitCursor

            If Not oCleBoll.CreaCarprodDaDocEmesso(strLastTipork, nLastAnno, strLastSerie, lLastNumdoc, nCarProdInVendita, oDtTesta, oDtMagex, oDtCorpo, oDtBase) Then Return False

            ' Saving automatically depends on a BSVEBOLL option; with the default "0" the new
            ' document is left open and unsaved.
            If Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVenditaSalva ", "0", " ", "0")) <> 0 Then
                ' On a successful save, SetStato(0, False) takes the form out of edit mode; on
                ' failure it stays in edit mode so the user can correct the document.
                If Salva(-1, False) Then
                    SetStato(0, False)
                Else
                    'non fare nulla rimango in variazione
                End If

            End If

            Return True
        Catch ex As Exception
            ' After an error the function falls through and returns its default False.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Finally empties the work tables on every exit path, including the early Returns.
            oDtMagex.Clear()
            oDtCorpo.Clear()
            Me.Cursor = Cursors.Default
        End Try
    End Function


    Public Overridable Function FileRegcassa(ByVal bForzaStampa As Boolean) As Boolean
        Try
            ' The type and scorporo checks are skipped entirely when
            ' oCleBoll.bDisableCheckRegCassa is set.
            If Not oCleBoll.bDisableCheckRegCassa Then
                If cbTipoDoc.SelectedValue <> "C" And cbTipoDoc.SelectedValue <> "F" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128692635919687500, "La stampa su Registratore di cassa è possibile solo su documenti di tipo 'Corrispettivo', 'Ricev. fiscale'."))
                    Return False
                End If
                If Not ckEt_scorpo.Checked Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128692636362031250, "La stampa su Registratore di cassa è possibile solo su documenti IVA Inclusa (con scorporo)."))
                    Return False
                End If
            End If

            ' A new document cannot be sent without save rights unless bForzaStampa is passed.
            If Not tlbSalva.Enabled And oCleBoll.bNew Then
                If Not bForzaStampa Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776115360830000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                    Return False
                End If
            End If

            If tlbSalva.Enabled Then
                ' A new type "F" document that oCleBoll.IsRFsalvabile rejects is sent without
                ' saving; every other case with save enabled must save first.
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile Then
                Else
                    If Not Salva(-1, False) Then Return False

                    ' When the save does not reopen the document, the interface is restored
                    ' through RipristinaInterfaccia.
                    If Not CheckRiapriDocSuSalva() Then
                        RipristinaInterfaccia()
                    End If

                End If
            End If

            If Not oCleBoll.FileRegcassa() Then
                Return False
            End If

            ' bCreaCarProd is read only after output succeeds. The result of CreaCaricoProduzione
            ' is ignored, so its failure does not change what FileRegcassa returns.
            If bCreaCarProd Then
                CreaCaricoProduzione()
            End If

            Return True
        Catch ex As Exception
            ' After an exception the function returns False.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
