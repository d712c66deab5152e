' Prepares every control of this agent form before use, inside an InitControlsBeginEndInit(Me,
' False) … (Me, True) bracket. It loads toolbar images from oApp.ChildImageDir, sets tooltips, and
' gives each combo and edit box its label through oApp.Tr plus its format or lookup table. It then
' gives the embedded ceProvv control its starting values and runs the "InitControls" script hook.
' Errors from the main setup go to CLN__STD.GestError instead of propagating.
Partial Public Class FRMPRCAGE
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dalla Creazione guidata Windows Form "

    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)

        Try
            ' Image loading has its own Try with an empty Catch, so a failure here skips the
            ' remaining images but lets the tooltip and field setup below still run.
            Try

                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
            Catch ex As Exception

            End Try

            ' Tooltips are set after the glyphs, once the toolbar buttons are configured.
            tlbMain.NTSSetToolTip()

            ' The combos get only a translated label here; oApp.Tr takes a numeric key and an
            ' Italian fallback text.
            cbTb_tippro.NTSSetParam(oApp.Tr(Me, 128726175105141790, "Mod. corresponsione"))
            cbTb_tiptab.NTSSetParam(oApp.Tr(Me, 128726175105297556, "Percentuali riferite a"))

            ' NTSSetParamTabe binds the field to a lookup table identified by the trailing number,
            ' 69 here, 5, 86 and 168 below, while numeric fields use NTSSetParam with a format
            ' string and numeric limits such as 0 and 999.
            edTb_codsup.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128726175105453322, "Cod. agente superiore"), 69)
            edTb_giorni.NTSSetParam(oMenu, oApp.Tr(Me, 128726175105609088, "Decorrenza matur. provv. (gg)"), "0", 3, 0, 999)
            edTb_perprra.NTSSetParam(oMenu, oApp.Tr(Me, 128726175105764854, "% provvigione calcolo R/A"), "0.00", 4, 0, 100)
            edTb_codforn.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128726175105920620, "Codice anagrafico"), 5)
            edTb_descage.NTSSetParam(oMenu, oApp.Tr(Me, 128726175106076386, "Nominativo"), 50)
            ' The cast to NTSTextBox is how NTSForzaVisZoom is reached on edTb_descage, forcing
            ' its zoom display on.
            CType(edTb_descage, NTSTextBox).NTSForzaVisZoom = True
            edTb_codcage.NTSSetParam(oMenu, oApp.Tr(Me, 128726175106232152, "Codice Agente"), "0", 4, 0, 9999)
            ' The amount fields share oApp.FormatImporti, 14 and the bounds 0 to 99999999999D, a
            ' Decimal literal given by the D suffix.
            edTb_minrecu.NTSSetParam(oMenu, oApp.Tr(Me, 128726175107478280, "Integrazione al minimo"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_incapro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175107634046, "Incassato (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_casspro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175107789812, "Indennità di cassa (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_enagpro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175107945578, "Enasarco agente (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_endtpro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175108101344, "Enasarco ditta (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_propro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175108257110, "Provvigioni (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_fatpro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175108412876, "Imponibile (prog.)"), oApp.FormatImporti, 14, 0, 99999999999D)
            ' The date fields pass only a Boolean after the label, False for both last-update
            ' dates here and True for the mandate start and end dates further down.
            edTb_datpro.NTSSetParam(oMenu, oApp.Tr(Me, 128726175108568642, "Data ultimo agg. (prog.)"), False)
            edTb_incaper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175109814770, "Incassato (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_cassper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175109970536, "Indennità di cassa (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_enagper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175110126302, "Enasarco agente (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_endtper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175110282068, "Enasarco ditta (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_proper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175110437834, "Provvigioni (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_fatper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175110593600, "Imponibile (periodo)"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_datper.NTSSetParam(oMenu, oApp.Tr(Me, 128726175110749366, "Data ultimo agg. (periodo)"), False)
            edTb_codcaui.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128726175114955048, "Cod. causale incassato"), 86)
            edTb_codtben.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128726175115110814, "Cod. tab. enasarco"), 168)
            edTb_perinca.NTSSetParam(oMenu, oApp.Tr(Me, 128726175115266580, "% indennità di cassa"), "0.00", 4, 0, 100)
            edTb_datiniz.NTSSetParam(oMenu, oApp.Tr(Me, 128726175115422346, "Data inizio mandato"), True)
            edTb_datfin.NTSSetParam(oMenu, oApp.Tr(Me, 128726175115578112, "Data fine mandato"), True)

            ' The ceProvv setup starts with its exit button disabled, TipoProvv at 0, an empty
            ' PerCodart and zero for PerConto, PerClasseCli and PerClasseArt.
            ceProvv.NTSSetParam(oMenu, "Provvigioni", "BNPRCAGE", Nothing)
            ceProvv.tlbProvEsci.Enabled = False
            ceProvv.TipoProvv = 0
            ceProvv.PerCodart = ""
            ceProvv.PerConto = 0
            ceProvv.PerClasseCli = 0
            ceProvv.PerClasseArt = 0

            ' The script hook runs last inside the Try, so it sees the fully configured controls,
            ' and its exceptions are also routed to GestError.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This closing call sits after the outer Try and runs whether or not GestError handled an
        ' exception.
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

#End Region

End Class
