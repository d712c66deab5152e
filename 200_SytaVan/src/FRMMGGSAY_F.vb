' Builds a child form that shows stock figures for one article in two blocks: one totalled over
' all warehouses and one over own-goods warehouses only. Init must run first, because it stores
' oMenu, oApp and the call parameters, creates the controls, and creates the CLEMGGSAY entity
' (locally or over remoting). InitControls then sets up the toolbar and every figure box from
' those stored objects. Remote events raised by the entity come back to the form through
' GestisciEventiEntity.
Imports SytaVan.CLN__STD
Imports SytaVan.CLSUtility

Partial Public Class FRMMGGSAY_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' Boxes without an l after edAdx_ hold all-warehouse figures and their l twins hold
    ''' own-goods-warehouse figures, as the captions in InitControls show; each v box holds the
    ''' value matching its quantity box (vqtalif with qtalif, vgiaini with giaini, valesi with
    ''' esist).
    ''' </summary>
    Public WithEvents edAdx_vqtalif As NTSTextBoxNum
    Public WithEvents edAdx_qtalif As NTSTextBoxNum
    Public WithEvents lbAdx_qtalif As NTSLabel
    Public WithEvents edAdx_vgiaini As NTSTextBoxNum
    Public WithEvents edAdx_giaini As NTSTextBoxNum
    Public WithEvents lbAdx_giaini As NTSLabel
    Public WithEvents edAdx_valesi As NTSTextBoxNum
    Public WithEvents edAdx_esist As NTSTextBoxNum
    Public WithEvents lbAdx_esist As NTSLabel
    Public WithEvents lbValore1 As NTSLabel
    Public WithEvents lbQuantità1 As NTSLabel
    Public WithEvents pbIndex2 As NTSPanel
    Public WithEvents edAdx_ldtulsca As NTSTextBoxData
    Public WithEvents edAdx_ldtulcar As NTSTextBoxData
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents NtsLabel2 As NTSLabel
    Public WithEvents edAdx_lprezzo As NTSTextBoxNum
    Public WithEvents NtsLabel3 As NTSLabel
    Public WithEvents edAdx_lpeucos As NTSTextBoxNum
    Public WithEvents NtsLabel4 As NTSLabel
    Public WithEvents edAdx_lultcos As NTSTextBoxNum
    Public WithEvents NtsLabel5 As NTSLabel
    Public WithEvents NtsGroupBox1 As NTSGroupBox
    Public WithEvents edAdx_lvqtalif As NTSTextBoxNum
    Public WithEvents edAdx_lqtalif As NTSTextBoxNum
    Public WithEvents lbAdx_lqtalif As NTSLabel
    Public WithEvents edAdx_lvgiaini As NTSTextBoxNum
    Public WithEvents edAdx_lgiaini As NTSTextBoxNum
    Public WithEvents lbAdx_lgiaini As NTSLabel
    Public WithEvents edAdx_lvalesi As NTSTextBoxNum
    Public WithEvents edAdx_lesist As NTSTextBoxNum
    Public WithEvents lbAdx_lesist As NTSLabel
    Public WithEvents NtsLabel9 As NTSLabel
    Public WithEvents NtsLabel10 As NTSLabel

#Region " Codice generato automaticamente "

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails, so the caller must not
    ''' use the form then; True means oCleGsay is ready.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim bResult As Boolean
        Dim oRemoteObj As Object
        Dim strErrore As String

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' GctlTipoDoc is emptied before InitializeComponent builds the controls.
        Me.GctlTipoDoc = ""
        InitializeComponent()

        ' Imposta le DImensioni minime del Form
        Me.MinimumSize = Me.Size

        ' imposta il Remoting
        strErrore = ""
        ' oRemoteObj and strErrore are reset just before the call so that a failure reports only
        ' this call's error text.
        oRemoteObj = Nothing
        ' Creates the entity from BNMGGSAY/BEMGGSAY using the server and network folders; on
        ' failure it returns False and leaves the reason in strErrore.
        bResult = CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGGSAY", "BEMGGSAY", oRemoteObj, strErrore)
        If bResult = False Then
            ' The reason is shown on a new line between pipe characters, after the caption passed
            ' through oApp.Tr.
            oApp.MsgBoxErr(oApp.Tr(Me, 128539325490238232, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10) & "|" & strErrore & "|"))
            Return False
        End If
        ' CType raises an exception if the created object is not a CLEMGGSAY.
        oCleGsay = CType(oRemoteObj, CLEMGGSAY)

        ' The remoting flag, together with strRemoteServer and strRemotePort, is passed on to the
        ' entity's Init on the next lines.
        bRemoting = Menu.Remoting("BNMGGSAY", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleGsay.Init, so events the entity raises while
        ' initialising already reach GestisciEventiEntity.
        AddHandler CType(oCleGsay, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
        If oCleGsay.Init(oApp, NTSScript, oMenu.oCleComm, "ARTDEFX", bRemoting, strRemoteServer, strRemotePort) = False Then Return False


        Return True
    End Function

    ''' <summary>
    ''' Relies on Init having set oApp and oMenu and having built the controls, since every line
    ''' here dereferences them.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim intErrNumber As Integer
        Dim errGlyph As Exception
        Dim err As Exception
        Dim strErr As String

        ' metto il controllo in fase di Begin/EndInit altrimenti qui viene ri-eseguita tutto l'InrControls
        ' più avanti, alla fine del Form eseguirà l'End e la procedura verrà finalizzata
        InitControlsBeginEndInit(Me, False)

        ' ----  NON RIMOVERE O MODIFICARE - inizio parte non modificabile manualmente 
        intErrNumber = 0

        ' Any exception in the setup is passed to GestError for logging and then swallowed, so the
        ' closing InitControlsBeginEndInit call always runs.
        Try

            ' A glyph error is ignored so that the rest of the setup goes on; an exception at one
            ' assignment still skips the glyphs after it.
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
            Catch errGlyph
            End Try

            ' setta i tooltip
            tlbMain.NTSSetToolTip()

            ' ----  NON RIMOVERE O MODIFICARE - fine parte non modificabile manualmente 

            ' ----  OPZIONALE, commentare se non utilizzato
            edAdx_codart.NTSSetParam(oMenu, oApp.Tr(Me, 128539380149421545, "Articolo"), CLN__STD.CodartMaxLen)
            ' Each NTSSetParam call gets the menu, a caption passed through oApp.Tr and a display
            ' format: FormatQta for quantities, FormatImporti for values and FormatPrzUn for unit
            ' costs and prices.
            edAdx_esist.NTSSetParam(oMenu, oApp.Tr(Me, 128539380594887444, "Quantità Esistenza (tutti i magazzini)"), oApp.FormatQta)
            edAdx_valesi.NTSSetParam(oMenu, oApp.Tr(Me, 128539381197383588, "Valore Esistenza (tutti i magazzini)"), oApp.FormatImporti)
            edAdx_giaini.NTSSetParam(oMenu, oApp.Tr(Me, 128539382810498264, "Quantità Giacenza iniziale (tutti i magazzini)"), oApp.FormatQta)
            edAdx_vgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128539382833154369, "Valore Giacenza iniziale (tutti i magazzini)"), oApp.FormatImporti)
            edAdx_qtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128539383287213963, "Quantità Carichi per valorizzazione (tutti i magazzini)"), oApp.FormatQta)
            edAdx_vqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128539383309401321, "Valore Carichi per valorizzazione (tutti i magazzini)"), oApp.FormatImporti)

            edAdx_ultcos.NTSSetParam(oMenu, oApp.Tr(Me, 128548016901452703, "ultimo costo (tutti i magazzini)"), oApp.FormatPrzUn)
            edAdx_peucos.NTSSetParam(oMenu, oApp.Tr(Me, 128548017907227516, "ultimo costo + spese accessorie (tutti i magazzini)"), oApp.FormatPrzUn)
            edAdx_ultpre.NTSSetParam(oMenu, oApp.Tr(Me, 128548018110351216, "ultimo prezzo (tutti i magazzini)"), oApp.FormatPrzUn)

            ' The date boxes take False as the third argument instead of a format string.
            edAdx_dtulcar.NTSSetParam(oMenu, oApp.Tr(Me, 128548021231424991, "Data ultimo carico (tutti i magazzini)"), False)
            edAdx_dtulsca.NTSSetParam(oMenu, oApp.Tr(Me, 128548022477474047, "Data ultimo scarico (tutti i magazzini)"), False)

            ' The own-goods block repeats the all-warehouse setup box by box, with matching
            ' formats, so the two columns display alike.
            edAdx_lesist.NTSSetParam(oMenu, oApp.Tr(Me, 128546200653673671, "Quantità Esistenza (magazzini merce propria)"), oApp.FormatQta)
            edAdx_lvalesi.NTSSetParam(oMenu, oApp.Tr(Me, 128546200712111545, "Valore Esistenza (magazzini merce propria)"), oApp.FormatImporti)
            edAdx_lgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128546200741174231, "Quantità Giacenza iniziale (magazzini merce propria)"), oApp.FormatQta)
            edAdx_lvgiaini.NTSSetParam(oMenu, oApp.Tr(Me, 128546200770080666, "Valore Giacenza iniziale (magazzini merce propria)"), oApp.FormatImporti)
            edAdx_lqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128546200792580810, "Quantità Carichi per valorizzazione (magazzini merce propria)"), oApp.FormatQta)
            edAdx_lvqtalif.NTSSetParam(oMenu, oApp.Tr(Me, 128546200819143480, "Valore Carichi per valorizzazione (magazzini merce propria)"), oApp.FormatImporti)

            edAdx_lultcos.NTSSetParam(oMenu, oApp.Tr(Me, 128548018447067811, "ultimo costo (magazzini merce propria)"), oApp.FormatPrzUn)
            edAdx_lpeucos.NTSSetParam(oMenu, oApp.Tr(Me, 128548018467848928, "ultimo costo + spese accessorie (magazzini merce propria)"), oApp.FormatPrzUn)
            edAdx_lprezzo.NTSSetParam(oMenu, oApp.Tr(Me, 128548018488630045, "ultimo prezzo (magazzini merce propria)"), oApp.FormatPrzUn)

            edAdx_ldtulcar.NTSSetParam(oMenu, oApp.Tr(Me, 128548022625764787, "Data ultimo carico (magazzini merce propria)"), False)
            edAdx_ldtulsca.NTSSetParam(oMenu, oApp.Tr(Me, 128548022647328667, "Data ultimo scarico (magazzini merce propria)"), False)

            '_____________________________________________________________________________________

            ' forzo la visualizzazione dello zoom anche quando la txtbox è in readonly (vedere l'evento 'Selection.IdxChange')
            CType(edAdx_codart, NTSTextBox).NTSForzaVisZoom = True
            ' Marks the article box as required; it is the only box here flagged this way.
            CType(edAdx_codart, NTSTextBox).NTSSetRichiesto()

            ' The script hook runs after the standard setup, so a script can change any parameter
            ' set above.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch err
            ' The returned text is kept in strErr; the method does not rethrow and still
            ' completes.
            strErr = CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try

        ' ----  NON RIMOVERE O MODIFICARE - inizio parte non modificabile manualmente 
        InitControlsBeginEndInit(Me, True)

        ' ----  NON RIMOVERE O MODIFICARE - fine parte non modificabile manualmente 

    End Sub

#End Region

End Class
