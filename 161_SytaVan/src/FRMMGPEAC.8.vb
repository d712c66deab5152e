' Sets up the main tab of this child form: the toolbar button images and tooltips, then each
' lookup, date, numeric and check field with its translated caption and value source, then the
' zoom behaviour, and finally a script hook. The whole setup sits between two
' InitControlsBeginEndInit calls, with False before and True after. Errors raised inside are
' handed to GestError and not raised again. Fields are set up before their zoom settings, and the
' script hook runs last, so it sees controls that are already configured.
Imports System.Math
Imports DevExpress.XtraBars


Imports SytaVan.CLN__STD
Partial Public Class FRMMGPEAC
    Inherits SytaVan.FRM__CHIL

#Region " Designer Code"

    'Tab MAIN

    Public Overridable Sub InitControls()
        ' Opens the setup bracket with False. The matching call with True sits after the outer
        ' Try, so it runs both when setup finishes and when the Catch has handled an exception.
        InitControlsBeginEndInit(Me, False)
        ' The outer Try stops the first failing step from skipping the rest of the method's error
        ' handling. The steps after that failure are not run, but the closing bracket call still
        ' is.
        Try
            ' Image loading has its own empty handler. If one GlyphPath assignment fails, the
            ' later images in this block are skipped, but tooltips and field setup still run.
            Try
                ' Each image path is built by joining oApp.ChildImageDir, a backslash and a fixed
                ' file name. Nothing here checks that the file exists.
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch Exep As Exception
            End Try
            ' Called after the glyphs are assigned, so the toolbar's tooltips are set once its
            ' buttons are fully configured.
            tlbMain.NTSSetToolTip()
            ' Each lookup field gets the menu object, a caption from oApp.Tr and a TAB__ constant.
            ' oApp.Tr receives the form, a numeric key and the default text. The constant picks
            ' the table the field is tied to. The accounting reason codes here all use TAB__CAUC.
            With edTb_caurcft
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250351032416, "Causale Ricevimento Fatture"), TAB__CAUC)
            End With
            With edTb_caurcna
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250350563483, "Causale Ric.Note Accredito"), TAB__CAUC)
            End With
            With edTb_caupag
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250350094550, "Causale Pagamento"), TAB__CAUC)
            End With
            With edTb_caustomac
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250349625617, "Causale Storno Omaggi"), TAB__CAUC)
            End With
            ' The three collection-expense VAT code fields share TAB__CIVA with edTb_aiva15 below.
            With edTb_aivainc
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250349156684, "Codice IVA Spese Incasso"), TAB__CIVA)
            End With
            With edTb_aivainc2
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129636658842314453, "Codice Iva spese incasso 2"), TAB__CIVA)
            End With
            With edTb_aivainc3
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129636658856796875, "Codice Iva spese incasso 3"), TAB__CIVA)
            End With
            ' These two date fields use NTSSetParam with a False argument instead of a table
            ' constant, so no lookup table is attached to them.
            With edTb_adatfinivainc3
                .NTSSetParam(oMenu, oApp.Tr(Me, 129636659026552734, "Data fine validità Codice Iva spese incasso 3"), False)
            End With
            With edTb_adatfinivainc2
                .NTSSetParam(oMenu, oApp.Tr(Me, 129636659253115234, "Data fine validità Codice Iva spese incasso 2"), False)
            End With
            With edTb_aiva15
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250348687751, "Codice IVA Escl. Articolo 15"), TAB__CIVA)
            End With
            ' Like edTb_acaumag further down, this field uses TAB__CAUM, unlike the TAB__CAUC
            ' reason codes above.
            With edTb_causcapro
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250348218818, "Causale Mag. Scarico Produzione"), TAB__CAUM)
            End With
            With edTb_caurcftcee
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250347749885, "Caus.ricev.fatt.intracomunitaria"), TAB__CAUC)
            End With
            With edTb_caurcnacee
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250347280952, "Caus.ricev.NA.intracomunitaria"), TAB__CAUC)
            End With
            With edTB_caurcftextrc
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129460394465683593, "Caus.ricev.fatt.extracee"), TAB__CAUC)
            End With
            With edTB_caurcnextrc
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129460394477197265, "Caus.ricev.NA.extracee"), TAB__CAUC)
            End With
            With edTb_caurcfrc
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129617559033339844, "Caus.ricev.fatt.reverse charge"), TAB__CAUC)
            End With
            With edTb_caurcarc
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129617559607656250, "Caus.ricev.NA.reverse charge"), TAB__CAUC)
            End With
            With edTb_caurcfs
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 129767970138754215, "Caus.ricev.fattura IVA differita"), TAB__CAUC)
            End With
            ' The default document-type field uses TAB__TPBF, as do the six edTb_tipobfrk* fields
            ' near the end of this block.
            With edTb_atipobf
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354940191, "Tipo Bolla/Fattura generico per Test.Bolla"), TAB__TPBF)
            End With
            With edTb_acontro
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354471258, "Codice Controp.Testata Bolla"), TAB__COVE)
            End With
            With edTb_amagazz
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250354002325, "Cod.Magazz.Car.Test. Bolla"), TAB__MAGA)
            End With
            With edTb_acaumag
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250353533392, "Cod.Caus.Magazz.Test.Bolla"), TAB__CAUM)
            End With
            With edTb_ccdaconv
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250353064459, "Controp.diff.attive di convers."), TAB__COVE)
            End With
            With edTb_ccdfconv
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250352126593, "Conto contropartita Ricavi spese accessorie"), TAB__COVE)
            End With
            ' The two price-list fields use NTSSetParam with the text "0", the integer 4 and the
            ' decimals 0D and 9999D instead of a table constant. They get NTSForzaVisZoom below
            ' but no NTSSetParamZoom.
            With edTb_alistin
                .NTSSetParam(oMenu, oApp.Tr(Me, 128432250351657660, "Listino Testata Bolla"), "0", 4, 0D, 9999D)
            End With
            With edTb_listcstd
                .NTSSetParam(oMenu, oApp.Tr(Me, 128432250351345038, "Listino costi Standard"), "0", 4, 0D, 9999D)
            End With
            ' The check box is configured with the strings "S" and "N" rather than a Boolean,
            ' giving its two states text values.
            With ckTb_ascorpo
                .NTSSetParam(oMenu, oApp.Tr(Me, 128432250351188727, "Scorporo in Testata Bolla"), "S", "N")
            End With
            ' The edTb_acon* account fields use TAB__ANAG. The edTb_acontr* fields that follow use
            ' TAB__COVG. The two groups are set up in the same order of item names.
            With edTb_aconcauz
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250359004277, "Conto Controp. Cauzioni"), TAB__ANAG)
            End With
            With edTb_aconcas
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250358535344, "Conto Controp. Cassa"), TAB__ANAG)
            End With
            With edTb_aconabat
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250358222722, "Conto Controp. Abbuoni Attivi"), TAB__ANAG)
            End With
            With edTb_aconabpa
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250357753789, "Conto Controp. Abbuoni Passivi"), TAB__ANAG)
            End With
            With edTb_aconomag
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250357284856, "Conto Controp. Omaggi (ricavi)"), TAB__ANAG)
            End With
            With edTb_aconribo
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250356815923, "Conto Controp. Costo Sp. Bolli"), TAB__ANAG)
            End With
            With edTb_aconriin
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250356346990, "Conto Controp. Costo Sp. Incasso"), TAB__ANAG)
            End With
            With edTb_aconriac
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250355878057, "Conto Controp. Costo Sp. Access."), TAB__ANAG)
            End With
            With edTb_acontimba
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250355409124, "Conto Controp. Spese Imballi"), TAB__ANAG)
            End With
            With edTb_acontrcauz
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250363068363, "Contropartita Cauzioni"), TAB__COVG)
            End With
            With edTb_acontrcas
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250362599430, "Contropartita Cassa"), TAB__COVG)
            End With
            With edTb_acontrabat
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250362286808, "Contropartita Abbuoni Attivi"), TAB__COVG)
            End With
            With edTb_acontrabpa
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250361817875, "Contropartita Abbuoni Passivi"), TAB__COVG)
            End With
            With edTb_acontromag
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250361348942, "Contropartita Omaggi (ricavi)"), TAB__COVG)
            End With
            With edTb_acontrribo
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250360880009, "Contropartita Costo Sp. Bolli"), TAB__COVG)
            End With
            With edTb_acontrriin
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250360411076, "Contropartita Costo Sp. Incasso"), TAB__COVG)
            End With
            With edTb_acontrriac
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250359942143, "Contropartita Costo Sp. Incasso"), TAB__COVG)
            End With
            With edTb_acontrimba
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128432250359473210, "Contropartita Costo Sp. Imballi"), TAB__COVG)
            End With
            With edTb_tipobfrkj
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185268128482681, "Tipo Bolla/Fattura per NOTE DI ACCRED RICEVUTE"), TAB__TPBF)
            End With
            With edTb_tipobfrkl
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185268792241177, "Tipo Bolla/Fattura per FATTURE IMMEDIATE RICEVUTE"), TAB__TPBF)
            End With
            With edTb_tipobfrkm
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185269058963341, "Tipo Bolla/Fattura per DDT RICEVUTI"), TAB__TPBF)
            End With
            With edTb_tipobfrkt
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185269346939569, "Tipo Bolla/Fattura per CARICHI DA PRODUZIONE"), TAB__TPBF)
            End With
            With edTb_tipobfrko
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185269674143821, "Tipo Bolla/Fattura per ORDINI FORNITORE/ORDINI FORNITORE APERTI"), TAB__TPBF)
            End With
            With edTb_tipobfrkh
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 130185270229172237, "Tipo Bolla/Fattura per ORDINI DI PRODUZIONE"), TAB__TPBF)
            End With
            ' Only the controls listed here get NTSForzaVisZoom. edTb_aivainc2, edTb_aivainc3, the
            ' two date fields, edTB_caurcftextrc, edTB_caurcnextrc, edTb_caurcfrc, edTb_caurcarc
            ' and edTb_caurcfs are not in the list. A new field meant to act like its neighbours
            ' needs a line here as well as its setup call above.
            Me.edTb_caurcft.NTSForzaVisZoom = True
            Me.edTb_caurcna.NTSForzaVisZoom = True
            Me.edTb_caupag.NTSForzaVisZoom = True
            Me.edTb_caustomac.NTSForzaVisZoom = True
            Me.edTb_aivainc.NTSForzaVisZoom = True
            Me.edTb_aiva15.NTSForzaVisZoom = True
            Me.edTb_causcapro.NTSForzaVisZoom = True
            Me.edTb_caurcftcee.NTSForzaVisZoom = True
            Me.edTb_caurcnacee.NTSForzaVisZoom = True
            Me.edTb_atipobf.NTSForzaVisZoom = True
            Me.edTb_acontro.NTSForzaVisZoom = True
            Me.edTb_amagazz.NTSForzaVisZoom = True
            Me.edTb_acaumag.NTSForzaVisZoom = True
            Me.edTb_ccdaconv.NTSForzaVisZoom = True
            Me.edTb_ccdfconv.NTSForzaVisZoom = True
            ' The price-list fields and the edTb_tipobfrk* fields get this flag, but none of them
            ' has an NTSSetParamZoom call in the next block.
            Me.edTb_alistin.NTSForzaVisZoom = True
            Me.edTb_listcstd.NTSForzaVisZoom = True
            Me.edTb_aconcauz.NTSForzaVisZoom = True
            Me.edTb_aconcas.NTSForzaVisZoom = True
            Me.edTb_aconabat.NTSForzaVisZoom = True
            Me.edTb_aconabpa.NTSForzaVisZoom = True
            Me.edTb_aconomag.NTSForzaVisZoom = True
            Me.edTb_aconribo.NTSForzaVisZoom = True
            Me.edTb_aconriin.NTSForzaVisZoom = True
            Me.edTb_aconriac.NTSForzaVisZoom = True
            Me.edTb_acontimba.NTSForzaVisZoom = True
            Me.edTb_acontrcauz.NTSForzaVisZoom = True
            Me.edTb_acontrcas.NTSForzaVisZoom = True
            Me.edTb_acontrabat.NTSForzaVisZoom = True
            Me.edTb_acontrabpa.NTSForzaVisZoom = True
            Me.edTb_acontromag.NTSForzaVisZoom = True
            Me.edTb_acontrribo.NTSForzaVisZoom = True
            Me.edTb_acontrriin.NTSForzaVisZoom = True
            Me.edTb_acontrriac.NTSForzaVisZoom = True
            Me.edTb_acontrimba.NTSForzaVisZoom = True
            Me.edTb_tipobfrkj.NTSForzaVisZoom = True
            Me.edTb_tipobfrkl.NTSForzaVisZoom = True
            Me.edTb_tipobfrkm.NTSForzaVisZoom = True
            Me.edTb_tipobfrkt.NTSForzaVisZoom = True
            Me.edTb_tipobfrko.NTSForzaVisZoom = True
            Me.edTb_tipobfrkh.NTSForzaVisZoom = True
            ' Each zoom name matches the table constant given to the same field earlier: TAB__CAUC
            ' to ZOOMTABCAUC, TAB__CIVA to ZOOMTABCIVA, TAB__CAUM to ZOOMTABCAUM, TAB__TPBF to
            ' ZOOMTABTPBF, TAB__COVE to ZOOMTABCOVE and TAB__MAGA to ZOOMTABMAGA. These calls come
            ' after NTSSetParamTabe, so each field already has its table when its zoom is set.
            Me.edTb_caurcft.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_caurcna.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_caupag.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_caustomac.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_aivainc.NTSSetParamZoom("ZOOMTABCIVA")
            Me.edTb_aiva15.NTSSetParamZoom("ZOOMTABCIVA")
            Me.edTb_causcapro.NTSSetParamZoom("ZOOMTABCAUM")
            Me.edTb_caurcftcee.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_caurcnacee.NTSSetParamZoom("ZOOMTABCAUC")
            Me.edTb_atipobf.NTSSetParamZoom("ZOOMTABTPBF")
            Me.edTb_acontro.NTSSetParamZoom("ZOOMTABCOVE")
            Me.edTb_amagazz.NTSSetParamZoom("ZOOMTABMAGA")
            Me.edTb_acaumag.NTSSetParamZoom("ZOOMTABCAUM")
            Me.edTb_ccdaconv.NTSSetParamZoom("ZOOMTABCOVE")
            Me.edTb_ccdfconv.NTSSetParamZoom("ZOOMTABCOVE")
            ' Fields tied to TAB__ANAG take ZOOMANAGRAS, whose name does not follow the ZOOMTAB
            ' pattern of the other zooms.
            Me.edTb_aconcauz.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconcas.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconabat.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconabpa.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconomag.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconribo.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconriin.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_aconriac.NTSSetParamZoom("ZOOMANAGRAS")
            Me.edTb_acontimba.NTSSetParamZoom("ZOOMANAGRAS")
            ' The TAB__COVG fields take ZOOMTABCOVG, in the same order as their setup calls above.
            Me.edTb_acontrcauz.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrcas.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrabat.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrabpa.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontromag.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrribo.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrriin.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrriac.NTSSetParamZoom("ZOOMTABCOVG")
            Me.edTb_acontrimba.NTSSetParamZoom("ZOOMTABCOVG")
            ' The script hook runs last inside the Try, with the name "InitControls", the form and
            ' Nothing. A script therefore sees every field already configured. If an earlier step
            ' throws, the hook is not reached.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch Ex As Exception
            ' The exception goes to GestError with the form, an empty string, oApp.InfoError,
            ' oApp.ErrorLogFile and True. Execution then goes on to the closing bracket call
            ' instead of passing the error to the caller.
            Dim sTmp As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' Closes the bracket opened at the start of the method, with True. It is reached whether
        ' or not the Catch ran.
        InitControlsBeginEndInit(Me, True)
    End Sub

#End Region


End Class
