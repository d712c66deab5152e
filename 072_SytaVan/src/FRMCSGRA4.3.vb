' Shows a read-only window listing the records of a report run. The records come from the
' CLECSSTAA entity and appear in a grid, above a header of lead details. InitEntity must be called
' before the form loads, because the Load handler reads oCleStaa straight away. On load,
' InitControls sets up the editors and grid columns. GraaApri then fills dsGraa for the current
' company, which is bound to the grid. The window caption and the detail button depend on
' nGraaTipoStampa. FormClosed disposes the binding source and the dataset, and the zoom button
' only works when a field or the grid has focus.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports SytaVan.CLN__STD
Imports SytaVan.CLNFRMBASN

Partial Public Class FRMCSGRA4
    Inherits FRM__CHIL

    Public Overridable Sub InitControls()
        ' Paired with the call at the end using True. Every exception in between is caught, so the
        ' closing call always runs, even when part of the setup fails.
        InitControlsBeginEndInit(Me, False)

        Try

            ' Toolbar icons come from files in the child image directory. A missing directory or
            ' file is ignored here so that the rest of the setup still runs.
            Try

                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            ' Each header editor gets its translated label here. All of them are disabled further
            ' down, so they only display values copied in by the Load handler.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            ' Configures the grid view before the columns; its label comes from the same
            ' translation call used for every caption.
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            ' The numeric code columns use format "0" with 9 digits and a range of 0 to 999999999.
            ' Short codes such as call type or cost centre use 4 digits and a range of 0 to 9999.
            ' Time columns use "#,##0.00" with 15 digits. Checkbox columns store "S" when checked
            ' and "N" when not.
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591619874, "codditt"), 0, True)
            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826591775734, "op_codlead"), "0", 9, Decimal.Zero, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591931594, "Lead"), 0, True)
            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592087454, "ID Chiamata"), "0", 9, Decimal.Zero, 999999999)
            op_datchia.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826592243314, "Data apertura"), True)
            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592399174, "Ora apertura"), 0, True)
            op_orachia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592555034, "op_orachia"), "#,##0.00", 15)
            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592710894, "Oggetto"), 0, True)
            op_opricc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592866754, "Op. chiam. ric."), "0", 9, Decimal.Zero, 999999999)
            xx_opricc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593022614, "Descr. op. chiam. ric."), 0, True)
            op_codtchi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593178474, "Tipo chiamata"), "0", 4, Decimal.Zero, 9999)
            tb_destchi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593334334, "Descr. tipo chiamata"), 0, True)
            op_codperv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593490194, "Mod. acq."), "0", 4, Decimal.Zero, 9999)
            tb_desperv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593646054, "Descr. mod. acq."), 0, True)
            op_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593801914, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593957774, "Descr. articolo"), 0, True)
            op_matric1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594113634, "Matricola"), 0, True)
            op_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826594269494, "Priorità"), "#,##0.00", 15)
            op_status.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594425354, "Status"), 0, True)
            op_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826594581214, "Data scadenza"), True)
            xx_orascad.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594737074, "Ora scadenza"), 0, True)
            op_orascad.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826594892934, "op_orascad"), "#,##0.00", 15)
            ' The flags op_assegnato, op_apcomm, op_rma, op_arrmat, op_restmat, ac_salcon and
            ' ac_fatturato all map the checkbox to "S" or "N" in the data row.
            op_assegnato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595048794, "Assegnato"), "S", "N")
            op_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595204654, "Operatore inc."), "0", 9, Decimal.Zero, 999999999)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595360514, "Descr. operatore inc."), 0, True)
            op_codprob.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595516374, "Problema"), "0", 9, Decimal.Zero, 999999999)
            tb_desprob.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595672234, "Descr. problema"), 0, True)
            op_apcomm.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595828094, "Aperta commessa"), "S", "N")
            op_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595983954, "Commessa"), "0", 9, Decimal.Zero, 999999999)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596139814, "Descr. commessa"), 0, True)
            op_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596295674, "N. contratto"), "0", 9, Decimal.Zero, 999999999)
            op_idprepag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596451534, "ID prepagato"), "0", 9, Decimal.Zero, 999999999)
            op_respcl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596607394, "Resp. Lead"), "0", 9, Decimal.Zero, 999999999)
            xx_respcl.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596763254, "Descr. resp. Lead"), 0, True)
            op_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596919114, "Persona"), 0, True)
            op_opresp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597074974, "Responsabile"), "0", 9, Decimal.Zero, 999999999)
            xx_opresp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597230834, "Descr. responsabile"), 0, True)
            op_codmsos.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597386694, "Chius/sosp."), "0", 4, Decimal.Zero, 9999)
            tb_desmsos.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597542554, "Descr. chius/sosp."), 0, True)
            op_datchiu.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826597698414, "Data chiusura"), True)
            xx_orachiu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597854274, "Ora chiusura"), 0, True)
            op_orachiu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598010134, "op_orachiu"), "#,##0.00", 15)
            op_contofat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598165994, "C/fatt. cliente"), "0", 9, Decimal.Zero, 999999999)
            xx_descontofat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598321854, "Descr. conto fatt. cliente"), 0, True)
            op_contofatf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598477714, "C/fatt. forn."), "0", 9, Decimal.Zero, 999999999)
            xx_descontofatf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598633574, "Descr. conto fatt. forn."), 0, True)
            op_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598789434, "Centro CA"), "0", 4, Decimal.Zero, 9999)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598945294, "Descr. centro CA"), 0, True)
            op_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599101154, "Linea/famiglia"), 0, True)
            tb_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599257014, "GridColumn1"), 0, True)
            op_rma.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599412874, "Reso merce aut."), "S", "N")
            op_arrmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599568734, "Arr.mat.c/l."), "S", "N")
            op_restmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599724594, "Rest.mat.c/l."), "S", "N")
            op_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599880454, "Note"), 0, True)
            ' The ac_ columns are activity fields. They only carry values when the selected print
            ' type joins activities to the calls; the columns are configured either way.
            ac_codattp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826600036314, "ID Attività da sv."), "0", 9, Decimal.Zero, 999999999)
            ac_codattc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826600192174, "ID Attività es."), "0", 9, Decimal.Zero, 999999999)
            xx_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600348034, "Oggetto att. da sv. (A)"), 0, True)
            ac_dataesec.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826600503894, "Data (A)"), True)
            xx_oraa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600659754, "Ora (A)"), 0, True)
            ac_oraesec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826600815614, "ac_oraesec"), "#,##0.00", 15)
            ac_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600971474, "Oggetto (A)"), 0, True)
            ac_codtaco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826601127334, "Tipo att. (A)"), "0", 4, Decimal.Zero, 9999)
            xx_codtaco.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458832528015554, "Descr. tipo att. (A)"), 0, True)
            ac_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826601750774, "Op. incar. (A)"), "0", 9, Decimal.Zero, 999999999)
            xx_opinca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826601906634, "Descr. op. inc. (A)"), 0, True)
            ac_luogo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602062494, "Luogo (A)"), 0, True)
            ac_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602218354, "Persona (A)"), 0, True)
            ac_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602374214, "Note (A)"), 0, True)
            ac_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826602530074, "Evaso (A)"), "S", "N")
            ac_fatturato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826602685934, "Fatturato (A)"), "S", "N")

            ' The header is display-only. Its values are set in code by the Load handler and can't
            ' be edited by the user.
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is a pure viewer: inserts, updates and deletes are refused, and the whole
            ' control is disabled.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False


            '****Inserire nevento script InitControls nei campi del programma 
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Any setup error is logged and shown through GestError. The method then still reaches
            ' the closing InitControlsBeginEndInit call, so the form keeps loading with whatever
            ' was set up.
            Dim szMsg As String
            szMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub


    ''' <summary>
    ''' Stores the entity used by the Load handler and subscribes to its RemoteEvent. Each call adds
    ''' another subscription, so calling it twice on the same entity makes GestisciEventiEntity run
    ''' twice per event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMCSGRA4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dtb As New DataTable
        Dim dtr As DataRow

        Try

            ' Controls must be configured before data is bound, so InitControls runs first.
            InitControls()

            ' Picks the caption from the print type. For example, 4 gives "Chiamate + Attività da
            ' svolgere" and 12 gives the spare parts caption. A value outside 0 to 12 leaves the
            ' caption from the designer.
            Select Case oCleStaa.nGraaTipoStampa
                Case 0
                    Me.Text = "Stampa/visualizzazione Chiamate"
                Case 1, 2, 4
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"
                Case 3, 5
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività eseguite"
                Case 6
                    Me.Text = "Stampa/visualizzazione Matricole per articolo"
                Case 7
                    Me.Text = "Stampa/visualizzazione Matricole per cliente"
                Case 8
                    Me.Text = "Stampa/visualizzazione Matricole + Chiamate relative"
                Case 9
                    Me.Text = "Stampa/visualizzazione Matricole + Attività eseguite"
                Case 10
                    Me.Text = "Stampa/visualizzazione Contratti"
                Case 11
                    Me.Text = "Stampa/visualizzazione Matricole + Contratti"
                Case 12
                    Me.Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
            End Select

            ' The spare-parts filter is copied into the entity field before GraaApri is called, so
            ' the data is opened after the filter is set.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' If GraaApri fails, the form closes at once. No binding, header or button setup runs.
            If Not oCleStaa.GraaApri(DittaCorrente, dsGraa) Then
                Me.Close()
                Exit Sub
            End If

            ' The grid reads the table named "TABELLA" through the dcGraa binding source, not
            ' directly from the dataset.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa

            ' The header only describes the first row's lead. An empty result leaves the lead
            ' fields blank.
            If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                dtr = dsGraa.Tables("TABELLA").Rows(0)
                ' The lead is looked up in the LEADS table only for a nonzero op_codlead, and only
                ' if the lookup succeeds. Otherwise the lead fields stay empty.
                If NTSCInt(dtr("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(dtr("op_codlead")), DittaCorrente, "LEADS", "N", "", Dtb, "", "", "") Then
                    ' The lead header fields are taken from the first row that the lookup returned
                    ' in Dtb.
                    edCodlead.Text = NTSCStr(Dtb.Rows(0).Item("le_codlead"))
                    edDescr1.Text = NTSCStr(Dtb.Rows(0).Item("le_descr1"))
                    edIndir.Text = NTSCStr(Dtb.Rows(0).Item("le_indir"))
                    edCap.Text = NTSCStr(Dtb.Rows(0).Item("le_cap"))
                    edCitta.Text = NTSCStr(Dtb.Rows(0).Item("le_citta"))
                    edProv.Text = NTSCStr(Dtb.Rows(0).Item("le_prov"))
                End If
                ' Releases the row reference; it is not used after the header is filled.
                dtr = Nothing
            End If

            ' Date and title are not read from the dataset; they are copied from values prepared
            ' on the entity.
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The extra button depends on the print type. Types 2, 3 and 9 get a detail label, and
            ' types 4, 5 and 12 get a spare-parts label. Every other type hides the button, so
            ' type 0, for example, shows no button.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."

                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."

                Case Else
                    cmdVisualizza.Visible = False

            End Select

            ' GctlSetRoules runs after binding and button setup, so it acts on the final state of
            ' the grid and the button.
            GctlSetRoules()

            ' The cursor is reset on success here and in the Catch. An error during load never
            ' leaves a wait cursor behind.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Errors during load are logged by GestError, and the form stays open with whatever
            ' was loaded up to that point.
            Me.Cursor = Cursors.Default
            Dim szMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Disposes the binding source first and then the dataset it points at. Any exception is
    ''' swallowed, so closing the form always completes.
    ''' </summary>
    Public Overridable Sub FRMCSGRA4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the standard zoom for the control that has focus.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim Pat As New CLE__PATB
        Dim zEdit As Control = Nothing

        Try
            '---Controllo che ci sia il fuoco su un campo o grid
            zEdit = NTSFindControlForZoom()
            If zEdit Is Nothing Then
                Exit Sub
            End If

            NTSCallStandardZoom()

        Catch ErrPat As Exception
            ' Zoom errors are logged and shown, and the form stays usable.
            Dim szMsg As String = GestError(ErrPat, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub


End Class
