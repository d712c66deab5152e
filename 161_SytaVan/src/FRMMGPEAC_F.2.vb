' Lets the user view and edit one settings record bound to the table TABPEAC, reached through the
' shared objects oClePeac, dsPeac and dcPeac. On load, InitControls sets up the toolbar and the
' field lookups, oClePeac.File_Apri fills dsPeac, and dcPeac is pointed at its TABPEAC table. Only
' then does Bindcontrols attach every control to its column, and a new default record is created
' if the table is empty. Salva decides whether pending changes are saved, discarded or kept open;
' the Save button and form closing both go through it. The Restore button reverts the current
' record through oClePeac.RecordRipristina.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class FRMMGPEAC_F
    Inherits FRM__CHIL

    ''' <summary>
    ''' Inizializza tutti i controlli della form
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitControls()
        ' Opens a begin/end pair with the call at the end of the method. It sits outside the Try,
        ' so the closing call still runs after any setup error has been logged.
        InitControlsBeginEndInit(Me, False)

        ' Any exception in the setup below is logged through GestError and not rethrown, so the
        ' form still opens with whatever setup was done before the failure.
        Try
            ' A nested Try that ignores failures while assigning toolbar images. A problem with an
            ' image path therefore never stops the field setup that follows.
            Try
                'toolbar button images
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch es As Exception
            End Try

            ' Runs after the glyphs are assigned, once every toolbar button exists in its final
            ' state.
            tlbMain.NTSSetToolTip()

            ' Each caption comes from oApp.Tr, given a numeric key and literal text. The last
            ' argument varies by group of fields, and fields sharing a value here share the same
            ' zoom name further down: for example, 86 goes with ZOOMTABCAUC and 6 with
            ' ZOOMANAGRAS.
            edTb_caurcft.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250351032416, "Causale Ricevimento Fatture"), 86)
            edTb_caurcna.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250350563483, "Causale Ric.Note Accredito"), 86)
            edTb_caupag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250350094550, "Causale Pagamento"), 86)
            edTb_caustomac.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250349625617, "Causale Storno Omaggi"), 86)
            edTb_aivainc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250349156684, "Codice IVA Spese Incasso"), 110)
            edTb_aivainc2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129636658842314453, "Codice Iva spese incasso 2"), 110)
            edTb_aivainc3.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129636658856796875, "Codice Iva spese incasso 3"), 110)
            ' The two end-date fields use NTSSetParam with False instead of NTSSetParamTabe, so no
            ' table lookup number is attached to them.
            edTb_adatfinivainc3.NTSSetParam(oMenu, oApp.Tr(Me, 129636659026552734, "Data fine validità Codice Iva spese incasso 3"), False)
            edTb_adatfinivainc2.NTSSetParam(oMenu, oApp.Tr(Me, 129636659253115234, "Data fine validità Codice Iva spese incasso 2"), False)
            edTb_aiva15.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250348687751, "Codice IVA Escl. Articolo 15"), 110)
            edTb_caurcftcee.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250347749885, "Caus.ricev.fatt.intracomunitaria"), 86)
            edTb_caurcnacee.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250347280952, "Caus.ricev.NA.intracomunitaria"), 86)
            edTb_caurcftextrc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129460394465683593, "Caus.ricev.fatt.extracee"), 86)
            edTb_caurcnextrc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129460394477197265, "Caus.ricev.NA.extracee"), 86)
            edTb_caurcfrc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129617559033339844, "Caus.ricev.fatt.reverse charge"), 86)
            edTb_caurcarc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129617559607656250, "Caus.ricev.NA.reverse charge"), 86)
            edTb_caurcfs.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129767970138754215, "Caus.ricev.fattura IVA differita"), 86)
            ' Uses the same lookup value, 283, as the four tipobfrk fields below, but only this
            ' field is given the ZOOMTABTPBF zoom name later on.
            edTb_atipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354940191, "Tipo Bolla/Fattura Test.Bolla"), 283)
            edTb_acontro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354471258, "Codice Controp.Testata Bolla"), 127)
            edTb_amagazz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354002325, "Cod.Magazz.Car.Test. Bolla"), 200)
            edTb_acaumag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250353533392, "Cod.Caus.Magazz.Test.Bolla"), 87)
            edTb_ccdaconv.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250353064459, "Controp.diff.attive di convers."), 127)
            edTb_ccdfconv.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250352126593, "Conto contropartita Ricavi spese accessorie"), 127)
            ' The list field is set up with NTSSetParam and numeric arguments instead of a table
            ' lookup. It has no label or zoom name, yet it is still included in the
            ' NTSForzaVisZoom list below.
            edTb_alistin.NTSSetParam(oMenu, oApp.Tr(Me, 128432250351657660, "Listino Testata Bolla"), "0", 4, 0D, 9999)
            ' The check box is bound later through its NTSText text box, so the value it stores is
            ' text built from the two strings passed here.
            ckTb_ascorpo.NTSSetParam(oMenu, oApp.Tr(Me, 128432250351188727, "Scorporo in Testata Bolla"), "S", "N")
            edTb_aconcauz.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250359004277, "Conto Controp. Cauzioni"), 6)
            edTb_aconcas.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250358535344, "Conto Controp. Cassa"), 6)
            edTb_aconabat.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250358222722, "Conto Controp. Abbuoni Attivi"), 6)
            edTb_aconabpa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250357753789, "Conto Controp. Abbuoni Passivi"), 6)
            edTb_aconomag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250357284856, "Conto Controp. Omaggi (ricavi)"), 6)
            edTb_aconribo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250356815923, "Conto Controp. Costo Sp. Bolli"), 6)
            edTb_aconriin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250356346990, "Conto Controp. Costo Sp. Incasso"), 6)
            edTb_aconriac.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250355878057, "Conto Controp. Costo Sp. Access."), 6)
            edTb_acontimba.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250355409124, "Conto Controp. Spese Imballi"), 6)
            edTb_tipobfrkj.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185268128482681, "Tipo Bolla/Fattura per NOTE DI ACCRED RICEVUTE"), 283)
            edTb_tipobfrkl.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185268792241177, "Tipo Bolla/Fattura per FATTURE IMMEDIATE RICEVUTE"), 283)
            edTb_tipobfrkm.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185269058963341, "Tipo Bolla/Fattura per DDT RICEVUTI"), 283)
            edTb_tipobfrko.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185269674143821, "Tipo Bolla/Fattura per ORDINI FORNITORE/ORDINI FORNITORE APERTI"), 283)

            ' Forces the zoom only on the fields listed here. The aivainc2/aivainc3 codes, the two
            ' end dates and the extracee, reverse-charge and deferred-VAT reason fields are left
            ' out, so they keep whatever default their control has.
            DirectCast(edTb_caurcft, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_caurcna, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_caupag, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_caustomac, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aivainc, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aiva15, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_caurcftcee, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_caurcnacee, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_atipobf, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_acontro, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_amagazz, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_acaumag, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_ccdaconv, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_ccdfconv, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_alistin, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconcauz, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconcas, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconabat, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconabpa, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconomag, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconribo, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconriin, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_aconriac, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_acontimba, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_tipobfrkj, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_tipobfrkl, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_tipobfrkm, NTSTextBox).NTSForzaVisZoom = True
            DirectCast(edTb_tipobfrko, NTSTextBox).NTSForzaVisZoom = True

            ' Sets an explicit zoom name on a smaller set of fields than the list above. The list
            ' field and the four tipobfrk fields get the forced zoom but no zoom name here.
            DirectCast(edTb_caurcft, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_caurcna, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_caupag, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_caustomac, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_aivainc, NTSTextBox).NTSSetParamZoom("ZOOMTABCIVA")
            DirectCast(edTb_aiva15, NTSTextBox).NTSSetParamZoom("ZOOMTABCIVA")
            DirectCast(edTb_caurcftcee, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_caurcnacee, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUC")
            DirectCast(edTb_atipobf, NTSTextBox).NTSSetParamZoom("ZOOMTABTPBF")
            DirectCast(edTb_acontro, NTSTextBox).NTSSetParamZoom("ZOOMTABCOVE")
            DirectCast(edTb_amagazz, NTSTextBox).NTSSetParamZoom("ZOOMTABMAGA")
            DirectCast(edTb_acaumag, NTSTextBox).NTSSetParamZoom("ZOOMTABCAUM")
            DirectCast(edTb_ccdaconv, NTSTextBox).NTSSetParamZoom("ZOOMTABCOVE")
            DirectCast(edTb_ccdfconv, NTSTextBox).NTSSetParamZoom("ZOOMTABCOVE")
            DirectCast(edTb_aconcauz, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconcas, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconabat, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconabpa, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconomag, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconribo, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconriin, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_aconriac, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")
            DirectCast(edTb_acontimba, NTSTextBox).NTSSetParamZoom("ZOOMANAGRAS")


            ' Runs last, so whatever the "InitControls" script changes is not overwritten by the
            ' settings made above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)


    End Sub

    ''' <summary>
    ''' Must run after dcPeac.DataSource has been set, as the Load handler does, because the final
    ''' step attaches the bindings to dcPeac. Each edit box is bound to a tb_ column of tabpeac, and
    ''' its label to the matching xx_ column.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try

            'Pulisco tutti i controlli della form
            NTSFormClearDataBinding(Me)
            'Imposto i campi da legare ai controlli
            lbXx_caurcft.NTSDbField = "tabpeac.xx_caurcft"
            ' The edit boxes are cast to NTSTextBox to reach NTSDbField. Labels take the property
            ' directly.
            DirectCast(edTb_caurcft, NTSTextBox).NTSDbField = "tabpeac.tb_caurcft"
            lbXx_caurcna.NTSDbField = "tabpeac.xx_caurcna"
            DirectCast(edTb_caurcna, NTSTextBox).NTSDbField = "tabpeac.tb_caurcna"
            lbXx_caupag.NTSDbField = "tabpeac.xx_caupag"
            DirectCast(edTb_caupag, NTSTextBox).NTSDbField = "tabpeac.tb_caupag"
            lbXx_caustomac.NTSDbField = "tabpeac.xx_caustomac"
            DirectCast(edTb_caustomac, NTSTextBox).NTSDbField = "tabpeac.tb_caustomac"
            lbXx_aivainc.NTSDbField = "tabpeac.xx_aivainc"
            DirectCast(edTb_aivainc, NTSTextBox).NTSDbField = "tabpeac.tb_aivainc"
            DirectCast(edTb_aivainc2, NTSTextBox).NTSDbField = "tabpeac.tb_aivainc2"
            lbXx_aivainc2.NTSDbField = "tabpeac.xx_aivainc2"
            DirectCast(edTb_aivainc3, NTSTextBox).NTSDbField = "tabpeac.tb_aivainc3"
            lbXx_aivainc3.NTSDbField = "tabpeac.xx_aivainc3"
            ' The two date fields and the list field below have no label, so only their tb_ column
            ' is bound.
            DirectCast(edTb_adatfinivainc3, NTSTextBox).NTSDbField = "tabpeac.tb_adatfinivainc3"
            DirectCast(edTb_adatfinivainc2, NTSTextBox).NTSDbField = "tabpeac.tb_adatfinivainc2"
            lbXx_aiva15.NTSDbField = "tabpeac.xx_aiva15"
            DirectCast(edTb_aiva15, NTSTextBox).NTSDbField = "tabpeac.tb_aiva15"
            lbXx_caurcftcee.NTSDbField = "tabpeac.xx_caurcftcee"
            DirectCast(edTb_caurcftcee, NTSTextBox).NTSDbField = "tabpeac.tb_caurcftcee"
            lbXx_caurcnacee.NTSDbField = "tabpeac.xx_caurcnacee"
            DirectCast(edTb_caurcnacee, NTSTextBox).NTSDbField = "tabpeac.tb_caurcnacee"
            DirectCast(edTb_caurcftextrc, NTSTextBox).NTSDbField = "tabpeac.tb_caurcftextrc"
            lbXx_caurcftextrc.NTSDbField = "tabpeac.xx_caurcftextrc"
            DirectCast(edTb_caurcnextrc, NTSTextBox).NTSDbField = "tabpeac.tb_caurcnextrc"
            lbXx_caurcnextrc.NTSDbField = "tabpeac.xx_caurcnextrc"
            DirectCast(edTb_caurcfrc, NTSTextBox).NTSDbField = "tabpeac.tb_caurcfrc"
            lbXx_caurcfrc.NTSDbField = "tabpeac.xx_caurcfrc"
            DirectCast(edTb_caurcarc, NTSTextBox).NTSDbField = "tabpeac.tb_caurcarc"
            lbXx_caurcarc.NTSDbField = "tabpeac.xx_caurcarc"
            DirectCast(edTb_caurcfs, NTSTextBox).NTSDbField = "tabpeac.tb_caurcfs"
            lbXx_caurcfs.NTSDbField = "tabpeac.xx_caurcfs"
            lbXx_atipobf.NTSDbField = "tabpeac.xx_atipobf"
            DirectCast(edTb_atipobf, NTSTextBox).NTSDbField = "tabpeac.tb_atipobf"
            lbXx_acontro.NTSDbField = "tabpeac.xx_acontro"
            DirectCast(edTb_acontro, NTSTextBox).NTSDbField = "tabpeac.tb_acontro"
            lbXx_amagazz.NTSDbField = "tabpeac.xx_amagazz"
            DirectCast(edTb_amagazz, NTSTextBox).NTSDbField = "tabpeac.tb_amagazz"
            lbXx_acaumag.NTSDbField = "tabpeac.xx_acaumag"
            DirectCast(edTb_acaumag, NTSTextBox).NTSDbField = "tabpeac.tb_acaumag"
            lbXx_ccdaconv.NTSDbField = "tabpeac.xx_ccdaconv"
            DirectCast(edTb_ccdaconv, NTSTextBox).NTSDbField = "tabpeac.tb_ccdaconv"
            lbXx_ccdfconv.NTSDbField = "tabpeac.xx_ccdfconv"
            DirectCast(edTb_ccdfconv, NTSTextBox).NTSDbField = "tabpeac.tb_ccdfconv"
            DirectCast(edTb_alistin, NTSTextBox).NTSDbField = "tabpeac.tb_alistin"
            ' The check box is bound through its inner NTSText text box, not the check box itself,
            ' so the column receives the text value set up in InitControls.
            DirectCast(ckTb_ascorpo.NTSText, NTSTextBox).NTSDbField = "tabpeac.tb_ascorpo"
            lbXx_aconcauz.NTSDbField = "tabpeac.xx_aconcauz"
            DirectCast(edTb_aconcauz, NTSTextBox).NTSDbField = "tabpeac.tb_aconcauz"
            lbXx_aconcas.NTSDbField = "tabpeac.xx_aconcas"
            DirectCast(edTb_aconcas, NTSTextBox).NTSDbField = "tabpeac.tb_aconcas"
            lbXx_aconabat.NTSDbField = "tabpeac.xx_aconabat"
            DirectCast(edTb_aconabat, NTSTextBox).NTSDbField = "tabpeac.tb_aconabat"
            lbXx_aconabpa.NTSDbField = "tabpeac.xx_aconabpa"
            DirectCast(edTb_aconabpa, NTSTextBox).NTSDbField = "tabpeac.tb_aconabpa"
            lbXx_aconomag.NTSDbField = "tabpeac.xx_aconomag"
            DirectCast(edTb_aconomag, NTSTextBox).NTSDbField = "tabpeac.tb_aconomag"
            lbXx_aconribo.NTSDbField = "tabpeac.xx_aconribo"
            DirectCast(edTb_aconribo, NTSTextBox).NTSDbField = "tabpeac.tb_aconribo"
            lbXx_aconriin.NTSDbField = "tabpeac.xx_aconriin"
            DirectCast(edTb_aconriin, NTSTextBox).NTSDbField = "tabpeac.tb_aconriin"
            lbXx_aconriac.NTSDbField = "tabpeac.xx_aconriac"
            DirectCast(edTb_aconriac, NTSTextBox).NTSDbField = "tabpeac.tb_aconriac"
            lbXx_acontimba.NTSDbField = "tabpeac.xx_acontimba"
            DirectCast(edTb_acontimba, NTSTextBox).NTSDbField = "tabpeac.tb_acontimba"
            lbXx_tipobfrkj.NTSDbField = "tabpeac.xx_tipobfrkj"
            DirectCast(edTb_tipobfrkj, NTSTextBox).NTSDbField = "tabpeac.tb_tipobfrkj"
            lbXx_tipobfrkl.NTSDbField = "tabpeac.xx_tipobfrkl"
            DirectCast(edTb_tipobfrkl, NTSTextBox).NTSDbField = "tabpeac.tb_tipobfrkl"
            lbXx_tipobfrkm.NTSDbField = "tabpeac.xx_tipobfrkm"
            DirectCast(edTb_tipobfrkm, NTSTextBox).NTSDbField = "tabpeac.tb_tipobfrkm"
            lbXx_tipobfrko.NTSDbField = "tabpeac.xx_tipobfrko"
            DirectCast(edTb_tipobfrko, NTSTextBox).NTSDbField = "tabpeac.tb_tipobfrko"


            ' Bindings are added only after every NTSDbField has been assigned. Clearing at the
            ' start of this method keeps a repeated call from stacking a second set of bindings.
            NTSFormAddDataBinding(dcPeac, Me)
        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: controls are configured, data is loaded, the binding source gets its
    ''' table, bindings are attached, roles are applied, and only then is an empty table given a
    ''' record.
    ''' </summary>
    Public Overridable Sub FRMMGPEAC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Init dei controlli 
            Me.InitControls()

            ' If the file cannot be opened, the form closes at once. Bindings and roles are never
            ' set up, and the Close call inside Load ends the form before it is used.
            If Not oClePeac.File_Apri(DittaCorrente, dsPeac) Then Me.Close() : Exit Sub
            ' The binding source must point at TABPEAC before Bindcontrols, which attaches
            ' bindings to dcPeac.
            dcPeac.DataSource = dsPeac.Tables("TABPEAC")
            ' Marks every row just loaded as unchanged in the dataset, so the loaded values form
            ' the starting point before any editing.
            dsPeac.AcceptChanges()

            'Binding Dei controlli
            Me.Bindcontrols()

            'Imposta Ruoli per controlli Gestionali
            GctlSetRoules()

            ' With no rows, a new record is added and the binding moves to it with MoveLast, so
            ' the defaults are written into that new record and not into another row.
            If dsPeac.Tables("TABPEAC").Rows.Count = 0 Then
                oClePeac.RecordNuovo()
                dcPeac.MoveLast()
                'Applica i valori di default
                GctlApplicaDefaultValue(False)
            End If

            ' Refreshes the bound controls with the record's current values, including defaults
            ' just applied. Then it moves to the first row; in the empty-table case the only row
            ' is both first and last.
            dcPeac.ResetBindings(False)
            dcPeac.MoveFirst()
        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled whenever Salva returns False. That covers the user choosing Cancel, a
    ''' failed check, a failed save, or an exception inside Salva, which is logged and leaves its
    ''' result at the default False.
    ''' </summary>
    Public Overridable Sub FRMMGPEAC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not Salva() Then
                e.Cancel = True
            End If
        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the binding source before the dataset it reads from. Any error here is ignored,
    ''' since the form is already closed.
    ''' </summary>
    Public Overridable Sub FRMPEAC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Rilascio risorse alle Dataset
            Me.dcPeac.Dispose()
            Me.dsPeac.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the form may proceed: either nothing changed, or the user chose Yes and
    ''' the save succeeded, or the user chose No and the edits were reverted. Every other path
    ''' returns False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        ' Holds the user's Yes/No/Cancel choice, which selects exactly one of the three branches
        ' below.
        Dim ris As DialogResult
        Try
            ' Commits the value still in the focused control before the change check, so an edit
            ' not yet left is counted as a change.
            ValidaLastControl()
            ' With no changes, no prompt is shown and the method falls through to return True.
            If oClePeac.RecordIsChanged Then

                ' If this check fails, the method returns False before asking anything, so the
                ' user stays on the form with the edits kept.
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                ris = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128437381259155971, "Salvo la personalizzazione?"))

                ' Cancel keeps both the edits and the form open. Returning False also stops the
                ' close in the FormClosing handler.
                If ris = Windows.Forms.DialogResult.Cancel Then
                    Salva = False
                    Exit Function
                End If

                If ris = Windows.Forms.DialogResult.Yes Then
                    ' The save is attempted only on Yes. If File_Aggiorna reports failure, the
                    ' method returns False, so a close is cancelled and the edits stay in place.
                    If Not oClePeac.File_Aggiorna(False) Then
                        Salva = False
                        Exit Function
                    End If
                End If

                If ris = Windows.Forms.DialogResult.No Then
                    ' On No, the current record is reverted at the binding's position and filter.
                    ' The method then returns True, so closing goes ahead with the edits
                    ' discarded.
                    oClePeac.RecordRipristina(dcPeac.Position, dcPeac.Filter)
                End If

            End If

            ' Set only after every branch has finished normally. An exception above skips this
            ' line, so the function returns False.
            Salva = True

        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Ignores the result of Salva. After Cancel or a failed save, the form simply stays as it was,
    ''' with its edits.
    ''' </summary>
    Public Overridable Sub tlb_Aggiorna_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reverts the current record only on Yes, using the binding source's position and filter as
    ''' Salva does on No. This is done without saving first.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim ris As System.Windows.Forms.DialogResult
        Try
            ris = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128437381474949393, "Ripristinare le modifiche apportate alla personalizzazione?"))

            ' Only No and Yes are handled. Any other result falls through and leaves the record
            ' untouched.
            Select Case ris

                Case Windows.Forms.DialogResult.No : Exit Sub

                Case Windows.Forms.DialogResult.Yes
                    oClePeac.RecordRipristina(dcPeac.Position, dcPeac.Filter)

            End Select

        Catch er As Exception
            Dim sMsg As String = GestError(er, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
