' Edits the rows of the CONDBAN table through a CLEVEBANC entity, with toolbar commands for new,
' save, delete, restore, lookup and record navigation. Init must run first to set the menu, the
' application and the company, and InitEntity must run before the form loads, because Load calls
' Apri, and Apri and Salva call the entity. On Load, InitControls configures the toolbar and
' fields, Apri fills dsCoba through the entity, and Bindcontrols binds the fields to dcCoba. Every
' navigation and new-record command first goes through Salva, so unsaved edits are saved,
' discarded or kept before the current row changes.
Imports System
Imports System.Data
Imports BaseEntity.Database
Imports SytaVan.CommonClass
Imports SytaVan.CLN__STD
Partial Public Class FRMTECOBA
    Inherits SytaVan.FRM__CHIL
    ''' <summary>
    ''' Holds the optional parameter object passed to Init; it is Nothing when the caller omits it.
    ''' </summary>
    Public oCallParams As SytaVan.CLE__CLDP
    ''' <summary>
    ''' Set only by InitEntity; Apri, Salva, new, delete and restore all call it, so it must be
    ''' assigned before the form loads.
    ''' </summary>
    Public oCleBanc As SytaVan.CLEVEBANC
    '
    Public dsCoba As New DataSet
    ''' <summary>
    ''' Binding source over CONDBAN; its Position is the row that delete and restore act on.
    ''' </summary>
    Public dcCoba As New BindingSource
    '
    Public Function Init(ByRef Menu As CLE__MENU, Optional ByRef Param As CLE__CLDP = Nothing, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta makes the form use the application's current company.
        If Ditta = "" Then
            DittaCorrente = oApp.Ditta
        Else
            DittaCorrente = Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()
        ' Taken after InitializeComponent, so the designed size becomes the smallest size the form
        ' can be shrunk to.
        MinimumSize = Size
        Return True
    End Function

    Public Overridable Sub InitEntity(ByRef cleBanc As SytaVan.CLEVEBANC)
        oCleBanc = cleBanc
        ' Each call adds another handler for the entity's events, so calling it twice with the
        ' same entity would run GestisciEventiEntity twice per event.
        AddHandler oCleBanc.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub


    Public Overridable Sub InitControls()
        '# Inizializzo il form
        'all'inizio prima del primo blocco try catch lasciare questa riga per bloccare il resizing del Form a runtime
        InitControlsBeginEndInit(Me, False)

        '
        '# Inizializzo la toolbar
        '
        Dim dtCausale As New DataTable
        ' Local list tables for the two combo boxes; each holds a code column bound as the value
        ' and a text column that is displayed.
        Dim dtFestivi As New DataTable

        Try

            'caricamento immagini toolbar
            Try
                ' All glyphs share one Try, so if an image file is missing, that glyph and every
                ' glyph after it stay unset, while the rest of the initialisation still runs.
                tlbNuovo.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\new.gif"))
                tlbSalva.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\save.gif"))
                tlbCancella.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\delete.gif"))
                tlbRipristina.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\restore.gif"))
                tlbZoom.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\zoom.gif"))
                tlbPrimo.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\movefirst.gif"))
                tlbPrecedente.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\moveprevious.gif"))
                tlbSuccessivo.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\movenext.gif"))
                tlbUltimo.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\movelast.gif"))
                tlbGuida.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\help.gif"))
                tlbEsci.Glyph = System.Drawing.Image.FromFile(CType(oApp.ChildImageDir, String) & ("\exit.gif"))


            Catch ex As Exception

            End Try
            tlbMain.NTSSetToolTip()
            '
            '# Inizializzo i controlli \ campi

            dtCausale.Columns.Add("cod", GetType(System.String))
            dtCausale.Columns.Add("val", GetType(System.String))
            ' The stored values are "-" and "+"; SelectedIndex 1 makes "+" the initial choice.
            dtCausale.Rows.Add(New Object() {"-", "Indietro"})
            dtCausale.Rows.Add(New Object() {"+", "Avanti"})
            dtCausale.AcceptChanges()
            cbCb_avaind.DataSource = dtCausale
            cbCb_avaind.ValueMember = "cod"
            cbCb_avaind.DisplayMember = "val"
            cbCb_avaind.SelectedIndex = 1


            dtFestivi.Columns.Add("cod", GetType(System.String))
            dtFestivi.Columns.Add("val", GetType(System.String))
            ' The codes D, N and S are stored in cb_valfiss; SelectedIndex 2 makes "S" the initial
            ' choice.
            dtFestivi.Rows.Add(New Object() {"D", "Festivi"})
            dtFestivi.Rows.Add(New Object() {"N", "Non lavorativi"})
            dtFestivi.Rows.Add(New Object() {"S", "Nessuno"})
            dtFestivi.AcceptChanges()
            cbCb_valfiss.DataSource = dtFestivi
            cbCb_valfiss.ValueMember = "cod"
            cbCb_valfiss.DisplayMember = "val"
            cbCb_valfiss.SelectedIndex = 2

            edCb_impboll.NTSSetParam(oMenu, oApp.Tr(Me, 128400411738668092, "Importo bollo"), "0", 9, Decimal.Zero, 999999999)
            edCb_causale.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128400411738824310, "Causale"), TTipoTabe.CausaleCompetenza)
            ckCb_addspop.NTSSetParam(oMenu, oApp.Tr(Me, 128400411739136746, "Addebito spesa op."), "S", "N")
            ' Unlike the bollo and giorni fields, which pass the literal format "0", this amount
            ' field uses the application's amount format.
            edCb_spesaop.NTSSetParam(oMenu, oApp.Tr(Me, 128400411739292964, "Spesa agg."), oApp.FormatImporti, 8, Decimal.Zero, 99999999)
            edCb_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128777131697625283, "Cod. banca"), TTipoTabe.CodiceBanche)
            cbCb_valfiss.NTSSetParam(oApp.Tr(Me, 128400411739449182, "Giorni esclusi dalla valuta"))
            cbCb_avaind.NTSSetParam(oApp.Tr(Me, 128400411739605400, "Cont. valuta"))
            edCb_ggvalu.NTSSetParam(oMenu, oApp.Tr(Me, 128400411739761618, "Giorni valuta"), "0", 4, Decimal.Zero, 9999)
            ' The bank code cannot be typed here; it is only shown from the bound row.
            edCb_codbanc.Enabled = False


            ' Runs the script hook after every control is configured; its errors reach the Catch
            ' below and GestError.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Runs outside the Try, so the init block opened at the top is always closed, even when
        ' initialisation fails.
        InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are removed first, so calling this again after Apri does not bind
            ' a field twice.
            NTSFormClearDataBinding(Me)

            edCb_impboll.NTSDbField = "condban.cb_impboll"
            edCb_causale.NTSDbField = "condban.cb_causale"
            ckCb_addspop.NTSText.NTSDbField = "condban.cb_addspop"
            edCb_spesaop.NTSDbField = "condban.cb_spesaop"
            edCb_codbanc.NTSDbField = "condban.cb_codbanc"
            cbCb_valfiss.NTSDbField = "condban.cb_valfiss"
            cbCb_avaind.NTSDbField = "condban.cb_avaind"
            edCb_ggvalu.NTSDbField = "condban.cb_ggvalu"
            ' The xx_ columns are description columns shown in labels next to the causale and bank
            ' code fields.
            lbCb_causale.NTSDbField = "condban.xx_descauc"
            lbCb_codbanc.NTSDbField = "condban.xx_desbanc"

            ' Must follow the NTSDbField assignments, because the binding reads them to link each
            ' control to its column in dcCoba.
            NTSFormAddDataBinding(dcCoba, Me)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub



    '# EVENTI DI CARICAMENTO
    Public Overridable Sub FRMTECOBA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '
            '# Inizializzo il Form
            InitControls()
            '
            '# Apertura Archivio
            Apri()

            ' Apri has already called GctlSetRoules, so the rules are applied a second time here,
            ' after loading.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' Salva returns False on Cancel, on a failed save or on a failed check, and then no
            ' new row is added.
            If Salva() = False Then Exit Sub

            ' MoveLast positions on the new row. Causale is enabled only here, while Apri, Salva
            ' and delete disable it on existing rows, so a saved row's causale cannot be edited.
            oCleBanc.CobaNuovo()
            dcCoba.MoveLast()
            edCb_causale.Enabled = True
            edCb_causale.Focus()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim rc As DialogResult
        Dim bClear As Boolean = False
        Try


            rc = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128256093191691883, "Cancellare la condizione bancaria?"))

            Select Case rc
                Case Windows.Forms.DialogResult.Yes
                    ' When the only row is deleted, the bindings are cleared first; once the save
                    ' finishes, a blank new row is added and the bindings are restored, so the
                    ' form never stays bound to an empty table.
                    If dsCoba.Tables("CONDBAN").Rows.Count = 1 Then bClear = True : NTSFormClearDataBinding(Me)
                    dcCoba.RemoveAt(dcCoba.Position)
                    ' The True argument marks the save that follows a delete; Salva passes False.
                    oCleBanc.CobaSalva(True)

                    If bClear Then
                        Call tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCoba, Me) : bClear = False
                        edCb_causale.Enabled = True
                    Else
                        edCb_causale.Enabled = False
                    End If

                Case Else
                    Exit Sub
            End Select

        Catch ex As Exception
            ' Restores the bindings if the error happened after they were cleared, so the controls
            ' are not left unbound.
            If bClear Then NTSFormAddDataBinding(dcCoba, Me)
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Dim rc As DialogResult
        Dim bClear As Boolean = False
        Try
            ' Commits the value still being edited in the focused control before restoring.
            Me.ValidaLastControl()
            ' A Nothing sender means Salva called this after the user answered No, so the user is
            ' not asked a second time.
            If sender Is Nothing = False Then
                rc = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128257699390236031, "Ripristinare le modifiche apportate alla condizione bancaria?"))
            Else
                rc = Windows.Forms.DialogResult.Yes
            End If
            Select Case rc
                Case Windows.Forms.DialogResult.Yes
                    ' The case is taken only when the single row is a new unsaved one; the restore
                    ' would remove it, so a fresh new row is created afterwards.
                    If dsCoba.Tables("CONDBAN").Rows.Count = 1 And dsCoba.Tables("CONDBAN").Rows(0).RowState = DataRowState.Added Then bClear = True : NTSFormClearDataBinding(Me)
                    ' The entity receives the current position and the binding source's filter.
                    oCleBanc.CobaRipristina(dcCoba.Position, dcCoba.Filter)

                    If bClear Then
                        Call tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCoba, Me) : bClear = False
                        edCb_causale.Enabled = True
                    Else
                        edCb_causale.Enabled = False
                    End If
            End Select

        Catch ex As Exception
            If bClear Then NTSFormAddDataBinding(dcCoba, Me)
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim UltimoControllo As Control
        Dim strCriteri As CLE__PATB
        Try
            UltimoControllo = NTSFindControlForZoom()

            ' Nothing to look up when no control accepts a lookup.
            If UltimoControllo Is Nothing Then Exit Sub

            strCriteri = New CLE__PATB

            ' Causale uses a dedicated lookup with extra criteria (strCodPdc "*", nEscomp -1);
            ' every other field uses the standard lookup.
            If edCb_causale.Focused Then
                SetFastZoom(edCb_causale.Text, strCriteri)
                strCriteri.strCodPdc = "*"
                strCriteri.nEscomp = -1
                NTSZOOM.strIn = edCb_causale.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, strCriteri)

                ' The field is written only when the user picked a different code from the lookup.
                If NTSZOOM.strIn <> edCb_causale.Text Then
                    edCb_causale.NTSTextDB = NTSZOOM.strIn
                End If

            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' All four navigation commands call Salva first; on Cancel the position does not move.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            If Salva() = False Then Exit Sub
            dcCoba.MoveFirst()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            If Salva() = False Then Exit Sub
            dcCoba.MovePrevious()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            If Salva() = False Then Exit Sub
            dcCoba.MoveNext()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            If Salva() = False Then Exit Sub
            dcCoba.MoveLast()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending an F1 keystroke to the application.
        SendKeys.SendWait("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Function Apri() As Boolean

        Try

            NTSFormClearDataBinding(Me)
            ' If the entity cannot load the data, the form closes and Apri returns False.
            If oCleBanc.CobaApri(dsCoba) = False Then
                Me.Close()
                Return False
            End If

            dcCoba.DataSource = dsCoba.Tables("CONDBAN")
            ' Marks the loaded rows as unchanged, so only later edits count; restore's check for
            ' the Added state depends on this.
            dsCoba.AcceptChanges()
            If dsCoba.Tables("CONDBAN").Rows.Count > 0 Then
                edCb_causale.Enabled = False
            End If
            Bindcontrols()
            GctlSetRoules()
            ' An empty table gets a new row at once, so the form always has a row to show.
            If dsCoba.Tables("CONDBAN").Rows.Count = 0 Then tlbNuovo_ItemClick(tlbNuovo, Nothing)

            ' Refreshes the bound controls, then shows the first row.
            dcCoba.ResetBindings(False)
            dcCoba.MoveFirst()

            Return True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function
    ''' <summary>
    ''' When the record is unchanged, Salva returns True without prompting. Yes saves it and returns
    ''' False if the save fails. No discards the edits through the restore handler and returns True,
    ''' so navigation goes ahead. Cancel, or a failed GctlControllaOutNotEqual check, returns False.
    ''' After an exception it returns False, the Function's default value.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim rc As DialogResult
        Try
            ValidaLastControl()
            If oCleBanc.CobaRecordIsChanged Then
                If GctlControllaOutNotEqual() = False Then Return False
                rc = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128306257061636669, "Salvo la condizione bancaria?"))
                If rc = Windows.Forms.DialogResult.Cancel Then
                    Salva = False
                    Exit Function
                ElseIf rc = Windows.Forms.DialogResult.Yes Then
                    If oCleBanc.CobaSalva(False) = False Then
                        Salva = False
                        Exit Function
                    Else
                        ' After a successful save, the causale of the saved row becomes read-only.
                        If dsCoba.Tables("CONDBAN").Rows.Count > 0 Then
                            edCb_causale.Enabled = False
                        End If
                    End If
                ElseIf rc = System.Windows.Forms.DialogResult.No Then
                    Call tlbRipristina_ItemClick(Nothing, Nothing)
                End If
            End If
            Salva = True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
End Class
