' Turns events raised by the document entity oCleBoll into actions on this form, and in a few
' cases sends an answer back through e.RetValue. A first Select matches the whole event type. Some
' keywords end the handler there, while others fall through to the second part. Unless a document
' is being loaded, the second part splits the event type on "|" and dispatches each piece on its
' first ten characters. Pieces usually carry their data from character 11 onward. An exception
' stops the processing of any remaining pieces and is passed to GestErr.
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDP__STD
Imports SytaVan.CLDP__PRN
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Helpers
Imports DevExpress.Utils
Imports DevExpress.Utils.Html
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.BandedGrid

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  '*--- Gestione Eventi
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)

    Dim i As Integer = 0
    Dim k As Integer = 0
    Dim frmMsg As FRM__MSG1
    Dim strRetValue As String = ""
    Dim strarrParam() As String
    Dim strTemp() As String
    ' Parameter object passed to a child program; the child's output is read back from it after
    ' the call returns.
    Dim ctlPar1 As CLE__CLDP = Nothing

    ' Only events meant for this form are handled, and the base handler runs before the
    ' form-specific cases.
    If Not Me.IsMyThrowRemoteEvent() Then Exit Sub

    MyBase.GestisciEventiEntity(sender, e)

    Try

      ' Cases that end with Exit Sub are fully handled here. Any other case continues into the
      ' piece-by-piece dispatch below.
      Select Case e.TipoEvento
        Case "AggiornaColoreAbiCab"
          Me.ColoraCampoAbiCab()
          Exit Sub
        Case "AggiornaColoreIVA"
          Me.ColoraCampiIVA()
          Exit Sub
        Case "CaricaGrigliaPromozioni"
          Me.CaricaGrigliaPromozioni()
          Exit Sub
        Case "MostraPropostaOmaggi"
          Me.MostraPropostaOmaggi()
          Exit Sub
        Case "FormatQtaEsistCorpo"
          ' There is no Exit Sub here, so the same event type also goes on to the second dispatch.
          Me.FormatQtaEsistCorpo()
        Case "ContoCambiato"
          Me.MostraLotteriaScontrini()
          Me.CaricaWingConto()
          Exit Sub
        Case "NTSBigBox"
          Me.NTSBigBox(e.Message, oApp.Tr(Me, 131522668909258270, "Attenzione!"), 0, True, True, True)
          Exit Sub

        Case "DocSalvato", "FineModifiche", "InizioModifiche"
          If Not Me.frmParent Is Nothing Then
            ' Save and edit notifications are not forwarded to the parent form while a document is
            ' being loaded.
            If bInLoadDoc = False Then
              Me.frmParent.ChiediAChild(e.TipoEvento, e.Message)
            End If
          End If

        Case "DropShippingVisLog"
          Call NTSProcessStart("notepad", e.Message)

        Case "CAMBIOSTAB:"
          Call SetCaption()

        Case "ProponiMagazzinoCLav"
          Call ProponiMagazzinoCLav(sender, Nothing)

        Case "ApriRicalcola"
          ' Documents with tm_retail = "S" cannot be recalculated, so the user gets an error and
          ' nothing else happens.
          If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 133426352359292198, "Funzione non disponibile sui documenti creati da GPV."))
            Exit Sub
          End If
          ctlPar1 = New CLE__CLDP
          ctlPar1.strNomProg = "BSVEBOLL"
          ' The recalculation options child runs with ctlPar1, and its result is taken from
          ' ctlPar1.ctlPar1 into dtoRicalcolaDoc. RicalcolaCondDoc later reads that object.
          oMenu.RunChild("SytaVan", "FRMMGRICA", "", Me.DittaCorrente, "", "BNMGDOCU", ctlPar1, "", True, True)
          oCleBoll.dtoRicalcolaDoc = ctlPar1.ctlPar1

        Case "ApriZoomMagaz"
          Dim frmMaga As FRMVESEMG
          ' Modal warehouse selection fed with dttMagazCLav. The chosen nMagaz is returned as a
          ' string in e.RetValue, then the form is disposed.
          frmMaga = Me.NTSNewFormModal("FRMVESEMG")
          frmMaga.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
          frmMaga.InitEntity(oCleBoll)
          frmMaga.dttMagaz = oCleBoll.dttMagazCLav
          frmMaga.ShowDialog()
          e.RetValue = NTSCStr(frmMaga.nMagaz)
          frmMaga.Dispose()
          frmMaga = Nothing
        Case "RicalcolaCondDoc"
          Dim dttApp As New DataTable
          Dim arrCorp() As DataRow = Nothing
          Dim bRicalcPrezzi As Boolean
          Dim drwEC As DataRow
          ' A copy of the CORPO table is taken before recalculating, so the signs of the old
          ' prices can be compared afterwards. The copy is only needed when signs must be kept.
          If oCleBoll.bMantieniSegnoDopoRicalcPrz Then
            dttApp = dsBoll.Tables("CORPO").Copy
          End If

          ' The price-recalculation flag is read before RicalcolaCondizioniDocumento runs, and the
          ' sign restore and the CONAI step below both use this captured value.
          bRicalcPrezzi = oCleBoll.dtoRicalcolaDoc.bRicalcPrezzi
          oCleBoll.RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)

          'Applica il segno negativo ai prezzi delle righe di iva split pre ricalcolo
          If oCleBoll.bMantieniSegnoDopoRicalcPrz = True Then
            If bRicalcPrezzi Then
              ' Each row of dttEC is matched to the copy by ec_riga. Each of the four price
              ' columns that was negative in the copy and is now positive gets its sign flipped.
              ' For example, an old ec_prezzo of -10 recalculated to 12 becomes -12. A new value
              ' of 0 stays 0, and rows that have no match are left alone.
              For i = 0 To oCleBoll.dttEC.Rows.Count - 1
                drwEC = oCleBoll.dttEC.Rows(i)
                arrCorp = dttApp.Select("ec_riga = " & NTSCInt(drwEC.Item("ec_riga")))
                If arrCorp.Length > 0 Then
                  If NTSCDec(arrCorp(0).Item("ec_prezzo")) < 0 Then
                    If NTSCDec(drwEC.Item("ec_prezzo")) > 0 Then
                      drwEC.Item("ec_prezzo") = NTSCDec(drwEC.Item("ec_prezzo")) * -1
                    End If
                  End If
                  If NTSCDec(arrCorp(0).Item("ec_preziva")) < 0 Then
                    If NTSCDec(drwEC.Item("ec_preziva")) > 0 Then
                      drwEC.Item("ec_preziva") = NTSCDec(drwEC.Item("ec_preziva")) * -1
                    End If
                  End If
                  If NTSCDec(arrCorp(0).Item("ec_prezvalc")) < 0 Then
                    If NTSCDec(drwEC.Item("ec_prezvalc")) > 0 Then
                      drwEC.Item("ec_prezvalc") = NTSCDec(drwEC.Item("ec_prezvalc")) * -1
                    End If
                  End If
                  If NTSCDec(arrCorp(0).Item("ec_prelist")) < 0 Then
                    If NTSCDec(drwEC.Item("ec_prelist")) > 0 Then
                      drwEC.Item("ec_prelist") = NTSCDec(drwEC.Item("ec_prelist")) * -1
                    End If
                  End If
                End If
              Next
              ' Commits the sign changes so the dttEC rows are back in the Unchanged state.
              oCleBoll.dttEC.AcceptChanges()
            End If
          End If

          If bRicalcPrezzi Then
            ' The CONAI price is recalculated only when prices were recalculated, and after the
            ' sign restore.
            oCleBoll.RicalcolaPrezzoCONAI()
          End If

        Case "SelezArtAcc"
          SelezionaArtAccessori()

      End Select

      ' No piece-by-piece dispatch happens while a document is loading.
      If bInLoadDoc = True Then Exit Sub
      'In questa parte di codice vengono ora inserite le funzionalità incrociate che
      'potrebbero arrivare da GestioneSCB - Per il momento la gestione prevede due
      'funzioni:
      'Azzeramento delle quantità a 0, inibizione di modifica delle quantità
      'Apertura dell'anagrafica articoli da modalità tastiera.
      'Da valutare inserimento e gestione degli extra codici - Richiede, però, la gestione
      'di un prezzo anche da codice a barre. Considerare la gestione con una informazione aggiuntiva al tipo evento
      'NumeroRigaCode; Codice; Prezzo
      If e.TipoEvento.Trim.Length < 10 Then Exit Sub

      ' A composite event type holds several pieces joined by "|". In "LeggiDispo:ART§1§2§3", for
      ' example, the prefix is the first ten characters and the data starts at index 11, after one
      ' separator character. Empty pieces are skipped. "CAMBIOSTAB:" has the prefix "CAMBIOSTAB",
      ' which matches no case here.
      strarrParam = e.TipoEvento.Split("|")
      For i = 0 To strarrParam.Length - 1
        If strarrParam(i).Trim = "" Then Continue For
        Select Case strarrParam(i).Substring(0, 10)

          Case "VISFILEFE:"
            Call NTSProcessStart("notepad", e.Message)

          Case "PRINTWORD:"
            ' PRINTWORD: takes its data from index 10 because the colon is part of the prefix. The
            ' text is appended to the form caption.
            Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") & strarrParam(i).Substring(10)

          Case "edDtPrimoP"
            ' The character at index 11 is a flag. With "N" the payment date field is disabled
            ' outright; otherwise its state is left to GctlSetVisEnab.
            If strarrParam(i).Substring(11, 1) = "N" Then
              edEt_datapag.Enabled = False
            Else
              Me.GctlSetVisEnab(Me.edEt_datapag, False)
            End If

          Case "ChiediDest"
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
              ' bChiediDest is true only for the duration of the zoom on the destination field and
              ' is reset right after it.
              oCleBoll.bChiediDest = True
              Me.edEt_coddest.Focus()
              Me.tlbZoom_ItemClick(Me, Nothing)
              oCleBoll.bChiediDest = False
            End If

          Case "VNoteConto", "VNoteBCont", "VNoteECont"
            ' Read-only notes dialog for the account. The note text is the data of the piece, and
            ' the zoom and cancel buttons are hidden so only confirmation remains.
            frmMsg = Me.NTSNewFormModal("FRM__MSG1")
            frmMsg.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            frmMsg.cmdZoom.Visible = False
            frmMsg.cmdAnnulla.Visible = False
            frmMsg.edMess.Text = strarrParam(i).Substring(11)
            frmMsg.edMess.Enabled = False
            frmMsg.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
            ' The dialog title depends on the prefix: account notes, short notes, or extended
            ' notes.
            If strarrParam(i).Substring(0, 10) = "VNoteConto" Then
              frmMsg.Text = "NOTE RELATIVE AL CONTO " & oCleBoll.lContoCF.ToString
            ElseIf strarrParam(i).Substring(0, 10) = "VNoteBCont" Then
              frmMsg.Text = "NOTE BREVI RELATIVE AL CONTO " & oCleBoll.lContoCF.ToString
            Else
              frmMsg.Text = "NOTE ESTESE RELATIVE AL CONTO " & oCleBoll.lContoCF.ToString
            End If
            frmMsg.InitEntity(oCleBoll)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing

          Case "VNoteContD"
            frmMsg = Me.NTSNewFormModal("FRM__MSG1")
            frmMsg.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            frmMsg.cmdZoom.Visible = False
            frmMsg.cmdAnnulla.Visible = False
            frmMsg.edMess.Text = strarrParam(i).Substring(11)
            frmMsg.edMess.Enabled = False
            frmMsg.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
            frmMsg.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " & oCleBoll.lContoCF.ToString
            frmMsg.InitEntity(oCleBoll)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing

          Case "CambioDtPg"
            ' While the payment date is not editable, it follows the document date.
            If edEt_datapag.Enabled = False Then
              edEt_datapag.Text = edet_datdoc.Text
            End If

          Case "GestScoVal"
            ' While the document has no body rows, currency and scorporo can still be changed.
            ' Once rows exist, both controls are disabled.
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
              If ckEt_scorpo.Checked = False Then
                ' When bModPM is set and et_tipork is "T", the currency field is left as it is. In
                ' every other case GctlSetVisEnab handles it.
                If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                Else
                  Me.GctlSetVisEnab(Me.edEt_valuta, False)
                End If
              End If
              ' With currency "0", the scorporo checkbox state is handed to GctlSetVisEnab.
              If edEt_valuta.Text = "0" Then
                Me.GctlSetVisEnab(Me.ckEt_scorpo, False)
              End If
            Else
              If ckEt_scorpo.Enabled Then
                ckEt_scorpo.Enabled = False
              End If
              If edEt_valuta.Enabled Then
                edEt_valuta.Enabled = False
              End If
            End If

          Case "ArticoloTC"
            ' The flag at index 11 decides the quantity column. With "S" it is locked.
            If strarrParam(i).Substring(11, 1) = "S" Then
              ec_quant.Enabled = False
            Else
              ' For an existing "T" document with production loading enabled, when the document is
              ' not for a subcontractor and no unlock flag is set, the quantity is also locked.
              ' Retail documents are locked too, and otherwise GctlSetVisEnab decides.
              If oCleBoll.bNew = False And oCleBoll.bCarProdInAvlavp = True And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And oCleBoll.bTerzista = False And oCleBoll.bSbloccaQtaTempiCarProd = False Then
                ec_quant.Enabled = False
              Else
                'Inserito questo controllo successivamente
                If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
                  ec_quant.Enabled = False
                Else
                  Me.GctlSetVisEnab(Me.ec_quant, False)
                End If
              End If
            End If

          Case "LeggiDispo"
            ' The data holds four values separated by "§": a code and three integers. For
            ' "ART§1§2§3" this means LeggiDisponibilitaArticolo("ART", 1, 2, 3, "?").
            strTemp = (strarrParam(i).Substring(11).Split("§"))
            Me.LeggiDisponibilitaArticolo(strTemp(0), NTSCInt(strTemp(1)), NTSCInt(strTemp(2)), NTSCInt(strTemp(3)), "?")

          Case "LeggiPromo"
            ' The promotion lookup also receives the document date as a short date, and its result
            ' goes back to the entity as a string.
            e.RetValue = Me.LeggiPromozioni(strarrParam(i).Substring(11), NTSCDate(Me.edet_datdoc.Text).ToShortDateString()).ToString

          Case "ApriAccont"
            'apri la griglia degli acconti
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128668859551718750, "Esistono precedenti documenti di acconto da evadere su questo cliente. Procedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
              ' Tab page index 1 is selected before the deposit selection is started by simulating
              ' a click on its toolbar item. The entity receives "YES" or "NO".
              Me.tsBoll.SelectedTabPageIndex = 1
              'per far entrare in carica acconto nella prossima istruzione, facendo credere di aver fatto doppio click sullo zoom degli acconti
              Me.tlbSelezAcconti_ItemClick(Me.tlbSelezAcconti, Nothing)
              e.RetValue = "YES"
            Else
              e.RetValue = "NO"
            End If

          Case "AggTotali."
            ' The totals come as eleven "§"-separated values in a fixed order, from spese (index
            ' 0) to baserit (index 10). A string with fewer parts would fail on the index.
            strTemp = (strarrParam(i).Substring(11).Split("§"))
            edTotSpese.NTSTextDB = strTemp(0)
            edTotSpesev.NTSTextDB = strTemp(1)
            edTotImponib.NTSTextDB = strTemp(2)
            edTotImponibv.NTSTextDB = strTemp(3)
            edTotIva.NTSTextDB = strTemp(4)
            edTotIvav.NTSTextDB = strTemp(5)
            edTotale.NTSTextDB = strTemp(6)
            edTotalev.NTSTextDB = strTemp(7)
            edResiduo.NTSTextDB = strTemp(8)
            edResiduov.NTSTextDB = strTemp(9)
            edEt_baserit.NTSTextDB = strTemp(10)
            ' The displayed VAT total text is copied to the entity as strIvaSplit.
            oCleBoll.strIvaSplit = edTotIva.Text
            ' Transport charges are disabled unless strCalcolaSpeseTrasp is "N".
            If oCleBoll.strCalcolaSpeseTrasp <> "N" Then
              Call DisabilitaSpeseTras()
            End If

          Case "DataValDB."
            Dim strRet As String
            Dim edTmp1 As NTSTextBoxData
            ' Asks until the user gives an accepted date or an empty answer. An empty answer shows
            ' a warning, returns "", and skips the bill of materials explosion.
            Do
              strRet = Me.oApp.InputBoxNew(Me.oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:"), edet_datdoc.Text)
              If strRet.Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" & vbCrLf & "Non è stata indicata una data valida." & vbCrLf & _
                                        "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
                e.RetValue = ""
                Exit Do
              End If

              ' A hidden date text box set up with NTSSetParam checks the entered text. If its
              ' Text is empty after the assignment, the loop asks again; otherwise that text is
              ' returned. The control is disposed on both paths.
              edTmp1 = New NTSTextBoxData
              edTmp1.Text = ""
              edTmp1.Name = "edTmp1"
              edTmp1.Visible = False
              edTmp1.Parent = Me
              edTmp1.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)
              edTmp1.Text = strRet
              If edTmp1.Text = "" Then
                edTmp1.Dispose()
                Continue Do
              End If
              e.RetValue = edTmp1.Text
              edTmp1.Dispose()
              Exit Do
            Loop

          Case "SCHEDATRAS"
            ' The flag at index 11 is read only if the piece is long enough. A missing flag is
            ' treated like a call from the grid, which searches the customer's other documents.
            If strarrParam(i).Length > 11 Then
              'Identifica il chiamante che batte il tasto di apertura della scehda documenti
              'Se batto io (S) non posso ricercare il mio doc quindi applico la richiesta di ricerca
              If strarrParam(i).Substring(11, 1) = "S" Then
                Call ApriSchedaTrasp(False)
              Else
                'Se batte la griglia devo ricercare gli altri doc e quindi devo contestualizzarmi sul cliente
                Call ApriSchedaTrasp(True)
              End If
            Else
              'Se batte la griglia devo ricercare gli altri doc e quindi devo contestualizzarmi sul cliente
              Call ApriSchedaTrasp(True)
            End If

          Case "DOAUTS___:"
            ' Here the data comes from e.Message, separated by ";": two integers, a decimal and a
            ' string. "OK" is returned only if the child sets bPar1.
            strTemp = e.Message.Split(";")
            Dim ctlTmp As New CLE__CLDP

            ctlTmp.dPar1 = NTSCInt(strTemp(0))
            ctlTmp.dPar2 = NTSCInt(strTemp(1))
            ctlTmp.dPar3 = NTSCDec(strTemp(2))
            ctlTmp.strPar1 = strTemp(3)
            oMenu.RunChild("SytaVan", "FRMPMAUTS", "", Me.DittaCorrente, "", "BNPMAUTS", ctlTmp, "", True, True)
            If ctlTmp.bPar1 Then
              e.RetValue = "OK"
            End If

          Case "APRIANALO:"
            Dim ctlIn As CLE__CLDP
            Dim ctlOut As Control

            strTemp = (e.Message).Split("§")
            ctlIn = New CLE__CLDP
            ctlOut = New Control

            ' Builds "APRI;" followed by the code padded on the right to CodartMaxLen, then ";",
            ' the second field zero-filled to nine digits, and ";". For example, "12" becomes
            ' "000000012". An optional third field is appended; PadLeft(1, "0") only turns an
            ' empty value into "0".
            ctlIn.strParam = "APRI;" & strTemp(0).PadRight(CodartMaxLen) & _
                            ";" & strTemp(1).PadLeft(9, "0") & ";"
            If strTemp.Length > 2 Then
              ctlIn.strParam += strTemp(2).PadLeft(1, "0")
            End If
            ' Lot analysis opens only when the grid has a current row, using that row's xxo_lottox
            ' as the starting text.
            If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
              ctlOut.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("xxo_lottox"))
              NTSZOOM.OpenChildGest(ctlOut, "ZOOMANALOTTI", Me.DittaCorrente, False, ctlIn)
            End If

          Case "SelCatForn"
            Call Me.SelezionaCatalogoFornitori(strarrParam(i))

          Case "SelDichint"
            'Selezione dichiarazione d'intento su documento
            Dim ctlDat As CLE__CLDP
            ctlDat = New CLE__CLDP
            Me.edTm_dinumero.Focus()
            ' The zoom gets the current number and year, the account chosen by DeterminaContoDic
            ' for the document type, the document date, and the entity's declaration data set.
            Me.SetFastZoom(edTm_dinumero.Text, ctlDat)
            NTSZOOM.strIn = edTm_dinumero.Text
            ctlDat.nAnnpar = NTSCInt(edTm_dianno.Text)
            ctlDat.lContoCF = oCleBoll.DeterminaContoDic(NTSCInt(edEt_conto.Text), NTSCInt(edEt_contfatt.Text), cbTipoDoc.SelectedValue.ToString)
            ctlDat.strDatreg = edet_datdoc.Text
            ctlDat.oParam = oCleBoll.dsDich

            ' In two-declaration mode the zoom also gets the exempt amount times the document
            ' sign, negated when the account type is not "C". For example, 100 × 1 with a non-"C"
            ' account gives -100.
            If oCleBoll.strAnaditacDi2Dich = "S" Then
              ctlDat.bFlag1 = True
              Dim conto As Integer = oCleBoll.DeterminaContoDic(NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")), NTSCInt(oCleBoll.dttET.Rows(0).Item("et_contfatt")), Me.cbTipoDoc.SelectedValue)
              Dim ContoTipo = oCleBoll.RitornaTipoConto(conto)
              Dim segno = oCleBoll.CalcolaImportiDichint_GetSegno(cbTipoDoc.SelectedValue)
              ctlDat.dImporto = (oCleBoll.Dichint_CalcolaImportoEsenteDoc_New(conto) * segno)
              If ContoTipo <> "C" Then
                ctlDat.dImporto *= -1
              End If
            End If


            NTSZOOM.ZoomStrIn("ZOOMDICHINT", Me.DittaCorrente, ctlDat)

            ' The zoom result counts as changed when its number or year differs from the fields.
            ' In two-declaration mode the rows marked xx_selez = 'S' fill the first declaration
            ' and, if present, the second one. Otherwise the second declaration is set to zero.
            If oCleBoll.strAnaditacDi2Dich = "S" Then
              If (NTSZOOM.strIn <> edTm_dinumero.Text Or NTSCStr(ctlDat.nAnnpar) <> edTm_dianno.Text) Then
                Dim tblDich As DataTable = CType(ctlDat.ctlPar1, DataSet).Tables("DICHINT")
                Dim arrDich() As DataRow = tblDich.Select("xx_selez = 'S'")

                If arrDich.Length > 0 Then
                  edTm_dinumero.NTSTextDB = NTSCStr(arrDich(0).Item("di_numero"))
                  edTm_dianno.NTSTextDB = NTSCStr(arrDich(0).Item("di_anno"))
                  edTm_diimporto.NTSTextDB = NTSCStr(NTSCDec(arrDich(0).Item("xx_diimporto")))

                  If arrDich.Length > 1 Then
                    edTm_di2numero.NTSTextDB = NTSCStr(arrDich(1).Item("di_numero"))
                    edTm_di2anno.NTSTextDB = NTSCStr(arrDich(1).Item("di_anno"))
                    edTm_di2importo.NTSTextDB = NTSCStr(NTSCDec(arrDich(1).Item("xx_diimporto")))
                  Else
                    edTm_di2numero.NTSTextDB = "0"
                    edTm_di2anno.NTSTextDB = "0"
                    edTm_di2importo.NTSTextDB = "0"
                  End If
                End If
              Else
                ' When the number and year are unchanged, the first declaration fields are set to
                ' zero.
                edTm_dinumero.NTSTextDB = "0"
                edTm_dianno.NTSTextDB = "0"
                edTm_diimporto.NTSTextDB = "0"
              End If
            Else
              ' In single-declaration mode, a changed selection copies the zoom's number and year.
              ' Otherwise the number, year and amount are set to zero.
              If NTSZOOM.strIn <> edTm_dinumero.Text Or NTSCStr(ctlDat.nAnnpar) <> edTm_dianno.Text Then
                edTm_dinumero.NTSTextDB = NTSZOOM.strIn
                edTm_dianno.NTSTextDB = NTSCStr(ctlDat.nAnnpar)
              Else
                edTm_dinumero.NTSTextDB = "0"
                edTm_dianno.NTSTextDB = "0"
                edTm_diimporto.NTSTextDB = "0"
              End If
            End If

          Case "SelMatrTCO"
            ' HideFrmAuto runs before the matrix explosion and before the new configuration.
            Call Me.HideFrmAuto()
            Call EsplodiMatriceArticoloTCO()

          Case "NuovaConfi"
            Call Me.HideFrmAuto()
            Call NuovaConfigurazione()

          Case "VNoteArtic"
            frmMsg = Me.NTSNewFormModal("FRM__MSG1")
            frmMsg.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            frmMsg.cmdZoom.Visible = False
            frmMsg.cmdAnnulla.Visible = False
            ' Read-only dialog showing the item notes taken from the data of the piece.
            frmMsg.edMess.Text = strarrParam(i).Substring(11)
            frmMsg.edMess.Enabled = False
            frmMsg.strDataVal = NTSCStr(oCleBoll.dttET.Rows(0).Item("et_datdoc"))
            frmMsg.Text = "NOTE RELATIVE ALL'ARTICOLO"
            frmMsg.InitEntity(oCleBoll)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing

          Case "SelFtDaAcc"
            ' The entity receives "YES" when deposits were selected from the ACCONTI table, and
            ' "NO" otherwise.
            If Me.SelezionaAccontiDaTabellaACCONTI() = True Then
              e.RetValue = "YES"
            Else
              e.RetValue = "NO"
            End If

          Case "MagazSecon"
            MagazzinoSecondario()

          Case "SELCODART:"
            Dim cDat As CLE__CLDP
            cDat = New CLE__CLDP
            ' The starting code goes in through strPar1, and the child's value comes back in the
            ' same field as the return value.
            cDat.strPar1 = e.Message
            oMenu.RunChild("SytaVan", "FRM__ARTI", "", Me.DittaCorrente, "", "BNMGDOCU", cDat, "", True, True)
            e.RetValue = cDat.strPar1

        End Select
      Next

    Catch ex As Exception
      ' Any exception in either dispatch is reported through GestErr, and the remaining pieces are
      ' not processed.
      GestErr(ex, Me, "")

    End Try
  End Sub

End Class
