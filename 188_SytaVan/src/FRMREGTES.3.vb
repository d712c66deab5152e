' Sets up every control of a child form that lists cards in one grid and their linked promotions
' in another, before the form is used. The single method loads the button icons, builds an
' in-memory table of promotion type codes, then passes each grid column and edit field its
' caption, display format, maximum length or numeric range, or lookup source. The work sits
' between two InitControlsBeginEndInit calls, False first and True last. Any failure goes to
' GestError instead of leaving the method.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Partial Public Class FRMREGTES
    Inherits FRM__CHIL

    Public Overridable Sub InitControls()
        ' The same variable is reused by both Catch clauses below, because a VB Catch that names
        ' an existing local assigns to it rather than declaring a new one.
        Dim err As Exception
        Dim errmessage As String
        InitControlsBeginEndInit(Me, False)

        Dim dtbtipoprom As New DataTable
        Try
            ' Icon loading has its own Try so that missing or unreadable image files leave the
            ' buttons without pictures but do not stop the rest of the setup. Image.FromFile
            ' throws on the first failure, so every later image in the block is skipped too: if
            ' delete.gif is missing, none of the six buttons gets an icon.
            Try
                ' carico le immagini per i pulsanti
                cmdCancella.Image = Image.FromFile(oApp.ChildImageDir + "\delete.gif")
                ' Each path is the image directory plus a backslash and a fixed file name, so the
                ' directory value is used as is, with no separator check.
                cmdNuovo.Image = Image.FromFile(oApp.ChildImageDir + "\new.gif")
                cmdSalva.Image = Image.FromFile(oApp.ChildImageDir + "\save.gif")
                cmdRipristina.Image = Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                cmdZoom.Image = Image.FromFile(oApp.ChildImageDir + "\zoom.gif")
                cmdEsci.Image = Image.FromFile(oApp.ChildImageDir + "\exit.gif")
            Catch err
            End Try
            ' The promotion type list is built in code, not read from the database, with two
            ' string columns: a short code and its Italian description.
            dtbtipoprom.Columns.Add("cod", GetType(String))
            dtbtipoprom.Columns.Add("val", GetType(String))
            ' Rows are added in this order, and this is the order the table is handed to the combo
            ' below. Several codes are single letters reused by nothing else in this method.
            dtbtipoprom.Rows.Add(New Object() {"V", "Accumulo punti per valore (Solo Tessere)"})
            dtbtipoprom.Rows.Add(New Object() {"Q", "Accumulo punti per quantità (Solo Tessere)"})
            dtbtipoprom.Rows.Add(New Object() {"V", "Accumulo punti per valore"})
            dtbtipoprom.Rows.Add(New Object() {"Q", "Accumulo punti per quantità"})
            dtbtipoprom.Rows.Add(New Object() {"P", "Sconto di riga a percentuale"})
            dtbtipoprom.Rows.Add(New Object() {"L", "Applica listino di riga"})
            dtbtipoprom.Rows.Add(New Object() {"T", "Sconto di piede a percentuale"})
            dtbtipoprom.Rows.Add(New Object() {"U", "Sconto di piede a valore"})
            dtbtipoprom.Rows.Add(New Object() {"M", "MxN sullo stesso articolo"})
            dtbtipoprom.Rows.Add(New Object() {"N", "MxN su articoli misti"})
            dtbtipoprom.Rows.Add(New Object() {"F", "Articolo omaggio raggiunto un valore di spesa"})
            dtbtipoprom.Rows.Add(New Object() {"A", "Articolo omaggio se acquistati determinati articoli"})
            dtbtipoprom.Rows.Add(New Object() {"D", "Sconto percentuale differito"})
            dtbtipoprom.Rows.Add(New Object() {"E", "Sconto a valore differito"})
            dtbtipoprom.Rows.Add(New Object() {"O", "Articolo omaggio differito"})
            dtbtipoprom.Rows.Add(New Object() {"W", "Provvigione percentuale (Solo Agenti)"})
            dtbtipoprom.Rows.Add(New Object() {"X", "Provvigione a percentuale differita (Solo Agenti)"})
            dtbtipoprom.Rows.Add(New Object() {"Y", "Provvigione a valore differita (Solo Agenti)"})
            dtbtipoprom.Rows.Add(New Object() {"Z", "Articolo omaggio differito (Solo Agenti)"})

            ' AcceptChanges sets every row to Unchanged, so the table carries no pending Added
            ' rows when it is bound.
            dtbtipoprom.AcceptChanges()

            ' griglia tessere
            grvGtes.NTSSetParam(oMenu, oApp.Tr(Me, 129471751853041074, "GESTIONE TESSERE"))

            ' Integer fields here pass the format "0", a width and an explicit range. For example,
            ' 9 digits allow 0 to 999999999. A field with width 15, such as the collection card,
            ' still stops at 999999999.
            ret_codtes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129471718029449181, "Codice Tessera"), "0", 9, 0, 999999999)
            ret_destes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129471718029605418, "Descrizione Tipo Tessera"), 50, True)
            ret_barcode.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129471718029761655, "Codice Associato alla Tessera"), 255, True)
            ret_intest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129471718029917892, "Intestatario tessera"), 50, True)
            ' The card type column and the card type edit field both pass 344, so they look up the
            ' same source.
            ret_codrett.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129471718030074129, "Tipo Tessera"), 344)
            ' The expiry date column accepts only dates from 1 January 1900 to 31 December 2099.
            ' The bounds are written as day/month/year strings and converted with NTSCDate.
            ret_dtscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129471718030230366, "Data Scadenza"), True, "D", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))

            ' Description columns pass a length of 0, unlike the code columns, which pass 50 or
            ' 255.
            xx_codrett.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129471751483540569, "Descr. tipo tessera"), 0, True)
            ret_tescoll.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634874177904726, "Tessera accumulo punti"), "0", 15, 0, 999999999)
            xx_tescoll.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129634874178060982, "Descr. tess. accumulo punti"), 0, True)

            xx_prepagata.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130274333980543557, "Prepagata"), "S", "N")

            edRet_note.NTSSetParam(oMenu, oApp.Tr(Me, 130595862665800708, "Note"), 0)
            edRet_dtiniz.NTSSetParam(oMenu, oApp.Tr(Me, 130595862666269477, "Data Inizio"), False)
            edRet_dtscad.NTSSetParam(oMenu, oApp.Tr(Me, 130595862666425734, "Data Fine"), False)
            ' The destination field here and the deferred-conditions destination further down both
            ' pass 8.
            edRet_coddest.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130595928971311020, "Destinazione"), 8)

            edRet_tescoll.NTSSetParam(oMenu, oApp.Tr(Me, 130595862666738245, "Tessera accumulo punti"), "0", 15, 0, 999999999)
            edRet_codrett.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130595928992687358, "Tipo Tessera\Contratto"), 344)
            edRet_codtes.NTSSetParam(oMenu, oApp.Tr(Me, 130595862667050751, "Codice"), "0", 9, 0, 999999999)
            edRet_barcode.NTSSetParam(oMenu, oApp.Tr(Me, 130595862667207005, "Barcode"), 255, True)
            edRet_intest.NTSSetParam(oMenu, oApp.Tr(Me, 130595862667675752, "Intestatario"), 50, True)
            edRet_destes.NTSSetParam(oMenu, oApp.Tr(Me, 130595862668613305, "Descrizione"), 50, True)

            edRet_contogruppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130722603834913542, "Conto accumulo condizioni differite"), 4)
            edRet_destgruppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130722604249710921, "Destinazione accumulo condizioni differite"), 8)

            ' Only the card code and the card type are marked required. Every other edit field set
            ' above can be left empty.
            edRet_codtes.NTSSetRichiesto()
            edRet_codrett.NTSSetRichiesto()

            'link promozioni
            grvLink.NTSSetParam(oMenu, oApp.Tr(Me, 129387153531562500, "Promozioni"))

            rel_codrepr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129387153531718750, "Promozione"), 342)
            xx_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129387160730156250, "Descr."), 0, True)
            rel_abilitato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129387153532031250, "Abilitato"), "S", "N")
            rel_prior.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129440763651860849, "Prior."), "0", 4, 0, 9999)

            ' The combo takes the table built above by reference to its "val" and "cod" columns,
            ' so the table must be filled before this call.
            xx_tipopr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130703801276448948, "Tipo Promozione"), dtbtipoprom, "val", "cod")

            xx_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130703801276605198, "Data Inizio"), True)
            xx_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130703801276761440, "Data Fine"), True)
            xx_fllun.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801276917690, "Lunedì"), "S", "N")
            xx_flmar.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277073948, "Martedì"), "S", "N")
            xx_flmer.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277230185, "Mercoledì"), "S", "N")
            xx_flgio.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277386435, "Giovedì"), "S", "N")
            xx_flven.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277542677, "Venerdì"), "S", "N")
            xx_flsab.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277698927, "Sabato"), "S", "N")
            xx_fldom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801277855193, "Domenica"), "S", "N")
            ' Amount and quantity columns take their display format from application-wide settings
            ' (FormatImporti, FormatQta) with width 15 and no explicit range, while counters and
            ' codes use "0" with a fixed range.
            xx_valmin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278011439, "Valore Minimo"), oApp.FormatImporti, 15)
            xx_qtaric.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278167689, "Quantità Acc. Punti"), oApp.FormatQta, 15)
            xx_valric.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278323935, "Valore Acc. Punti"), oApp.FormatImporti, 15)
            xx_ptiacc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278480173, "Punti Acc."), "0", 9, 0, 999999999)
            xx_artomg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130703801278636418, "Articolo Omaggio"), 0, True)
            xx_artqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278792664, "Qta Art. Omaggio"), oApp.FormatQta, 15)
            xx_lsaromg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801278948914, "Lista Art. Omaggio"), "0", 4, 0, 9999)
            xx_fltutti.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801279105160, "Applica a Tutti"), "S", "N")
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130703801279261410, "Applica su Articolo"), 0, True)
            xx_codlsar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801279417656, "Applica a Lista"), "0", 4, 0, 9999)
            xx_gruppo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801279573906, "Applica a Gruppo"), "0", 4, 0, 9999)
            xx_sotgru.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801279730152, "Applica a Sot. Gruppo"), "0", 9, 0, 999999999)
            xx_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130703801279886401, "Applica a Famiglia"), 0, True)
            xx_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130703801280042647, "Note"), 0, True)
            ' Start and end times are numeric columns formatted "00.00", not date columns.
            xx_orini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280198897, "Ora Inizio"), "00.00", 15)
            xx_orfin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280355147, "Ora Fine"), "00.00", 15)
            xx_codrere.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280511393, "Reparto"), "0", 9, 0, 999999999)
            xx_sconto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280667639, "Sconto %"), oApp.FormatQta, 15)
            xx_scontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280823889, "Sconto a Valore"), oApp.FormatImporti, 15)
            xx_codlist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801280980143, "Lista Omaggi"), "0", 4, 0, 9999)
            xx_quantm.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801281136364, "Quantità M"), oApp.FormatQta, 15)
            xx_quantn.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801281292610, "Quantità N"), oApp.FormatQta, 15)
            xx_npromo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801281448860, "Max Promozione"), "0", 9, 0, 999999999)
            xx_nprdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801281605106, "Max per Docum."), "0", 9, 0, 999999999)
            xx_nprclie.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801281761356, "Max per Cliente"), "0", 9, 0, 999999999)
            xx_flnosconti.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801281917601, "Annulla Sconti"), "S", "N")
            xx_flscontsup.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130703801282073851, "Annulla sconti se qta superiore"), "S", "N")
            xx_codstab.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801282230105, "Stabilimento"), "0", 9, 0, 999999999)
            xx_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801282386347, "Sconto 1"), oApp.FormatQta, 15)
            xx_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801282542593, "Sconto 2"), oApp.FormatQta, 15)
            xx_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801282698847, "Sconto 3"), oApp.FormatQta, 15)
            xx_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801282855093, "Sconto 4"), oApp.FormatQta, 15)
            xx_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801283011339, "Sconto 5"), oApp.FormatQta, 15)
            xx_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801283167584, "Sconto 6"), oApp.FormatQta, 15)
            xx_valomg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130703801283323834, "Prezzo Omaggio"), oApp.FormatImporti, 15)

            'chiudo inserimento riga
            grvGtes.NTSAllowInsert = False

            ' The script hook runs after all built-in setup and after row insertion on the card
            ' grid is switched off. Because it is inside the outer Try, an exception it raises is
            ' handled by GestError like any other setup error.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch err
            ' Any exception from the setup above lands here, so the caller never sees it.
            ' Everything after the failing line is skipped.
            errmessage = GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' This call is outside the Try, so it runs whether setup finished or failed, pairing with
        ' the False call at the start of the method.
        InitControlsBeginEndInit(Me, True)
    End Sub

End Class
