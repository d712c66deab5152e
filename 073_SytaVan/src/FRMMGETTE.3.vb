' Sets up a child form for label printing, shown by its options for label count, barcode-only
' items, thermal printer and price lists, and routes its toolbar buttons to the form's actions.
' InitControls gives each filter editor a translated caption and its input limits. The editors
' cover data origin, document type, series, number, row and year ranges, customer and date ranges,
' article list, price list and currency. The print and screen-preview buttons both call Stampa,
' passing a different mode value. The other buttons open printer setup, zoom, help or close the
' form. Every handler except help sends exceptions to CLN__STD.GestError with the application's
' error info and log file.
Imports BenUtil
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class FRMMGETTE
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni"
#Region " Legati ai controlli sul Form "
#End Region


#End Region


#Region "InitControls"
    ''' <summary>
    ''' Can be overridden. Captions come from oApp.Tr, which is given the form, a numeric key and
    ''' the default text.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim Context As String

        ' Paired with the call at the end of the method, which runs after the outer Try, so the
        ' second call happens even when an exception was handled.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Icon paths are built from oApp.ChildImageDir. A failure here is caught on its own,
            ' so a missing image does not stop the editor setup below.
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir + "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir + "\prnscreen.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir + "\options.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception
            End Try

            cbOrigine.NTSSetParam(oApp.Tr(Me, 128661395876406250, "Origine dati"))
            cbTipostp.NTSSetParam(oApp.Tr(Me, 128661395876562500, "Tipo stampa"))
            cbSolobar.NTSSetParam(oApp.Tr(Me, 128661395876875000, "Solo barcode"))
            ' Check boxes receive "S" and "N" as their two values, alongside oMenu and the
            ' caption.
            ckBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877031250, "Solo barcode:"), "S", "N")
            ckTermica.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877187500, "Usa caratteristiche specifiche della stampate termica (solo in stampa su carta)"), "S", "N")
            ckArtbar.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877343750, "Considera solo articoli che possiedono barcode"), "S", "N")
            ckDatamod.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877500000, "Stampa solo articoli dove il prezzo di listino è stato modifcato dal"), "S", "N")
            ckValuta.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877656250, "Anche in valuta"), "S", "N")
            edDatamod.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877812500, "Data modifica"), False)
            edValida.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877968750, "Validità"), False)
            ' The value editors set up with NTSSetParamTabe get a table number as the last
            ' argument; the customer range editors at 63 and 64 share the same one.
            edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395878125000, "Anche in valuta"), 301)
            edListino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395878281250, "Listino"), 193)
            ckPrezzi.NTSSetParam(oMenu, oApp.Tr(Me, 128661395878750000, "Stampa prezzi:"), "S", "N")
            ckNumeti.NTSSetParam(oMenu, oApp.Tr(Me, 128873747451955405, "Utilizza numero di etichette della lista selezionata articoli (se presente)"), "S", "N")
            edLista.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395879218750, "Lista selezionata articoli"), 197)
            opColli.NTSSetParam(oMenu, oApp.Tr(Me, 128661395879375000, "Colonna Colli"), "C")
            opQta.NTSSetParam(oMenu, oApp.Tr(Me, 128661395879531250, "Colonna Quantità"), "Q")
            cbOperazione.NTSSetParam(oApp.Tr(Me, 128661395879687500, "Moltiplica/Dividi"))
            ' Numeric editors receive a format string, a digit count and two limits. Here that is
            ' 4 digits with limits 1 and 9999. Document numbers and rows use 9 digits with 0 and
            ' 999999999, and years use 1900 and 2099.
            edNumMolt.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880000000, "Moltiplica/Dividi per"), "0", 4, 1, 9999)
            ckMisura.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880156250, "Rileva moltip./divisore dalla Misura 1 dell'articolo"), "S", "N")
            ckStampe.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880312500, "Modifica numero etichette da stampare"), "S", "N")
            ' Both series editors are sized to CLN__STD.SerieMaxLen, so the range bounds have the
            ' same length.
            edAserie.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882656250, "A serie"), CLN__STD.SerieMaxLen)
            edDaserie.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882812500, "Da serie"), CLN__STD.SerieMaxLen)
            edDanumero.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882968750, "Da numero"), "0", 9, 0, 999999999)
            edAnumero.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883125000, "A numero"), "0", 9, 0, 999999999)
            edDariga.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883281250, "Da riga"), "0", 9, 0, 999999999)
            edAriga.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883437500, "A riga"), "0", 9, 0, 999999999)
            edAanno.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883593750, "A anno"), "0", 4, 1900, 2099)
            edDaanno.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883750000, "Da anno"), "0", 4, 1900, 2099)
            edDaclie.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395883906250, "Da cliente"), 4)
            edAclie.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395884062500, "A cliente"), 4)
            edDadata.NTSSetParam(oMenu, oApp.Tr(Me, 128661395884218750, "Da data"), False)
            edAdata.NTSSetParam(oMenu, oApp.Tr(Me, 128661395884375000, "A data"), False)
            cbTipodoc.NTSSetParam(oApp.Tr(Me, 128661395884531250, "Tipo documento"))
            cbBarcode.NTSSetParam(oApp.Tr(Me, 128661395885000000, "Solo barcode"))
            edEtiche.NTSSetParam(oMenu, oApp.Tr(Me, 128661395885156250, "Numero etichette"), "0", 5, 1, 10000)
            edTaglia.NTSSetParam(oMenu, oApp.Tr(Me, 128661974142343750, "Taglia"), 5, True)
            edArtico.NTSSetParam(oMenu, oApp.Tr(Me, 128680112815061402, "Articolo"), 1000)

            edNEtichettePerTC.NTSSetParam(oMenu, oApp.Tr(Me, 130138783130489250, "Numero etichette aggiuntive per articoli gestiti a 'Taglie & Colori'"), "0", 3, 0, 100)

            ' Fills the upper series bound with "z" up to SerieMaxLen characters, so the default
            ' range reaches the top of the series values. With a length of 3 the text would be
            ' "zzz".
            edAserie.Text = "".PadRight(CLN__STD.SerieMaxLen, "z"c)

            ' Runs after all the standard settings, so changes made by the script are not
            ' overwritten by the lines above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub


#End Region


#Region "Barra"
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help works by sending F1 to the active window, so it follows the same path as the key.
        ' SendWait returns only after the keystroke has been processed.
        SendKeys.SendWait("{F1}")
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim Context As String
        Try
            ' Closing goes through the normal form close, so any closing handlers still run.
            Me.Close()
        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim Context As String

        Try
            Me.NTSCallStandardZoom()
        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Dim Context As String

        Try
            ' Printer setup is delegated to oMenu, which is passed this form.
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim Context As String

        Try
            ' The print button passes 1 to Stampa.
            Stampa(1)
        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim Context As String

        Try
            ' The screen-preview button passes 0 to Stampa, which is the only difference from the
            ' print handler.
            Stampa(0)
        Catch ex As Exception
            Context = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
