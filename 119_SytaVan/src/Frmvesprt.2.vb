' Maintains the transport-charge rows of the SPETRASP table for a carrier entity. Init stores the
' menu, application, call parameters and company and builds the designer components, and
' InitEntity attaches the entity and subscribes to its RemoteEvent. On Load the editors get their
' lookup lists and numeric setup, then Apri, the tier labels, the rules and the default values are
' applied in that order. Bindcontrols maps each editor to a spetrasp column through dcSprt. The
' toolbar handlers for new, save, delete and restore go through the entity (SprtNuovo, SprtSalva,
' SprtRipristina) and enable edSt_codport only when they leave the form on a freshly created row.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SytaVan.CLN__STD
Imports System.Math

Partial Public Class FRMVESPRT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True on every path that completes; any exception propagates to the caller. Menu must
    ''' not be Nothing, because the application object is read from it.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Init del menu corrente
        oMenu = Menu
        oApp = oMenu.App

        'Recupera i Parametri
        oCallParams = Param

        'Ditta corrente
        If Ditta <> "" Then
            ' A non-empty Ditta argument overrides the application's current company; the default
            ' empty string falls back to oApp.Ditta.
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'Tipodocumento corrente
        GctlTipoDoc = ""

        'Init form
        InitializeComponent()
        ' Set after InitializeComponent so it captures the size laid out in the designer, which
        ' then becomes the smallest size the user can shrink the form to.
        MinimumSize = Size
        Return True

    End Function

    ''' <summary>
    ''' Must run before any toolbar handler, since all of them call into oCleVett. Each call adds
    ''' another RemoteEvent subscription to GestisciEventiEntity.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleVett As CLEVEVETT)

        'Inizializza l'entity
        oCleVett = cleVett
        AddHandler oCleVett.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    ''' <summary>
    ''' Fills the combo lists and configures every editor. The closing InitControlsBeginEndInit(Me,
    ''' True) sits outside the Try, so it runs even when setup fails part way.
    ''' </summary>
    Public Overridable Sub InitControls()

        'Valorizza le proprietà dei controlli caricando anche 
        'eventuali opzioni non inseribili in designer
        With Me

            .InitControlsBeginEndInit(Me, False)

            ' In Visual Basic, As New on a list of names creates a separate DataTable for each
            ' variable. Each combo therefore gets its own list and its own selection position,
            ' which two combos bound to one shared source would not.
            Dim dt, dtonline, dtcs As New DataTable

            ' Errors anywhere below are reported through GestError and end the rest of the setup,
            ' but the form still opens.
            Try
                'Immagini dei bottoni della toolbar
                Try
                    ' This inner Try swallows failures on the glyph paths so that a missing image
                    ' directory does not stop the rest of the setup. A failure still skips every
                    ' glyph assigned after it.
                    Me.tlbNuovo.GlyphPath = Me.oApp.ChildImageDir & "\new.gif"
                    Me.tlbSalva.GlyphPath = Me.oApp.ChildImageDir & "\save.gif"
                    Me.tlbCancella.GlyphPath = Me.oApp.ChildImageDir & "\delete.gif"
                    Me.tlbRipristina.GlyphPath = Me.oApp.ChildImageDir & "\restore.gif"
                    Me.tlbZoom.GlyphPath = Me.oApp.ChildImageDir & "\zoom.gif"
                    Me.tlbPrimo.GlyphPath = Me.oApp.ChildImageDir & "\movefirst.gif"
                    Me.tlbPrecedente.GlyphPath = Me.oApp.ChildImageDir & "\moveprevious.gif"
                    Me.tlbSuccessivo.GlyphPath = Me.oApp.ChildImageDir & "\movenext.gif"
                    Me.tlbUltimo.GlyphPath = Me.oApp.ChildImageDir & "\movelast.gif"
                    Me.tlbGuida.GlyphPath = Me.oApp.ChildImageDir & "\help.gif"
                    Me.tlbEsci.GlyphPath = Me.oApp.ChildImageDir & "\exit.gif"
                Catch ex As Exception

                End Try
                'Imposta DescEsteso Toolbar
                Me.tlbMain.NTSSetToolTip()

                'Modalità di addebito
                dt.Columns.Add("cod", GetType(String))
                ' The code column holds the value stored in the bound field, and the val column is
                ' the text shown. For example, choosing "Valore" writes "V" into st_addclie.
                dt.Columns.Add("val", GetType(String))
                dt.Rows.Add(New Object() {"P", "Peso"})
                dt.Rows.Add(New Object() {"V", "Valore"})
                ' Marks the two fixed rows as Unchanged, so the list tables carry no pending
                ' changes.
                dt.AcceptChanges()
                cbSt_addclie.DataSource = dt
                cbSt_addclie.ValueMember = "cod"
                cbSt_addclie.DisplayMember = "val"

                'Modalità di calcolo
                dtonline.Columns.Add("cod", GetType(String))
                dtonline.Columns.Add("val", GetType(String))
                dtonline.Rows.Add(New Object() {"P", "Percentuali"})
                dtonline.Rows.Add(New Object() {"V", "Valori"})
                dtonline.AcceptChanges()
                cbSt_percval.DataSource = dtonline
                cbSt_percval.ValueMember = "cod"
                cbSt_percval.DisplayMember = "val"

                ' Third table for the second calculation-mode combo, with the same P/V codes as
                ' cbSt_percval but kept separate so the two combos select independently.
                dtcs.Columns.Add("cod", GetType(String))
                dtcs.Columns.Add("val", GetType(String))
                dtcs.Rows.Add(New Object() {"P", "Percentuali"})
                dtcs.Rows.Add(New Object() {"V", "Valori"})
                dtcs.AcceptChanges()
                cbSt_percvalcs.DataSource = dtcs
                cbSt_percvalcs.ValueMember = "cod"
                cbSt_percvalcs.DisplayMember = "val"

                cbSt_percval.NTSSetParam(Me.oApp.Tr(Me, 128405677646596485, "Modalità di calcolo"))
                ' Every amount editor of both tier sets uses the same numeric format from
                ' oApp.FormatImporti and the same trailing arguments, so a change of format or
                ' limit must be repeated on each line.
                edSt_val9.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677646908993, "Valore scaglione 9"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val8.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677647221501, "Valore scaglione 8"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val7.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677647534009, "Valore scaglione 7"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val6.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677647846517, "Valore scaglione 6"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val5.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677648159025, "Valore scaglione 5"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val4.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677648471533, "Valore scaglione 4"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val3.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677648784041, "Valore scaglione 3"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val2.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677649096549, "Valore scaglione 2"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_val1.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128974943815735326, "Valore scaglione 1"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                cbSt_addclie.NTSSetParam(Me.oApp.Tr(Me, 128974943830110326, "Modalità di addebito"))
                edSt_base8.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677649877819, "Importo max scag. 8"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base7.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677650346581, "Importo max scag. 7"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base6.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677650815343, "Importo max scag. 6"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base5.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677651284105, "Importo max scag. 5"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base4.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677651752867, "Importo max scag. 4"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base3.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677652221629, "Importo max scag. 3"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base2.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677652690391, "Importo max scag. 2"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_base1.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128974944003860326, "Importo max scag. 1"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_fisso.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128974944018079076, "Importo fisso"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_minimo.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677653315407, "Importo minimo"), Me.oApp.FormatImporti, 0, 0, 999999999999D)

                ' Second, parallel tier set with the cs suffix: its own calculation mode, nine
                ' tier values, eight tier bases, a fixed amount and a minimum, mirroring the first
                ' set above.
                cbSt_percvalcs.NTSSetParam(Me.oApp.Tr(Me, 128405677653627915, "Modalità di calcolo"))
                edSt_valcs9.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677653940423, "Valore scaglione 9"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs8.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677654252931, "Valore scaglione 8"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs7.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677654565439, "Valore scaglione 7"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs6.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677654877947, "Valore scaglione 6"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs5.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677655190455, "Valore scaglione 5"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs4.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677655502963, "Valore scaglione 4"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs3.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677655815471, "Valore scaglione 3"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs2.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677656127979, "Valore scaglione 2"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_valcs1.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677656440487, "Valore scaglione 1"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs8.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677656596741, "Importo max scag. 8"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs7.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677656909249, "Importo max scag. 7"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs6.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677657221757, "Importo max scag. 6"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs5.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677657534265, "Importo max scag. 5"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs4.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677657846773, "Importo max scag. 4"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs3.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677658159281, "Importo max scag. 3"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs2.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677658471789, "Importo max scag. 2"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_basecs1.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128974943722766576, "Importo max scag. 1"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_fissocs.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128974943747141576, "Importo fisso"), Me.oApp.FormatImporti, 0, 0, 999999999999D)
                edSt_minimocs.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128405677658940551, "Importo minimo"), Me.oApp.FormatImporti, 0, 0, 999999999999D)

                edSt_codport.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128405677659253059, "Codice modalità trasporto"), 225, False)
                edSt_codvett.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128405677659409313, "Codice vettore"), 304)
                ' The carrier code stays read-only: it is bound to st_codvett, but the user cannot
                ' change it from this form.
                edSt_codvett.Enabled = False
                'Eventi da Script
                .NTSScriptExec("InitControls", Me, Nothing)

            Catch ex As Exception
                Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try

            .InitControlsBeginEndInit(Me, True)

        End With
    End Sub

    ''' <summary>
    ''' Clears every existing binding first, so that calling this method again does not bind any
    ''' control twice, then assigns the table.column names and rebinds the whole form to dcSprt in a
    ''' single final step.
    ''' </summary>
    Public Overridable Sub Bindcontrols()

        'collega i dataField dei control all'oggetto DB dsXXXXXX
        Try

            Me.NTSFormClearDataBinding(Me)

            'Modalità di calcolo
            cbSt_percval.NTSDbField = "spetrasp.st_percval"
            'Valore scaglioni
            edSt_val9.NTSDbField = "spetrasp.st_val9"
            edSt_val8.NTSDbField = "spetrasp.st_val8"
            edSt_val7.NTSDbField = "spetrasp.st_val7"
            edSt_val6.NTSDbField = "spetrasp.st_val6"
            edSt_val5.NTSDbField = "spetrasp.st_val5"
            edSt_val4.NTSDbField = "spetrasp.st_val4"
            edSt_val3.NTSDbField = "spetrasp.st_val3"
            edSt_val2.NTSDbField = "spetrasp.st_val2"
            edSt_val1.NTSDbField = "spetrasp.st_val1"
            'Modalitá di addebito
            cbSt_addclie.NTSDbField = "spetrasp.st_addclie"
            'Base scaglioni
            edSt_base8.NTSDbField = "spetrasp.st_base8"
            edSt_base7.NTSDbField = "spetrasp.st_base7"
            edSt_base6.NTSDbField = "spetrasp.st_base6"
            edSt_base5.NTSDbField = "spetrasp.st_base5"
            edSt_base4.NTSDbField = "spetrasp.st_base4"
            edSt_base3.NTSDbField = "spetrasp.st_base3"
            edSt_base2.NTSDbField = "spetrasp.st_base2"
            edSt_base1.NTSDbField = "spetrasp.st_base1"
            'Fisso e minimo
            edSt_fisso.NTSDbField = "spetrasp.st_fisso"
            edSt_minimo.NTSDbField = "spetrasp.st_minimo"

            'Modalità di calcolo cs
            cbSt_percvalcs.NTSDbField = "spetrasp.st_percvalcs"
            'Valore scaglioni
            edSt_valcs9.NTSDbField = "spetrasp.st_valcs9"
            edSt_valcs8.NTSDbField = "spetrasp.st_valcs8"
            edSt_valcs7.NTSDbField = "spetrasp.st_valcs7"
            edSt_valcs6.NTSDbField = "spetrasp.st_valcs6"
            edSt_valcs5.NTSDbField = "spetrasp.st_valcs5"
            edSt_valcs4.NTSDbField = "spetrasp.st_valcs4"
            edSt_valcs3.NTSDbField = "spetrasp.st_valcs3"
            edSt_valcs2.NTSDbField = "spetrasp.st_valcs2"
            edSt_valcs1.NTSDbField = "spetrasp.st_valcs1"
            'Base scaglioni
            edSt_basecs8.NTSDbField = "spetrasp.st_basecs8"
            edSt_basecs7.NTSDbField = "spetrasp.st_basecs7"
            edSt_basecs6.NTSDbField = "spetrasp.st_basecs6"
            edSt_basecs5.NTSDbField = "spetrasp.st_basecs5"
            edSt_basecs4.NTSDbField = "spetrasp.st_basecs4"
            edSt_basecs3.NTSDbField = "spetrasp.st_basecs3"
            edSt_basecs2.NTSDbField = "spetrasp.st_basecs2"
            edSt_basecs1.NTSDbField = "spetrasp.st_basecs1"
            'Fisso e minimo
            edSt_fissocs.NTSDbField = "spetrasp.st_fissocs"
            edSt_minimocs.NTSDbField = "spetrasp.st_minimocs"

            ' The two labels show description columns with the xx_ prefix, while the code editors
            ' below bind the st_ code columns of the same row.
            lbSt_codport.NTSDbField = "spetrasp.xx_desport"
            lbSt_codvett.NTSDbField = "spetrasp.xx_desvett"

            edSt_codport.NTSDbField = "spetrasp.st_codport"
            edSt_codvett.NTSDbField = "spetrasp.st_codvett"

            ' Must come after all NTSDbField assignments, because the binding is built from the
            ' field names set above.
            Me.NTSFormAddDataBinding(Me.dcSprt, Me)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' InitControls runs first so that the combos already have their lists and the editors their
    ''' formats before Apri runs. Any failure in the sequence skips the remaining steps and is
    ''' reported through GestError.
    ''' </summary>
    Public Overridable Sub FRMTESPRT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()

            Apri()

            SettaLabelScaglioni()

            GctlSetRoules()

            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' A new row is added only after the current one saves; if Salva returns False, the handler
    ''' stops and the pending edits stay on screen.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If Not Me.Salva() Then Exit Sub

            Me.oCleVett.SprtNuovo()

            ' Moves the currency manager to the last position, where the handler expects the row
            ' just added by SprtNuovo to be.
            Me.dcSprt.MoveLast()
            ' The transport-mode code can be entered only on a new row, and the delete and restore
            ' handlers disable it again when they leave an existing row current.
            Me.edSt_codport.Enabled = True
            Me.edSt_codport.Focus()
            Me.GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSalva_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result of Salva is not used here, because failures are handled inside Salva or
            ' reported by the Catch below.
            Call Salva()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row after confirmation and saves at once through SprtSalva(True). When
    ''' the table holds only one row, the form is left on a fresh empty row instead of an empty
    ''' list.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim Nuovo As Boolean = False

        Try

            Select Case Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 128256093191691883, "Cancellare la spesa di trasporto?"))

                Case DialogResult.No
                    Exit Sub

                Case DialogResult.Yes
                    ' With a single row, the bindings are cleared before the removal so that no
                    ' control is left bound to an empty list. For example, with 1 row the flag
                    ' becomes True; with 3 rows it stays False and the next row becomes current.
                    If Me.dsSprt.Tables("SPETRASP").Rows.Count = 1 Then
                        Nuovo = True
                        Me.NTSFormClearDataBinding(Me)
                    End If

                    ' Removes whatever row the currency manager currently points at, so the
                    ' position must be on the row the user confirmed.
                    Me.dcSprt.RemoveAt(Me.dcSprt.Position)
                    Me.oCleVett.SprtSalva(True)

                    If Nuovo Then
                        ' Calling the New handler here also runs Salva before SprtNuovo, on the
                        ' table that has just been emptied.
                        Me.tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        Me.NTSFormAddDataBinding(Me.dcSprt, Me)
                        ' Reset right after rebinding, so that the Catch does not rebind a second
                        ' time if a later step throws.
                        Nuovo = False
                        Me.edSt_codport.Enabled = True
                    Else
                        Me.edSt_codport.Enabled = False
                    End If

            End Select

        Catch ex As Exception
            ' If an exception happens after the bindings were cleared, they are restored here so
            ' the form does not stay unbound.
            If Nuovo Then Me.NTSFormAddDataBinding(Me.dcSprt, Me)
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes the pending changes to the current row. Passing Nothing as sender skips the prompt
    ''' and restores without asking.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        'Gestione bindingcontext
        Dim Nuovo As Boolean = False
        Dim Risposta As DialogResult

        Try
            ' Commits the value still being typed in the focused control, so that the restore also
            ' covers that edit.
            Me.ValidaLastControl()

            If Not sender Is Nothing Then
                Risposta = Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 128257699390236031, "Ripristinare le modifiche apportate alla spesa di trasporto?"))
            Else
                Risposta = DialogResult.Yes
            End If

            Select Case Risposta
                Case DialogResult.No
                    Exit Sub

                Case DialogResult.Yes
                    ' This branch applies only when the sole row is an unsaved Added row:
                    ' restoring discards it, so the bindings are cleared first and a new empty row
                    ' is created afterwards.
                    If Me.dsSprt.Tables("SPETRASP").Rows.Count = 1 And Me.dsSprt.Tables("SPETRASP").Rows(0).RowState = System.Data.DataRowState.Added Then
                        Nuovo = True
                        Me.NTSFormClearDataBinding(Me)
                    End If

                    ' The current position and filter are passed so the entity can restore the
                    ' rows and return the view to the same place.
                    Me.oCleVett.SprtRipristina(Me.dcSprt.Position, Me.dcSprt.Filter)

                    If Nuovo Then
                        Me.tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)
                        Me.NTSFormAddDataBinding(Me.dcSprt, Me)
                        Nuovo = False
                        Me.edSt_codport.Enabled = True
                    Else
                        Me.edSt_codport.Enabled = False
                    End If

            End Select

        Catch ex As Exception

            ' Restores the bindings if the failure happened after they were cleared, as in the
            ' delete handler.
            If Nuovo Then Me.NTSFormAddDataBinding(Me.dcSprt, Me)
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
