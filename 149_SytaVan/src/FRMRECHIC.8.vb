' Sets up every control of a cash-closure child form before it is shown. Button images come from
' files first. Captions, numeric masks and ranges follow for the denomination editors and for the
' columns of four grids. Three small code/description tables are built in memory and fed to combo
' columns. When IsBis() is true, extra background-colour columns are registered on the grids. All
' four grids are then made read-only and a script hook named after the method runs. The work is
' bracketed by two InitControlsBeginEndInit calls, one with False at the start and one with True
' at the end.
Imports BERECORE.CLE__STD
Imports BERECORE.CLE__CNST
Imports BE__BASN.CLE__STD
Imports BE__BASN.BaseStru
Imports BE__BASN.CLE__CNST
Imports BE__BASN.CLE__LIB
Imports BE__FRWK.CLE__APP
Imports BE__FRWK.CLE__BASE
Imports BE__FRWK.CLE__BASE.CLE__DB
Imports BE__FRWK.CLE__STD
Imports BE__MENU.CLE__MENU
Imports BERECHIC.CLE__CHIC
Imports BN__CHIL.CLE__CHIL
Imports BN__STD.CLN__STD

Partial Public Class FRMRECHIC
    Inherits FRM__CHIL
    ''' <summary>
    ''' Overridable, so a derived form can replace or extend the whole setup; an override that skips
    ''' the base call must repeat the opening and closing InitControlsBeginEndInit calls itself.
    ''' </summary>
    Public Overridable Sub InitControls()
        ' Opening half of the bracket; the matching call with True is the last statement, outside
        ' the Try, so it is reached even after an exception handled by the outer Catch.
        InitControlsBeginEndInit(Me, False)

        ' The three tables live only in this method and are handed to combo columns: dt feeds
        ' cd_causale, dtmov feeds three combos, and dtpaga feeds one.
        Dim dt As DataTable = New DataTable
        Dim dtmov As DataTable = New DataTable
        Dim dtpaga As DataTable = New DataTable
        Try
            ' Inner Try isolates image loading, so a missing or unreadable file never stops the
            ' rest of the setup. Because one Catch covers the whole block, the first failure skips
            ' every later image: if print.gif is missing, the save, restore, open and exit buttons
            ' also stay without images.
            Try
                ' The path is the application's image folder plus a backslash and the file name,
                ' so the folder value is expected without a trailing separator.
                cmdMovimenti.Image = Image.FromFile(oApp.ChildImageDir & "\" & "RETAIL_modifica.gif")
                cmdPreleva.Image = Image.FromFile(oApp.ChildImageDir & "\" & "RETAIL_preleva.gif")
                cmdStampaVideo.Image = Image.FromFile(oApp.ChildImageDir & "\" & "prnscreen.gif")
                cmdStampa.Image = Image.FromFile(oApp.ChildImageDir & "\" & "print.gif")
                cmdSalva.Image = Image.FromFile(oApp.ChildImageDir & "\" & "save.gif")
                cmdRipristina.Image = Image.FromFile(oApp.ChildImageDir & "\" & "restore.gif")
                cmdApri.Image = Image.FromFile(oApp.ChildImageDir & "\" & "open.gif")
                cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\" & "exit.gif")
            Catch ex As Exception
            End Try


            ' Each denomination editor gets the mask "0", 4 digits and bounds 0 to 9999, so it
            ' holds whole numbers only. An entry such as 12 on the 2-euro editor is accepted, but
            ' 10000 is above the upper bound.
            ed2e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905016900426, "2 euro"), "0", 4, 0, 9999)
            ed20e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905017056683, "20 euro"), "0", 4, 0, 9999)
            ed50e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905017212940, "50 euro"), "0", 4, 0, 9999)
            ed100e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905017525454, "100 euro"), "0", 4, 0, 9999)
            ed200e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905017837968, "200 euro"), "0", 4, 0, 9999)
            ed500e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905018150482, "500 euro"), "0", 4, 0, 9999)
            ed1e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020181823, "1 euro"), "0", 4, 0, 9999)
            ed50c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020338080, "50 centesimi"), "0", 4, 0, 9999)
            ed20c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020494337, "20 centesimi"), "0", 4, 0, 9999)
            ed10c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020650594, "10 centesimi"), "0", 4, 0, 9999)
            ed5c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020806851, "5 centesimi"), "0", 4, 0, 9999)
            ed2c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905020963108, "2 centesimi"), "0", 4, 0, 9999)
            ed1c.NTSSetParam(oMenu, oApp.Tr(Me, 129476905021119365, "1 centesimo"), "0", 4, 0, 9999)
            ed10e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905021275622, "10 euro"), "0", 4, 0, 9999)
            ed5e.NTSSetParam(oMenu, oApp.Tr(Me, 129476905021431879, "5 euro"), "0", 4, 0, 9999)
            ' These three editors receive only a caption and 0, with no mask or range, unlike the
            ' denomination editors above.
            edCalcoliPrec.NTSSetParam(oMenu, oApp.Tr(Me, 129476905022525678, "Calcoli precedenti"), 0)
            edRisCalcola.NTSSetParam(oMenu, oApp.Tr(Me, 129476905023150706, "Risultato"), 0)
            edCalcola.NTSSetParam(oMenu, oApp.Tr(Me, 129476905023306963, "Calcola"), 0)

            ' Closure line types: cd_causale displays the "val" text and stores the one-letter
            ' "cod". The codes must stay unique, and a stored code with no row here has no
            ' description to show.
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add("S", "Saldo Precedente")
            dt.Rows.Add("V", "Rettifica di Apertura")
            dt.Rows.Add("D", "Incassi da Documenti")
            dt.Rows.Add("N", "Note di Accredito")
            dt.Rows.Add("I", "Altri Incassi")
            dt.Rows.Add("E", "Altri Debiti")
            dt.Rows.Add("A", "Versamenti")
            dt.Rows.Add("P", "Prelievi")
            dt.Rows.Add("F", "Prelievo di Chiusura")
            dt.Rows.Add("T", "Totale")

            ' grvChic shows the closure summary; the cd_ amount columns below all use the
            ' application's amount format with 15 as the length argument.
            grvChic.NTSSetParam(oMenu, oApp.Tr(Me, 129476904994868189, "Chiusure"))
            cd_causale.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129489947722486504, "Descrizione"), dt, "val", "cod")
            cd_contanti.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947722642756, "Contanti"), oApp.FormatImporti, 15)
            cd_cartecredito.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947722799008, "Carte di credito"), oApp.FormatImporti, 15)
            cd_bancomat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947722955260, "Bancomat"), oApp.FormatImporti, 15)
            cd_assegni.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947723111512, "Assegni"), oApp.FormatImporti, 15)
            cd_buonipasto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947723267764, "Buoni pasto"), oApp.FormatImporti, 15)
            cd_finanziamento.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947723424016, "Finanziamento"), oApp.FormatImporti, 15)
            cd_altro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947723580268, "Altro"), oApp.FormatImporti, 15)

            ' cd_tessera is configured like the other payment amounts, so it needs its own
            ' backcolor entry in the IsBis() block below.
            cd_tessera.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130295073770550567, "Tessera"), oApp.FormatImporti, 15)

            cd_totale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129489947723736520, "Totale"), oApp.FormatImporti, 15)
            cd_contnoval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885900371888, "Contanti"), oApp.FormatImporti, 15)
            cd_contval1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885900528114, "Contanti Valuta 1"), oApp.FormatImporti, 15)
            cd_contval2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885900684340, "Contanti Valuta 2"), oApp.FormatImporti, 15)
            cd_contval3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885900840566, "Contanti Valuta 3"), oApp.FormatImporti, 15)
            cd_contval4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885900996792, "Contanti Valuta 4"), oApp.FormatImporti, 15)
            cd_contval5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615885901153018, "Contanti Valuta 5"), oApp.FormatImporti, 15)
            ' Each registered name is "backcolor_" followed by a grid column name, one per amount
            ' column here. A new amount column added to grvChic needs a matching entry if it is to
            ' be coloured the same way.
            If IsBis() Then
                grvChic.AddColumnBackColor("backcolor_cd_contanti")
                grvChic.AddColumnBackColor("backcolor_cd_cartecredito")
                grvChic.AddColumnBackColor("backcolor_cd_bancomat")
                grvChic.AddColumnBackColor("backcolor_cd_assegni")
                grvChic.AddColumnBackColor("backcolor_cd_buonipasto")
                grvChic.AddColumnBackColor("backcolor_cd_finanziamento")
                grvChic.AddColumnBackColor("backcolor_cd_altro")
                grvChic.AddColumnBackColor("backcolor_cd_tessera")
                grvChic.AddColumnBackColor("backcolor_cd_totale")
                grvChic.AddColumnBackColor("backcolor_cd_contnoval")
                grvChic.AddColumnBackColor("backcolor_cd_contval1")
                grvChic.AddColumnBackColor("backcolor_cd_contval2")
                grvChic.AddColumnBackColor("backcolor_cd_contval3")
                grvChic.AddColumnBackColor("backcolor_cd_contval4")
                grvChic.AddColumnBackColor("backcolor_cd_contval5")
            End If

            ' Document types shared by tm_tipork, cd_tipork and tm1_tipork. Besides the letter
            ' codes, "T", "1" and "2" label total rows, so editing this list changes the labels in
            ' all three grids at once.
            dtmov.Columns.Add("cod", GetType(String))
            dtmov.Columns.Add("val", GetType(String))
            dtmov.Rows.Add("A", "Fattura immediata emessa")
            dtmov.Rows.Add("B", "DDT emesso")
            dtmov.Rows.Add("C", "Corrispettivo")
            dtmov.Rows.Add("F", "Ricevuta fiscale emessa")
            dtmov.Rows.Add("N", "Nota di accredito emessa")
            dtmov.Rows.Add("Q", "Preventivo")
            dtmov.Rows.Add("R", "Impegno cliente")
            dtmov.Rows.Add("S", "Fattura ricevuta fiscale emessa")
            dtmov.Rows.Add("Z", "Bolla di movimentazione interna")
            dtmov.Rows.Add("T", "Totale")
            dtmov.Rows.Add("1", "Totale vendite")
            dtmov.Rows.Add("2", "Totale documenti")

            ' Payment kinds for mc_tipincecr. "Nessuno" is keyed by a single space rather than an
            ' empty string, so only a stored value of exactly one space maps to it.
            dtpaga.Columns.Add("cod", GetType(String))
            dtpaga.Columns.Add("val", GetType(String))
            dtpaga.Rows.Add(" ", "Nessuno")
            dtpaga.Rows.Add("C", "Contanti")
            dtpaga.Rows.Add("A", "Assegni")
            dtpaga.Rows.Add("V", "Carte di credito")
            dtpaga.Rows.Add("B", "Bancomat")
            dtpaga.Rows.Add("F", "Finanziamento")
            dtpaga.Rows.Add("Z", "Altro")
            dtpaga.Rows.Add("P", "Buono pasto")

            ' grvDett lists document rows; year and number use whole-number masks, year up to 9999
            ' and number up to 999999999 (9 digits).
            grvDett.NTSSetParam(oMenu, oApp.Tr(Me, 129490597240812004, "Dettaglio"))
            tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597240968257, "Anno"), "0", 4, 0, 9999)
            ' Series length comes from SerieMaxLen, so it follows whatever limit that value sets.
            tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129490597241124510, "Serie"), SerieMaxLen, True)
            tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597241280763, "Num."), "0", 9, 0, 999999999)
            tm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129490597241437016, "Tipo"), dtmov, "val", "cod")
            xx_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597241593269, "Importo"), oApp.FormatImporti, 15)
            tm_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129727375928938440, "Importo"), oApp.FormatImporti, 15)
            xx_incassato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490839906141592, "Incassato"), oApp.FormatImporti, 15)
            ' Payment codes and currency codes reuse the 4-digit, 0 to 9999 mask; the descriptive
            ' xx_ text columns get length 0 together with the True flag.
            tm_codpaga2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265394616944, "Cod. pagamento"), "0", 4, 0, 9999)
            xx_codpaga2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265394773162, "Descr. pagamento"), 0, True)
            tm_pagato2valu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265394929380, "Valuta"), "0", 4, 0, 9999)
            xx_desvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265395085598, "Descr. Valuta"), 0, True)
            tm_pagato2v.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395241816, "Pagato in valuta"), oApp.FormatImporti, 15)
            tm_pagato2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395398034, "Pagato"), oApp.FormatImporti, 15)
            tm_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395554065, "Cod. pagamento 2"), "0", 4, 0, 9999)
            xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265395710470, "Descr. pagamento 2"), 0, True)
            tm_pagato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395866688, "Pagato 2"), oApp.FormatImporti, 15)
            tm_resto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265396022906, "Resto"), oApp.FormatImporti, 15)
            ' Only two backcolor names are registered for grvDett, for the collected and
            ' not-collected values, gated by the same IsBis() test as the other grids.
            If IsBis() Then
                grvDett.AddColumnBackColor("backcolor_xx_incassato")
                grvDett.AddColumnBackColor("backcolor_xx_noincassato")
            End If

            ' Cash-movement columns (mc_): the time uses the mask "00.00", and the customer code
            ' allows 9 digits like the document numbers.
            mc_datmov.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129490839566293492, "Data"), True)
            mc_oramovi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490839566449744, "Ora"), "00.00", 15)
            mc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129490839566605996, "Operatore"), 0, True)
            mc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490839566762248, "Cliente"), "0", 9, 0, 999999999)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129490839566918500, "Descr. cliente"), 0, True)
            mc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490839567074752, "Importo"), oApp.FormatImporti, 15)
            mc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129490839567231004, "Note"), 0, True)
            ' The deposit or withdrawal kind is chosen from dtpaga, so its stored value is one of
            ' the single-character payment codes above.
            mc_tipincecr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129532272945228846, "Versamento"), dtpaga, "val", "cod")

            ' Per-document-type totals: counts use a 9-digit whole-number mask, while values,
            ' collected and not-collected amounts use the amount format. Documents and receipts
            ' are kept in separate column sets.
            grvDocumenti.NTSSetParam(oMenu, oApp.Tr(Me, 130269015196229751, "Documenti"))
            cd_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130269015196385869, "Documento"), dtmov, "val", "cod")
            cd_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015196541983, "N° documenti"), "0", 9, 0, 999999999)
            cd_valdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015196698101, "Valore documenti"), oApp.FormatImporti, 15)
            cd_incdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015196854222, "Incassato documenti"), oApp.FormatImporti, 15)
            cd_noincdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015197010332, "Non Riscosso Documenti"), oApp.FormatImporti, 15)
            cd_valsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015197166446, "Valore scontrini"), oApp.FormatImporti, 15)
            cd_incsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015197322559, "Incassato scontrini"), oApp.FormatImporti, 15)
            cd_noincsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130269015197478681, "Non Riscosso scontrini"), oApp.FormatImporti, 15)
            ' Six backcolor names, one for each amount column of grvDocumenti; the count column
            ' cd_totdoc gets none.
            If IsBis() Then
                grvDocumenti.AddColumnBackColor("backcolor_cd_valsco")
                grvDocumenti.AddColumnBackColor("backcolor_cd_incsco")
                grvDocumenti.AddColumnBackColor("backcolor_cd_noincsco")
                grvDocumenti.AddColumnBackColor("backcolor_cd_valdoc")
                grvDocumenti.AddColumnBackColor("backcolor_cd_incdoc")
                grvDocumenti.AddColumnBackColor("backcolor_cd_noincdoc")
            End If

            ' grvDettDoc repeats grvDett's column layout under the tm1_/xx1_ prefixes, with the
            ' same masks, SerieMaxLen and the shared dtmov table, but with its own caption ids.
            grvDettDoc.NTSSetParam(oMenu, oApp.Tr(Me, 130269015196229750, "Dettaglio Documenti"))
            tm1_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597240968534, "Anno"), "0", 4, 0, 9999)
            tm1_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129490597241124654, "Serie"), SerieMaxLen, True)
            tm1_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597241540763, "Num."), "0", 9, 0, 999999999)
            tm1_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129490597241437816, "Tipo"), dtmov, "val", "cod")
            xx1_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490597241599369, "Importo"), oApp.FormatImporti, 15)
            tm1_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129727375928538440, "Importo"), oApp.FormatImporti, 15)
            xx1_incassato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129490834906141592, "Incassato"), oApp.FormatImporti, 15)
            tm1_codpaga2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615261294616944, "Cod. pagamento"), "0", 4, 0, 9999)
            xx1_codpaga2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265373773162, "Descr. pagamento"), 0, True)
            tm1_pagato2valu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615262394929380, "Valuta"), "0", 4, 0, 9999)
            xx1_desvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265395055598, "Descr. Valuta"), 0, True)
            tm1_pagato2v.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395291816, "Pagato in valuta"), oApp.FormatImporti, 15)
            tm1_pagato2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395396034, "Pagato"), oApp.FormatImporti, 15)
            tm1_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395554252, "Cod. pagamento 2"), "0", 4, 0, 9999)
            xx1_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129615265395712470, "Descr. pagamento 2"), 0, True)
            tm1_pagato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265395866188, "Pagato 2"), oApp.FormatImporti, 15)
            tm1_resto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129615265396022976, "Resto"), oApp.FormatImporti, 15)
            ' Mirrors the grvDett block: two backcolor names for the tm1_/xx1_ columns, gated by
            ' IsBis().
            If IsBis() Then
                grvDettDoc.AddColumnBackColor("backcolor_xx1_incassato")
                grvDettDoc.AddColumnBackColor("backcolor_xx1_noincassato")
            End If

            ' None of the four grids accepts insert, update or delete from the user, so every row
            ' shown comes from code.
            grvChic.NTSAllowDelete = False
            grvChic.NTSAllowUpdate = False
            grvChic.NTSAllowInsert = False

            grvDett.NTSAllowDelete = False
            grvDett.NTSAllowUpdate = False
            grvDett.NTSAllowInsert = False

            ' grvDocumenti and grvDettDoc are also disabled here, unlike grvChic and grvDett; any
            ' use of them needs Enabled set to True at some later point.
            grvDocumenti.NTSAllowDelete = False
            grvDocumenti.NTSAllowUpdate = False
            grvDocumenti.NTSAllowInsert = False
            grvDocumenti.Enabled = False

            grvDettDoc.NTSAllowDelete = False
            grvDettDoc.NTSAllowUpdate = False
            grvDettDoc.NTSAllowInsert = False
            grvDettDoc.Enabled = False



            ' The script hook runs after all standard settings are applied and before the closing
            ' bracket, so a script sees fully configured controls and can still change them;
            ' Nothing is passed as its argument.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Any exception outside image loading, including one raised by the script, ends the
            ' remaining setup here. It is passed to GestError together with the application's
            ' error-info setting, its log file and True.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


        ' Closing half of the bracket opened at the start with False.
        InitControlsBeginEndInit(Me, True)
    End Sub


End Class
