' Runs a child form that changes chosen fields on a selection of articles: a quantity/price
' multiplier and four coded settings, each given as a value to replace and a new value. Init must
' be called before the form is shown, because it creates the BNMGVQTA entity that every later
' handler uses, hooks its RemoteEvent and initialises it. The Load handler then fills the value
' combos, sets captions and ranges, and applies rules. Each option checkbox goes through
' SettaControlli, which turns its editors on or resets them to defaults. The process button calls
' Elabora, which makes sure an article selection exists through the zoom in cmdSeleziona_Click,
' then hands every flag and value to the entity; the form and entity share bSeleziona,
' strWhereFiar, bElabInCorso and nLogCount.
Option Strict Off
Option Explicit On

Partial Public Class FRMMGVQTA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Fixed values exposed only through the read-only Moduli properties below; nothing in this
    ''' class assigns them after construction.
    ''' </summary>
    Private Moduli_P As Integer = 38
    Private ModuliExt_P As Integer = 6144
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Created in Init; Load, FormClosing, the zoom and Elabora all dereference it, so the form
    ''' must not be shown if Init returned False.
    ''' </summary>
    Public oCleVqta As CLEMGVQTA
    ''' <summary>
    ''' Holds the Param argument given to Init.
    ''' </summary>
    Public oCallParams As CLE__CLDP


    ''' <summary>
    ''' These six properties only return the matching private fields; there are no setters, so
    ''' callers cannot change the values.
    ''' </summary>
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

    ''' <summary>
    ''' Returns True only when the entity was both created and initialised; it returns False when
    ''' creation fails, after showing the error text, and also when the entity's own Init fails,
    ''' with no message from this form.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim ret As Object
        Dim errstring As String

        ' oMenu and oApp must be set before anything else, since the firm selection, translation
        ' and entity creation below all read them.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument, the default, falls back to the application's current firm.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()
        ' Set after InitializeComponent so that the designer size becomes the smallest size the
        ' user can shrink the form to.
        Me.MinimumSize = Me.Size

        errstring = ""
        ret = Nothing
        ' NTSIstanziaDll returns the new entity through the ByRef ret argument and any failure
        ' text through errstring, which is appended to the message box.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGVQTA", "BEMGVQTA", ret, errstring, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128570465788163478, "ERRORE in fase di creazione Entity:" & vbCrLf) & errstring)
            Return False
        Else
            oCleVqta = ret
            '--- Inserire qui il resto del codice necessario all'inizializzazione del form
            bRemoting = Menu.Remoting("BNMGVQTA", strRemoteServer, strRemotePort)

            ' The handler is attached before the entity's Init, so events raised while it
            ' initialises already reach GestisciEventiEntity.
            AddHandler oCleVqta.RemoteEvent, AddressOf GestisciEventiEntity
            ' The entity is initialised with the application, script, communication object and the
            ' string "ARTICO", plus the remoting settings obtained above.
            If Not oCleVqta.Init(oApp, oScript, oMenu.oCleComm, "ARTICO", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Sets glyphs, tooltips, captions and ranges for the toolbar and editors, then runs the script
    ''' hook; the whole setup sits between the two InitControlsBeginEndInit calls.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim errstring As String

        InitControlsBeginEndInit(Me, False)

        Try
            ' The inner Try makes a missing or unreadable glyph file harmless, so the rest of the
            ' setup still runs.
            Try
                tlbElabora.GlyphPath = oApp.ChildImageDir + "\elabora.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            opAr_perqta.NTSSetParam(oMenu, oApp.Tr(Me, 128570565145367839, "Moltiplicatore Quantità/Prezzo"), "S")
            opAr_gescomm.NTSSetParam(oMenu, oApp.Tr(Me, 128570568434977562, "Gestione per Commessa"), "N")
            opAr_geslotti.NTSSetParam(oMenu, oApp.Tr(Me, 128570568903268766, "Gestione Lotti"), "N")
            opAr_gestmatr.NTSSetParam(oMenu, oApp.Tr(Me, 128570569123954694, "Gestione Matricole"), "N")
            opAr_gesubic.NTSSetParam(oMenu, oApp.Tr(Me, 128570569539491006, "Gestione Ubicazione"), "N")
            ' The new multiplier editor starts empty here; the Load handler sets it to "1"
            ' afterwards.
            edAr_perqta.NTSSetParam(oMenu, oApp.Tr(Me, 128570572541464201, "Nuovo valore Moltiplicatore Quantità/Prezzo"), "", 12, 1, 999999999999)


            'cbAr_gescomm
            cbAr_gescommIni.NTSSetParam(oApp.Tr(Me, 128570572568991736, "Valore da sostituire"))
            cbAr_gescommFin.NTSSetParam(oApp.Tr(Me, 128570572912094776, "Nuovo valore da inserire"))

            'cbAr_geslotti
            cbAr_geslottiIni.NTSSetParam(oApp.Tr(Me, 128570573212212286, "Valore da sostituire"))
            cbAr_geslottiFin.NTSSetParam(oApp.Tr(Me, 128570573245579291, "Nuovo valore da inserire"))

            'cbAr_gestmatr
            cbAr_gestmatrIni.NTSSetParam(oApp.Tr(Me, 128570573695560256, "Valore da sostituire"))
            cbAr_gestmatrFin.NTSSetParam(oApp.Tr(Me, 128570573716301116, "Nuovo valore da inserire"))

            'cbAr_gesubic
            cbAr_gesubicIni.NTSSetParam(oApp.Tr(Me, 128570573886221881, "Valore da sostituire"))
            cbAr_gesubicFin.NTSSetParam(oApp.Tr(Me, 128570573906904151, "Nuovo valore da inserire"))


            ' Runs after every default is set, so a script sees and can change the final
            ' configured controls.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Any error is logged and displayed, but the method does not rethrow it.
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Placed outside the Try so the closing InitControlsBeginEndInit call runs even when setup
        ' failed.
        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' The order matters: the combos get their data, the controls are configured, the selection
    ''' flag and multiplier are reset, and GctlSetRoules runs last, after all defaults are in place.
    ''' </summary>
    Public Overridable Sub FRMMGVQTA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaCombo()           'Caricamento delle combobox del controllo

            InitControls()

            ' A fresh form starts with no article selection, so the first Elabora asks the user to
            ' make one.
            oCleVqta.bSeleziona = False
            edAr_perqta.Text = "1"

            GctlSetRoules()

        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is refused while the entity reports that processing is running; otherwise the form
    ''' closes normally.
    ''' </summary>
    Public Overridable Sub FRMMGVQTA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '---------------------------
        If oCleVqta.bElabInCorso Then
            e.Cancel = True
        End If
        '---------------------------

    End Sub

    ''' <summary>
    ''' Runs Elabora and, on success, offers to open the log when the entity counted any log
    ''' messages.
    ''' </summary>
    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Dim errstring As String
        Try
            ' Called before Elabora reads the control values, so the control the user was last
            ' editing is validated first.
            ValidaLastControl()

            ' On a declined prompt, failed validation or entity failure, the log prompt is
            ' skipped.
            If Not Elabora() Then Exit Sub

            ' Reads the entity's own counter, not the local nLogCount that Elabora passes to the
            ' entity.
            If oCleVqta.nLogCount > 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129356689615767552, "Attenzione!" & vbCrLf & "Esistono dei messaggi nel file di log relativo a:" & vbCrLf & " --> VARIAZIONE CAMPI PARTICOLARI ARTICOLI." & vbCrLf & "Visualizzare il file?")) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                ' Opens BSMGVQTA.log from the application directory in notepad; answering No
                ' leaves the log closed.
                Process.Start("notepad", oApp.Dir + "\BSMGVQTA.log")
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Close()
    End Sub

    ''' <summary>
    ''' Opens the article zoom and stores the filter it returns on the entity; the result decides
    ''' whether a selection exists.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Dim oParamsBus As CLE__PATB = Nothing

        Try
            oParamsBus = New CLE__PATB()
            oParamsBus.bVisGriglia = False
            oParamsBus.strTipoArticolo = "N"

            ' strIn is cleared before the zoom so that no leftover input from an earlier zoom is
            ' passed in.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oParamsBus)

            ' The trimmed output becomes the entity's filter; a result of only spaces therefore
            ' counts as empty.
            oCleVqta.strWhereFiar = oParamsBus.strOut.Trim

            ' bSeleziona follows the result: an empty filter, for example "", means no selection,
            ' while any non-empty text means there is one.
            If oCleVqta.strWhereFiar = "" Then
                oCleVqta.bSeleziona = False
            Else
                oCleVqta.bSeleziona = True
            End If


        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the five option handlers calls SettaControlli, which re-evaluates all five options,
    ''' not only the one that changed.
    ''' </summary>
    Public Overridable Sub opAr_perqta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAr_perqta.CheckedChanged
        Try
            SettaControlli()
        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opAr_gescomm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAr_gescomm.CheckedChanged
        Try
            SettaControlli()
        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opAr_lotti_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAr_geslotti.CheckedChanged
        Try
            SettaControlli()
        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opAr_gestmatr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAr_gestmatr.CheckedChanged
        Try
            SettaControlli()
        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opAr_gesubic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAr_gesubic.CheckedChanged
        Try
            SettaControlli()
        Catch ex As Exception
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the new value opposite to the value being replaced: choosing "S" to replace sets the
    ''' new value to "N", and "N" sets it to "S"; any other value leaves the new combo unchanged.
    ''' </summary>
    Public Overridable Sub cbAr_geslottiIni_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAr_geslottiIni.SelectedIndexChanged
        Dim errstring, selected As String
        Try
            selected = cbAr_geslottiIni.SelectedValue
            If selected = "N" Then
                cbAr_geslottiFin.SelectedValue = "S"
            ElseIf selected = "S" Then
                cbAr_geslottiFin.SelectedValue = "N"
            End If
        Catch ex As Exception
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same S/N flip as the lot pair, applied to the serial-number pair.
    ''' </summary>
    Public Overridable Sub cbAr_gestmatrIni_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAr_gestmatrIni.SelectedIndexChanged
        Dim errstring, selected As String
        Try
            selected = cbAr_gestmatrIni.SelectedValue
            If selected = "N" Then
                cbAr_gestmatrFin.SelectedValue = "S"
            ElseIf selected = "S" Then
                cbAr_gestmatrFin.SelectedValue = "N"
            End If
        Catch ex As Exception
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same S/N flip, applied to the location pair.
    ''' </summary>
    Public Overridable Sub cbAr_gesubicIni_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAr_gesubicIni.SelectedIndexChanged
        Dim errstring, selected As String
        Try
            selected = cbAr_gesubicIni.SelectedValue
            If selected = "N" Then
                cbAr_gesubicFin.SelectedValue = "S"
            ElseIf selected = "S" Then
                cbAr_gesubicFin.SelectedValue = "N"
            End If
        Catch ex As Exception
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a separate two-column cod/val DataTable for each of the eight combos, binds cod as
    ''' the value and val as the text, and selects a default value.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim errstring As String
        Try
            ' Each Ini and Fin combo gets its own table; two combos bound to one table in the same
            ' binding context would share a position and change together.
            Dim tbarcommini, tbarcommfin, tbarlottiini, tbarlottifin, tbarmatrini, tbarmatrfin, tbarubicini, tbarubicfin As DataTable

            'cbAr_gescomm
            tbarcommini = New DataTable()
            tbarcommini.Columns.Add("cod", GetType(String))
            tbarcommini.Columns.Add("val", GetType(String))
            ' The commessa pair has three codes, N, O and S, while the other three pairs have only
            ' N and S.
            tbarcommini.Rows.Add(New Object() {"N", "No"})
            tbarcommini.Rows.Add(New Object() {"O", "Ordini/Impegni"})
            tbarcommini.Rows.Add(New Object() {"S", "Ordini/Impegni/Magazzino"})
            tbarcommini.AcceptChanges()

            cbAr_gescommIni.DataSource = tbarcommini
            cbAr_gescommIni.ValueMember = "cod"
            cbAr_gescommIni.DisplayMember = "val"
            ' Defaults are N to replace and O as the new value; SettaControlli resets the combos
            ' to these same values when the option is unchecked.
            cbAr_gescommIni.SelectedValue = "N"

            tbarcommfin = New DataTable()
            tbarcommfin.Columns.Add("cod", GetType(String))
            tbarcommfin.Columns.Add("val", GetType(String))
            tbarcommfin.Rows.Add(New Object() {"N", "No"})
            tbarcommfin.Rows.Add(New Object() {"O", "Ordini/Impegni"})
            tbarcommfin.Rows.Add(New Object() {"S", "Ordini/Impegni/Magazzino"})
            tbarcommfin.AcceptChanges()

            cbAr_gescommFin.DataSource = tbarcommfin
            cbAr_gescommFin.ValueMember = "cod"
            cbAr_gescommFin.DisplayMember = "val"
            cbAr_gescommFin.SelectedValue = "O"

            'cbAr_geslotti
            tbarlottiini = New DataTable()
            tbarlottiini.Columns.Add("cod", GetType(String))
            tbarlottiini.Columns.Add("val", GetType(String))
            tbarlottiini.Rows.Add(New Object() {"N", "No"})
            tbarlottiini.Rows.Add(New Object() {"S", "Sì"})
            tbarlottiini.AcceptChanges()

            cbAr_geslottiIni.DataSource = tbarlottiini
            cbAr_geslottiIni.ValueMember = "cod"
            cbAr_geslottiIni.DisplayMember = "val"
            ' Setting the Ini value can fire the flip handler above; the Fin default is still set
            ' explicitly after its own binding, so the final state does not depend on that
            ' handler.
            cbAr_geslottiIni.SelectedValue = "N"

            tbarlottifin = New DataTable()
            tbarlottifin.Columns.Add("cod", GetType(String))
            tbarlottifin.Columns.Add("val", GetType(String))
            tbarlottifin.Rows.Add(New Object() {"N", "No"})
            tbarlottifin.Rows.Add(New Object() {"S", "Sì"})
            tbarlottifin.AcceptChanges()

            cbAr_geslottiFin.DataSource = tbarlottifin
            cbAr_geslottiFin.ValueMember = "cod"
            cbAr_geslottiFin.DisplayMember = "val"
            ' The S/N pairs default to N to replace and S as the new value, the same values
            ' SettaControlli restores.
            cbAr_geslottiFin.SelectedValue = "S"

            'cbAr_gestmatr
            tbarmatrini = New DataTable()
            tbarmatrini.Columns.Add("cod", GetType(String))
            tbarmatrini.Columns.Add("val", GetType(String))
            tbarmatrini.Rows.Add(New Object() {"N", "No"})
            tbarmatrini.Rows.Add(New Object() {"S", "Sì"})
            tbarmatrini.AcceptChanges()

            cbAr_gestmatrIni.DataSource = tbarmatrini
            cbAr_gestmatrIni.ValueMember = "cod"
            cbAr_gestmatrIni.DisplayMember = "val"
            cbAr_gestmatrIni.SelectedValue = "N"

            tbarmatrfin = New DataTable()
            tbarmatrfin.Columns.Add("cod", GetType(String))
            tbarmatrfin.Columns.Add("val", GetType(String))
            tbarmatrfin.Rows.Add(New Object() {"N", "No"})
            tbarmatrfin.Rows.Add(New Object() {"S", "Sì"})
            tbarmatrfin.AcceptChanges()

            cbAr_gestmatrFin.DataSource = tbarmatrfin
            cbAr_gestmatrFin.ValueMember = "cod"
            cbAr_gestmatrFin.DisplayMember = "val"
            cbAr_gestmatrFin.SelectedValue = "S"

            'cbAr_gesubic
            tbarubicini = New DataTable()
            tbarubicini.Columns.Add("cod", GetType(String))
            tbarubicini.Columns.Add("val", GetType(String))
            tbarubicini.Rows.Add(New Object() {"N", "No"})
            tbarubicini.Rows.Add(New Object() {"S", "Sì"})
            tbarubicini.AcceptChanges()

            cbAr_gesubicIni.DataSource = tbarubicini
            cbAr_gesubicIni.ValueMember = "cod"
            cbAr_gesubicIni.DisplayMember = "val"
            cbAr_gesubicIni.SelectedValue = "N"

            tbarubicfin = New DataTable()
            tbarubicfin.Columns.Add("cod", GetType(String))
            tbarubicfin.Columns.Add("val", GetType(String))
            tbarubicfin.Rows.Add(New Object() {"N", "No"})
            tbarubicfin.Rows.Add(New Object() {"S", "Sì"})
            tbarubicfin.AcceptChanges()

            cbAr_gesubicFin.DataSource = tbarubicfin
            cbAr_gesubicFin.ValueMember = "cod"
            cbAr_gesubicFin.DisplayMember = "val"
            cbAr_gesubicFin.SelectedValue = "S"

        Catch ex As Exception
            errstring = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the entity's Elabora succeeds; it returns False when the user
    ''' declines a prompt, the validation fails, the entity fails, or an exception is caught,
    ''' because the function then ends without an explicit Return.
    ''' </summary>
    Public Overridable Function Elabora() As Boolean
        ' This local count is passed to the entity call and controls whether the completion
        ' message is shown.
        Dim nLogCount As Integer = 0
        Dim descr As String = ""

        Try

            '---------------------------------------------
            If Not oCleVqta.bSeleziona Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128570649268559489, "Attenzione!" & vbCrLf & "Non sono stati selezionati gli articoli da elaborare." & vbCrLf & "Procedere adesso con la selezione degli articoli?")) = Windows.Forms.DialogResult.No Then
                    Return False
                Else
                    Call cmdSeleziona_Click(cmdSeleziona, Nothing)
                    If Not oCleVqta.bSeleziona Then
                        Return False
                    End If
                End If
            End If
            '---------------------------------------------
            If opAr_perqta.Checked Then
                ' The pipes around the editor text let the user see the exact value, including any
                ' blanks, before confirming.
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128570676015723889, "Attenzione!" & vbCrLf & "Nuovo moltiplicatore quantità/prezzo: |" & edAr_perqta.Text & "|." & vbCrLf & "Confermare modifica?")) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            '---------------------------------------------


            If opAr_gescomm.Checked And (cbAr_gescommIni.SelectedValue = cbAr_gescommFin.SelectedValue) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128570623140672046, "Attenzione!" & vbCrLf & _
                                                    "Il valore da sostituire nel campo 'Gestione Commesse'" & vbCrLf & _
                                                    "è uguale al nuovo valore da sostituire." & vbCrLf & _
                                                    "Elaborazione non possibile."))
                Return False
            End If

            ' The labels of the checked options are joined with no separator; with lots and serial
            ' numbers checked, the text is the prefix, then 'Gestione Lotti''Gestione Matricole',
            ' then " in corso...".
            descr = oApp.Tr(Me, 129060371399624831, "Modifica del campo ")
            If opAr_perqta.Checked Then
                descr = descr + oApp.Tr(Me, 129060371427438577, "'Moltiplicatore Quantità/Prezzo'")
            End If
            If opAr_gescomm.Checked Then
                descr = descr + oApp.Tr(Me, 129060371449627071, "'Gestione per Commessa'")
            End If
            If opAr_geslotti.Checked Then
                descr = descr + oApp.Tr(Me, 129060371472596850, "'Gestione Lotti'")
            End If
            If opAr_gestmatr.Checked Then
                descr = descr + oApp.Tr(Me, 129060371493222774, "'Gestione Matricole'")
            End If
            If opAr_gesubic.Checked Then
                descr = descr + oApp.Tr(Me, 129060371516817581, "'Gestione Ubicazione'")
            End If
            descr = descr + oApp.Tr(Me, 129082851447595382, " in corso...")
            lbDescr.Text = descr

            ' Every flag and both combo values are passed for all four settings, checked or not;
            ' unchecked options carry the defaults SettaControlli restored, and the editor text is
            ' converted to a decimal with NTSCDec.
            If oCleVqta.Elabora(DittaCorrente, opAr_perqta.Checked, NTSCDec(edAr_perqta.Text), opAr_gescomm.Checked, cbAr_gescommIni.SelectedValue, cbAr_gescommFin.SelectedValue, opAr_geslotti.Checked, cbAr_geslottiIni.SelectedValue, cbAr_geslottiFin.SelectedValue, opAr_gestmatr.Checked, cbAr_gestmatrIni.SelectedValue, cbAr_gestmatrFin.SelectedValue, opAr_gesubic.Checked, cbAr_gesubicIni.SelectedValue, cbAr_gesubicFin.SelectedValue, nLogCount) Then
                ' The status label and cursor are reset on every exit path, including the Catch
                ' below.
                lbDescr.Text = oApp.Tr(Me, 129082851717294964, "Nessuna operazione in corso")
                Me.Cursor = System.Windows.Forms.Cursors.Default
                If nLogCount > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128570634002314900, "Elaborazione terminata correttamente."))
                End If
                Return True
            Else
                Me.lbDescr.Text = oApp.Tr(Me, 129082851740264743, "Nessuna operazione in corso")
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return False
            End If

        Catch ex As Exception
            Me.lbDescr.Text = oApp.Tr(Me, 129082851842925592, "Nessuna operazione in corso")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Enables the label and editors of each checked option and disables and resets those of each
    ''' unchecked one; the Enabled tests limit focus moves and resets to actual state changes.
    ''' </summary>
    Public Overridable Sub SettaControlli()
        Try
            If opAr_perqta.Checked Then
                If Not lbAr_perqta.Enabled Then
                    ' Turning an option on goes through GctlSetVisEnab instead of setting Enabled
                    ' directly.
                    GctlSetVisEnab(lbAr_perqta, False)
                End If
                If Not edAr_perqta.Enabled Then
                    GctlSetVisEnab(edAr_perqta, False)
                    ' Focus moves to the editor only when it was just turned on, so re-evaluating
                    ' the other options does not take the focus away.
                    edAr_perqta.Focus()
                End If
            Else
                If lbAr_perqta.Enabled Then
                    lbAr_perqta.Enabled = False
                End If
                If edAr_perqta.Enabled Then
                    ' The multiplier returns to "1", the value Load sets, before its editor is
                    ' disabled.
                    edAr_perqta.Text = "1"
                    edAr_perqta.Enabled = False
                End If
            End If

            If opAr_gescomm.Checked Then
                If Not lbAr_gescommIni.Enabled Then
                    GctlSetVisEnab(lbAr_gescommIni, False)
                End If
                If Not lbAr_gescommFin.Enabled Then
                    GctlSetVisEnab(lbAr_gescommFin, False)
                End If
                If Not cbAr_gescommIni.Enabled Then
                    GctlSetVisEnab(cbAr_gescommIni, False)
                End If
                If Not cbAr_gescommFin.Enabled Then
                    GctlSetVisEnab(cbAr_gescommFin, False)
                    ' Focus goes to the value to replace, even though this branch is the one that
                    ' enables the new-value combo.
                    cbAr_gescommIni.Focus()
                End If
            Else
                If lbAr_gescommIni.Enabled Then
                    lbAr_gescommIni.Enabled = False
                End If
                If lbAr_gescommFin.Enabled Then
                    lbAr_gescommFin.Enabled = False
                End If
                If cbAr_gescommIni.Enabled Then
                    ' The unchecked commessa pair returns to N and O, matching the defaults in
                    ' CaricaCombo.
                    cbAr_gescommIni.SelectedValue = "N"
                    cbAr_gescommIni.Enabled = False
                End If
                If cbAr_gescommFin.Enabled Then
                    cbAr_gescommFin.SelectedValue = "O"
                    cbAr_gescommFin.Enabled = False
                End If

            End If

            If opAr_geslotti.Checked Then
                If Not lbAr_geslottiIni.Enabled Then
                    GctlSetVisEnab(lbAr_geslottiIni, False)
                End If
                If Not lbAr_geslottiFin.Enabled Then
                    GctlSetVisEnab(lbAr_geslottiFin, False)
                End If
                If Not cbAr_geslottiIni.Enabled Then
                    GctlSetVisEnab(cbAr_geslottiIni, False)
                    cbAr_geslottiIni.Focus()
                End If
            Else
                If lbAr_geslottiIni.Enabled Then
                    lbAr_geslottiIni.Enabled = False
                End If
                If lbAr_geslottiFin.Enabled Then
                    lbAr_geslottiFin.Enabled = False
                End If
                If cbAr_geslottiIni.Enabled Then
                    ' The lot pair returns to N and S, the defaults from CaricaCombo.
                    cbAr_geslottiIni.SelectedValue = "N"
                    cbAr_geslottiIni.Enabled = False
                End If
                If cbAr_geslottiFin.Enabled Then
                    cbAr_geslottiFin.SelectedValue = "S"
                End If
            End If

            If opAr_gestmatr.Checked Then
                If Not lbAr_gestmatrIni.Enabled Then
                    GctlSetVisEnab(lbAr_gestmatrIni, False)
                End If
                If Not lbAr_gestmatrFin.Enabled Then
                    GctlSetVisEnab(lbAr_gestmatrFin, False)
                End If
                If Not cbAr_gestmatrIni.Enabled Then
                    GctlSetVisEnab(cbAr_gestmatrIni, False)
                    cbAr_gestmatrIni.Focus()
                End If
            Else
                If lbAr_gestmatrIni.Enabled Then
                    lbAr_gestmatrIni.Enabled = False
                End If
                If lbAr_gestmatrFin.Enabled Then
                    lbAr_gestmatrFin.Enabled = False
                End If
                If cbAr_gestmatrIni.Enabled Then
                    ' The serial-number pair returns to N and S, the defaults from CaricaCombo.
                    cbAr_gestmatrIni.SelectedValue = "N"
                    cbAr_gestmatrIni.Enabled = False
                End If
                If cbAr_gestmatrFin.Enabled Then
                    cbAr_gestmatrFin.SelectedValue = "S"
                End If
            End If

            If opAr_gesubic.Checked Then
                If Not lbAr_gesubicIni.Enabled Then
                    GctlSetVisEnab(lbAr_gesubicIni, False)
                End If
                If Not lbAr_gesubicFin.Enabled Then
                    GctlSetVisEnab(lbAr_gesubicFin, False)
                End If
                If Not cbAr_gesubicIni.Enabled Then
                    GctlSetVisEnab(cbAr_gesubicIni, False)
                    cbAr_gesubicIni.Focus()
                End If
            Else

                If lbAr_gesubicIni.Enabled Then
                    lbAr_gesubicIni.Enabled = False
                End If
                If lbAr_gesubicFin.Enabled Then
                    lbAr_gesubicFin.Enabled = False
                End If
                If cbAr_gesubicIni.Enabled Then
                    ' The location pair returns to N and S, the defaults from CaricaCombo.
                    cbAr_gesubicIni.SelectedValue = "N"
                    cbAr_gesubicIni.Enabled = False
                End If
                If cbAr_gesubicFin.Enabled Then
                    cbAr_gesubicFin.SelectedValue = "S"
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and displayed; any option after the failing one keeps its previous
            ' enabled state.
            Dim errstring As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

End Class
