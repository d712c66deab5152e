' Sets up a stock-figure screen for one item and phase, showing quantities, values, costs and
' dates both for all warehouses and for own-goods warehouses. Init must run first: it stores the
' menu, application and call parameters, picks the company, builds the controls, then loads the
' BNMGGSAY library, keeps its CLEMGGSAY entity in oCleGsay and initializes it, locally or
' remotely. InitControls later reads oApp and oMenu, which Init assigns, to set toolbar images and
' to configure each editor's caption, format, length and range. Script hooks can extend both
' steps.
Partial Public Class FRMMGGSAY
    Inherits FRM__CHIL

    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel
    Public WithEvents NtsLabel3 As SytaVan.NTSLabel
    Public WithEvents NtsLabel4 As SytaVan.NTSLabel
    Public WithEvents NtsLabel5 As SytaVan.NTSLabel
    Public WithEvents NtsGroupBox1 As SytaVan.NTSGroupBox
    Public WithEvents NtsLabel9 As SytaVan.NTSLabel
    Public WithEvents NtsLabel10 As SytaVan.NTSLabel

    ''' <summary>
    ''' Returns False when the entity library can't be created or its Init fails, so the caller must
    ''' not use the form in that case.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim bRes As Boolean
        Dim strErr As String
        Dim ObjEntity As Object


        ' These fields are set before anything else because later calls in this method read them,
        ' such as oApp.Ditta and oMenu.oCleComm.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param


        ' An empty Ditta means no company was passed, so the application's current company is
        ' used.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' The document type is cleared before the controls are built.
        GctlTipoDoc = "" '#502336# - 

        InitializeComponent()

        '
        ' Disabilita ridimensionamento del form
        '
        MyBase.MinimumSize = MyBase.Size

        strErr = ""
        ObjEntity = Nothing
        ' NTSIstanziaDll returns True on success, so bRes is negated to mean failure; on success
        ' ObjEntity holds the new entity.
        bRes = Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGGSAY", "BEMGGSAY", ObjEntity, strErr, False, "", "")

        If bRes Then
            ' The error text from strErr is shown between bars, so an empty message is still
            ' visible as "||".
            oApp.MsgBoxErr(oApp.Tr(Me, 128539325490238232, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If

        ' DirectCast throws if the created object is not a CLEMGGSAY, rather than returning
        ' Nothing.
        oCleGsay = DirectCast(ObjEntity, CLEMGGSAY)
        ' The result of Remoting, together with strRemoteServer and strRemotePort, is passed to
        ' the entity's Init below.
        bRemoting = Menu.Remoting("BNMGGSAY", strRemoteServer, strRemotePort)

        ' The handler is attached before the entity's Init, so any RemoteEvent raised during that
        ' call already reaches GestisciEventiEntity.
        AddHandler oCleGsay.RemoteEvent, AddressOf GestisciEventiEntity
        bRes = oCleGsay.Init(oApp, NTSScript, oMenu.oCleComm, "ARTDEFX", bRemoting, strRemoteServer, strRemotePort)
        If Not bRes Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Overridable, so a derived form can change the control setup.
    ''' </summary>
    Public Overridable Sub InitControls()

        Dim i As Integer
        Dim ErrEx As Exception
        Dim strErr As String


        '--------------------------------------------------------------------------------------
        InitControlsBeginEndInit(Me, False)

        i = 0

        Try
            ' The inner Try lets the rest of the setup go on if loading a glyph fails, but every
            ' assignment after the failing one in this block is skipped too. For example, a
            ' failure on save.gif leaves delete.gif through open.gif unset.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"                                                       'VISUALTOOLBAR.PNG
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"                                                      'VISUALTOOLBAR.PNG
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"                                                 'VISUALTOOLBAR.PNG
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"                                              'VISUALTOOLBAR.PNG
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"                                                       'VISUALTOOLBAR.PNG
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"                                                 'VISUALTOOLBAR.PNG
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"                                         'VISUALTOOLBAR.PNG
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"                                             'VISUALTOOLBAR.PNG
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"                                                 'VISUALTOOLBAR.PNG
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"                                                      'VISUALTOOLBAR.PNG
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"                                                       'VISUALTOOLBAR.PNG
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"                                                       'VISUALTOOLBAR.PNG
            Catch ErrEx
                'ToolBar non supporta gif e gif animate per cui dà errore (però almeno visualizza trasparente)
            End Try


            ' @@@ TOOLBAR
            tlbMain.NTSSetToolTip()

            ' The item code field's length is capped at CLN__STD.CodartMaxLen.
            edAdx_codart.NTSSetParam(oMenu, oApp.Tr(Me, 128539380149421545, "Articolo"), CLN__STD.CodartMaxLen)
            ' The phase is an integer with format "0", at most 4 digits, in the range 0 to 9999.
            edAdx_fase.NTSSetParam(oMenu, oApp.Tr(Me, 128539380182390084, "Fase"), "0", 4, 0, 9999)
            ' Quantity and value fields share a width of 20 and a range of ±999,999,999,999, and
            ' differ only in the display format taken from oApp.
            edAdx_esist.NTSSetParam(oMenu, oApp.Tr(Me, 128539380594887444, "Quantità Esistenza (tutti i magazzini)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_valesi.NTSSetParam(oMenu, oApp.Tr(Me, 128539381197383588, "Valore Esistenza (tutti i magazzini)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            edAdx_giaini.NTSSetParam(oMenu, oApp.Tr(Me, 128539382810498264, "Quantità Giacenza iniziale (tutti i magazzini)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_vgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128539382833154369, "Valore Giacenza iniziale (tutti i magazzini)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            edAdx_qtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128539383287213963, "Quantità Carichi per valorizzazione (tutti i magazzini)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_vqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128539383309401321, "Valore Carichi per valorizzazione (tutti i magazzini)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)

            ' Costs and prices use the unit-price format rather than the amount format.
            edAdx_ultcos.NTSSetParam(oMenu, oApp.Tr(Me, 128548016901452703, "ultimo costo (tutti i magazzini)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_peucos.NTSSetParam(oMenu, oApp.Tr(Me, 128548017907227516, "ultimo costo + spese accessorie (tutti i magazzini)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_ultpre.NTSSetParam(oMenu, oApp.Tr(Me, 128548018110351216, "ultimo prezzo (tutti i magazzini)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_dtulcar.NTSSetParam(oMenu, oApp.Tr(Me, 128548021231424991, "Data ultimo carico (tutti i magazzini)"), False)
            edAdx_dtulsca.NTSSetParam(oMenu, oApp.Tr(Me, 128548022477474047, "Data ultimo scarico (tutti i magazzini)"), False)
            edAdx_tipval.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128980220553789485, "Valorizzazione"), 193, False) ' DGT_TIPVALOR

            ' This group repeats the all-warehouses fields above, one for one, for the own-goods
            ' warehouses.
            edAdx_lesist.NTSSetParam(oMenu, oApp.Tr(Me, 128546200653673671, "Quantità Esistenza (magazzini merce propria)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_lvalesi.NTSSetParam(oMenu, oApp.Tr(Me, 128546200712111545, "Valore Esistenza (magazzini merce propria)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            edAdx_lgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128546200741174231, "Quantità Giacenza iniziale (magazzini merce propria)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_lvgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128546200770080666, "Valore Giacenza iniziale (magazzini merce propria)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            edAdx_lqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128546200792580810, "Quantità Carichi per valorizzazione (magazzini merce propria)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            edAdx_lvqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128546200819143480, "Valore Carichi per valorizzazione (magazzini merce propria)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)

            edAdx_lultcos.NTSSetParam(oMenu, oApp.Tr(Me, 128548018447067811, "ultimo costo (magazzini merce propria)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_lpeucos.NTSSetParam(oMenu, oApp.Tr(Me, 128548018467848928, "ultimo costo + spese accessorie (magazzini merce propria)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_lprezzo.NTSSetParam(oMenu, oApp.Tr(Me, 128548018488630045, "ultimo prezzo (magazzini merce propria)"), oApp.FormatPrzUn, 20, -999999999999D, 999999999999D)
            edAdx_ldtulcar.NTSSetParam(oMenu, oApp.Tr(Me, 128548022625764787, "Data ultimo carico (magazzini merce propria)"), False)
            edAdx_ldtulsca.NTSSetParam(oMenu, oApp.Tr(Me, 128548022647328667, "Data ultimo scarico (magazzini merce propria)"), False)

            '#22186# - Per articolo e fase forzo il pulsante di richiesta Distinta Base
            edAdx_codart.NTSForzaVisZoom = True
            ' Item and phase are forced to show their zoom button.
            edAdx_fase.NTSForzaVisZoom = True


            ' Only item, phase and valuation type are marked as required; every figure field is
            ' left optional.
            edAdx_codart.NTSSetRichiesto()
            edAdx_fase.NTSSetRichiesto()
            edAdx_tipval.NTSSetRichiesto()

            ' The script hook runs after all built-in settings, so a script can override any of
            ' them.
            NTSScriptExec("InitControls", Me, Nothing)

            '--------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Any error here is logged and shown through GestError, and the remaining setup in the
            ' Try, including the script hook, is skipped.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This runs even after a caught error, so the begin/end bracket opened at the start is
        ' always closed.
        InitControlsBeginEndInit(Me, True)

    End Sub


End Class
