' Sets up a child form that shows electronic-invoice headers, their lines, warehouse document
' lines and two VAT summaries by configuring the toolbar, five grids and their columns. It builds
' four small in-memory code/label tables and binds the ones it uses as combo sources, so each cell
' stores "cod" while the user sees "val". Every column gets its caption from oApp.Tr (numeric key
' plus fallback text) and its format, length or range through an NTSSetParam* call. The work is
' bracketed by InitControlsBeginEndInit(Me, False) and (Me, True), and NTSScriptExec runs last so
' it sees the fully configured controls.
Partial Public Class FRMVENUFE
   Inherits SytaVan.FRM__CHIL


   ''' <summary>
   ''' Declared Overridable, so a derived form can replace or extend this setup. Any exception in
   ''' the outer Try is passed to GestErr rather than escaping the method directly.
   ''' </summary>
   Public Overridable Sub InitControls()
      ' Paired with the call passing True at the end of the method. That call sits after the outer
      ' Try/Catch, so it runs both on success and when the Catch block completes normally.
      Me.InitControlsBeginEndInit(Me, False)
      ' Local lookup tables with "cod" and "val" string columns. dttipork is bound to three
      ' combos: tm_tipork, xx_fetipork and mm_ortipo.
      Dim dttipork As New DataTable
      Dim dtinclusx As New DataTable
      Dim dttipopr As New DataTable
      Dim dtnatura As New DataTable
      Try
         ' Inner Try only covers the toolbar icons. If one assignment throws, the remaining glyphs
         ' in this block are skipped, but the rest of the setup still runs.
         Try
            ' Each icon path is ChildImageDir joined to a file name with a literal backslash.
            tlbRipristinaRiga.GlyphPath = oApp.ChildImageDir & "\recrestore.png"
            tlbCancellaRiga.GlyphPath = oApp.ChildImageDir & "\recdelete.png"

            tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"
            ' Same image as tlbCancellaRiga, reused for deleting a single link.
            tlbCancellaCollegamento.GlyphPath = oApp.ChildImageDir & "\recdelete.png"
            tlbCancellaTuttiCollegamenti.GlyphPath = oApp.ChildImageDir & "\delete.png"

            tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"


            tlbStampaVideoFE.GlyphPath = oApp.ChildImageDir & "\prnscreen.png"

            tlbLegenda.GlyphPath = oApp.ChildImageDir & "\info_icon.png"
            tlbHelp.GlyphPath = oApp.ChildImageDir & "\help.png"
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"

         Catch ex As Exception

         End Try

         ' Called after the glyphs are assigned and outside the inner Try, so it runs even if icon
         ' loading failed.
         tlbMain.NTSSetToolTip()


         ' Rows.Add is positional, so the first value of each row fills "cod" and the second fills
         ' "val". The column order here must not change.
         dttipork.Columns.Add("cod", GetType(String))
         dttipork.Columns.Add("val", GetType(String))

         dttipork.Rows.Add("O", "Ordine fornitore")
         dttipork.Rows.Add("#", "Impegno di commessa")
         dttipork.Rows.Add("J", "Nota credito ricevuta")
         dttipork.Rows.Add("+", "Documento manuale emesso")
         dttipork.Rows.Add("-", "Documento manuale ricevuto")
         ' Marks the added rows as unchanged before the table is handed to the combos.
         dttipork.AcceptChanges()

         dtinclusx.Columns.Add("cod", GetType(String))
         dtinclusx.Columns.Add("val", GetType(String))

         ' Only mm_stasino uses this table; single-letter codes map to print-inclusion options.
         dtinclusx.Rows.Add("S", "Si")
         dtinclusx.Rows.Add("N", "No")
         dtinclusx.Rows.Add("B", "Solo in bolla")
         dtinclusx.Rows.Add("D", "Solo in fattura")
         dtinclusx.Rows.Add("O", "Omaggi (imponibile)")
         dtinclusx.Rows.Add("M", "Sconto merce")
         dtinclusx.Rows.Add("X", "Sconto merce NC")
         dtinclusx.Rows.Add("P", "Omaggi (imp. + IVA)")
         dtinclusx.AcceptChanges()

         dttipopr.Columns.Add("cod", GetType(String))
         dttipopr.Columns.Add("val", GetType(String))

         ' Starts with a single-space code shown as "---", so the combo offers a selectable blank
         ' entry.
         dttipopr.Rows.Add(" ", "---")
         dttipopr.Rows.Add("SC", "Sconto")
         dttipopr.Rows.Add("PR", "Premio")
         dttipopr.Rows.Add("AB", "Abbuono")
         dttipopr.Rows.Add("AC", "Spesa accessoria")

         dttipopr.AcceptChanges()

         dtnatura.Columns.Add("cod", GetType(String))
         dtnatura.Columns.Add("val", GetType(String))

         ' Same blank " "/"---" first entry as dttipopr, followed by the N1–N7 codes.
         dtnatura.Rows.Add(" ", "---")
         dtnatura.Rows.Add("N1", "N1 - Escluse ex art. 15")
         dtnatura.Rows.Add("N2", "N2 - Non soggette")
         dtnatura.Rows.Add("N3", "N3 - Non imponibili")
         dtnatura.Rows.Add("N4", "N4 - Esenti")
         dtnatura.Rows.Add("N5", "N5 - Regime del margine/IVA non esposta in fattura")
         dtnatura.Rows.Add("N6", "N6 - Inversione contabile")
         dtnatura.Rows.Add("N7", "N7 - IVA assolta in altro stato UE")

         dtnatura.AcceptChanges()


         ' Default passed as the string "0"; edFedatiOrd below passes the number 0 instead.
         edEt_conto.NTSSetParam(oMenu, oApp.Tr(Me, 132158650187740201, "Codice conto"), "0")


         edFedatiOrd.NTSSetParam(oMenu, oApp.Tr(Me, 132163148546450069, "Dati ordine fattura elettronica"), 0)
         ' Check editors take the value stored when checked, then when unchecked: "S" and "N".
         ckStampaVideoFE.NTSSetParam(oMenu, oApp.Tr(Me, 132163838933952001, "Stampa a video la fattura elettronica"), "S", "N")

         grvTesta.NTSSetParam(oMenu, oApp.Tr(Me, 132158650178054894, "Griglia testate fatture elettroniche"))
         xx_selez.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132158650178211164, "Seleziona"), "S", "N")

         tm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132158650178835662, "Tipo fattura elettronica"), dttipork, "val", "cod")
         ' NUM parameters give format, maximum length, minimum and maximum. The year allows 4
         ' digits up to 9999, and numdoc allows 9 digits up to 999999999.
         tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158650178991887, "Anno fattura elettronica"), "0", 4, 0, 9999)
         tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158650179148102, "Serie fattura elettronica"), 0, True)
         tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158650179304323, "Numero fattura elettronica"), "0", 9, 0, 999999999)
         tm_numerodoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158650179460831, "Num. doc. esteso fattura elettronica"), 0, True)
         tm_datadoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132158650179617048, "Data fattura elettronica"), True)
         ' "#,##0.00" groups thousands and forces two decimals; under an invariant culture 1234.5
         ' displays as 1,234.50.
         tm_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158650179773252, "Totale fattura elettronica"), "#,##0.00", 15)
         tm_dtoraconsdest.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132158650179929464, "Data consegna fattura elettronica"), True)
         xx_differito.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132405114056484984, "Fattura elettronica differita"), "S", "N")
         ckConsideraDifferiti.NTSSetParam(oMenu, oApp.Tr(Me, 132405113806516017, "Considera anche fatture elettroniche differite"), "S", "N")

         ' The header grid is fully read-only: no delete, insert or update.
         grvTesta.NTSAllowDelete = False
         grvTesta.NTSAllowInsert = False
         grvTesta.NTSAllowUpdate = False

         grvRigheFE.NTSSetParam(oMenu, oApp.Tr(Me, 128589605282500000, "Righe fattura elettronica"))
         xx_feriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658646037547, "Riga"), "0", 9, 0, 999999999)

         ' Tabe variants attach a lookup table to the column; the numeric argument selects it and
         ' is passed through unchanged.
         xx_fecodart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132158658646193758, "Codice articolo Business"), 1, True)
         xx_fedesart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658646349974, "Descrizione articolo FE"), 0, True)

         xx_fefase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132163069860738116, "Fase articolo"), 2)
         ' The phase column is tied to the article column configured just above.
         xx_fefase.ArtiPerFase = xx_fecodart

         xx_fedesfase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163070106419967, "Descrizione fase"), 0, True)

         ' FE quantity and prices use a fixed eight-decimal format, while the warehouse grid
         ' columns below use oApp.FormatQta and oApp.FormatPrzUn.
         xx_fequant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658646506189, "Quantità FE"), "#0.00000000", 15)
         xx_feunmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658646662409, "Unità di misura FE"), 0, True)
         xx_feprzun.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658646818603, "Prezzo unitario FE"), "#0.00000000", 15)
         xx_feprztot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658646974820, "Prezzo totale FE"), "#0.00000000", 15)

         xx_fealiq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658647131150, "Aliquota FE"), "#0.00", 15)

         xx_fecodiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132158658647287263, "Codice IVA Business"), 110)
         xx_fedesciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658647443466, "Descr. IVA Business"), 0, True)

         xx_fecontrop.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132158658647599683, "Contropartita Business"), 127)
         xx_fedescontrop.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658647755900, "Descrizione contropartita Business"), 0, True)

         'caso spese accessorie
         xx_fetipopr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132158658647912119, "Tipo prestazione"), dttipopr, "val", "cod")

         xx_fetipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132158658648068324, "Tipo fattura elettronica"), dttipork, "val", "cod")
         xx_feanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658648224539, "Anno fattura elettronica"), "0", 4, 0, 9999)
         xx_feserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658648380858, "Serie fattura elettronica"), 0, True)
         xx_fenumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658648536970, "Numero documento fattura elettronica"), "0", 9, 0, 999999999)
         ' Registered with an empty fallback caption, unlike every other column here.
         xx_felotto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132173328998803634, ""), "0", 9)
         ' Only the lot text width and caption key depend on bLottoNew: 9 characters when it is
         ' False, otherwise 50.
         If oCleBoll.bLottoNew = False Then
            xx_felottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132566424976929512, "Lotto"), 9, True)
         Else
            xx_felottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132566427422877566, "Lotto"), 50, True)
         End If

         xx_fedeslotto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163071040259186, "Descrizione lotto"), 0, True)

         xx_fecomm.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132163070877373564, "Commessa"), 10)
         xx_fedescomm.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163071185694420, "Descrizione commessa"), 0, True)
         xx_feubic.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163071368012531, "Ubicazione"), 0, True)
         xx_fedesubic.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163071715535510, "Descrizione ubicazione"), 0, True)
         xx_femagaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132163088813187634, "Magazzino"), 200)
         xx_fedesmagaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132163089048380654, "Descrizione magazzino"), 0, True)

         xx_feimporto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132297890071429133, "Importo"), "#0.00", 15)
         xx_feimposta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132297890507462729, "Imposta"), "#0.00", 15)
         ' Unlike importo and imposta, which are fixed at two decimals, the taxable amount uses
         ' the application's unit-price format.
         xx_feimponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132297890521901171, "Imponibile"), oApp.FormatPrzUn, 15)
         xx_fecodcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132515451180556555, "Codice centro CA"), 97)
         xx_fedescena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132515451426439811, "Descrizione centro CA"), 0, True)
         xx_fescont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866054504588, "Sconto 1"), oApp.FormatSconti, 15)
         xx_fescont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866400262851, "Sconto 2"), oApp.FormatSconti, 15)
         xx_fescont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866413284807, "Sconto 3"), oApp.FormatSconti, 15)
         xx_fescont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866430179940, "Sconto 4"), oApp.FormatSconti, 15)
         xx_fescont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866441386914, "Sconto 5"), oApp.FormatSconti, 15)
         xx_fescont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866453860103, "Sconto 6"), oApp.FormatSconti, 15)
         xx_fescontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132869866540023204, "Sconto a valore"), oApp.FormatImporti, 15)

         ' Zoom names are attached after the string parameters are set for these two columns.
         xx_felottox.NTSSetParamZoom("ZOOMANALOTTI")
         xx_feubic.NTSSetParamZoom("ZOOMUBICAZ")

         ' Forces the zoom button to show on the counter-entry and VAT-code columns.
         xx_fecontrop.NTSForzaVisZoom = True
         xx_fecodiva.NTSForzaVisZoom = True

         ' Registers per-column background-colour entries by name. grvRighe uses the same
         ' "backcolor_" prefix for its own three columns further down.
         grvRigheFE.AddColumnBackColor("backcolor_xx_feriga")
         grvRigheFE.AddColumnBackColor("backcolor_xx_feidcoll")

         ' tlbStrumenti is shared as the context menu of both line grids. On this grid, delete and
         ' insert are turned off, but updates are left at the grid's default.
         grvRigheFE.NTSMenuContext = tlbStrumenti
         grvRigheFE.NTSAllowDelete = False
         grvRigheFE.NTSAllowInsert = False

         grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 132158775616427896, "Griglia corpo documento di magazzino"))
         xx_selriga.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132163109140537885, "Seleziona"), "S", "N")


         ' Article code length comes from CLN__STD.CodartMaxLen rather than a literal.
         mm_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158775616584099, "Codice articolo"), CLN__STD.CodartMaxLen, False)
         mm_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158775616740313, "Descrizione articolo"), 255, True)
         mm_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158775616896520, "Unità misura principale"), 3, False)
         mm_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617053184, "Quantità"), oApp.FormatQta, 15)
         mm_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617209341, "Prezzo"), oApp.FormatPrzUn, 15)
         mm_prztot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617365554, "Valore riga"), oApp.FormatImporti, 15)
         mm_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617521770, "Cod. IVA"), "0", 9, 0, 999999999)
         xx_codiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158775617677978, "Descr. IVA"), 0, True)
         xx_aliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617834208, "Aliquota IVA"), "#0.00", 15)
         mm_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775617990462, "Sconto 1"), oApp.FormatSconti, 15)
         mm_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775618146626, "Sconto 2"), oApp.FormatSconti, 15)
         mm_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775618302857, "Sconto 3"), oApp.FormatSconti, 15)
         mm_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775618459050, "Sconto 4"), oApp.FormatSconti, 15)
         mm_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775618615281, "Sconto 5"), oApp.FormatSconti, 15)
         mm_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158775618771422, "Sconto 6"), oApp.FormatSconti, 15)
         mm_stasino.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132158775618927697, "Stampa riga"), dtinclusx, "val", "cod")
         ' Reuses dttipork, so order type offers the same codes as the electronic-invoice type.
         mm_ortipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132158775619083852, "Tipo ordine"), dttipork, "val", "cod")
         mm_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802931619035, "Anno ordine"), "0", 9, 0, 999999999)
         mm_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158802931629023, "Serie ordine"), 0, True)
         mm_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802931638996, "Num. ordine"), "0", 9, 0, 999999999)
         mm_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802931649163, "Riga ordine"), "0", 9, 0, 999999999)
         ' This check stores "S" or "C" instead of the "S"/"N" pair used elsewhere.
         mm_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132162212300039411, "Saldo ordine"), "S", "C")
         xx_qtaord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132974221624898607, "Quantità ordinata"), oApp.FormatQta, 15)
         xx_valoreriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132974222045054694, "Valore riga ordine"), oApp.FormatImporti, 15)
         xx_valoreres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132974222095539512, "Valore riga da evadere"), oApp.FormatImporti, 15)
         xx_przord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133570542409281466, "Prezzo ordine"), oApp.FormatPrzUn, 15)

         grvRighe.AddColumnBackColor("backcolor_mm_riga")
         grvRighe.AddColumnBackColor("backcolor_xx_idcoll")
         grvRighe.AddColumnBackColor("backcolor_mm_prztot")

         grvRighe.NTSMenuContext = tlbStrumenti

         ' Only insert is disabled on the warehouse lines grid; delete and update keep their
         ' defaults here.
         grvRighe.NTSAllowInsert = False

         grvIvaFe.NTSSetParam(oMenu, oApp.Tr(Me, 132158658652910928, "Griglia dati IVA Fattura elettronica"))
         ri_codivabus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658653067147, "Codice IVA Business"), "0", 4, 0, 9999)
         ri_aliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658653223391, "Aliquota"), "#,##0.00", 15)
         ri_natura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658653379598, "Natura"), 0, True)
         ri_imponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658653535804, "Imponibile"), "#,##0.00", 15)
         ri_iva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158658653692002, "Imposta"), "#,##0.00", 15)
         ri_esigib.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158658653848215, "Esigibilità"), 0, True)
         ri_arrotond.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132193370503594347, "Arrotondamento"), "#,##0.00", 15)

         ' The FE VAT grid is both locked for edits and disabled.
         grvIvaFe.NTSAllowDelete = False
         grvIvaFe.NTSAllowInsert = False
         grvIvaFe.NTSAllowUpdate = False
         grvIvaFe.Enabled = False

         grvIva.NTSSetParam(oMenu, oApp.Tr(Me, 132158802932337120, "Griglia IVA documento di magazzino"))
         tm_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802932347308, "Codice IVA"), "0", 4)
         xx_desciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132158802932732148, "Descrizione IVA"), 0, False)
         tm_aliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802932911357, "Aliquota"), "#,##0.00", 15)
         tm_imponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802933086948, "Imponibile"), "#,##0.00", 15)
         tm_iva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132158802933256501, "Imposta"), "#,##0.00", 15)

         ' The warehouse VAT grid gets the same read-only and disabled treatment as grvIvaFe.
         grvIva.NTSAllowDelete = False
         grvIva.NTSAllowInsert = False
         grvIva.NTSAllowUpdate = False
         grvIva.Enabled = False
         ' Runs inside the outer Try, so a script error is reported through GestErr and
         ' BeginEndInit(True) still follows.
         Me.NTSScriptExec("InitControls", Me, Nothing)

      Catch ex As Exception
         ' Passes an empty string as the extra message.
         GestErr(ex, Me, "")
      End Try
      Me.InitControlsBeginEndInit(Me, True)

   End Sub


End Class
