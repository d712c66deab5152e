' Shows the IVA settlement summary for one period, lets the user adjust how much compensable
' credit is used and record payment details, and writes the results back to a CLECGLIQI entity.
' Init stores the menu, app and company and builds the form. InitEntity attaches the entity that
' every later handler reads. Load configures the controls. ActivatedFirst fills the labels from
' the entity and from the stored payment and F24 records, then sets bActivatedFirstOk. After that,
' edits to the credit field recompute interest and the amount to pay, and cmdOk_Click validates
' the figures, copies them into the entity's fmAlip_ fields, replaces the F24 record and closes.
#Region " Imports"

Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Imports SytaVan.CLN__STD

#End Region

Public Class FRMCGLIQ3
	Inherits FRM__CHIL

#Region " Legge dati da menu"

    ''' <summary>
    ''' Both read for the period figures and written back in cmdOk_Click; it must be set through
    ''' InitEntity before the form loads, because Load, ActivatedFirst and every handler dereference
    ''' it.
    ''' </summary>
    Public oCleLiqi As CLECGLIQI
    Public oCallParams As CLE__CLDP

	''' <summary>
	''' Interest percentage copied from the entity in ActivatedFirst; zero turns off the interest
	''' recalculation in Calcolainteressi and in the credit field's Validated handler.
	''' </summary>
	Public dPercint As Decimal = 0
    ''' <summary>
    ''' Snapshot of the F24 credit amount found when the form opened, so cmdOk_Click can report how
    ''' much the user changed it: opened with 100, confirmed with 150, fmAlip_dDiffCrivacut becomes
    ''' 50.
    ''' </summary>
    Public dCrivaCut As Decimal = 0
    ''' <summary>
    ''' Set in the Finally of ActivatedFirst, even after an error; edCrcompus_Validated does nothing
    ''' until it is True, so no recalculation runs before the labels hold the entity values.
    ''' </summary>
    Public bActivatedFirstOk As Boolean = False
    ''' <summary>
    ''' An empty Ditta falls back to the application's current company. It must run before the form
    ''' is shown, since InitControls and the handlers use oMenu and oApp.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        '>>>> Inizializzazione della form
        Me.InitializeComponent()
        ' Taken right after InitializeComponent, so the form can be enlarged but never shrunk
        ' below its designed size.
        Me.MinimumSize = Me.Size

        Return True
    End Function
    ''' <summary>
    ''' Each call adds another handler to RemoteEvent, so calling it twice on the same entity makes
    ''' GestisciEventiEntity run twice per event; on an exception the error is logged and the
    ''' function returns False.
    ''' </summary>
    Public Overridable Function InitEntity(ByRef cleLiqi As CLECGLIQI) As Boolean
        Try
            Me.oCleLiqi = cleLiqi
            AddHandler Me.oCleLiqi.RemoteEvent, AddressOf Me.GestisciEventiEntity
            Return True
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#Region " Init Controls"

    ''' <summary>
    ''' The setup is bracketed by InitControlsBeginEndInit(False/True), and the closing call sits
    ''' outside the Try so it still runs if a control fails; amount fields get a #,##0.00 mask and a
    ''' 0 to 99999999999 range.
    ''' </summary>
    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            'Initcontrols personalizzata
            '---Text box------------------
            Me.lbCredebpre.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313658112826285, "Credito Iva periodo precedente"), "#,##0.00")
            Me.lbResiduo.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313658112806753, "Residuo (A)"), "#,##0.00")
            Me.lbCredcomp.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313658112787221, "Credito Iva Compensabile residuo"), "#,##0.00")
            Me.edCrcompus.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129197881433897665, "Usa Credito Compensabile per diminuire Iva"), "#,##0.00", 16, 0, 99999999999D)
            Me.lbAccontodic.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313658112738391, "Acconto di dicembre (C)"), "#,##0.00")
            Me.lbInteressi.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313658112718859, "Interessi (solo per trimestri su A - B - C)"), "#,##0.00")
            Me.lbIvadavers.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129313661008201135, "Iva da versare"), "#,##0.00")
            'caratteristiche credito compensabile in F24
            Me.edCredCompInF24.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129197883009724540, "Usa Credito Compensabile per diminuire altre imposte in F24"), "#,##0.00", 16, 0, 99999999999D)
            Me.edDesCredCompInF24.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129197883539827330, "Azienda di credito"), 255, True)

            Me.edVersdata.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128644905943171696, "Data di versamento"), True)
            Me.edVersazcr.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129186387864903800, "Azienda di credito"), 30, True)


            Me.edVersazie.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 129186389240382170, "Codice azienda"), 48)
            Me.edVersdipe.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 129186389486264870, "Codice dipendenza"), 49)
            Me.edVersimpo.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129197880590367670, "Importo versato"), "#,##0.00", 16, 0, 99999999999D)


            Me.edVersazcr.NTSSetParamZoom("")

            Me.edVersimpo.NTSSetParamZoom("")

            ' Lancio codice specifico del programma
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub
#End Region

#Region " Load"

    Public Overridable Sub FRMCGLIQ3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Controls are configured before rules and default values are applied, so those two
            ' calls act on fully set-up controls.
            Me.InitControls()
            Me.GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region

#Region "Activated First"
    Public Overridable Sub FRMCGLIQ3_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Dim oDtrDati As New DataTable, lHo As Boolean
        Dim oDrDati As DataRow

        Try
            ' Read once here; Calcolainteressi and edCrcompus_Validated rely on this copy rather
            ' than on the entity.
            Me.dPercint = oCleLiqi.dPercint

            'freno le variabili di ritorno dell'evento all'entity
            Me.oCleLiqi.fmAlip_gdAlipVersimpo = 0
            Me.oCleLiqi.fmAlip_gstrAlipVersdata = ""
            Me.oCleLiqi.fmAlip_gstrAlipVersazcr = ""
            Me.oCleLiqi.fmAlip_glAlipVersdipe = 0
            Me.oCleLiqi.fmAlip_glAlipVersazie = 0
            Me.edVersimpo.Text = IntSetNum("0,00")
            Me.edVersdata.Text = ""
            Me.edVersazcr.Text = ""
            Me.edVersdipe.Text = "0"
            Me.edVersazie.Text = "0"

            '--Nuovi campi crediti compensabili
            Me.lbCredebpre.Text = CStr(Format(oCleLiqi.fmAlip_dCredebpre, "#,##0.00"))
            Me.lbResiduo.Text = CStr(Format(oCleLiqi.fmAlip_dResiduo, "#,##0.00"))
            Me.lbCredcomp.Text = CStr(Format(oCleLiqi.fmAlip_dCrivacompres, "#,##0.00"))
            Me.edCrcompus.Text = CStr(Format(oCleLiqi.fmAlip_dCrcompus, "#,##0.00"))
            Me.edCredaimp.Text = IntSetNum("0,00")
            Me.lbInteressi.Text = CStr(Format(oCleLiqi.fmAlip_dInteressi, "#,##0.00"))
            'nuovo campo acconto di dicembre
            Me.lbAccontodic.Text = CStr(Format(oCleLiqi.fmAlip_dAccontodic, "#,##0.00"))

            Me.lbCrediva.Text = CStr(Format(oCleLiqi.fmAlip_dCrediva, "#,##0.00"))
            Me.lbSaldoiva.Text = CStr(Format(oCleLiqi.fmAlip_dSaldoiva, "#,##0.00"))
            ' The amount to pay is computed only for a positive balance and is floored at zero:
            ' residual 1000 + interest 10 - credit used 200 - December advance 300 gives 510,
            ' while a negative result or a balance of zero or less shows 0.00.
            If oCleLiqi.fmAlip_dSaldoiva > 0 Then
                If ArrDbl((oCleLiqi.fmAlip_dResiduo + NTSCDec(Me.lbInteressi.Text) - NTSCDec(Me.edCrcompus.Text) - oCleLiqi.fmAlip_dAccontodic), oMenu.TrovaNdec(0)) < 0 Then
                    Me.lbIvadavers.Text = IntSetNum("0,00")
                Else
                    Me.lbIvadavers.Text = CStr(Format(ArrDbl((oCleLiqi.fmAlip_dResiduo + NTSCDec(Me.lbInteressi.Text) - NTSCDec(Me.edCrcompus.Text) - oCleLiqi.fmAlip_dAccontodic), oMenu.TrovaNdec(0)), "#,##0.00"))
                End If
            Else
                Me.lbIvadavers.Text = IntSetNum("0,00")
            End If


            'Carica automaticamente gli estremi di versamento della liquidazione in elaborazione se executingprg<>liqiva
            'poiche il salvataggio nella liquidazione attraverso la funzione callliqi di fatto l'entity che contiene le liquidazioni dagestpag
            'si disancora
            lHo = oCleLiqi.GetDatiFromTablipeQ13(oCleLiqi.strDitta, oCleLiqi.fmAlip_nAnno, oCleLiqi.fmAlip_nMese, oCleLiqi.fmAlip_nCodatti, oCleLiqi.fmAlip_strMentri, oDtrDati)
            If lHo = True Then                                                      'estremi di versamento esistenti
                oDrDati = oDtrDati.Rows(0)
                Me.edVersimpo.Text = CStr(Format(oDrDati("tb_versimpo"), "#,##0.00"))
                Me.edVersdata.Text = CStr(NTSCStr(oDrDati("tb_versdata")))
                Me.edVersazcr.Text = CStr(NTSCStr(oDrDati("tb_versazcr")))
                Me.edVersazie.Text = CStr(NTSCStr(oDrDati("tb_versazie")))
                Me.edVersdipe.Text = CStr(NTSCStr(oDrDati("tb_versdipe")))

                ' If the stored credit equals the entity's value, or credit is blocked, the screen
                ' is left as is; otherwise the stored amount is adopted, marked "U", and interest
                ' and the amount to pay are recomputed from it.
                If NTSCDec(Me.edCrcompus.Text) = NTSCDec(oDrDati("tb_crepreccomp")) Or oCleLiqi.fmAlip_bBloccaCredComp = True Then
                    'caso del debito IVA non passato in F24
                Else
                    'caso del debito IVA passato in F24
                    Me.edCrcompus.Text = Format(NTSCDec(oDrDati("tb_crepreccomp")), "#,##0.00")
                    Me.lbCredCompUsato.Text = "U"

                    If dPercint <> 0 Then
                        Call Calcolainteressi()
                    End If
                    ' Unlike the first calculation this one also subtracts edCredaimp and is not
                    ' floored: 1000 - 400 - 0 + 6 - 700 gives -94.00, which triggers the warning
                    ' below.
                    Me.lbIvadavers.Text = Format(oCleLiqi.fmAlip_dResiduo - NTSCDec(Me.edCrcompus.Text) - NTSCDec(Me.edCredaimp.Text) + NTSCDec(Me.lbInteressi.Text) - NTSCDec(Me.lbAccontodic.Text), "#,##0.00")

                    If NTSCDec(Me.lbIvadavers.Text) < 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129209769670204605, "L'importo del debito IVA è minore di 0"))
                    End If
                End If

                ' Date 01/01/1900 serves as the empty date, so the alert appears only when the
                ' stored record carries a real settlement date.
                If NTSCDate(oDrDati("tb_dataliq")) <> NTSCDate(IntSetDate("01/01/1900")) Then
                    lbAlert.Visible = True
                Else
                    lbAlert.Visible = False
                End If
                oDrDati = Nothing

            Else
                lbAlert.Visible = False
                'non ci sono stati passaggi non devo fare nulla per il trovadebforiginale
            End If


            'blocco il credito compensabile per liquidazioni ultime a 14 mesi
            'se esistono stampati i prospetti in astampare o trasmesso il modello
            oDtrDati.Clear()
            oDtrDati.Dispose()
            lHo = oCleLiqi.fmAlip_bBloccaCredComp

            ' When credit is blocked, all three credit fields become read-only, so the values
            ' loaded above cannot be changed.
            If lHo = True Then
                edCrcompus.Enabled = False
                edCredCompInF24.Enabled = False
                edDesCredCompInF24.Enabled = False
            End If


            ' For month 13 only the F24 credit fields are locked; the credit used against IVA
            ' stays editable.
            If oCleLiqi.fmAlip_nMese = 13 Then
                edCredCompInF24.Enabled = False
                edDesCredCompInF24.Enabled = False
            End If

            'se esistenso crediti usati verso altre imposte in F24 aggiorno il suo controllo 
            edCredCompInF24.Text = Format(0, "#,##0.00")
            edDesCredCompInF24.Text = ""
            Me.dCrivaCut = 0

            ' Loads the F24 record for the period, and its amount and note become the initial F24
            ' credit and description.
            lHo = oCleLiqi.GetDatiFromEstromisQ1(oCleLiqi.strDitta, oCleLiqi.fmAlip_nAnno, oCleLiqi.fmAlip_nMese, oCleLiqi.fmAlip_strMentri, oDtrDati, oCleLiqi.fmAlip_bCapog)
            If lHo = True Then
                edCredCompInF24.Text = Format(NTSCDec(oDtrDati.Rows(0)("es_importo")), "#,##0.00")
                edDesCredCompInF24.Text = CStr(NTSCStr(oDtrDati.Rows(0)("es_note")))
            End If

            oDtrDati.Clear()
            oDtrDati.Dispose()

            dCrivaCut = NTSCDec(edCredCompInF24.Text)

            ' The displayed residual adds back the F24 credit this period already recorded, so it
            ' is not counted twice: residual 300 plus an existing F24 amount of 50 shows 350, the
            ' limit cmdOk_Click checks against.
            lbCredcomp.Text = Format(ArrDbl(oCleLiqi.fmAlip_dCrivacompres + NTSCDec(edCredCompInF24.Text), oMenu.TrovaNdec(0)), "#,##0.00")

            If oCleLiqi.fmAlip_nMese = 14 Then
                ' For month 14 only the caption of the first amount changes; the figures shown are
                ' the same entity values.
                lbXxcredebpre.Text = "Iva versata nell'anno"
            End If

        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        Finally
            oDtrDati.Clear()
            ' Set even when loading failed, so the credit field's recalculation is enabled either
            ' way.
            bActivatedFirstOk = True
        End Try
    End Sub
#End Region

#Region " Routines eventi della form"

    Public Overridable Sub FRMCGLIQ3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Only plain F5 opens the lookup; with Ctrl, Alt or Shift held the key passes through,
            ' and Handled stops further processing of the handled case.
            If e.KeyCode = Keys.F5 And e.Control = False And e.Alt = False And e.Shift = False Then
                Zoom()
                'lancio il programma associato se esiste
                e.Handled = True

            End If
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try
    End Sub

    'controllo su cambio di abi
    Public Overridable Sub edVersazie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edVersazie.Validated
        Dim answer As DialogResult
        Dim strabi As String = ""
        Try
            If NTSCInt(Me.edVersazie.Text) = 0 Or NTSCInt(Me.edVersazie.Text) <> NTSCInt(Me.edVersazie.OldEditValue) Then
                'impostazione ditta diversa da zoom
                Me.edVersdipe.Text = "0"
            End If
            If NTSCInt(Me.edVersazie.Text) = 0 Then
                Exit Sub
            End If

            ' The bank name from the lookup fills an empty or matching description directly; a
            ' different description the user typed is replaced only after a Yes.
            If Me.oCleLiqi.GetDATIFromAbi(NTSCInt(Me.edVersazie.Text), strabi) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129211564165433030, "Codice Abi inesistente."))
            Else
                If Me.edVersazcr.Text.Trim <> "" And Me.edVersazcr.Text <> strabi Then
                    answer = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129211557101839280, "Correggere la descrizione della Banca?"))
                    If answer = DialogResult.Yes Then
                        Me.edVersazcr.Text = strabi.Trim
                    End If
                Else
                    Me.edVersazcr.Text = strabi.Trim
                End If
            End If

        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes interest and the amount to pay each time the credit-used field is left, then
    ''' warns, without blocking, if the result is negative.
    ''' </summary>
    Public Overridable Sub edCrcompus_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCrcompus.Validated
        Try
            If bActivatedFirstOk = False Then
                Exit Sub
            End If

            If dPercint <> 0 Then
                '25/10/2004 - abilito il ricalcolo interessi e saldo versamento iva
                Call Calcolainteressi()
            End If
            Me.lbIvadavers.Text = Format(oCleLiqi.fmAlip_dResiduo - NTSCDec(Me.edCrcompus.Text) - NTSCDec(Me.edCredaimp.Text) + NTSCDec(Me.lbInteressi.Text) - NTSCDec(Me.lbAccontodic.Text), "#,##0.00")

            If NTSCDec(Me.lbIvadavers.Text) < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129318895589126471, "L'importo del debito IVA è minore di 0"))
            End If

        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Routine Eventi sul bottone OK"

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim answer As DialogResult
        Dim strAlipVersNote As String = ""
        Try
            ' Validates the control still being edited first, so a pending change to the credit
            ' field has already recalculated the amount to pay before it is read here.
            Me.ValidaLastControl()
            If NTSCDec(Me.lbIvadavers.Text) < 0 Then
                answer = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129209792994209820, "ATTENZIONE: " & vbCrLf & vbCrLf & "L'importo del debito IVA non può essere minore di 0. Continuando, la liquidazione IVA NON SARA' CORRETTA. Proseguire?"))
                If answer = DialogResult.No Then
                    Exit Sub
                End If
            End If


            ' The credit used against IVA plus the F24 credit may not exceed the displayed
            ' residual: 200 + 150 = 350 against 300 asks for confirmation, with different wording
            ' when no residual is left. Answering No leaves the entity untouched and the form
            ' open.
            If ArrDbl(NTSCDec(Me.edCrcompus.Text) + NTSCDec(Me.edCredCompInF24.Text), oMenu.TrovaNdec(0)) > NTSCDec(Me.lbCredcomp.Text) Then
                If NTSCDec(Me.lbCredcomp.Text) > 0 Then
                    'caso in cui posso usare credito compensabile che può pero essere completamente usato da questa liquidazione
                    answer = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129209794545301950, "ATTENZIONE: " & vbCrLf & vbCrLf & "L'importo del credito compensabile utilizzato in IVA + quello passato in F24 supera l'importo del credito compensabile residuo." & vbCrLf & "La liquidazione IVA NON SARA' CORRETTA" & vbCrLf & vbCrLf & "Rielaborare/correggere le liquidazioni IVA antecedenti a quella in elaborazione in modo da " & vbCrLf & "far rientrare l'importo del credito compensabile utilizzato," & vbCrLf & "oppure verificare/modificare l'archivio estromissioni IVA/F24." & "Il presente messaggio è stato letto?"))
                    If answer = DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    answer = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129209795861379825, "ATTENZIONE: " & vbCrLf & vbCrLf & "IL CREDITO IVA COMPENSABILE UTILIZZATO E' SUPERIORE AL CREDITO IVA COMPENSABILE TOTALE" & vbCrLf & "La liquidazione IVA NON SARA' CORRETTA" & vbCrLf & vbCrLf & "Rielaborare/correggere le liquidazioni IVA antecedenti a quella in elaborazione in modo da " & vbCrLf & "far rientrare l'importo del credito compensabile utilizzato." & vbCrLf & "Il presente messaggio è stato letto?"))
                    If answer = DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If


            ' A payment date is required whenever an amount is entered; only the case with zero
            ' amount and no date skips the check.
            If NTSCDec(Me.edVersimpo.Text) = 0 And Me.edVersdata.Text = "" Then
                'caso del credito non versato in F24
            Else
                If Me.edVersdata.Text.Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129209798117797905, "Indicare la Data di Versamento"))
                    Exit Sub
                End If
            End If
            Me.oCleLiqi.fmAlip_gdAlipVersimpo = NTSCDec(Me.edVersimpo.Text)
            Me.oCleLiqi.fmAlip_gstrAlipVersdata = Me.edVersdata.Text
            Me.oCleLiqi.fmAlip_gstrAlipVersazcr = Me.edVersazcr.Text
            Me.oCleLiqi.fmAlip_glAlipVersdipe = NTSCInt(Me.edVersdipe.Text)
            Me.oCleLiqi.fmAlip_glAlipVersazie = NTSCInt(Me.edVersazie.Text)
            Me.oCleLiqi.fmAlip_dCrcompus = NTSCDec(Me.edCrcompus.Text)
            Me.oCleLiqi.fmAlip_dCredaimp = NTSCDec(Me.edCredaimp.Text)
            Me.oCleLiqi.fmAlip_dInteressi = NTSCDec(Me.lbInteressi.Text)
            Me.oCleLiqi.fmAlip_dIvadaVers = NTSCDec(Me.lbIvadavers.Text)

            'modifica per aggiornare la nota di estromisaz
            strAlipVersNote = "Generata da liquidaz. IVA"
            If Me.edDesCredCompInF24.Text.Trim <> "" Then
                strAlipVersNote = Me.edDesCredCompInF24.Text
            End If
            ' The period's F24 record is always deleted and then re-inserted only for a nonzero
            ' amount, so confirming with zero removes it.
            Me.oCleLiqi.DeleteEstromisQ1(Me.oCleLiqi.strDitta, Me.oCleLiqi.fmAlip_nAnno, Me.oCleLiqi.fmAlip_nMese, Me.oCleLiqi.fmAlip_strMentri, Me.oCleLiqi.fmAlip_bCapog)
            If NTSCDec(Me.edCredCompInF24.Text) <> 0 Then
                Me.oCleLiqi.InsertIntoEstromisQ1(Me.oCleLiqi.strDitta, Me.oCleLiqi.fmAlip_nAnno, Me.oCleLiqi.fmAlip_nMese, Me.oCleLiqi.fmAlip_strMentri, NTSCDec(Me.edCredCompInF24.Text), strAlipVersNote, Me.oCleLiqi.fmAlip_bCapog)
            End If

            ' Positive when the user raised the F24 credit during this session, negative when it
            ' was lowered.
            Me.oCleLiqi.fmAlip_dDiffCrivacut = NTSCDec(Me.edCredCompInF24.Text) - Me.dCrivaCut

            Me.Close()

        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region

#Region "Routine Varie"

    ''' <summary>
    ''' Interest = (residual - credit used - December advance) × percentage / 100: (1000 - 200 -
    ''' 300) × 1 / 100 = 5.00. Years before 2002 use the entity's ArrDblFisc rounding. Negative
    ''' results become 0, and the value goes both to the entity and to the label.
    ''' </summary>
    Public Overridable Sub Calcolainteressi()
        Try
            If dPercint <> 0 Then
                Me.oCleLiqi.fmAlip_dInteressi = ArrDbl((NTSCDec(Me.lbResiduo.Text) - NTSCDec(Me.edCrcompus.Text) - NTSCDec(Me.lbAccontodic.Text)) * dPercint / 100, oMenu.TrovaNdec(0))
                If Me.oCleLiqi.fmAlip_gnAnno < 2002 Then    'periodi anni pre 2002
                    Me.oCleLiqi.fmAlip_dInteressi = Me.oCleLiqi.ArrDblFisc(Me.oCleLiqi.fmAlip_dInteressi)
                Else
                    Me.oCleLiqi.fmAlip_dInteressi = ArrDbl(Me.oCleLiqi.fmAlip_dInteressi, oMenu.TrovaNdec(0))
                End If
            End If
            ' This also runs when dPercint is zero, so the label is then refreshed from the
            ' entity's current interest value.
            If Me.oCleLiqi.fmAlip_dInteressi < 0 Then
                Me.oCleLiqi.fmAlip_dInteressi = 0
            End If
            Me.lbInteressi.Text = CStr(Format(Me.oCleLiqi.fmAlip_dInteressi, "#,##0.00"))
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub Zoom()
        Dim oControl, oControlUpdated As System.Windows.Forms.Control, _
        oPatb As New CLE__PATB

        Try
            oControlUpdated = Nothing
            oControl = Me.NTSFindControlFocused(Me)
            If oControl Is Nothing Then
                Exit Sub
            End If
            ' The branch lookup needs a bank code: it passes edVersazie through oPatb.strDescr and
            ' the current branch through NTSZOOM.strIn, and writes back only when the selection
            ' changed.
            If Me.edVersdipe.Focused Then
                If NTSCInt(Me.edVersazie.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129211542350120530, "Indicare un Codice Azienda valido, prima di selezionare un Codice Dipendenza."))
                    Me.edVersazie.Focus()
                    ' Leaves focus on the bank code field instead of returning it to the original
                    ' control.
                    Exit Sub
                End If
                oPatb.strDescr = Me.edVersazie.Text
                NTSZOOM.strIn = Me.edVersdipe.Text
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oPatb)
                If CStr(NTSZOOM.strIn) <> Me.edVersdipe.Text Then
                    Me.edVersdipe.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' Any other focused field uses the standard lookup associated with it.
                NTSCallStandardZoom()
            End If
            ' Focus returns to the control that was active when F5 was pressed.
            oControl.Focus()
        Catch Ex As Exception
            GestError(Ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
