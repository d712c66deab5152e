' Sets up a search window over serial-numbered items and their filters. Init runs first: it binds
' the form to the menu and application, picks the company, builds the controls and creates the
' BNCSHLMA entity, then passes the article code, account and query from the parameter object to
' it. InitControls depends on the oMenu and oApp references that Init stores, and on the controls
' built there. It sets captions, lengths and ranges for the filter fields and the read-only grid,
' restores the saved Ottimistico choice and ends by running the script hook.
#Region "Imports"
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CFG
Imports System.Data.SqlClient
#End Region

Partial Public Class FRMCSHLMA
    Inherits FRM__CHIL

#Region " Dichiarazione Variabili "
#End Region

#Region " Controlli "
    Public WithEvents lbXx_padre As SytaVan.NTSLabel
    Public WithEvents edPadre As SytaVan.NTSTextBoxStr
    Public WithEvents edMatricolaP As SytaVan.NTSTextBoxStr
    Public WithEvents lbMatricolaP As SytaVan.NTSLabel
    Public WithEvents rl_flsel As SytaVan.NTSGridColumn
    Public WithEvents rl_matric As SytaVan.NTSGridColumn
    Public WithEvents rl_codart As SytaVan.NTSGridColumn
    Public WithEvents xx_seleziona As SytaVan.NTSGridColumn
    Public WithEvents xx_codart As SytaVan.NTSGridColumn
    Public WithEvents rl_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents rl_dtrilascio As SytaVan.NTSGridColumn
    Public WithEvents rl_quant As SytaVan.NTSGridColumn
    Public WithEvents rl_note As SytaVan.NTSGridColumn
    Public WithEvents rl_coddest As SytaVan.NTSGridColumn
    Public WithEvents xx_coddest As SytaVan.NTSGridColumn
    Public WithEvents rl_codartp As SytaVan.NTSGridColumn
    Public WithEvents xx_codartp As SytaVan.NTSGridColumn
    Public WithEvents rl_matricp As SytaVan.NTSGridColumn
    Public WithEvents lbDescr As SytaVan.NTSLabel
#End Region

#Region " Property "
#End Region

