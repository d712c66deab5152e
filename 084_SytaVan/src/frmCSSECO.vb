' Dialog that asks for a contract number, either to select an existing assistance contract or to
' confirm the number for a new one. It passes the outcome back through the CLECSGSCO entity and
' its public flags. Init stores the menu, application, call parameters and company, then builds
' the controls. InitEntity attaches the entity, which Load, OK and the F5 zoom all read, so Init
' and InitEntity must both run before the form is shown. Load picks the mode from oCleGsco.bNew
' and proposes a number when creating. OK checks the number against existing contracts and writes
' lSecoNumcontr and bSecoProgCambiato, while every other way of closing leaves bSecoAnnullato
' True.
Imports System.Data.sqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid


Public Class FRMCSSECO

    '===============================================================================
    '   
    '   Classi esterne utilizzate dalla Maschera
    '
    '----------------------------------------
    '   Definizione classi di lavoro
    '----------------------------------------
    Public oCleGsco As CLECSGSCO
    '----------------------------------------
    '   Gestione parametri da shell o altro
    '----------------------------------------
    Public oCallParams As CLE__CLDP
    '===============================================================================

    ' Variabili comuni
    Public bSecoAnnullato As Boolean   'Permette all'entity e all'altra maschera di sapere che il contratto non è stato creato/selezionato
    '                                   ma è stata premuta annulla
    Public bSecoDuplica As Boolean    'Per riconoscerlo nell'entity

    ' InitControls()
    Public Overridable Sub InitControls()
        Dim oControl As Object
        Dim strError As String
        ' Control setup is bracketed by InitControlsBeginEndInit False/True. The closing call sits
        ' outside the Try, so it runs even when setting a parameter fails.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            edNumcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129431205247215501, "Numero contratto:"), "0")
            Me.NTSScriptExec("InitControls", Me, oControl)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        'da VB
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub InitEntity(ByRef cleGsco As CLECSGSCO)
        oCleGsco = cleGsco
        ' Each call adds another subscription, so calling InitEntity twice with the same entity
        ' delivers RemoteEvent to GestisciEventiEntity twice.
        AddHandler oCleGsco.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta means the form works on the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Sets the designed size as the minimum, so the user can enlarge the dialog but cannot
        ' shrink it below its layout.
        MinimumSize = Size

        Return True
    End Function

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Se ok, permette il caricamento del numero di contratto e delle variabili dell'entity

        ' Non forzo uscita della maschera perchè eseguo controlli su numero contratto e se inesistente non esce
        Dim rs As DataSet = Nothing

        Try

            ' GetContratti fills rs with the contracts matching the typed number, and the check
            ' below reads its NNCONTRAS table.
            oCleGsco.GetContratti(edNumcontr.Text, rs)

            'Controllo che specificandolo in modifica esista
            If rs.Tables("NNCONTRAS").Rows.Count = 0 Then
                If Not oCleGsco.bNew Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129431194094133783, "Contratto n°|" & edNumcontr.Text & "| inesistente."))
                    edNumcontr.Focus()
                    Exit Sub
                End If
            Else
                If oCleGsco.bNew Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129431194117766919, "Contratto n°|" & edNumcontr.Text & "| già esistente."))
                    edNumcontr.Focus()
                    Exit Sub
                End If
            End If

            oCleGsco.lSecoNumcontr = NTSCInt(edNumcontr.Text)

            ' lNumAttrib holds the number proposed at load: for example, proposed 120 and typed
            ' 125 set bSecoProgCambiato True. In selection mode lNumAttrib was reset to 0, so any
            ' number other than 0 counts as changed.
            If oCleGsco.lSecoNumcontr = oCleGsco.lNumAttrib Then
                oCleGsco.bSecoProgCambiato = False
            Else
                oCleGsco.bSecoProgCambiato = True
            End If
            ' Only this path clears bSecoAnnullato, which Load set to True, so closing by any
            ' other means reports cancellation.
            bSecoAnnullato = False
            Me.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ' Risponde ad un click sul bottone 'cmdAnnulla'
    ' L'apertura della videata viene negata
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' Marks the dialog as cancelled so the caller knows no number was confirmed.
        bSecoAnnullato = True
        Me.Close()
    End Sub

    Public Overridable Sub FRMCSSECO_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            '******************************
            ' Verifico la pressione del tasto <F5>
            ' e provvedo alla ricerca di un possibile Zoom
            '******************************
            If e.KeyCode = Keys.F5 And Not oCleGsco.bSecoDisabZoomNuovo Then
                Me.Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCSSECO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bValue As Boolean = True

        Try

            'inizializzo i controlli della maschera
            InitControls()
            'Diamo alla variabile che indica se è stato annullato il valore partendo dal presupposto che è stato annullato

            bSecoAnnullato = True
            ' Reset here so a number proposed in an earlier run cannot affect the change check in
            ' cmdOk_Click.
            oCleGsco.lNumAttrib = 0
            'Controllo per diversificare le due tipologie di maschera
            If oCleGsco.bNew = False Then
                Me.Text = "Selezione contratto di assistenza"
                oCleGsco.bSecoDisabZoomNuovo = False
                edNumcontr.NTSForzaVisZoom = True
                edNumcontr.Text = "0"
            ElseIf oCleGsco.bNew = bValue Then
                Me.Text = "Nuovo contratto di assistenza"
                oCleGsco.bSecoDisabZoomNuovo = True
                edNumcontr.NTSForzaVisZoom = False
                edNumcontr.Text = NTSCStr(oCleGsco.LegNumaContr())
                oCleGsco.lNumAttrib = NTSCInt(edNumcontr.Text)
            End If

            GctlSetRoules()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMCSSECO_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Try

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub Zoom()
        Dim c As Control
        Dim nRet As DialogResult
        Dim strDatiPadre As CLE__PATB
        Dim ssWhere As String = ""
        Try
            ' With no zoomable control there is nothing to search.
            c = NTSFindControlForZoom()

            If (c Is Nothing) Then Exit Sub 'da VB

            strDatiPadre = New CLE__PATB

            If edNumcontr.Focused Then
                ' Picking a customer or supplier first is optional; if chosen, it narrows the
                ' contract search to that account through an nnc_conto condition.
                nRet = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128550728307978584, "Si desidera selezionare un Cliente/Fornitore prima di procedere alla ricerca?"))
                If nRet = DialogResult.Yes Then
                    NTSZOOM.ZoomStrIn("ZOOMANAGRAC", "", strDatiPadre)
                    If Not NTSZOOM.strIn = "" Then
                        ssWhere = " AND nnc_conto = " & NTSCLng(NTSZOOM.strIn)
                    End If
                    ' strIn is cleared so the account code does not carry over into the contract
                    ' zoom as its starting value.
                    NTSZOOM.strIn = ""
                End If

                'se file nncontras
                strDatiPadre = New CLE__PATB
                ' A fresh CLE__PATB makes the contract filter start from the company condition
                ' plus only the optional account condition.
                strDatiPadre.strAlfpar = " nncontras.codditt = " & CStrSQL(DittaCorrente) & ssWhere
                edNumcontr.Focus()
                Me.SetFastZoom(edNumcontr.Text, strDatiPadre)

                ' The zoom is seeded with the current number, and the field is updated only when
                ' the zoom returns a different one.
                NTSZOOM.strIn = NTSCStr(edNumcontr.Text)
                ' For a replacement, only contracts with status 'C' and type 'P' are offered. This
                ' condition is appended after SetFastZoom has been called, so it is added to the
                ' filter for the ZOOMTESTATECONTRATTI call.
                If oCleGsco.bSecoPerSostituzione Then
                    strDatiPadre.strAlfpar = strDatiPadre.strAlfpar & " AND nnc_status = 'C' AND nnc_tipocon = 'P'"
                End If
                NTSZOOM.ZoomStrIn("ZOOMTESTATECONTRATTI", "", strDatiPadre)

                If NTSZOOM.strIn <> NTSCStr(edNumcontr.Text) Then
                    edNumcontr.Text = NTSZOOM.strIn
                End If
            Else
                ' Zoom2: gestisce in maniera standard la ricerca sullo Zoom
                Me.NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
