' Turns the order currently shown on the form into a new note document, building the note header
' from the form's fields and then optionally printing it. CreaNota reserves a MOTRANS table
' instance id and has oCleGsor write rows under that id. It then loads and initialises a CLEORGNNO
' entity, fills the shared dttGnno table with one header row, and passes that table to the entity.
' The same id goes into the row's liimotrans column and is released in Finally on every exit path.
' The function returns True only when all steps complete; an early check failure or any exception
' gives False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__CFG
Imports SytaVan.CLE__BASE_MAPDATA
Imports SytaVan.CLE__FORM
Imports SytaVan.CLE__FORM_S

Imports SytaVan.CLEORGNNO
Imports SytaVan.CLEMGDOCU
Imports SytaVan.CLEORGSOR
Imports SytaVan.CLEXXFILT
Imports SytaVan.CLE__MENU
Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL
    '
    '--- DICHIARAZIONE VARIABILI COMUNI A TUTTE LE PARTIAL CLASS ---
    '         Le variabili comuni DEVONO essere dichiarate QUI
    '         (sono comuni a tutte e tre le tabellone)
    '

    '--- Nota

    Public Overridable Function CreaNota(ByVal nStampa As Integer) As Boolean
        '
        Dim oCleGnno As CLEORGNNO = Nothing
        ' Starts at 0 so the Finally block has a value to pass to ResetTblInstId even if
        ' GetTblInstId throws before assigning it.
        Dim nIdTblInst As Integer = 0
        Try

            '30/07/2004 *** Nota
            dttGnno = New DataTable

            ' The instance id ties together three steps: ScriviMotransPerCreaNota writes under it,
            ' the header row carries it in liimotrans, and Finally releases it.
            nIdTblInst = oMenu.GetTblInstId("MOTRANS", False)

            '---Entity Cle_Gsor
            If Not oCleGsor.ScriviMotransPerCreaNota(nIdTblInst) Then
                ' Returning here still runs Finally, so the reserved MOTRANS id is released.
                Return False
            End If

            '*** Istanzio l'oggetto Documento;
            Dim sRetMsg As String = ""
            Dim oObject As Object = Nothing
            ' The entity is loaded by library and class name at run time; on failure sRetMsg
            ' carries the reason, which is shown between pipe characters in the error box.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", _
                                           "BEORGNNO", oObject, sRetMsg, False, "", "") Then
                'errore istanza
                oApp.MsgBoxErr(oApp.Tr(Me, 128697675491029481, "ERRORE in fase di creazione Entity:" & _
                                                               vbCrLf & "|" & sRetMsg & "|"))
                Return False
            End If
            ' If the loaded object is not a CLEORGNNO, the cast throws and the Catch block ends
            ' the function with False.
            oCleGnno = CType(oObject, CLEORGNNO)

            'Eventi da Intercettare
            AddHandler oCleGnno.RemoteEvent, AddressOf GestisciEventiEntity

            '---Entity Cle_Gnno
            If Not oCleGnno.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then
                ' A failed Init ends creation before any header data is built; the event handler
                ' added above is already attached.
                Return False
            End If

            'Declare datatable structure
            dttGnno.Columns.Add("conto", GetType(Integer))
            dttGnno.Columns.Add("tipork", GetType(String))
            dttGnno.Columns.Add("anno", GetType(String))
            dttGnno.Columns.Add("serie", GetType(String))
            dttGnno.Columns.Add("numord", GetType(Integer))
            dttGnno.Columns.Add("datord", GetType(Date))
            dttGnno.Columns.Add("riferim", GetType(String))
            dttGnno.Columns.Add("tipobf", GetType(Integer))
            dttGnno.Columns.Add("datcons", GetType(Date))
            dttGnno.Columns.Add("codpaga", GetType(Integer))
            dttGnno.Columns.Add("datapag", GetType(Date))
            dttGnno.Columns.Add("codagen", GetType(Integer))
            dttGnno.Columns.Add("listino", GetType(Integer))
            dttGnno.Columns.Add("controp", GetType(Integer))
            dttGnno.Columns.Add("scont1", GetType(Decimal))
            dttGnno.Columns.Add("scont2", GetType(Decimal))
            dttGnno.Columns.Add("scopag", GetType(Decimal))
            dttGnno.Columns.Add("magaz", GetType(Integer))
            dttGnno.Columns.Add("magaz2", GetType(Integer))
            dttGnno.Columns.Add("bolli", GetType(Decimal))
            dttGnno.Columns.Add("speinc", GetType(Decimal))
            dttGnno.Columns.Add("speacc", GetType(Decimal))
            dttGnno.Columns.Add("speaccv", GetType(Decimal))
            dttGnno.Columns.Add("valuta", GetType(Integer))
            dttGnno.Columns.Add("cambio", GetType(Decimal))
            dttGnno.Columns.Add("scorpo", GetType(String))
            dttGnno.Columns.Add("acuradi", GetType(String))
            dttGnno.Columns.Add("vettor", GetType(Integer))
            dttGnno.Columns.Add("caustra", GetType(Integer))
            dttGnno.Columns.Add("note", GetType(String))
            dttGnno.Columns.Add("porto", GetType(String))
            dttGnno.Columns.Add("coddest", GetType(Integer))
            dttGnno.Columns.Add("coddest2", GetType(Integer))
            dttGnno.Columns.Add("codese", GetType(Integer))
            dttGnno.Columns.Add("codagen2", GetType(Integer))
            dttGnno.Columns.Add("codaspe", GetType(Integer))
            dttGnno.Columns.Add("aspetto", GetType(String))
            dttGnno.Columns.Add("flspinc", GetType(String))
            dttGnno.Columns.Add("flboll", GetType(String))
            dttGnno.Columns.Add("pagato", GetType(Decimal))
            dttGnno.Columns.Add("abbuono", GetType(Decimal))
            dttGnno.Columns.Add("commeca", GetType(Integer))
            dttGnno.Columns.Add("subcommeca", GetType(String))
            dttGnno.Columns.Add("codcena", GetType(Integer))
            dttGnno.Columns.Add("coddivi", GetType(Integer))
            dttGnno.Columns.Add("codcli", GetType(Integer))
            dttGnno.Columns.Add("abi", GetType(Integer))
            dttGnno.Columns.Add("cab", GetType(Integer))
            dttGnno.Columns.Add("banc1", GetType(String))
            dttGnno.Columns.Add("banc2", GetType(String))
            dttGnno.Columns.Add("stampala", GetType(Boolean))
            dttGnno.Columns.Add("peveivainc", GetType(Integer))
            dttGnno.Columns.Add("tipostampa", GetType(Integer))
            dttGnno.Columns.Add("bolliv", GetType(Decimal))
            dttGnno.Columns.Add("speincv", GetType(Decimal))
            dttGnno.Columns.Add("pagatov", GetType(Decimal))
            dttGnno.Columns.Add("abbuonov", GetType(Decimal))
            dttGnno.Columns.Add("totomagv", GetType(Decimal))
            dttGnno.Columns.Add("speimb", GetType(Decimal))
            dttGnno.Columns.Add("speimbv", GetType(Decimal))
            dttGnno.Columns.Add("annotco", GetType(Decimal))
            dttGnno.Columns.Add("codstag", GetType(String))
            dttGnno.Columns.Add("liimotrans", GetType(String))

            ' The nota_* columns are declared but never set in this method, so they stay DBNull in
            ' the row handed to the entity.
            dttGnno.Columns.Add("nota_tipork", GetType(String))
            dttGnno.Columns.Add("nota_anno", GetType(String))
            dttGnno.Columns.Add("nota_serie", GetType(String))
            dttGnno.Columns.Add("nota_numdoc", GetType(Integer))

            'se crei la nota da GSTV con il tasto CREADOCU => ricordati che da il tipostampa = 0
            dttGnno.Columns.Add("cup", GetType(String))
            dttGnno.Columns.Add("cig", GetType(String))
            dttGnno.Columns.Add("riferimpa", GetType(String))
            ' The table was created a few lines above, so Clear and AcceptChanges act on an empty
            ' table, and the single row added next is in the Added state.
            dttGnno.Clear()
            'Add one row
            dttGnno.AcceptChanges()
            ' The table always holds exactly one row; both the fill below and the print check
            ' after creation read Rows(0).
            dttGnno.Rows.Add(dttGnno.NewRow)
            Dim rowT As DataRow
            rowT = dttGnno.Rows(0)

            'Fill Data
            rowT("conto") = CLN__STD.NTSCInt(edEt_conto.Text)
            ' The document type is always "R" here, whatever type the source order has.
            rowT("tipork") = "R"
            rowT("anno") = edAnnoDoc.Text
            rowT("serie") = edSerieDoc.Text
            ' The order number comes from the loaded TESTA header rather than a text box; if TESTA
            ' has no row, the indexer throws and the function returns False through Catch.
            rowT("numord") = CLN__STD.NTSCInt(dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc"))
            rowT("datord") = CLN__STD.NTSCDate(edet_datdoc.Text)
            rowT("riferim") = edEt_riferim.Text
            rowT("tipobf") = CLN__STD.NTSCInt(edEt_tipobf.Text)
            rowT("datcons") = CLN__STD.NTSCDate(edEt_datcons.Text)
            rowT("codpaga") = CLN__STD.NTSCInt(edEt_codpaga.Text)
            ' IIf evaluates both branches before choosing; when the text is not a date the column
            ' gets DBNull instead of a date.
            rowT("datapag") = IIf(IsDate(edEt_datapag.Text), CLN__STD.NTSCDate(edEt_datapag.Text).ToShortDateString(), DBNull.Value)
            rowT("codagen") = CLN__STD.NTSCInt(edEt_codagen.Text)
            rowT("listino") = CLN__STD.NTSCInt(edEt_listino.Text)
            rowT("controp") = CLN__STD.NTSCInt(edEt_controp.Text)
            rowT("scont1") = CLN__STD.NTSCDec(edEt_scont1.Text)
            rowT("scont2") = CLN__STD.NTSCDec(edEt_scont2.Text)
            rowT("scopag") = CLN__STD.NTSCDec(edEt_scopag.Text)
            rowT("magaz") = CLN__STD.NTSCInt(edEt_magaz.Text)
            rowT("magaz2") = CLN__STD.NTSCInt(edEt_magaz2.Text)
            rowT("bolli") = CLN__STD.NTSCDec(edEt_bolli.Text)
            rowT("speinc") = CLN__STD.NTSCDec(edEt_speinc.Text)
            rowT("speacc") = CLN__STD.NTSCDec(edEt_speacc.Text)
            rowT("speaccv") = CLN__STD.NTSCDec(edEt_speaccv.Text)
            rowT("valuta") = CLN__STD.NTSCInt(edEt_valuta.Text)
            rowT("cambio") = CLN__STD.NTSCDec(edEt_cambio.Text)
            rowT("scorpo") = IIf(ckEt_scorpo.Checked, "S", "N")
            ' This needs a selected value in the combo; with none, calling ToString throws and the
            ' Catch path returns False.
            rowT("acuradi") = cbEt_acuradi.SelectedValue.ToString
            rowT("vettor") = CLN__STD.NTSCInt(edEt_vettor.Text)
            rowT("caustra") = CLN__STD.NTSCInt(edEt_caustra.Text)
            rowT("note") = CLN__STD.NTSCStr(edEt_note.Text)
            rowT("porto") = CLN__STD.NTSCStr(edEt_porto.Text)
            rowT("coddest") = CLN__STD.NTSCInt(edEt_coddest.Text)
            rowT("coddest2") = CLN__STD.NTSCInt(edEt_coddest2.Text)
            rowT("codese") = CLN__STD.NTSCInt(edEt_codese.Text)
            ' The second agent is not copied from the form; it is always 0.
            rowT("codagen2") = 0
            rowT("codaspe") = CLN__STD.NTSCInt(edEt_codaspe.Text)
            rowT("aspetto") = edEt_aspetto.Text
            rowT("flspinc") = IIf(ckEt_flspinc.Checked, "S", "N").ToString
            rowT("flboll") = IIf(ckEt_flboll.Checked, "S", "N").ToString
            rowT("pagato") = CLN__STD.NTSCDec(edEt_pagato.Text)
            rowT("abbuono") = CLN__STD.NTSCDec(edEt_abbuono.Text)
            rowT("commeca") = 0 ' questi non servono e/o sono gestiti dal Documento => farà vedere i Dati Commessa che metterà in GnctCreateNota
            rowT("subcommeca") = " "
            rowT("codcena") = 0
            rowT("coddivi") = 0
            rowT("codcli") = 0
            rowT("abi") = CLN__STD.NTSCInt(edEt_abi.Text)
            rowT("cab") = CLN__STD.NTSCInt(edEt_cab.Text)
            rowT("banc1") = edEt_banc1.Text
            rowT("banc2") = edEt_banc2.Text
            ' Any mode other than -1 turns printing on; for example, nStampa = 0 gives stampala
            ' True and tipostampa 0, while nStampa = -1 gives False.
            rowT("stampala") = CBool(IIf(nStampa = -1, False, True))
            ' The value is read from the order entity, not from a form control.
            rowT("peveivainc") = oCleGsor.nPeveIvaInc
            rowT("tipostampa") = nStampa
            rowT("bolliv") = CLN__STD.NTSCDec(edEt_bolliv.Text)
            rowT("speincv") = CLN__STD.NTSCDec(edEt_speincv.Text)
            rowT("pagatov") = CLN__STD.NTSCDec(edEt_pagatov.Text)
            rowT("abbuonov") = CLN__STD.NTSCDec(edEt_abbuonov.Text)
            rowT("totomagv") = CLN__STD.NTSCDec(edEt_totomagv.Text)
            rowT("speimb") = CLN__STD.NTSCDec(edEt_speimb.Text)
            rowT("speimbv") = CLN__STD.NTSCDec(edEt_speimbv.Text)
            rowT("annotco") = 0
            rowT("codstag") = 0
            ' Stored as text so the note entity can find the MOTRANS rows written earlier under
            ' the same instance id.
            rowT("liimotrans") = nIdTblInst.ToString

            ' NTSCStr conversion is used for these three fields, and also for note and porto.
            rowT("cup") = CLN__STD.NTSCStr(edEt_cup.Text)
            rowT("cig") = CLN__STD.NTSCStr(edEt_cig.Text)
            rowT("riferimpa") = CLN__STD.NTSCStr(edEt_riferimpa.Text)
            '
            rowT = Nothing

            'faccio direttamente qua la nota come se fosse una cosa non nostra
            oCleGnno.CreaNotaDaImpCli(dttGnno)

            'stampo la nota
            If CBool(dttGnno.Rows(0)("stampala")) Then
                ' The same nStampa value passed to CreaNota is forwarded as the print mode.
                StampaNotaGnno(nStampa)
            End If

            ' True is reached only after creation has been called and any printing has run without
            ' an exception.
            Return True

        Catch ex As Exception
            ' The error is logged and reported through GestError; the Catch path has no Return, so
            ' the Boolean function returns its default, False.
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' This runs after every outcome, including the early returns and exceptions, so the
            ' MOTRANS instance id is always reset.
            oMenu.ResetTblInstId("MOTRANS", False, nIdTblInst)
        End Try
    End Function

End Class
