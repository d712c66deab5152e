' Windows form handler that prepares a delivery-document entry form when it loads. It fills combos
' and shows either the document-model controls or the document-type combo. It then builds an empty
' three-table DataSet and binds its header, secondary-header and row tables to the form's binding
' controllers. Finally it restores saved toolbar choices from company settings and shows or
' enables controls according to module bit masks and global options.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BASEN
Imports SytaVan.CLS__LOGIC
Imports SytaVan.CLS_ACCOUNT
Imports SytaVan.CLN_UTSYS
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Math
Imports SytaVan.clsOrdinaGrid

Imports DevExpress.XtraGrid
Imports SytaVan.CLS_DOCUM

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region
#Region "Form"
    ''' <summary>
    ''' Load runs all setup inside one Try. A preloaded instance leaves after only the MinimizeBox
    ''' change, but Finally still resets the cursor. Any exception goes to GestErr.
    ''' </summary>
    Public Overridable Sub FRMVEBOLL_Load(sender As System.Object,
                             e As System.EventArgs) Handles MyBase.Load
        Try
            SbLogStartChildAdd("Form_Load Start")
            If Me.Modal Then
                Me.MinimizeBox = False
            End If
            If bPreload Then
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            CaricaCombo()

            ' The same bModelliDoc flag is checked again after InitControls to set the header
            ' caption, so the caption is applied after control initialisation.
            If oApp.oGvar.bModelliDoc Then
                GctlSetVisible(tm_modellidoc)
                GctlSetVisible(xx_modellidoc)
                cbTipoDoc.Visible = False

            Else
                tm_modellidoc.Visible = False
                xx_modellidoc.Visible = False

            End If

            InitControls()

            If oApp.oGvar.bModelliDoc Then
                fmTestataTop.Text = oApp.Tr(Me, 131970457353352037, "MODELLO / ANNO / SERIE / NUMERO")
            End If

            pnCorpoRight.Visible = False
            tsBoll.SelectedTabPageIndex = 0

            NTSFormClearDataBinding(Me)

            ' The three tables start with no columns. TESTA and TESTAC feed the two header
            ' controllers and CORPO feeds the row controller. AcceptChanges leaves the new set
            ' with no pending changes.
            dsBoll = New DataSet
            dsBoll.Tables.Add("TESTA")
            dsBoll.Tables.Add("TESTAC")
            dsBoll.Tables.Add("CORPO")
            dcBoll.DataSource = dsBoll.Tables("TESTA")
            dcBollc.DataSource = dsBoll.Tables("TESTAC")
            dsBoll.AcceptChanges()

            dcBollRighe.DataSource = dsBoll.Tables("CORPO")

            If IsBis() Then
                If oApp.SO_TYPE.StartsWith("WIN") Then
                    IstanziaWing()
                End If
            End If

            SetStato(0, False)

            ' The stored per-company order mode picks the row sort: "1" article code, "2"
            ' description, "3" commessa. Any other value, including the default "0", sorts by row.
            ' Each branch presses its button and then calls its click handler with Nothing for
            ' sender and args.
            Select Case oMenu.GetSettingBusDitt(Me.DittaCorrente, "BNVEBOLL", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0")
                Case "1"
                    tlbOrdinaRigheCodiceArticolo.Down = True
                    tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
                Case "2"
                    tlbOrdinaRigheDescrizione.Down = True
                    tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
                Case "3"
                    tlbOrdinaRigheCommessa.Down = True
                    tlbOrdinaRigheCommessa_ItemClick(Nothing, Nothing)
                Case Else
                    tlbOrdinaRigheRiga.Down = True
                    tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
            End Select

            edEt_datapag.Enabled = False

            ' Each toolbar check is restored from a per-company RECENT setting whose default is
            ' "0", which leaves it unchecked.
            tlbStampaEtichetteSovrac.Checked = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "RECENT", ".", "ReportStampaEtiSov", "0", " ", "0")
            tlbStampaEtichetteSovracAutomatica.Checked = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "RECENT", ".", "ReportStampaEtiSovAutom", "0", " ", "0")
            tlbRiapriDopoSalva.Checked = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "RECENT", ".", "RiapriDopoSalva", "0", " ", "0")
            tlbSalvanuovo.Checked = oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "RECENT", ".", "Salvanuovo", "0", " ", "0")
            ' tpContratti stays visible only when bit 33554432 of the company's supplementary
            ' module mask is set.
            If (oMenu.ModuliSupDittaDitt(Me.DittaCorrente) And 33554432) = 0 Then
                tpContratti.Visible = False
            End If
            oCleBoll.bModSupRme = ((oCleBoll.ModuliSupDittaDitt(Me.DittaCorrente) And 4) <> 0)
            If oCleBoll.bsModTS Then
                ckEt_tsnocomun.Enabled = False
                ckEt_tsnocomun.Visible = False
            End If

            oCleBoll.bModIMP = ((oMenu.ModuliSupExtDittaDitt(Me.DittaCorrente) And 65536) <> 0)
            If Not oCleBoll.bModIMP Then
                ec_ivmid.Enabled = False
                ec_ivmid.Visible = False
            End If

            ' bMantieniPlafondMG is True only when bit 1 of the module mask and bit 1024 of the
            ' extended module mask are both clear. If either bit is set, it is False.
            If Not ((oCleBoll.ModuliDittaDitt(Me.DittaCorrente) And 1) <> 0) And Not ((oCleBoll.ModuliExtDittaDitt(Me.DittaCorrente) And 1024) <> 0) Then
                oCleBoll.bMantieniPlafondMG = True
            Else
                oCleBoll.bMantieniPlafondMG = False
            End If

            ' Val turns the setting into a number, so any nonzero value hides pnWing.
            bNoWing = (Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "NoWing", "0", " ", "0")) <> 0)
            If bNoWing Then
                pnWing.Visible = False
            End If

            GctlTipoDoc = ""

            GctlSetRoules()
            GestisciBarcodeIn()

            ' The handler runs with the button as sender so that the Salvanuovo check state
            ' restored above takes effect. It runs after the rules and barcode setup.
            tlbSalvanuovo_ItemClick(tlbSalvanuovo, Nothing)

            oCleBoll.bNonBloccareContiDestDocEvasi = oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "NonBloccareContiDestDocEvasi", "0", "", "0")

            GctlApplicaDefaultValue(False)
            SbLogStartChildAdd("Form_Load End")

            tlbVisWorkflow.Visible = (oMenu.ModuliSupExtDittaDitt(DittaCorrente) And 4) <> 0

            bVisWorkFlowModale = oMenu.GetSettingBus("BSWFCONS", "OPZIONI", ".", "VisWorkFlowModale", "0", " ", "0")

            grvSedoc.NTSColonnaMultiselezione = "xx_selzoom"
            grvRighe.NTSColonnaMultiselezione = "xx_sel"

            ' ec_umprz is enabled only by the global AbilitaPrezzoUM option.
            ec_umprz.Enabled = oMenu.GetSettingBus("OPZIONI", ".", ".", "AbilitaPrezzoUM", "0", "".PadLeft(1), "0")

            If Not oCleBoll.dtoGestStab.bGestStab Then
                tlbCambioStab.Visible = False
                tlbCambioStab.Enabled = False
            End If

            oCleBoll.bNoInserisciArtPromo = (Val(oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "NoInserisciArtPromo", "0", "", "0")) <> 0)

            oCleBoll.bSoloFatturaRigheDichiarazione = oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "SoloFatturaRigheDichiarazione", "0", "", "0")

            ' tlbInvioAMes is hidden only when bModMES is False and bModMES_WMS is True. In every
            ' other combination its visibility is left unchanged.
            If oCleBoll.bModMES = False Then
                If oCleBoll.bModMES_WMS = True Then
                    tlbInvioAMes.Visible = False
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub FRMVEBOLL_Activated(sender As System.Object,
                            e As System.EventArgs) Handles Me.Activated
        Try
        Catch ex As Exception
            GestErr(ex, Me, "")

        End Try
    End Sub

#End Region


End Class
