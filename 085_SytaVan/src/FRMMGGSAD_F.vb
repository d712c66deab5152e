' Edits the rows of the ARTDEF table, one article and warehouse pair per record, with quantity and
' value totals for each movement type. Init must run first: it creates the CLEMGGSAD entity, hooks
' its events and initialises it. The Load handler then fills dsGsad through the entity, points the
' binding source dcGsad at the ARTDEF table and binds every editor to its column. Every toolbar
' action that leaves the current record, and closing the form, first goes through Salva, which
' confirms and stores pending changes. The article and warehouse key editors are locked on stored
' rows and unlocked only while a new record is being entered.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGGSAD_F
    Inherits FRM__CHIL


#Region "Dichiarazione variabili"
    '-----------------
    '--- Variabili ---
    '-----------------
    Private Moduli_P As Integer = 32
    ''' <summary>
    ''' Like Moduli_P above, these values are exposed unchanged through the read-only properties
    ''' below.
    ''' </summary>
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Entity created in Init; it loads, adds, restores and saves the ARTDEF rows that this form
    ''' shows.
    ''' </summary>
    Public oCleGsad As CLEMGGSAD
    ''' <summary>
    ''' Filled by oCleGsad.Apri during Load; the form reads and edits its "ARTDEF" table.
    ''' </summary>
    Public dsGsad As DataSet
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Binding source over the ARTDEF table; its Position decides which row every bound control
    ''' shows, and all navigation moves it.
    ''' </summary>
    Public dcGsad As New BindingSource

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                                   ByRef Param As CLE__CLDP, _
                                   Optional ByVal Ditta As String = "", _
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument falls back to the application's current company.
        If Not Ditta = "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""

        InitializeComponent()

        ' Set after InitializeComponent, so the form cannot be shrunk below its designed size.
        Me.MinimumSize = Me.Size

        Dim sErrore As String = ""
        Dim ogg As Object = Nothing

        ' NTSIstanziaDll returns the entity in ogg; on failure the error text is shown and Init
        ' returns False with oCleGsad left unset.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGGSAD", "BEMGGSAD", ogg, sErrore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128548169577077855, "ERRORE in fase di creazione Entity:" & vbNewLine _
                                                   & "|" & sErrore & "|"))
            Return False
        Else
            oCleGsad = CType(ogg, CLEMGGSAD)
        End If

        ' The remoting flag and the server and port variables are passed on to the entity's Init
        ' below.
        bRemoting = Menu.Remoting("BNMGGSAD", strRemoteServer, strRemotePort)

        ' The handler is attached before oCleGsad.Init is called.
        AddHandler oCleGsad.RemoteEvent, AddressOf GestisciEventiEntity

        If Not oCleGsad.Init(oApp, NTSScript, oMenu.oCleComm, "ARTDEF", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True

    End Function

    Public Overridable Sub InitControls()

        ' Initialisation of the controls is wrapped between the False and True calls; the True
        ' call also runs after an exception is logged.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Icon failures are swallowed so that a missing image file does not stop the remaining
            ' setup.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()

            'SETTAGGIO DEI PARAMETRI SUI CONTROLLI 

            edAd_codart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128548212960857134, "Articolo"), 1, False)
            ' The two key fields get table lookups, while the fields below are numeric editors.
            edAd_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128548213084159789, "Magazzino"), 200)

            ' Quantity editors use the quantity format and accept values from -999999999999 to
            ' 999999999999.
            edAd_sommat.NTSSetParam(oMenu, oApp.Tr(Me, 128548213412205199, "Sommatoria"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_esist.NTSSetParam(oMenu, oApp.Tr(Me, 128548213640061709, "Esistenza (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_carfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548213989687769, "Carichi fornitore (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_carvar.NTSSetParam(oMenu, oApp.Tr(Me, 128548214374282294, "Carichi varie (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_rescli.NTSSetParam(oMenu, oApp.Tr(Me, 128548214601338074, "Resi da clienti (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_scacli.NTSSetParam(oMenu, oApp.Tr(Me, 128548214943728269, "Scarichi a clienti (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_scavar.NTSSetParam(oMenu, oApp.Tr(Me, 128548215256471924, "Scarichi varie (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_resfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548215426871174, "Resi a fornitore (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)
            edAd_giaini.NTSSetParam(oMenu, oApp.Tr(Me, 128548215627893464, "Giacenza iniziale (quantità)"), oApp.FormatQta, 20, -999999999999, 999999999999)

            ' Value editors use the amounts format with the same range.
            edAd_valesi.NTSSetParam(oMenu, oApp.Tr(Me, 128548216079417299, "Esistenza (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vcarfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548216291923229, "Carichi fornitore (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vcarvar.NTSSetParam(oMenu, oApp.Tr(Me, 128548217711881174, "Carichi varie (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vrescli.NTSSetParam(oMenu, oApp.Tr(Me, 128548217888891329, "Resi da clienti (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vscacli.NTSSetParam(oMenu, oApp.Tr(Me, 128548218109619389, "Scarichi a clienti (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vscavar.NTSSetParam(oMenu, oApp.Tr(Me, 128548218569785249, "Scarichi varie (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vresfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548218809701534, "Resi a fornitori (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)
            edAd_vgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128548219009835209, "Giacenza iniziale (valore)"), oApp.FormatImporti, 20, -999999999999, 999999999999)

            ' Article and warehouse are the record key, so both are marked as required.
            edAd_codart.NTSSetRichiesto()
            edAd_magaz.NTSSetRichiesto()

            ' Runs after the standard settings, so a script can override them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub Bindcontrols()

        Try

            ' Existing bindings are removed first, so that calling this again does not bind the
            ' controls twice.
            NTSFormClearDataBinding(Me)

            ' ad_ fields are the table columns; the xx_ labels are bound to the matching
            ' descriptions.
            edAd_codart.NTSDbField = "artdef.ad_codart"
            lbXx_codart.NTSDbField = "artdef.xx_codart"
            edAd_magaz.NTSDbField = "artdef.ad_magaz"
            lbXx_magaz.NTSDbField = "artdef.xx_magaz"

            'TESTATA
            edAd_sommat.NTSDbField = "artdef.ad_sommat"

            edAd_esist.NTSDbField = "artdef.ad_esist"
            edAd_carfor.NTSDbField = "artdef.ad_carfor"
            edAd_carvar.NTSDbField = "artdef.ad_carvar"
            edAd_rescli.NTSDbField = "artdef.ad_rescli"
            edAd_scacli.NTSDbField = "artdef.ad_scacli"
            edAd_scavar.NTSDbField = "artdef.ad_scavar"
            edAd_resfor.NTSDbField = "artdef.ad_resfor"
            edAd_giaini.NTSDbField = "artdef.ad_giaini"

            edAd_valesi.NTSDbField = "artdef.ad_valesi"
            edAd_vcarfor.NTSDbField = "artdef.ad_vcarfor"
            edAd_vcarvar.NTSDbField = "artdef.ad_vcarvar"
            edAd_vrescli.NTSDbField = "artdef.ad_vrescli"
            edAd_vscacli.NTSDbField = "artdef.ad_vscacli"
            edAd_vscavar.NTSDbField = "artdef.ad_vscavar"
            edAd_vresfor.NTSDbField = "artdef.ad_vresfor"
            edAd_vgiaini.NTSDbField = "artdef.ad_vgiaini"

            ' Needs dcGsad.DataSource to be set already, as Load does before calling this.
            NTSFormAddDataBinding(dcGsad, Me)

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#Region "manipolazione elementi della form"

#Region "Form"

    Public Overridable Sub FRMMGGSAD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try

            InitControls()

            ' If the entity cannot open the data, the form closes without binding anything.
            If Not oCleGsad.Apri(DittaCorrente, dsGsad) Then

                Me.Close()
                Exit Sub

            End If

            dcGsad.DataSource = dsGsad.Tables("ARTDEF")

            ' Marks the loaded rows unchanged, so that only user edits count as pending changes.
            dsGsad.AcceptChanges()

            Bindcontrols()

            GctlSetRoules()

            ' Stored rows cannot have their key changed, so the key editors are locked.
            If dsGsad.Tables("ARTDEF").Rows.Count > 0 Then
                edAd_codart.Enabled = False
                edAd_magaz.Enabled = False
            End If

            ' With an empty table the form starts straight on a new record. Salva runs first but
            ' finds nothing to save.
            If dsGsad.Tables("ARTDEF").Rows.Count = 0 Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

            ' Refreshes the controls from the data and shows the first row.
            dcGsad.ResetBindings(False)
            dcGsad.MoveFirst()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGGSAD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            ' Salva returns False when the user cancels, a check or the save fails, or an
            ' exception occurs, because the function then ends without setting a value. In each
            ' case the form stays open.
            If Not Salva() Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Dim SGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMMGGSAD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Disposal errors during close are ignored.
            dcGsad.Dispose()
            dsGsad.Dispose()
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "ToolBar"

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try

            ' Pending changes on the current record are settled before a new one is added; if that
            ' fails, no record is added.
            If Not Salva() Then Exit Sub
            oCleGsad.Nuovo()
            ' Moves to the last row, where the new record is expected to be.
            dcGsad.MoveLast()

            ' Only a new record may have its article and warehouse typed in.
            edAd_codart.Enabled = True
            edAd_magaz.Enabled = True

            edAd_codart.Focus()
            ' Default values are applied after focus is moved to the article code.
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick


        Dim nUltimo As Integer = 0

        Dim oPatb As New CLE__PATB

        Try

            If Not Salva() Then Exit Sub

            'Filtro per articolo
            SetFastZoom(edAd_codart.Text, oPatb)

            'Filtro per magazzino
            NTSZOOM.strIn = ""   'serve per la Zoom sulla chiave
            ' Warehouse 0 and price list 1 are passed to the zoom as parameters.
            oPatb.nMagaz = 0
            oPatb.nListino = 1


            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPatb)

            ' An empty result means the zoom was closed without a choice.
            If NTSZOOM.strIn.ToString = "" Then Exit Sub

            If NTSZOOM.strIn <> edAd_codart.Text Then

                ' The chosen code must already exist in the loaded table; CStrSQL quotes it for
                ' the Select filter.
                If dsGsad.Tables("ARTDEF").Select("ad_codart = " & CStrSQL(NTSZOOM.strIn.ToString)).Length = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128565233960370508, "Codice articolo inesistente"))
                    Exit Sub
                End If

                ' Linear scan of the binding list, which follows any filter or sort, stopping at
                ' the first row with that code. Example: if the code sits at index 3, Position
                ' becomes 3. Other warehouses of the same article are not reached.
                For nUltimo = 0 To dcGsad.List.Count - 1
                    If CType(dcGsad.Item(nUltimo), DataRowView)("ad_codart").ToString = NTSZOOM.strIn.ToString Then
                        dcGsad.Position = nUltimo
                        edAd_sommat.Focus()
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result of Salva is not used here; failures have already been reported inside it.
            Salva()
        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bAgg As Boolean = False

        Try
            Dim dlgRes As DialogResult
            dlgRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959003989217, "Cancellare il progressivo definitivo articolo?"))

            Select Case dlgRes
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' Deleting the only row would leave the controls bound to an empty list.
                    ' Bindings are dropped first and restored after a new record is created.
                    If dsGsad.Tables("ARTDEF").Rows.Count = 1 Then
                        bAgg = True
                        NTSFormClearDataBinding(Me)
                    End If
                    dcGsad.RemoveAt(dcGsad.Position)
                    ' Saves the removal through the entity right away; True selects the delete
                    ' path of Salva.
                    oCleGsad.Salva(True)
                    If bAgg Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsad, Me)
                        bAgg = False
                        edAd_codart.Enabled = True
                        edAd_magaz.Enabled = True
                    Else
                        edAd_codart.Enabled = False
                        edAd_magaz.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            ' If bindings were dropped before the error, they are restored so the form stays
            ' usable.
            If bAgg Then NTSFormAddDataBinding(dcGsad, Me)
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim bAgg As Boolean = False

        Try

            Dim dlgRes As DialogResult

            ' Commits the value being typed, so it is part of what gets restored.
            ValidaLastControl()

            ' A Nothing sender means Salva called this after the user answered No, so the changes
            ' are discarded without asking again.
            If Not sender Is Nothing Then
                dlgRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128548226121174428, "Ripristinare le modifiche apportate al progressivo definitivo articolo/magazzino?"))
            Else
                dlgRes = DialogResult.Yes
            End If

            Select Case dlgRes
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' Restoring a single row that was only added would empty the table, so this
                    ' takes the same unbind, new record, rebind path as deleting the last row.
                    If dsGsad.Tables("ARTDEF").Rows.Count = 1 And _
                    dsGsad.Tables("ARTDEF").Rows(0).RowState = DataRowState.Added Then
                        bAgg = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The entity gets the current position and filter so it can restore the right
                    ' row.
                    oCleGsad.Ripristina(dcGsad.Position, dcGsad.Filter)
                    If bAgg Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsad, Me)
                        bAgg = False
                        edAd_codart.Enabled = True
                        edAd_magaz.Enabled = True
                    Else
                        edAd_codart.Enabled = False
                        edAd_magaz.Enabled = False

                    End If
            End Select
        Catch ex As Exception
            If bAgg Then NTSFormAddDataBinding(dcGsad, Me)
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Try

            ' Opens the standard zoom for the focused control.
            NTSCallStandardZoom()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1, so help is handled the same way as the key press.
        SendKeys.SendWait("{F1}")
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            ' Closing goes through FormClosing, so pending changes are still offered for saving.
            Me.Close()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try

            ' Each move saves first; if Salva fails, the position does not change.
            If Not Salva() Then Exit Sub
            dcGsad.MoveFirst()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try

            If Not Salva() Then Exit Sub
            dcGsad.MovePrevious()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try

            If Not Salva() Then Exit Sub
            dcGsad.MoveNext()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try

            If Not Salva() Then Exit Sub
            dcGsad.MoveLast()

        Catch ex As Exception
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#End Region 'manipolazione elementi della form

#Region "Function/sub di routine"

    ''' <summary>
    ''' Returns True when nothing is pending, the user confirms and the save works, or the user
    ''' declines and the changes are restored. Returns False on Cancel, a failed check, a failed
    ''' save or an exception.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Dim dlgRes As DialogResult
        Dim nConta As Integer = 0
        Dim sMsg As String = ""

        Dim daArtdef As New DataTable
        Dim daLotcpro As New DataTable

        Try
            ' Commits the focused editor's value, so RecordIsChanged also sees the last field
            ' typed.
            ValidaLastControl()

            ' With no pending change, nothing is checked or asked and the result is True.
            If oCleGsad.RecordIsChanged Then

                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                '*** APERTURA TABELLE PER CONTROLLI

                oCleGsad.RitornaArtdefxLotcpro(edAd_codart.Text, 0, NTSCInt(edAd_magaz.Text), daArtdef, daLotcpro)

                ' RitornaArtdefxLotcpro fills two tables for the article code, 0 and the warehouse
                ' number. If either is empty, the message names the missing one and the
                ' confirmation defaults to No.
                If daArtdef.Rows.Count = 0 Or daLotcpro.Rows.Count = 0 Then

                    ' The warehouse description is added only when the warehouse number is not 0.
                    sMsg = oApp.Tr(Me, 129073287588066989, "Attenzione!" & vbNewLine _
                         & "Per l'articolo '|" & edAd_codart.Text & "|' - |" & lbXx_codart.Text & "|" & vbNewLine _
                         & "Magazzino '|" & edAd_magaz.Text & "|'|" & _
                            IIf(NTSCInt(edAd_magaz.Text) <> 0, " - " & lbXx_magaz.Text, "").ToString & "|" & vbNewLine _
                         & "NON esistono dati relativi in: " & vbNewLine)

                    If daArtdef.Rows.Count = 0 Then
                        sMsg &= oApp.Tr(Me, 129073287632443977, " --> PROGRESSIVI DEFINITIVI ARTICOLI" & vbNewLine)
                    End If
                    If daLotcpro.Rows.Count = 0 Then
                        sMsg &= oApp.Tr(Me, 129073287651819845, " --> PROGRESSIVI CORRENTI ARTICOLO" & vbNewLine)
                    End If
                    sMsg &= oApp.Tr(Me, 129073287677445993, "Confermare ugualmente il salvataggio del progressivo definitivo articolo?")

                    dlgRes = oApp.MsgBoxInfoYesNo_DefNo(sMsg)

                Else

                    ' When both tables have data, a reminder lists one line per row of the second
                    ' table, each showing the current warehouse. The confirmation that follows
                    ' defaults to Yes.
                    sMsg = oApp.Tr(Me, 129073289005012035, "Attenzione!" & vbNewLine & _
                                 "Ricordarsi di sistemare le quantità e i valori esistenza in:" & vbNewLine & _
                                 " --> PROGRESSIVI DEFINITIVI ARTICOLI:" & vbNewLine & _
                                 " --> PROGRESSIVI CORRENTI ARTICOLO" & vbNewLine)

                    For nConta = 0 To daLotcpro.Rows.Count - 1
                        Dim dtrLot As DataRow = daLotcpro.Rows(nConta)
                        sMsg &= oApp.Tr(Me, 129073289030013315, "      mag.: |" & edAd_magaz.Text & "| / " & _
                       "" & vbNewLine)
                        dtrLot = Nothing
                    Next

                    NTSBigBox(sMsg, oApp.Tr(Me, 130681191122899777, "Attenzione"), 0, False, True, False)

                    dlgRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129073289050326855, "Confermare il salvataggio del progressivo definitivo articolo?"))

                End If

                ' Yes saves through the entity and locks the key editors. No restores the record
                ' silently and still returns True, so the caller goes on. For example, closing
                ' with unsaved edits and answering No reverts them and lets the form close.
                Select Case dlgRes

                    Case DialogResult.Cancel
                        Return False

                    Case DialogResult.Yes
                        ' False selects the normal save path, as opposed to the delete path used
                        ' by tlbCancella.
                        If Not oCleGsad.Salva(False) Then Return False

                        If dsGsad.Tables("ARTDEF").Rows.Count > 0 Then
                            edAd_codart.Enabled = False
                            edAd_magaz.Enabled = False
                        End If

                    Case DialogResult.No
                        tlbRipristina_ItemClick(Nothing, Nothing)

                End Select

            End If

            Return True

        Catch ex As Exception
            ' After an error the function returns the default False, so callers stay on the
            ' record.
            Dim sGestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region
End Class
