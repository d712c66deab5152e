' Drives a form that recalculates and updates up to eight list prices for one article. Load copies
' the caller's parameters into oCleRcpr and lets InizializzaCampi fill the article row and the
' starting values. Esegui then fills the form-level arrays dPrezzoNew, dPrezzoOld and dtDataOld,
' which are copied into the numbered fields 1 to 8. cmdRicalcola validates the edited rounding,
' percentages and base price and repeats Esegui, while cmdOk saves through AggiornaPrezzi and then
' recomputes. The button handlers rely on Load having filled oCleRcpr.dttArtico and the arrays.
' Each handler except cmdAnnulla catches its own exceptions and passes them to GestError.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Partial Public Class FRMMGRCPR
    Inherits FRM__CHIL

    'FUNZIONI MODULO---------------------------------------------------------------

    Public Overridable Sub InitControls()

        ' Opens the init bracket on the form; the matching call with True sits after the Try
        ' block, so it still runs when a parameter setup throws and the exception is logged.
        InitControlsBeginEndInit(Me, False)

        Try

            ' Each editor gets its caption through oApp.Tr, keyed by a fixed number with the
            ' Italian text as fallback, plus a display format: prices share FormatPrzUn,
            ' quantities share FormatImporti and the deviation uses FormatSconti.
            edPrezzoBase.NTSSetParam(oMenu, oApp.Tr(Me, 128578182280427786, "Prezzo Base"), oApp.FormatPrzUn)
            edUltimoCosto.NTSSetParam(oMenu, oApp.Tr(Me, 128578214055127303, "Ultimo Costo"), oApp.FormatPrzUn)
            edScostamento.NTSSetParam(oMenu, oApp.Tr(Me, 128578214341849723, "Scostamento"), oApp.FormatSconti)
            edDataEffetto.NTSSetParam(oMenu, oApp.Tr(Me, 128580987036258138, "Data Effetto"), False)
            edQuantIni.NTSSetParam(oMenu, oApp.Tr(Me, 128578214919825871, "Da quantità"), oApp.FormatImporti)
            edQuantFin.NTSSetParam(oMenu, oApp.Tr(Me, 128578215439520023, "A quantità"), oApp.FormatImporti)
            edRicMar.NTSSetParam(oMenu, oApp.Tr(Me, 128580991522440074, "Ricalcolo/Margine"), 0)
            edArrotondamento.NTSSetParam(oMenu, oApp.Tr(Me, 128578217597827908, "Arrotondamento"), "#,##0.0000")
            ' The two percentage editors take a six-decimal mask plus three extra numeric
            ' arguments (8, 0, 99999999) that no other editor here is given.
            edPerc1.NTSSetParam(oMenu, oApp.Tr(Me, 128578218501739943, "Percentuale Margine"), "#,##0.000000", 8, 0, 99999999)
            edPerc2.NTSSetParam(oMenu, oApp.Tr(Me, 128578218699241207, "Percentuale Ricarico"), "#,##0.000000", 8, 0, 99999999)
            edRelazioneListini.NTSSetParam(oMenu, oApp.Tr(Me, 128580991627795682, "Relazione Listini"), 0)
            edPrezzoNew1.NTSSetParam(oMenu, oApp.Tr(Me, 128578219412058269, "Nuovo Prezzo (Listino 1)"), oApp.FormatPrzUn)
            edPrezzoNew2.NTSSetParam(oMenu, oApp.Tr(Me, 128578219427839620, "Nuovo Prezzo (Listino 2)"), oApp.FormatPrzUn)
            edPrezzoNew3.NTSSetParam(oMenu, oApp.Tr(Me, 128578219472214904, "Nuovo Prezzo (Listino 3)"), oApp.FormatPrzUn)
            edPrezzoNew4.NTSSetParam(oMenu, oApp.Tr(Me, 128578219489246263, "Nuovo Prezzo (Listino 4)"), oApp.FormatPrzUn)
            edPrezzoNew5.NTSSetParam(oMenu, oApp.Tr(Me, 128578219506433873, "Nuovo Prezzo (Listino 5)"), oApp.FormatPrzUn)
            edPrezzoNew6.NTSSetParam(oMenu, oApp.Tr(Me, 128578219522527726, "Nuovo Prezzo (Listino 6)"), oApp.FormatPrzUn)
            edPrezzoNew7.NTSSetParam(oMenu, oApp.Tr(Me, 128578219541121595, "Nuovo Prezzo (Listino 7)"), oApp.FormatPrzUn)
            edPrezzoNew8.NTSSetParam(oMenu, oApp.Tr(Me, 128578219556121691, "Nuovo Prezzo (Listino 8)"), oApp.FormatPrzUn)
            edPrezzoOld1.NTSSetParam(oMenu, oApp.Tr(Me, 128578220164406834, "Vecchio Prezzo (Listino 1)"), oApp.FormatPrzUn)
            edPrezzoOld2.NTSSetParam(oMenu, oApp.Tr(Me, 128578220179563181, "Vecchio Prezzo (Listino 2)"), oApp.FormatPrzUn)
            edPrezzoOld3.NTSSetParam(oMenu, oApp.Tr(Me, 128578220194407026, "Vecchio Prezzo (Listino 3)"), oApp.FormatPrzUn)
            edPrezzoOld4.NTSSetParam(oMenu, oApp.Tr(Me, 128578220363626859, "Vecchio Prezzo (Listino 4)"), oApp.FormatPrzUn)
            edPrezzoOld5.NTSSetParam(oMenu, oApp.Tr(Me, 128578220380501967, "Vecchio Prezzo (Listino 5)"), oApp.FormatPrzUn)
            edPrezzoOld6.NTSSetParam(oMenu, oApp.Tr(Me, 128578220397689577, "Vecchio Prezzo (Listino 6)"), oApp.FormatPrzUn)
            edPrezzoOld7.NTSSetParam(oMenu, oApp.Tr(Me, 128578220413470928, "Vecchio Prezzo (Listino 7)"), oApp.FormatPrzUn)
            edPrezzoOld8.NTSSetParam(oMenu, oApp.Tr(Me, 128578220429877283, "Vecchio Prezzo (Listino 8)"), oApp.FormatPrzUn)

            ' ulteriori controlli specifici della form child
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' strErr is not read afterwards; reporting is left entirely to GestError, and the same
            ' pattern closes every handler below.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)


    End Sub

    ''' <summary>
    ''' Runs InitControls, maps the call parameters onto oCleRcpr, loads the article and its initial
    ''' values, computes the eight price lines, fills the fields and finally applies the control
    ''' rules. An exception at any step skips all the steps after it.
    ''' </summary>
    Public Overridable Sub FRMMGRCPR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer = 0
        Dim dMin As Decimal = 0
        Dim dQuantIni As Decimal = 0
        ' The upper quantity bound starts at 9999999999 and is handed to InizializzaCampi together
        ' with dQuantIni = 0 and dMin = 0, so these are the values shown if that call leaves them
        ' unchanged.
        Dim dQuantFin As Decimal = 9999999999D
        Dim strItemsListini As String = ""

        Try
            InitControls()
            ' Forces the call parameters onto the current company before any of them is read.
            oCallParams.Ditta = DittaCorrente

            ' dPar1..dPar5 and strPar1..strPar4 map positionally onto the oCleRcpr input fields
            ' through the NTSC conversion helpers, so a caller must pass them in exactly this
            ' order.
            oCleRcpr.lContoIn = NTSCInt(oCallParams.dPar1)
            oCleRcpr.nValutaIn = NTSCInt(oCallParams.dPar2)
            oCleRcpr.nFaseIn = NTSCInt(oCallParams.dPar3)
            oCleRcpr.dQuantIn = NTSCDec(oCallParams.dPar4)
            oCleRcpr.dPrezzoBase = NTSCDec(oCallParams.dPar5)
            oCleRcpr.strCodartIn = oCallParams.strPar1
            oCleRcpr.dtDatordIn = NTSCDate(oCallParams.strPar2)
            oCleRcpr.strUnmisIn = oCallParams.strPar3
            oCleRcpr.strFlprznetIn = oCallParams.strPar4

            ' InizializzaCampi is given dttArtico and the local variables that are displayed next.
            ' The lines below read Rows(0), so an article with no row raises an exception that
            ' GestError handles, and the rest of Load is skipped.
            oCleRcpr.InizializzaCampi(DittaCorrente, oCleRcpr.strCodartIn, True, oCleRcpr.dttArtico, strItemsListini, dMin, dQuantIni, dQuantFin, dPrezzoNew, dPrezzoOld, dtDataOld)

            edCodart.Text = oCleRcpr.dttArtico.Rows(0).Item("ar_codart").ToString
            lbDescodart.Text = oCleRcpr.dttArtico.Rows(0).Item("ar_descr").ToString()

            edPrezzoBase.Text = oCleRcpr.dPrezzoBase.ToString
            edUltimoCosto.Text = dMin.ToString
            edDataEffetto.Text = oCleRcpr.dtDatordIn.ToString
            edQuantIni.Text = dQuantIni.ToString
            edQuantFin.Text = dQuantFin.ToString
            ' Any ar_flricmar other than "R", including an empty value, shows "Margine";
            ' cmdRicalcola compares this exact text to decide whether the 100 per cent margin
            ' check applies.
            edRicMar.Text = IIf(oCleRcpr.dttArtico.Rows(0).Item("ar_flricmar").ToString = "R", "Ricarico", "Margine").ToString

            ' Rounding starts from the IntSetNum conversion of "0,01"; cmdRicalcola restores this
            ' same default whenever the field holds zero.
            edArrotondamento.Text = IntSetNum("0,01")
            ' Both percentages come straight from ar_ricar1 and ar_ricar2 of the article row, and
            ' are parsed back from the field text each time Esegui is called.
            edPerc1.Text = oCleRcpr.dttArtico.Rows(0).Item("ar_ricar1").ToString
            edPerc2.Text = oCleRcpr.dttArtico.Rows(0).Item("ar_ricar2").ToString

            edRelazioneListini.Text = strItemsListini

            ' First computation: Esegui receives the percentages and rounding as currently shown
            ' in the fields and fills the three arrays. Only indexes 1 to 8 are ever displayed.
            oCleRcpr.Esegui(DittaCorrente, oCleRcpr.strCodartIn, oCleRcpr.dttArtico, NTSCDec(edPerc1.Text), NTSCDec(edPerc2.Text), NTSCDec(edArrotondamento.Text), dPrezzoNew, dPrezzoOld, dtDataOld)

            edPrezzoNew1.Text = dPrezzoNew(1).ToString
            edPrezzoNew2.Text = dPrezzoNew(2).ToString
            edPrezzoNew3.Text = dPrezzoNew(3).ToString
            edPrezzoNew4.Text = dPrezzoNew(4).ToString
            edPrezzoNew5.Text = dPrezzoNew(5).ToString
            edPrezzoNew6.Text = dPrezzoNew(6).ToString
            edPrezzoNew7.Text = dPrezzoNew(7).ToString
            edPrezzoNew8.Text = dPrezzoNew(8).ToString

            edPrezzoOld1.Text = dPrezzoOld(1).ToString
            edPrezzoOld2.Text = dPrezzoOld(2).ToString
            edPrezzoOld3.Text = dPrezzoOld(3).ToString
            edPrezzoOld4.Text = dPrezzoOld(4).ToString
            edPrezzoOld5.Text = dPrezzoOld(5).ToString
            edPrezzoOld6.Text = dPrezzoOld(6).ToString
            edPrezzoOld7.Text = dPrezzoOld(7).ToString
            edPrezzoOld8.Text = dPrezzoOld(8).ToString

            ' Previous dates are shown with the plain DateTime ToString of each dtDataOld element,
            ' with no format applied.
            edDataPrec1.Text = dtDataOld(1).ToString
            edDataPrec2.Text = dtDataOld(2).ToString
            edDataPrec3.Text = dtDataOld(3).ToString
            edDataPrec4.Text = dtDataOld(4).ToString
            edDataPrec5.Text = dtDataOld(5).ToString
            edDataPrec6.Text = dtDataOld(6).ToString
            edDataPrec7.Text = dtDataOld(7).ToString
            edDataPrec8.Text = dtDataOld(8).ToString

            ' A computed price of zero disables its field, while a non-zero price is passed to
            ' GctlSetVisEnab with False instead. The same eight blocks are repeated in
            ' cmdRicalcola and must be kept in step; cmdOk refreshes the values without repeating
            ' them.
            If dPrezzoNew(1) = 0 Then
                edPrezzoNew1.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew1, False)
            End If

            If dPrezzoNew(2) = 0 Then
                edPrezzoNew2.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew2, False)
            End If

            If dPrezzoNew(3) = 0 Then
                edPrezzoNew3.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew3, False)
            End If

            If dPrezzoNew(4) = 0 Then
                edPrezzoNew4.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew4, False)
            End If

            If dPrezzoNew(5) = 0 Then
                edPrezzoNew5.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew5, False)
            End If

            If dPrezzoNew(6) = 0 Then
                edPrezzoNew6.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew6, False)
            End If

            If dPrezzoNew(7) = 0 Then
                edPrezzoNew7.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew7, False)
            End If

            If dPrezzoNew(8) = 0 Then
                edPrezzoNew8.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew8, False)
            End If

            'Scostamento
            CalcolaScostamento()

            'Altre proprietà dell'articolo
            oCleRcpr.dPerqta = NTSCDec(oCleRcpr.dttArtico.Rows(0).Item("ar_perqta").ToString)
            ' dPerqta and strUnmis are set only after the first Esegui call, so that call ran
            ' before these fields held this article's values.
            oCleRcpr.strUnmis = oCleRcpr.dttArtico.Rows(0).Item("ar_unmis").ToString

            'Setta le proprieta' su tutti i controlli
            GctlSetRoules()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the deviation whenever the base price field is validated. oCleRcpr.dPrezzoBase is
    ''' copied from the field only in cmdRicalcola, so the new prices stay as they are until
    ''' Ricalcola is pressed.
    ''' </summary>
    Public Overridable Sub edPrezzoBase_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPrezzoBase.Validated

        Try

            CalcolaScostamento()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Validates rounding and, in margin mode, the pair of percentages. It then copies the edited
    ''' base price into oCleRcpr and reruns Esegui, rewriting all 24 price and date fields and the
    ''' enable state.
    ''' </summary>
    Public Overridable Sub cmdRicalcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicalcola.Click

        Dim msg As String = ""

        Try


            ' A zero rounding step is refused: the field is reset to the default and nothing is
            ' recalculated. The message names the field by embedding lbArrotondamento's caption in
            ' the text passed to oApp.Tr.
            If NTSCDec(edArrotondamento.Text) = 0 Then
                edArrotondamento.Text = IntSetNum("0,01")
                msg = "Attenzione!" & vbCrLf &
                      "Il valore indicato nel campo '|" & lbArrotondamento.Text & "|'" &
                      " deve essere diverso da zero."
                oApp.MsgBoxErr(oApp.Tr(Me, 129496046529560547, msg))
                Exit Sub
            End If

            ' Only in margin mode is the sum checked, and only for an exact total of 100: 40 + 60
            ' is refused, while 40 + 59.5 or 50 + 60 go through to Esegui. In ricarico mode any
            ' pair is accepted.
            If edRicMar.Text = "Margine" Then
                If NTSCDec(edPerc1.Text) + NTSCDec(edPerc2.Text) = 100 Then
                    msg = "Attenzione!" & vbCrLf &
                          "La somma delle 2 percentuali di 'Margine' non può essere uguale a 100."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128581041205998071, msg))
                    Exit Sub
                End If
            End If

            ' Load sets dPrezzoBase from the caller's dPar5, and this line is the only place in
            ' the form that replaces it with the edited field value.
            oCleRcpr.dPrezzoBase = NTSCDec(edPrezzoBase.Text)
            oCleRcpr.Esegui(DittaCorrente, oCleRcpr.strCodartIn, oCleRcpr.dttArtico, NTSCDec(edPerc1.Text), NTSCDec(edPerc2.Text), NTSCDec(edArrotondamento.Text), dPrezzoNew, dPrezzoOld, dtDataOld)

            edPrezzoNew1.Text = dPrezzoNew(1).ToString
            edPrezzoNew2.Text = dPrezzoNew(2).ToString
            edPrezzoNew3.Text = dPrezzoNew(3).ToString
            edPrezzoNew4.Text = dPrezzoNew(4).ToString
            edPrezzoNew5.Text = dPrezzoNew(5).ToString
            edPrezzoNew6.Text = dPrezzoNew(6).ToString
            edPrezzoNew7.Text = dPrezzoNew(7).ToString
            edPrezzoNew8.Text = dPrezzoNew(8).ToString

            edPrezzoOld1.Text = dPrezzoOld(1).ToString
            edPrezzoOld2.Text = dPrezzoOld(2).ToString
            edPrezzoOld3.Text = dPrezzoOld(3).ToString
            edPrezzoOld4.Text = dPrezzoOld(4).ToString
            edPrezzoOld5.Text = dPrezzoOld(5).ToString
            edPrezzoOld6.Text = dPrezzoOld(6).ToString
            edPrezzoOld7.Text = dPrezzoOld(7).ToString
            edPrezzoOld8.Text = dPrezzoOld(8).ToString

            edDataPrec1.Text = dtDataOld(1).ToString
            edDataPrec2.Text = dtDataOld(2).ToString
            edDataPrec3.Text = dtDataOld(3).ToString
            edDataPrec4.Text = dtDataOld(4).ToString
            edDataPrec5.Text = dtDataOld(5).ToString
            edDataPrec6.Text = dtDataOld(6).ToString
            edDataPrec7.Text = dtDataOld(7).ToString
            edDataPrec8.Text = dtDataOld(8).ToString

            If dPrezzoNew(1) = 0 Then
                edPrezzoNew1.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew1, False)
            End If

            If dPrezzoNew(2) = 0 Then
                edPrezzoNew2.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew2, False)
            End If

            If dPrezzoNew(3) = 0 Then
                edPrezzoNew3.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew3, False)
            End If

            If dPrezzoNew(4) = 0 Then
                edPrezzoNew4.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew4, False)
            End If

            If dPrezzoNew(5) = 0 Then
                edPrezzoNew5.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew5, False)
            End If

            If dPrezzoNew(6) = 0 Then
                edPrezzoNew6.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew6, False)
            End If

            If dPrezzoNew(7) = 0 Then
                edPrezzoNew7.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew7, False)
            End If

            If dPrezzoNew(8) = 0 Then
                edPrezzoNew8.Enabled = False
            Else
                GctlSetVisEnab(edPrezzoNew8, False)
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' CaricaArrayDaTxt must run first, because AggiornaPrezzi is handed dPrezzoNewTxt rather than
    ''' dPrezzoNew, along with the quantity range and effective date read back from their fields.
    ''' Unlike cmdRicalcola, this handler checks neither rounding nor margin percentages and does
    ''' not touch the enable state. The form stays open.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim m As Integer = 0

        Try

            CaricaArrayDaTxt()
            oCleRcpr.AggiornaPrezzi(DittaCorrente, oCleRcpr.dttArtico, NTSCDec(edQuantIni.Text), NTSCDec(edQuantFin.Text), NTSCDate(edDataEffetto.Text), dPrezzoNewTxt)
            ' Rerunning Esegui after AggiornaPrezzi refreshes the three arrays with the same
            ' percentages and rounding, and the fields below are then rewritten from them.
            oCleRcpr.Esegui(DittaCorrente, oCleRcpr.strCodartIn, oCleRcpr.dttArtico, NTSCDec(edPerc1.Text), NTSCDec(edPerc2.Text), NTSCDec(edArrotondamento.Text), dPrezzoNew, dPrezzoOld, dtDataOld)

            edPrezzoNew1.Text = dPrezzoNew(1).ToString
            edPrezzoNew2.Text = dPrezzoNew(2).ToString
            edPrezzoNew3.Text = dPrezzoNew(3).ToString
            edPrezzoNew4.Text = dPrezzoNew(4).ToString
            edPrezzoNew5.Text = dPrezzoNew(5).ToString
            edPrezzoNew6.Text = dPrezzoNew(6).ToString
            edPrezzoNew7.Text = dPrezzoNew(7).ToString
            edPrezzoNew8.Text = dPrezzoNew(8).ToString

            edPrezzoOld1.Text = dPrezzoOld(1).ToString
            edPrezzoOld2.Text = dPrezzoOld(2).ToString
            edPrezzoOld3.Text = dPrezzoOld(3).ToString
            edPrezzoOld4.Text = dPrezzoOld(4).ToString
            edPrezzoOld5.Text = dPrezzoOld(5).ToString
            edPrezzoOld6.Text = dPrezzoOld(6).ToString
            edPrezzoOld7.Text = dPrezzoOld(7).ToString
            edPrezzoOld8.Text = dPrezzoOld(8).ToString

            edDataPrec1.Text = dtDataOld(1).ToString
            edDataPrec2.Text = dtDataOld(2).ToString
            edDataPrec3.Text = dtDataOld(3).ToString
            edDataPrec4.Text = dtDataOld(4).ToString
            edDataPrec5.Text = dtDataOld(5).ToString
            edDataPrec6.Text = dtDataOld(6).ToString
            edDataPrec7.Text = dtDataOld(7).ToString
            edDataPrec8.Text = dtDataOld(8).ToString

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form without calling AggiornaPrezzi, so values computed or edited since the last
    ''' OK are not passed on.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Me.Close()

    End Sub
End Class