#Region " Init "
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Me.oMenu = Menu
        Me.oApp = oMenu.App
        Dim ris As Object = Nothing, strMessErr As String
        ' The company is the Ditta argument when one is given, otherwise the application's current
        ' company.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        End If
        oParam = Param

        InitializeComponent()
        ' The designer size becomes the minimum size, so the user can enlarge the window but not
        ' shrink it below its layout.
        Dim s As Size = Me.Size
        MinimumSize = s

        Me.MinimizeBox = False

        strMessErr = ""
        ' If the entity cannot be created, an error box shows the returned message between pipe
        ' characters and Init returns False before oCleHlma is set, so the caller must not go on
        ' to use the form.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSHLMA", "BECSHLMA", ris, strMessErr, False, "", "") Then
            oApp.MsgBoxErr(Me.oApp.Tr(Me, 127791222144843750, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10) & _
                                                               "|" & strMessErr & "|"))
            Return False
        End If

        ' ris is declared as Object, so the new entity is assigned to oCleHlma only here, after
        ' creation succeeded.
        oCleHlma = ris

        ' The remoting flag and the server and port fields are handed straight to the entity's
        ' Init, so the entity is set up for local or remote use in the same way as the menu
        ' reports for BNCSHLMA.
        bRemoting = Menu.Remoting("BNCSHLMA", strRemoteServer, strRemotePort)
        oCleHlma.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)

        'Gest errore
        AddHandler oCleHlma.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)

        ' These values are copied only after the entity's Init call, so the entity holds the
        ' caller's article, account and query settings for its later work.
        oCleHlma.strHlmaCodart = oParam.strCodart
        oCleHlma.lHlmaConto = oParam.lContoCF
        oCleHlma.strHlmaQuery = oParam.strCodPdc

        Return True
    End Function


    Overridable Sub InitControls()
        Dim Errore As String, ex As System.Exception

        ' Setup is bracketed by InitControlsBeginEndInit with False here and True at the end; the
        ' closing call sits after the Try block, so it also runs when setup fails.
        InitControlsBeginEndInit(Me, False)

        Try
            ' Each caption comes from oApp.Tr with its own numeric key, and the Italian text is
            ' the fallback.
            edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 128230023157262447, "Descr"), 255, True)
            ckOttimistico.NTSSetParam(oMenu, oApp.Tr(Me, 128230023157418620, "Ottimistico"), "S", "N")
            edMatricolaP.NTSSetParam(oMenu, oApp.Tr(Me, 129437304701695852, "Matricola p."), 30)
            edPadre.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129437304702000256, "Cod. articolo padre:"), 1, True)
            ckPadre.NTSSetParam(oMenu, oApp.Tr(Me, 129437304702456862, "Seleziona padre:"), "S", "N")
            edCoddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129437304702761266, "Destinazione"), 8)
            ckCoddest.NTSSetParam(oMenu, oApp.Tr(Me, 129437304702913468, "Seleziona destinazione:"), "S", "N")
            ckConto.NTSSetParam(oMenu, oApp.Tr(Me, 129437318544132240, "Filtro cliente"), "S", "N")
            ckCodart.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703065670, "Filtro articolo"), "S", "N")
            ckAccessorio.NTSSetParam(oMenu, oApp.Tr(Me, 129437318700709230, "Accessorio"), "S", "N")
            ckPrincipale.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703217872, "Principale"), "S", "N")
            ckAltro.NTSSetParam(oMenu, oApp.Tr(Me, 129437318800731546, "Altro"), "S", "N")
            ckUsoNoServizi.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703370074, "In uso no servizi"), "S", "N")
            ckPersa.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703522276, "Persa"), "S", "N")
            ckDisinstallata.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703674478, "Disinstallata"), "S", "N")
            ckInuso.NTSSetParam(oMenu, oApp.Tr(Me, 129437304703826680, "In uso"), "S", "N")
            edMatrprod.NTSSetParam(oMenu, oApp.Tr(Me, 130102547007864869, "Matricola produttore"), 0, True)

            ' The grid only displays results: deleting, editing and inserting rows are all turned
            ' off.
            With grvZoom
                .NTSSetParam(oMenu, oApp.Tr(Me, 128230023157574793, "Griglia Zoom matricole"))
                .NTSAllowDelete = False
                .NTSAllowUpdate = False
                .NTSAllowInsert = False
            End With

            xx_seleziona.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129437304695607772, "Seleziona"), "S", "N")
            rl_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304695759974, "Matricola"), 0, True)
            rl_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304695912176, "Articolo"), 0, True)
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304696064378, "Descr. articolo"), 0, True)
            ' Account, destination, assistance and counter columns share one numeric setup: format
            ' "0", nine digits and range 0 to 999999999, which is the largest nine-digit value.
            rl_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129437304696216580, "Cliente"), "0", 9, 0, 999999999)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304696368782, "Descr. cliente"), 0, True)
            rl_dtrilascio.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129437304696520984, "Data rilascio"), True)
            rl_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129437304696673186, "Quantità"), "#,##0.00", 15)
            rl_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304696825388, "Note"), 0, True)
            rl_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129437304696977590, "Destinazione"), "0", 9, 0, 999999999)
            xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304697129792, "Descr. destinazione"), 0, True)
            rl_codartp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304697281994, "Cod. art padre"), 0, True)
            xx_codartp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304697434196, "Cod. art padre"), 0, True)
            rl_matricp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129437304697586398, "Matr. padre"), 0, True)
            rl_datman1.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130609736774194629, "Data ultima Attività/Manutenzione 1"), True)
            rl_datman2.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130609736794146544, "Data ultima Attività/Manutenzione 2"), True)
            rl_incarass.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130609737224713192, "Incaricato Assistenza"), "0", 9, 0, 999999999)
            xx_incarass.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130609737242586448, "Descrizione Incaricato"), 0, True)
            rl_numcont.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130609737611693719, "Numero Contatori"), "0", 9, 0, 999999999)
            rl_dtacqf.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130609737864171526, "Data Acquisizione"), True)
            xx_status.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130609738116785841, "Status"), 0, True)
            xx_esistecontr.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130609738346095715, "Con contratto"), "S", "N")
            xx_rinnovo.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130928398336014867, "Rinnovo in corso"), "S", "N")

            ' The last Ottimistico choice is read back from the recent settings for BNCSHLMA; when
            ' none is stored, the default "0" converts to False and the box starts unchecked.
            ckOttimistico.Checked = oMenu.GetSettingBus("BNCSHLMA", "RECENT", ".", "Ottimistico", "0", " ", "0")

            ' The script hook runs last, so a script sees controls that are already configured and
            ' can change them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex
            ' Errors are passed to GestError and not rethrown, so a failure partway through leaves
            ' any remaining controls unconfigured while the form still opens.
            Errore = GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)

    End Sub
#End Region
End Class
