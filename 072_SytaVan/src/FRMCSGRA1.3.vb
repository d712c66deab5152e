' Read-only form that shows the rows returned by the entity's GraaApri in a grid, with the lead's
' address details in a header. InitEntity must run before the form loads, because the Load handler
' reads oCleStaa throughout. Load first sets up the controls through InitControls. It then picks
' the window title from nGraaTipoStampa, opens the dataset, and binds dsGraa's "TABELLA" table
' through dcGraa to grGraa. It fills the header from the first row and sets the detail button's
' caption or hides it. Closing the form disposes dcGraa and dsGraa.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Windows.Forms

Partial Public Class FRMCSGRA1
    Inherits FRM__CHIL


    ''' <summary>
    ''' Runs all setup between InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me,
    ''' True). The closing call sits outside the Try, so it still runs after an error has been
    ''' reported through GestError.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dtStatus As DataTable
        Dim dtPrior As DataTable
        Dim nonci As Exception
        Dim strErr As String

        dtStatus = New DataTable
        dtPrior = New DataTable

        InitControlsBeginEndInit(Me, False)
        Try
            ' Any failure while assigning the toolbar glyphs is discarded here, so the tooltips,
            ' lookups and column setup still run.
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch nonci
            End Try
            tlbMain.NTSSetToolTip()

            ' Lookup table for the status combo. cod holds the single-letter code and val holds
            ' the label; both names are passed to NTSSetParamCMB at the op_status line.
            dtStatus.Columns.Add("cod", GetType(String))
            dtStatus.Columns.Add("val", GetType(String))
            dtStatus.Rows.Add(New Object() {"D", "Da verificare"})
            dtStatus.Rows.Add(New Object() {"A", "Aperto/da trattare"})
            dtStatus.Rows.Add(New Object() {"E", "In esecuzione"})
            dtStatus.Rows.Add(New Object() {"H", "In attesa di ricevimento apparecchio"})
            dtStatus.Rows.Add(New Object() {"I", "In attesa di spedizione apparecchio"})
            dtStatus.Rows.Add(New Object() {"O", "Sospeso in attesa di risposta"})
            dtStatus.Rows.Add(New Object() {"S", "Sospeso/da riprendere"})
            dtStatus.Rows.Add(New Object() {"Q", "Ordinare ricambi"})
            dtStatus.Rows.Add(New Object() {"R", "In attesa di ricambi"})
            dtStatus.Rows.Add(New Object() {"C", "Chiuso con successo"})
            dtStatus.Rows.Add(New Object() {"Z", "Chiuso/non riparato"})
            dtStatus.Rows.Add(New Object() {"B", "Altro"})
            ' AcceptChanges leaves the hand-added rows in the Unchanged state.
            dtStatus.AcceptChanges()

            ' Priority lookup built the same way. Its codes are held as strings, including "0,5",
            ' because the cod column is typed String.
            dtPrior.Columns.Add("cod", GetType(String))
            dtPrior.Columns.Add("val", GetType(String))
            dtPrior.Rows.Add(New Object() {"0,5", "Bassa"})
            dtPrior.Rows.Add(New Object() {"1", "Normale"})
            dtPrior.Rows.Add(New Object() {"2", "Alta"})
            dtPrior.AcceptChanges()

            ' Header fields get their captions from oApp.Tr, which takes a numeric key and the
            ' default text. edCodlead alone uses NTSSetParamTabe with 14, and edData passes True
            ' instead of 0.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            ' Grid columns come in pairs: a numeric or code column (op_...) is usually followed by
            ' a text column (xx_, tb_, le_, ar_, co_) with its description. Numeric IDs share
            ' format "0", 9 and the bounds 0 to 999999999, while the four-digit table codes use 4
            ' and 0 to 9999.
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591619874, "codditt"), 0, True)
            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826591775734, "op_codlead"), "0", 9, 0, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591931594, "Lead"), 0, True)
            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592087454, "ID Chiamata"), "0", 9, 0, 999999999)
            op_datchia.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826592243314, "Data apertura"), True)
            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592399174, "Ora apertura"), 0, True)
            ' The op_ora... numeric columns use "#,##0.00" and 15. Each sits next to an xx_ora...
            ' string column with the matching caption.
            op_orachia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592555034, "op_orachia"), "#,##0.00", 15)
            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592710894, "Oggetto"), 0, True)
            op_opricc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592866754, "Op. chiam. ric."), "0", 9, 0, 999999999)
            xx_opricc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593022614, "Descr. op. chiam. ric."), 0, True)
            op_codtchi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593178474, "Tipo chiamata"), "0", 4, 0, 9999)
            tb_destchi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593334334, "Descr. tipo chiamata"), 0, True)
            op_codperv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593490194, "Mod. acq."), "0", 4, 0, 9999)
            tb_desperv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593646054, "Descr. mod. acq."), 0, True)
            op_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593801914, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593957774, "Descr. articolo"), 0, True)
            op_matric1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594113634, "Matricola"), 0, True)
            op_prior.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129458826594269494, "Priorità"), dtPrior, "val", "cod")
            op_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129458826594425354, "Status"), dtStatus, "val", "cod")
            op_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826594581214, "Data scadenza"), True)
            xx_orascad.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594737074, "Ora scadenza"), 0, True)
            op_orascad.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826594892934, "op_orascad"), "#,##0.00", 15)
            ' Checkbox columns map checked and unchecked to the strings "S" and "N".
            op_assegnato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595048794, "Assegnato"), "S", "N")
            op_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595204654, "Operatore inc."), "0", 9, 0, 999999999)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595360514, "Descr. operatore inc."), 0, True)
            op_codprob.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595516374, "Problema"), "0", 9, 0, 999999999)
            tb_desprob.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595672234, "Descr. problema"), 0, True)
            op_apcomm.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595828094, "Aperta commessa"), "S", "N")
            op_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595983954, "Commessa"), "0", 9, 0, 999999999)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596139814, "Descr. commessa"), 0, True)
            op_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596295674, "N. contratto"), "0", 9, 0, 999999999)
            op_idprepag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596451534, "ID prepagato"), "0", 9, 0, 999999999)
            op_respcl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596607394, "Resp. Lead"), "0", 9, 0, 999999999)
            xx_respcl.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596763254, "Descr. resp. Lead"), 0, True)
            op_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596919114, "Persona"), 0, True)
            op_opresp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597074974, "Responsabile"), "0", 9, 0, 999999999)
            xx_opresp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597230834, "Descr. responsabile"), 0, True)
            op_codmsos.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597386694, "Chius/sosp."), "0", 4, 0, 9999)
            tb_desmsos.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597542554, "Descr. chius/sosp."), 0, True)
            op_datchiu.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826597698414, "Data chiusura"), True)
            xx_orachiu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597854274, "Ora chiusura"), 0, True)
            op_orachiu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598010134, "op_orachiu"), "#,##0.00", 15)
            op_contofat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598165994, "C/fatt. cliente"), "0", 9, 0, 999999999)
            xx_descontofat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598321854, "Descr. conto fatt. cliente"), 0, True)
            op_contofatf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598477714, "C/fatt. forn."), "0", 9, 0, 999999999)
            xx_descontofatf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598633574, "Descr. conto fatt. forn."), 0, True)
            op_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598789434, "Centro CA"), "0", 4, 0, 9999)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598945294, "Descr. centro CA"), 0, True)
            op_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599101154, "Linea/famiglia"), 0, True)
            tb_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599257014, "GridColumn1"), 0, True)
            op_rma.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599412874, "Reso merce aut."), "S", "N")
            op_arrmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599568734, "Arr.mat.c/l."), "S", "N")
            op_restmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599724594, "Rest.mat.c/l."), "S", "N")
            op_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599880454, "Note"), 0, True)

            ' The header fields are display-only. The Load handler fills them from the lead record
            ' and the entity's strGraaData and strGraaTitolo.
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is locked fully: no insert, update or delete, and it is disabled as well.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' The script hook runs last inside the Try, after every default has been applied, so a
            ' script sees and can change the finished setup.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub


    ''' <summary>
    ''' Keeps the entity for the form's lifetime and routes its RemoteEvent to GestisciEventiEntity.
    ''' Call this before showing the form, since FRMCSGRA1_Load reads oCleStaa with no null check.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa

        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub


    Public Overridable Sub FRMCSGRA1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim dtbLead As DataTable
        Dim strErr As String
        Dim rowLead As DataRow

        dtbLead = New DataTable

        Try
            InitControls()
            ' The title comes from the print type. Several types share one title, for example 1, 2
            ' and 4. A value not listed, such as 13, leaves Text unchanged.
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

            ' The spare-parts where clause is copied into strWhereNnricambi before GraaApri is
            ' called.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' When GraaApri returns False, the form closes and Load exits before any binding, so
            ' the grid and header stay empty.
            If Not oCleStaa.GraaApri(DittaCorrente, dsGraa) Then
                Me.Close()
                Exit Sub
            End If
            ' Binding chain: the "TABELLA" table feeds the dcGraa source, which feeds the grGraa
            ' grid. FormClosed later disposes dcGraa and dsGraa.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa

            ' Only the first row's op_codlead fills the header. VB's And does not short-circuit,
            ' so ValCodiceDb is called even when the code is 0. For op_codlead = 0, NTSCInt gives
            ' 0, the condition is False and the header stays blank.
            If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                rowLead = dsGraa.Tables("TABELLA").Rows(0)
                If CLN__STD.NTSCInt(rowLead("op_codlead")) <> 0 And oMenu.ValCodiceDb(CLN__STD.NTSCStr(rowLead("op_codlead")), DittaCorrente, "LEADS", "N", "", dtbLead, "", "", "") Then
                    ' The lead fields are read from row 0 of dtbLead, the table that ValCodiceDb
                    ' filled when it validated the code against "LEADS".
                    edCodlead.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_codlead"))
                    edDescr1.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_descr1"))
                    edIndir.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_indir"))
                    edCap.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_cap"))
                    edCitta.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_citta"))
                    edProv.Text = CLN__STD.NTSCStr(dtbLead.Rows(0)("le_prov"))
                End If
                ' Clears the row reference once the header has been filled.
                rowLead = Nothing
            End If

            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The button caption depends on the print type. Types 2, 3 and 9 get "detail" and
            ' types 4, 5 and 12 get "spare parts". Any other type, for example 0, hides the
            ' button.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    cmdVisualizza.Visible = False
            End Select

            ' Rules are applied once the title, data, header and button are all set. The cursor is
            ' reset on both the success path and the error path.
            GctlSetRoules()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Releases the binding source and the dataset. Any exception during disposal is ignored so
    ''' that closing always completes.
    ''' </summary>
    Public Overridable Sub FRMCSGRA1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch
        End Try
    End Sub



#Region "Gestione zoom"
    ''' <summary>
    ''' Zoom is offered only when NTSFindControlForZoom finds a control to zoom on. Otherwise the
    ''' click does nothing, and NTSCallStandardZoom runs only after that check.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlFocus As Control = Nothing
        Dim oPat As New CLE__PATB
        Try
            ctlFocus = NTSFindControlForZoom()
            If ctlFocus Is Nothing Then Exit Sub
            NTSCallStandardZoom()
        Catch exc As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Help works by sending an F1 keystroke, so it goes through the same handling as pressing F1
    ''' on the focused control.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Closing here raises FormClosed, which disposes the grid's data objects.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub


End Class
