' Adds document-form behaviour to FRMVEBOLL, working on the header row in oCleBoll.dttET / dsBoll
' "TESTA" and the focused row of grvRighe. Several methods open child programs through
' oMenu.RunChild and pass a CLE__CLDP object that carries parameters in and, for the price-list
' picker, results back. Others keep the screen in step with the data: the TCO panel follows the
' focused row, the availability boxes follow the article, and currency-dependent controls follow
' edEt_valuta. The cash-register routine checks the document, saves it, sends it through
' oCleBoll.FileRegcassa and may then create a production load.
Imports System
Imports System.Data

Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP


Partial Public Class FRMVEBOLL
   Inherits FRM__CHIL

  ''' <summary>
  ''' Apre le etichette sul documento
  ''' </summary>
  ''' <param name="bAutomatica"></param>
  ''' <param name="bStampaSuCarta">Impone la stampa su carta, indipendentemente dalla oApp.m_bStampa
  ''' esistente, altrimenti visualizza e stampa in automatico in base all'oApp.m_bStampa </param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function ApriEtichetteSovracollo(ByVal bAutomatica As Boolean, ByVal bStampaSuCarta As Boolean) As Boolean
    Dim strFiltroDocs As String = ""
    Dim oCleDP As New CLE__CLDP
    Dim oRow As DataRow
    Dim strTipoRK As String
    Try
      ' The header table is read at row 0 with no count check, so this needs a loaded document
      ' header.
      oRow = oCleBoll.dttET.Rows(0)
      strTipoRK = NTSCStr(oRow("et_tipork"))
      'Solo le causali a magazzino di tipo: Carico, Scarico, Trasferimento, Matricole, Spostamento su fase
      If strTipoRK = "A" OrElse strTipoRK = "B" OrElse strTipoRK = "C" OrElse strTipoRK = "W" OrElse strTipoRK = ")" Then
        ' bPar1 and bPar2 take the two flags into the label-printing child program.
        oCleDP.bPar1 = bAutomatica
        oCleDP.bPar2 = bStampaSuCarta

        'Nella stringa di filtro documenti deve essere apposto il documento corrente
        strFiltroDocs = "DOC;" & NTSCStr(oRow("et_tipork")) & ";" & NTSCStr(oRow("et_anno")) & ";" & NTSCStr(oRow("et_serie")) & ";" & NTSCStr(oRow("et_numdoc")).PadLeft(9) & ";" & "".PadLeft(8, "0"c) & "0;"
        With oMenu
          .RunChild("BSVESTCO", "CLSVESTCO", oApp.Tr(Me, 128677770392968750, "Stampa etichette sovracollo"), Me.DittaCorrente, "", "", oCleDP, strFiltroDocs, True, True)
        End With
      End If
      ' True is returned for every document type, including those that open no label program;
      ' False comes only from an exception.
      oRow = Nothing
      Return True

    Catch ex As System.Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Int32) As Boolean
    Dim oDP As CLE__CLDP = Nothing
    Dim strArray() As String = Nothing
    Dim oRowDett As DataRow
    Dim nLen As Int32 = 0
    Dim nPrezzoMN As Decimal = 0
    Try
      ' The grid itself must have focus, so the price taken from the list can be written into the
      ' focused row.
      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117915766000, "Posizionarsi prima su una riga di griglia in una colonna prezzo"))
        Return False
      End If
      If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117974304000, "Inserire prima il codice articolo"))
        Return False
      End If
      ' "T" documents may use the price list only when oCleBoll.bTerzista is set.
      If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115762544000, "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))
        Return False
      End If
      ' oDP carries inputs to FRMMGLIST (article, document date, phase, account, currency) and
      ' brings results back: dPar4 is the price, dPar5 its currency and ctlPar1 the chosen list
      ' row.
      oDP = New CLE__CLDP
      oDP.Ditta = Me.DittaCorrente
      oDP.strNomProg = "BNVEBOLL"
      oDP.strPar1 = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString
      oDP.strPar2 = edet_datdoc.Text
      oDP.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
      oDP.dPar3 = NTSCInt(edEt_conto.Text)
      ' dPar4 starts at 0 so that, if the child leaves it unchanged, the test after RunChild sees
      ' no price chosen and stops.
      oDP.dPar4 = 0
      oDP.dPar5 = NTSCInt(edEt_valuta.Text)
      oDP.ctlPar1 = Nothing
      oDP.ctlPar5 = Me.CaricaDataTableGAPS

      With oMenu
        .RunChild("SytaVan", "FRMMGLIST", "", Me.DittaCorrente, "", "BNMGDOCU", oDP, "", True, True)
      End With

      If oDP.dPar4 = 0 Then
        Return False
      End If

      ' Example: document currency 0 and chosen price currency 3 give the error below, and no
      ' field is changed.
      If NTSCInt(edEt_valuta.Text) <> NTSCInt(oDP.dPar5) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055185012661690, "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta (|" & oDP.dPar5.ToString & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
        Return False
      End If


      With grvRighe.NTSGetCurrentDataRow
        ' ctlPar1 is set only when the child returns a list row; without it, only the price is
        ' copied.
        If Not oDP.ctlPar1 Is Nothing Then
          oRowDett = DirectCast(oDP.ctlPar1, DataRow)
          .Item("ec_codtpro") = oRowDett.Item("lc_codtpro")
          .Item("ec_flprznet") = oRowDett.Item("lc_netto")
          ' A net price ("S" in lc_netto, just copied into ec_flprznet) clears all six discounts.
          ' Otherwise discounts are copied from the list row only when the global setting
          ' strSconClCliDaList is "S"; if not, the row keeps its own discounts.
          If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_flprznet")) = "S" Then
            .Item("ec_scont2") = 0
            .Item("ec_scont3") = 0
            .Item("ec_scont1") = 0
            .Item("ec_scont4") = 0
            .Item("ec_scont5") = 0
            .Item("ec_scont6") = 0
          Else
            If oApp.oGvar.strSconClCliDaList = "S" Then
              .Item("ec_scont1") = oRowDett.Item("so_scont1")
              .Item("ec_scont2") = oRowDett.Item("so_scont2")
              .Item("ec_scont3") = oRowDett.Item("so_scont3")
              .Item("ec_scont4") = oRowDett.Item("so_scont4")
              .Item("ec_scont5") = oRowDett.Item("so_scont5")
              .Item("ec_scont6") = oRowDett.Item("so_scont6")
            End If
          End If
        End If

        ' A nonzero currency code stores the price in the currency column ec_prezvalc. With 0, it
        ' goes to ec_prezzo or ec_preziva, chosen by nTipoCol.
        If NTSCInt(edEt_valuta.Text) <> 0 Then
          .Item("ec_prezvalc") = oDP.dPar4
        Else
          nPrezzoMN = CDec(oDP.dPar4)
          ' The VAT-based recalculation runs only when special lists are not VAT-inclusive, the
          ' VAT-included option is "S" and a list row came back. It gets the list number, the
          ' row's tb_ivato value and the current data row.
          If Not oCleBoll.bListiniSpecialiIvati Then
            If oApp.oGvar.strConsideraIvaCompresa = "S" Then
              If Not oDP.ctlPar1 Is Nothing Then
                oRowDett = DirectCast(oDP.ctlPar1, DataRow)
                oCleBoll.CalcolaPrezzoIva(NTSCInt(oRowDett.Item("lc_listino")), NTSCStr(oRowDett.Item("tb_ivato")), grvRighe.NTSGetCurrentDataRow, nPrezzoMN)
              End If
            End If
          End If

          If nTipoCol = 0 Then
            .Item("ec_prezzo") = nPrezzoMN
          Else
            .Item("ec_preziva") = nPrezzoMN
          End If
        End If
      End With

      'Finito il caricamento del listino: sposta il focus alla colonna successiva in modo automatico!
      grvRighe.NTSMoveNextColunn()
      Return True
    Catch ex As Exception
      ' After GestErr the function ends without a Return, so the caller gets the Boolean default,
      ' False.
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function FileRegcassa(ByVal bForzaStampa As Boolean) As Boolean
    Try
      ' bDisableCheckRegCassa skips both the document-type check and the VAT-inclusive check.
      If Not oCleBoll.bDisableCheckRegCassa Then
        If cbTipoDoc.SelectedValue <> "C" AndAlso cbTipoDoc.SelectedValue <> "F" AndAlso cbTipoDoc.SelectedValue <> "I" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128692635919687500, "La stampa su Registratore di cassa è possibile solo su documenti di tipo 'Corrispettivo', 'Ricev. fiscale' e 'Riemissione Ricev. Fiscale'."))
          Return False
        End If
        If ckEt_scorpo.Checked = False Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128692636362031250, "La stampa su Registratore di cassa è possibile solo su documenti IVA Inclusa (con scorporo)."))
          Return False
        End If
      End If
      'Non ha privilegi di salvataggio (qui dovrebbe essere solo in modifica).
      If Me.tlbSalva.Enabled = False And oCleBoll.bNew Then
        If Not bForzaStampa Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128776115360830000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
          Return False
        End If
      End If

      If Me.tlbSalva.Enabled = True Then
        ' A new "F" document that oCleBoll.IsRFsalvabile rejects is not saved, but it still goes
        ' on to FileRegcassa.
        If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile() Then
          '.. non salva nulla
          '... Anomalia 1088:
          'Su una riemissione di un reso fatto da RF in un momento successivo NON deve chiedere la 
          ' conferma di eliminazione, pochè in questo caso non deve stampare un nuovo RK, bensì solo
          ' stamparlo.
        Else
          ' Salva runs before the register output, so a failed save stops the method before
          ' anything is sent.
          If Not Me.Salva(-1, False) Then
            Return False
          End If
          ' If the document is not reopened after saving, the interface is restored. Otherwise it
          ' stays open with the proforma checkbox locked.
          If Not Me.CheckRiapriDocSuSalva Then
            'Rimette tutto al suo posto!
            RipristinaInterfaccia()
          Else
            'AnomaliaID688
            ckEt_proforma.Enabled = False
          End If
        End If
      End If


      If Not oCleBoll.FileRegcassa() Then
        Return False
      End If

      'AnomaliaID688
      If bCreaCarProd Then
        Me.CreaCaricoProduzione()
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function GestisciGrigliaTCO() As Boolean
    Dim dttTAGL As New DataTable
    Dim i As Int32 = 0
    Dim nNum As Int32 = 0
    Dim oRowsCorpoTCO() As DataRow = Nothing
    Try
      'AnomaliaID723:
      'Se sono in uscita non faccio eseguire il codice, in quanto in chiusura della griglia la tabella
      ' può essere sbagliata!
      If oCleBoll.bInUnload Then
        Return True
      End If
      ' When bModTCO is off, or there is no valid focused row, or the row's xxo_codtagl is 0, the
      ' panel is hidden. In those cases the TCO tables are left untouched.
      If oCleBoll.bModTCO Then
        If grvRighe.FocusedRowHandle < 0 Then
          pnTCO.Visible = False
        Else
          If grvRighe.NTSGetCurrentDataRow Is Nothing Then
            pnTCO.Visible = False
          Else
            'Id dell'articolo per la sua tabella dei valori oggettivi.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")) = 0 Then
              pnTCO.Visible = False
            Else
              Me.GctlSetVisEnab(pnTCO, True)

              'Legge la tabella delle descrizioni dei TCO
              oMenu.ValCodiceDb(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")).ToString, Me.DittaCorrente, "TABTAGL", "N", "", dttTAGL, "", "", "")
              If dttTAGL.Rows.Count > 0 Then
                For i = 0 To grvTco.Columns.Count - 1
                  ' The last two characters of each column name select the destination field. A
                  ' name ending in "07" reads tb_dest07; a suffix that converts to 0 leaves that
                  ' column unchanged.
                  nNum = NTSCInt(grvTco.Columns.Item(i).Name.Substring(grvTco.Columns.Item(i).Name.Length - 2))
                  If nNum <> 0 Then
                    'Carica le destinazioni che vengono lette da DB
                    grvTco.Columns.Item(i).Caption = NTSCStr(dttTAGL.Rows(0).Item("tb_dest" & nNum.ToString.PadLeft(2, "0"c)))
                    'Solo le colonne con didascalia diversa da stringa vuota vengono visualizzate.
                    If NTSCStr(grvTco.Columns.Item(i).Caption).Trim = "" Then
                      grvTco.Columns.Item(i).Visible = False
                    Else
                      Me.GctlSetVisEnab(grvTco.Columns.Item(i), True)
                    End If
                  End If
                Next
              End If
              ' dttTAGL is emptied after use. The method's tables are reused on the next focus
              ' change.
              dttTAGL.Clear()

              'Mantiene la tabella dei dati TCO sincronizzata con quella della riga da visualizzare sulla griglia.
              If dsGrvTCO.Tables.Count = 0 Then
                'Carica una volta sola il template.
                dsGrvTCO.Tables.Add(dsBoll.Tables("CORPOTC").Clone)
                dsGrvTCO.Tables(0).TableName = "TEMPTCO"
                dcBollTCO.DataSource = dsGrvTCO.Tables("TEMPTCO")
                grTco.DataSource = dcBollTCO
              End If

              Me.dsGrvTCO.Tables("TEMPTCO").Clear()
              ' Only the first CORPOTC row with the same ec_riga is shown. If there is none, the
              ' grid stays empty.
              oRowsCorpoTCO = Me.dsBoll.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString)
              If oRowsCorpoTCO.Length > 0 Then
                Me.dsGrvTCO.Tables("TEMPTCO").ImportRow(oRowsCorpoTCO(0))
              End If
              ' AcceptChanges leaves the imported copy as Unchanged, so the display table holds no
              ' pending changes of its own.
              Me.dsGrvTCO.Tables("TEMPTCO").AcceptChanges()

            End If
          End If
        End If


      Else
        pnTCO.Visible = False
      End If

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, ByVal nMagaz As Int32, ByVal nFase As Int32, ByVal lCommeca As Int32, Optional ByVal strGescomm As String = "?")
    ' Every output starts at 999999999. After the call, a value still equal to this number is
    ' treated as not filled in and shown literally.
    Dim nDispon As Decimal = 999999999
    Dim nDispNet As Decimal = 999999999
    Dim nUltCost As Decimal = 999999999
    Dim nOrdinato As Decimal = 999999999
    Dim nImpegnato As Decimal = 999999999
    Dim nEsistenza As Decimal = 999999999

    Dim nDispInarr As Decimal = 999999999
    Dim nFormulacol1 As Decimal = 999999999
    Dim nFormulacol2 As Decimal = 999999999


    Try
      oCleBoll.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, nDispon, nDispNet, nUltCost, nOrdinato,
                                  nImpegnato, nEsistenza, strGescomm, oCleBoll.nDispMultiMagTestEsistTipo,
                                  nDispInarr, nFormulacol1, nFormulacol2)

      ' The sentinel text goes into all the availability boxes only when both availability and net
      ' availability come back unchanged. Last cost is checked on its own below.
      If nDispon = 999999999 And nDispNet = 999999999 Then
        edDispon.Text = "999999999"
        edDispNetta.Text = "999999999"
        edOrdinato.Text = "999999999"
        edImpegnato.Text = "999999999"
        edEsistenza.Text = "999999999"
        edInarr.Text = "999999999"
        edFormulacol1.Text = "999999999"
        edFormulacol2.Text = "999999999"
      Else
        edDispNetta.TextDec = nDispNet
        edOrdinato.TextDec = nOrdinato
        ' With bDispImpegnNoICA, the amount from GetImpIca is added to availability and subtracted
        ' from committed stock. Example: availability 10, committed 4 and an ICA amount of 2 show
        ' 12 and 2.
        If oCleBoll.bDispImpegnNoICA Then
          Dim m_decIca As Decimal = Decimal.Zero
          Me.oCleBoll.GetImpIca(m_decIca, strCodart)
          edDispon.TextDec = nDispon + m_decIca
          edImpegnato.TextDec = nImpegnato - m_decIca
        Else
          edDispon.TextDec = nDispon
          edImpegnato.TextDec = nImpegnato
        End If
        edEsistenza.Text = nEsistenza.ToString
        edInarr.TextDec = nDispInarr
        edFormulacol1.TextDec = nFormulacol1
        edFormulacol2.TextDec = nFormulacol2

      End If

      If nUltCost = 999999999 Then
        edUltCost.Text = "999999999"
      Else
        edUltCost.Text = nUltCost.ToString
      End If

      'Aggiorna il pannello WINGA
      Me.AggiornaWingArticoInfo()

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overrides Function ResolveField(strIn As String) As String
    Dim strTmp As String

    ' If dsBoll is Nothing or has no TESTA table, OrElse never evaluates the row count. If any of
    ' these checks fail, the placeholder message is returned instead of a value.
    If Not (Not Me.dsBoll Is Nothing AndAlso Me.dsBoll.Tables.Contains("TESTA") AndAlso Not Me.dsBoll.Tables("TESTA") Is Nothing) OrElse Me.dsBoll.Tables("TESTA").Rows.Count = 0 Then
      Return "{Funzionalità non abilitata sul controllo '" & strIn & "'}"
    End If

    ' A leading "#" marks a document variable; any other first character goes to the base
    ' resolver.
    strTmp = strIn.Substring(0, 1)

    Select Case strTmp
      Case "#"
        'prende tutto il resto della stringa in UCase(senza il simbolo "#")
        strTmp = UCase(Mid(strIn, 2))
        Select Case strTmp
          Case "TIPORK"
            Return (dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString())
          Case "ANNO"
            Return (dsBoll.Tables("TESTA").Rows(0).Item("et_anno").ToString)
          Case "SERIE"
            Return (dsBoll.Tables("TESTA").Rows(0).Item("et_serie").ToString)
          Case "NUMDOC"
            Return (dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
          Case Else
            ' The unknown-variable message quotes the name as written, not upper-cased.
            Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
        End Select

      Case Else
        'Puo essere un campo nome_campo (da risolvere col metodo originale...)
        Return MyBase.ResolveField(strIn)
    End Select

  End Function

  Public Overridable Sub SettaCampiValuta()
    ' A currency code other than "0" turns on the currency-side totals and the ec_prezvalc column.
    ' It also locks the home-currency price and charge editors and clears and disables scorporo.
    If edEt_valuta.Text <> "0" Then
      fmPiede1.Text = oApp.Tr(Me, 131068411619382430, "TOTALI (VALUTA / EUR)")
      ' The label follows oApp.ValutaCorrente. Codes not listed keep the EUR wording set just
      ' above.
      Select Case oApp.ValutaCorrente
        Case "CHF"
          fmPiede1.Text = oApp.Tr(Me, 133891168079719379, "TOTALI (VALUTA / CHF)")
        Case "GBP"
          fmPiede1.Text = oApp.Tr(Me, 133891168099735678, "TOTALI (VALUTA / GBP)")
        Case "JPY"
          fmPiede1.Text = oApp.Tr(Me, 133891168119082831, "TOTALI (VALUTA / JPY)")
        Case "USD"
          fmPiede1.Text = oApp.Tr(Me, 133891168137236346, "TOTALI (VALUTA / USD)")
      End Select

      ' Some currency editors are switched off here and switched back on further down. Their final
      ' state comes from the later True calls.
      Me.GctlSetVisEnab(edEt_cambio, False)
      Me.GctlSetVisEnab(edEt_speaccv, False)
      DisabilitaSpeseTras()
      Me.GctlSetVisEnab(edEt_speimbv, False)
      Me.GctlSetVisEnab(edEt_pagatov, False)
      Me.GctlSetVisEnab(edEt_abbuonov, False)

      ec_prezvalc.Visible = True
      ckEt_scorpo.Enabled = False
      ckEt_scorpo.Checked = False

      Me.GctlSetVisEnab(pnTotValuta, True)
      Me.GctlSetVisEnab(edEt_speaccv, True)
      Me.GctlSetVisEnab(edEt_speimbv, True)
      Me.GctlSetVisEnab(edEt_speincv, True)
      Me.GctlSetVisEnab(edEt_bolliv, True)
      Me.GctlSetVisEnab(edEt_totmercev, True)
      Me.GctlSetVisEnab(edTotSpesev, True)
      Me.GctlSetVisEnab(edTotImponibv, True)
      Me.GctlSetVisEnab(edTotIvav, True)
      Me.GctlSetVisEnab(edEt_totdocv, True)
      'AnomaliaID676
      Me.GctlSetVisEnab(edEt_totomagv, True)
      Me.GctlSetVisEnab(edTotalev, True)

      Me.GctlSetVisEnab(edEt_pagatov, True)
      Me.GctlSetVisEnab(edEt_abbuonov, True)
      Me.GctlSetVisEnab(edResiduov, True)

      ec_prezzo.Enabled = False
      ec_preziva.Enabled = False
      edEt_speacc.Enabled = False
      edEt_speimb.Enabled = False
      edEt_speinc.Enabled = False
      edEt_bolli.Enabled = False
      edEt_pagato.Enabled = False
      edEt_abbuono.Enabled = False
    Else
      fmPiede1.Text = oApp.Tr(Me, 131068411619382431, "TOTALI (EUR)")
      Select Case oApp.ValutaCorrente
        Case "CHF"
          fmPiede1.Text = oApp.Tr(Me, 133891168505500765, "TOTALI (CHF)")
        Case "GBP"
          fmPiede1.Text = oApp.Tr(Me, 133891168525484401, "TOTALI (GBP)")
        Case "JPY"
          fmPiede1.Text = oApp.Tr(Me, 133891168545686193, "TOTALI (JPY)")
        Case "USD"
          fmPiede1.Text = oApp.Tr(Me, 133891168563784332, "TOTALI (USD)")
      End Select

      edEt_cambio.Enabled = False
      edEt_speaccv.Enabled = False
      edEt_speimbv.Enabled = False
      edEt_pagatov.Enabled = False
      edEt_abbuonov.Enabled = False

      ec_prezvalc.Visible = False

      pnTotValuta.Visible = False
      edEt_speaccv.Visible = False
      edEt_speimbv.Visible = False
      edEt_speincv.Visible = False
      edEt_bolliv.Visible = False
      edEt_totmercev.Visible = False
      edTotSpesev.Visible = False
      edTotImponibv.Visible = False
      edTotIvav.Visible = False
      edEt_totdocv.Visible = False
      edEt_totomagv.Visible = False
      edTotalev.Visible = False

      edEt_pagatov.Visible = False
      edEt_abbuonov.Visible = False
      edResiduov.Visible = False

      ' In home currency, only one price column is set up: ec_preziva when scorporo is on,
      ' ec_prezzo otherwise.
      If ckEt_scorpo.Checked Then
        GctlSetVisEnab(ec_preziva, False)
      Else
        GctlSetVisEnab(ec_prezzo, False)
      End If

      ' With no rows, scorporo off and neither a "T" document nor bModPM set, the currency field
      ' is made available for change.
      If ckEt_scorpo.Checked = False And dsBoll.Tables("CORPO").Rows.Count = 0 Then
        If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And oCleBoll.bModPM Then
        Else
          GctlSetVisEnab(Me.edEt_valuta, False)
        End If
      End If
      ' While the body has no rows, the scorporo checkbox can also be changed.
      If dsBoll.Tables("CORPO").Rows.Count = 0 Then
        Me.GctlSetVisEnab(ckEt_scorpo, False)
      End If

      GctlSetEnable(edEt_speacc)
      GctlSetEnable(edEt_speimb)
      GctlSetEnable(edEt_pagato)
      GctlSetEnable(edEt_abbuono)
    End If

    'AnomaliaID499
    Me.ckEt_flscdb_CheckedChanged(Me.ckEt_flscdb, Nothing)

  End Sub

End Class
