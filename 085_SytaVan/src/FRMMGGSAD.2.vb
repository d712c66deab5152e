' Partial form class that declares the stock-summary fields and sets them up in two steps. Paired
' quantity and value text boxes cover opening stock, loads, unloads, returns and stock on hand,
' each with its own label. Init must run first because it stores oMenu, oApp and the call
' parameters and picks the current company. It then builds the designer components, loads the
' CLEMGGSAD entity into oCleGsad and wires its remote events. InitControls relies on oApp and
' oMenu from Init to set toolbar images, give each field its caption, format and numeric range,
' and mark the key fields as required.
Option Strict Off
Option Explicit On

Partial Public Class FRMMGGSAD
    Inherits SytaVan.FRM__CHIL
    ''' <summary>
    ''' Each quantity box edAd_X has a value twin edAd_vX (edAd_valesi for edAd_esist) plus a label
    ''' each; InitControls gives the quantity boxes FormatQta and the value boxes FormatImporti.
    ''' </summary>
    Public WithEvents edAd_carvar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_carpro As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_carfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_esist As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_rescli As SytaVan.NTSLabel
    Public WithEvents lbAd_carvar As SytaVan.NTSLabel
    Public WithEvents lbAd_carpro As SytaVan.NTSLabel
    Public WithEvents lbAd_carfor As SytaVan.NTSLabel
    Public WithEvents lbAd_esist As SytaVan.NTSLabel
    Public WithEvents lbAd_giaini As SytaVan.NTSLabel
    Public WithEvents lbAd_resfor As SytaVan.NTSLabel
    Public WithEvents lbAd_scavar As SytaVan.NTSLabel
    Public WithEvents lbAd_scapro As SytaVan.NTSLabel
    Public WithEvents lbAd_scacli As SytaVan.NTSLabel
    Public WithEvents edAd_giaini As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_resfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_scavar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_scapro As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_scacli As SytaVan.NTSTextBoxNum
    Public WithEvents pbIndex2 As SytaVan.NTSPanel
    Public WithEvents edAd_vgiaini As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vresfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vscavar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vscapro As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vscacli As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_vgiaini As SytaVan.NTSLabel
    Public WithEvents lbAd_vresfor As SytaVan.NTSLabel
    Public WithEvents lbAd_vscavar As SytaVan.NTSLabel
    Public WithEvents lbAd_vscapro As SytaVan.NTSLabel
    Public WithEvents lbAd_vscacli As SytaVan.NTSLabel
    Public WithEvents edAd_vrescli As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vcarvar As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vcarpro As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_vcarfor As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_valesi As SytaVan.NTSTextBoxNum
    Public WithEvents lbAd_vrescli As SytaVan.NTSLabel
    Public WithEvents lbAd_vcarvar As SytaVan.NTSLabel
    Public WithEvents lbAd_vcarpro As SytaVan.NTSLabel
    Public WithEvents lbAd_vcarfor As SytaVan.NTSLabel
    Public WithEvents lbAd_valesi As SytaVan.NTSLabel
    Public WithEvents lbXx_tipval As SytaVan.NTSLabel
    ''' <summary>
    ''' Configured in InitControls as a table lookup captioned "Valorizzazione" and marked required,
    ''' like the article, phase and warehouse fields.
    ''' </summary>
    Public WithEvents edAd_tipval As SytaVan.NTSTextBoxStr
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Returns False when the entity cannot be created or its own Init fails, so the caller should
    ''' not go on to show or use the form in that case.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        ' The designer components must exist before Size is read, so MinimumSize stops the form
        ' shrinking below its designed size.
        Call InitializeComponent()
        Me.MinimumSize = Me.Size
        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        ' On failure the translated message shows strErr between pipes, and the method returns
        ' before oCleGsad is assigned.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGGSAD", "BEMGGSAD", oTmp, strErr, False, "", "") Then
            Call oApp.MsgBoxErr(oApp.Tr(Me, 128548169577077855, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        ' CType throws if the loaded object is not a CLEMGGSAD.
        oCleGsad = CType(oTmp, CLEMGGSAD)
        ' The remoting flag, server and port read here are passed unchanged to the entity's Init
        ' below.
        bRemoting = Menu.Remoting("BNMGGSAD", strRemoteServer, strRemotePort)
        ' Attaching the handler before the entity's Init means any RemoteEvent raised during that
        ' Init already reaches GestisciEventiEntity.
        AddHandler oCleGsad.RemoteEvent, AddressOf GestisciEventiEntity
        ' A failed entity Init returns False without a message from this method.
        If Not oCleGsad.Init(oApp, NTSScript, oMenu.oCleComm, "ARTDEF", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Overridable so a derived form can extend the setup. The closing InitControlsBeginEndInit
    ''' call sits outside the Try, so it runs even when setup throws.
    ''' </summary>
    Overridable Public Sub InitControls()
        Call InitControlsBeginEndInit(Me, False)
        Dim nCtr As Integer = 0
        Try

            ' This inner Try swallows image errors, so a missing glyph file does not stop the
            ' field setup that follows.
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

            Call tlbMain.NTSSetToolTip()

            Call edAd_codart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128548212960857134, "Articolo"), 1, False)
            Call edAd_fase.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128548212992056309, "Fase"), 2)
            ' Links the phase field to the article field; both must be configured first, so this
            ' line sits after their NTSSetParamTabe calls.
            edAd_fase.ArtiPerFase = edAd_codart
            Call edAd_magaz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128548213084159789, "Magazzino"), 200)
            ' Quantity fields share FormatQta, width 20 and the range from -999999999999 to
            ' 999999999999; a 13-digit entry such as 1000000000000 lies outside it.
            Call edAd_sommat.NTSSetParam(oMenu, oApp.Tr(Me, 128548213412205199, "Sommatoria"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_tipval.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128980161210357885, "Valorizzazione"), 193, False)
            Call edAd_esist.NTSSetParam(oMenu, oApp.Tr(Me, 128548213640061709, "Esistenza (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_carfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548213989687769, "Carichi fornitore (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_carpro.NTSSetParam(oMenu, oApp.Tr(Me, 128548214206382884, "Carichi produzione (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_carvar.NTSSetParam(oMenu, oApp.Tr(Me, 128548214374282294, "Carichi varie (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_rescli.NTSSetParam(oMenu, oApp.Tr(Me, 128548214601338074, "Resi da clienti (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_scacli.NTSSetParam(oMenu, oApp.Tr(Me, 128548214943728269, "Scarichi a clienti (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_scapro.NTSSetParam(oMenu, oApp.Tr(Me, 128548215098396104, "Scarichi produzione (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_scavar.NTSSetParam(oMenu, oApp.Tr(Me, 128548215256471924, "Scarichi varie (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_resfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548215426871174, "Resi a fornitore (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            Call edAd_giaini.NTSSetParam(oMenu, oApp.Tr(Me, 128548215627893464, "Giacenza iniziale (quantità)"), oApp.FormatQta, 20, -999999999999D, 999999999999D)
            ' Value fields use the same width and range but take FormatImporti, so amounts are
            ' formatted differently from the quantities above.
            Call edAd_valesi.NTSSetParam(oMenu, oApp.Tr(Me, 128548216079417299, "Esistenza (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vcarfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548216291923229, "Carichi fornitore (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vcarpro.NTSSetParam(oMenu, oApp.Tr(Me, 128548216510317454, "Carichi produzione (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vcarvar.NTSSetParam(oMenu, oApp.Tr(Me, 128548217711881174, "Carichi varie (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vrescli.NTSSetParam(oMenu, oApp.Tr(Me, 128548217888891329, "Resi da clienti (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vscacli.NTSSetParam(oMenu, oApp.Tr(Me, 128548218109619389, "Scarichi a clienti (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vscapro.NTSSetParam(oMenu, oApp.Tr(Me, 128548218388488259, "Scarichi produzione (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vscavar.NTSSetParam(oMenu, oApp.Tr(Me, 128548218569785249, "Scarichi varie (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vresfor.NTSSetParam(oMenu, oApp.Tr(Me, 128548218809701534, "Resi a fornitori (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)
            Call edAd_vgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128548219009835209, "Giacenza iniziale (valore)"), oApp.FormatImporti, 20, -999999999999D, 999999999999D)


            ' Only the article, phase, warehouse and valuation fields are marked required; all the
            ' numeric totals remain optional.
            Call edAd_codart.NTSSetRichiesto()
            Call edAd_fase.NTSSetRichiesto()
            Call edAd_magaz.NTSSetRichiesto()
            Call edAd_tipval.NTSSetRichiesto()

            ' The script hook runs last, so a custom script sees every control already configured,
            ' and its exceptions also go to GestError.
            Call NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' The exception is logged and shown through GestError and not rethrown, so
            ' InitControls returns normally after a failure.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call InitControlsBeginEndInit(Me, True)
    End Sub

End Class
