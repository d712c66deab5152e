' Configures the controls of a child form that sets up label printing, and handles its toolbar
' buttons. InitControls wraps all setup between two InitControlsBeginEndInit calls. It loads the
' toolbar glyphs from the application's child image folder, then gives each combo, check, edit and
' option control its translated caption and settings through NTSSetParam or NTSSetParamTabe. Last,
' it runs any script hooked to "InitControls". Each toolbar handler wraps one action (help, close,
' zoom, printer setup, or Stampa with 1 or 0) so that any exception goes to GestError instead of
' escaping the event.
Option Strict Off
Option Explicit On


Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN_PER
Imports SytaVan.CLE__APP

Partial Public Class FRMMGETTE_F

    Inherits FRM__CHIL









    Overridable Sub InitControls()
        Dim Errore As String

        ' The False call opens the setup bracket. The matching True call at the end sits outside
        ' the Try, so it still runs when a setup step throws and GestError has handled it.
        InitControlsBeginEndInit(Me, False)

        Try

            ' Glyph loading has its own empty Catch, so a missing or unreadable image file only
            ' leaves that button without an icon. Caption and parameter setup below goes on
            ' regardless.
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception

            End Try

            ' Combo boxes receive only a translated caption. Every other control below also
            ' receives oMenu as its first argument.
            cbOrigine.NTSSetParam(oApp.Tr(Me, 128661395876406250, "Origine dati"))

            cbTipostp.NTSSetParam(oApp.Tr(Me, 128661395876562500, "Tipo stampa"))

            cbSolobar.NTSSetParam(oApp.Tr(Me, 128661395876875000, "Solo barcode"))


            ' Every check box in this method passes the same pair of strings after its caption,
            ' "S" and "N".
            ckBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877031250, "Solo barcode:"), "S", "N")


            ckTermica.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877187500, "Usa caratteristiche specifiche della stampate termica (solo in stampa su carta)"), "S", "N")


            ckArtbar.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877343750, "Considera solo articoli che possiedono barcode"), "S", "N")

            ckDatamod.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877500000, "Stampa solo articoli dove il prezzo di listino è stato modifcato dal"), "S", "N")

            ckValuta.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877656250, "Anche in valuta"), "S", "N")


            ' The date edits edDatamod, edValida, edDadata and edAdata all pass False after their
            ' caption.
            edDatamod.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877812500, "Data modifica"), False)

            edValida.NTSSetParam(oMenu, oApp.Tr(Me, 128661395877968750, "Validità"), False)

            ' NTSSetParamTabe controls take a numeric argument after the caption rather than a
            ' length or range.
            edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395878125000, "Anche in valuta"), 301)

            edListino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395878281250, "Listino"), 193)

            ckPrezzi.NTSSetParam(oMenu, oApp.Tr(Me, 128661395878750000, "Stampa prezzi:"), "S", "N")

            ckNumeti.NTSSetParam(oMenu, oApp.Tr(Me, 128873747451955405, "Utilizza numero di etichette della lista selezionata articoli (se presente)"), "S", "N")

            edLista.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395879218750, "Lista selezionata articoli"), 197)

            ' The two option buttons are told apart by the single letter each passes, "C" for
            ' colli and "Q" for quantity.
            opColli.NTSSetParam(oMenu, oApp.Tr(Me, 128661395879375000, "Colonna Colli"), "C")


            opQta.NTSSetParam(oMenu, oApp.Tr(Me, 128661395879531250, "Colonna Quantità"), "Q")
            cbOperazione.NTSSetParam(oApp.Tr(Me, 128661395879687500, "Moltiplica/Dividi"))
            ' Numeric edits pass "0", a digit count, then two bounds. Here the bounds are 1 and
            ' 9999, within the 4 digits given.
            edNumMolt.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880000000, "Moltiplica/Dividi per"), "0", 4, 1, 9999)
            ckMisura.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880156250, "Rileva moltip./divisore dalla Misura 1 dell'articolo"), "S", "N")
            ckStampe.NTSSetParam(oMenu, oApp.Tr(Me, 128661395880312500, "Modifica numero etichette da stampare"), "S", "N")


            ' Both series edits take SerieMaxLen as their size, which also sizes the default text
            ' set for edAserie below.
            edAserie.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882656250, "A serie"), SerieMaxLen)


            edDaserie.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882812500, "Da serie"), SerieMaxLen)


            ' The number and row range edits all share one setting, 9 digits with bounds 0 to
            ' 999999999, so "from" and "to" accept the same range.
            edDanumero.NTSSetParam(oMenu, oApp.Tr(Me, 128661395882968750, "Da numero"), "0", 9, 0, 999999999)


            edAnumero.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883125000, "A numero"), "0", 9, 0, 999999999)

            edDariga.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883281250, "Da riga"), "0", 9, 0, 999999999)


            edAriga.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883437500, "A riga"), "0", 9, 0, 999999999)

            edAanno.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883593750, "A anno"), "0", 4, 1900, 2099)


            edDaanno.NTSSetParam(oMenu, oApp.Tr(Me, 128661395883750000, "Da anno"), "0", 4, 1900, 2099)

            ' Both customer edits pass the same numeric argument, 4, so they share one lookup
            ' setup.
            edDaclie.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395883906250, "Da cliente"), 4)

            edAclie.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128661395884062500, "A cliente"), 4)

            edDadata.NTSSetParam(oMenu, oApp.Tr(Me, 128661395884218750, "Da data"), False)

            edAdata.NTSSetParam(oMenu, oApp.Tr(Me, 128661395884375000, "A data"), False)

            cbTipodoc.NTSSetParam(oApp.Tr(Me, 128661395884531250, "Tipo documento"))

            cbBarcode.NTSSetParam(oApp.Tr(Me, 128661395885000000, "Solo barcode"))

            edEtiche.NTSSetParam(oMenu, oApp.Tr(Me, 128661395885156250, "Numero etichette"), "0", 5, 1, 10000)

            edArtico.NTSSetParam(oMenu, oApp.Tr(Me, 128680112815061402, "Articolo"), 1000)

            ' Fills the upper series bound with SerieMaxLen copies of "z". For example, with
            ' SerieMaxLen 3 the field starts as "zzz", so an untouched "to" value sorts after
            ' ordinary lowercase series codes of that length.
            edAserie.Text = "".PadRight(SerieMaxLen, "z"c)

            ' Runs after every control has its parameters, so a script bound to "InitControls"
            ' sees the configured form.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub


    Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke and waits for it to be processed, so help goes through the same
        ' path as pressing F1 on the form.
        System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub


    Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim errore As String
        Try
            Me.Close()
        Catch ex As Exception
            errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim errore As String
        Try
            Me.NTSCallStandardZoom()
        Catch ex As Exception
            errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Dim errore As String


        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub


    Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim Errore As String
        Try
            ' The paper print button calls Stampa with 1. The screen print button below calls it
            ' with 0.
            Stampa(1)
        Catch ex As Exception
            Errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim errore As String
        Try
            Stampa(0)
        Catch ex As Exception
            errore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
