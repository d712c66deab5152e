' Partial form class that handles the document-entry commands and the events of the account and
' article fields, working on the document held by oCleGsre. Header data is always row 0 of
' oCleGsre.dttEt (or of the TESTA table of dsGsre), and line data is the current row of grvRighe.
' Child forms are opened with oMenu.RunChild and exchange values through a CLE__CLDP object:
' fields are set before the call and read back once it returns. Several commands call
' ValidaLastControl or RecordSalva before reading the tables. Every handler sends exceptions to
' GestError instead of letting them propagate.
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " cmdCreaDest "
    Public Overridable Sub cmdCreaDest()
        Dim TipoOp As String = ""
        Dim lnk_parametri As New CLE__CLDP
        Try
            ValidaLastControl()
            ' For account 1234 the open command becomes "APRI;C;1234"; if dttClie has no rows,
            ' Rows(0) throws and the error goes to GestError.
            TipoOp = "APRI;C;" & NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto"))
            lnk_parametri.strPar1 = "NUOVA_DESTINAZIONE"   ' Può essere inizializzato con tel, indirizzo, cap, ecc..
            oMenu.RunChild("SytaVan", "FRMRECLIE", "", DittaCorrente, "", "BNRECLIE", lnk_parametri, TipoOp, True, True)
            ' Only a positive dPar5 set by the child form is written, and it goes into et_conto;
            ' zero or a negative value leaves the header unchanged.
            If NTSCInt(lnk_parametri.dPar5) > 0 Then oCleGsre.dttEt.Rows(0).Item("et_conto") = NTSCInt(lnk_parametri.dPar5)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdSelTerm "
    ''' <summary>
    ''' Imports document lines from a terminal file whose settings come from the "Terminale" setting
    ''' of BSVEBOLL, split on '|' into positional fields.
    ''' </summary>
    Public Overridable Sub cmdSelTerm()
        Dim dttArtico As New DataTable
        Try
            Dim DirPath As String = ""
            Dim File As String = ""
            ' Stops before importing if article "D" cannot be found, since the import needs that
            ' descriptive article.
            oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "")
            If dttArtico.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
                Exit Sub
            End If
            Dim arrSettingCli() As String = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "Terminale", ".", "Import01", "", " ", "").Split("|"c)
            ' A setting with no '|' (one field or empty) is replaced by this default; its field 3
            ' is "C:\?" and its field 9 is "0", so CBool gives False and the log opens only if
            ' errors were counted.
            If arrSettingCli.Length <= 1 Then arrSettingCli = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|"c)
            oCleGsre.SeparatePathAndFileName(arrSettingCli(3), DirPath, File)
            ' A file part starting with '?' means "ask the user"; the text after the '?' is
            ' offered as the initial file name.
            If Strings.Left(File, 1) = "?" Then ' Seleziono il file
                Dim wOf As New NTSOpenFileDialog
                wOf.Multiselect = False
                wOf.ShowHelp = False
                wOf.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
                wOf.DefaultExt = "TXT"
                wOf.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                wOf.InitialDirectory = DirPath
                wOf.FileName = Mid(File, 2)
                wOf.ShowDialog()
                ' Only a non-empty FileName replaces field 3; the dialog result is not checked, so
                ' whatever FileName holds after closing is used.
                If wOf.FileName <> "" Then arrSettingCli(3) = wOf.FileName
                wOf.Dispose()
                wOf = Nothing
            End If
            oCleGsre.ImportaRighe(arrSettingCli, "BSVEBOLL")
            ' Field 9 must convert with CBool (for example "0", "1", "True"); any other text
            ' throws and is handled by GestError after the import has already run.
            If CBool(arrSettingCli(9)) Or oCleGsre.nCountLog <> 0 Then NTSProcessStart("notepad", oCleGsre.LogFileName)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdSelDaLista "
    Public Overridable Sub cmdSelDaLista()
        Dim lnkParam As New CLE__CLDP
        Try
            ' The warehouse of the header is passed in dPar1, and dPar2 is reset to 0 so that a
            ' non-zero value after the call means a list was chosen.
            lnkParam.dPar1 = NTSCInt(dsGsre.Tables("TESTA").Rows(0).Item("et_magaz"))
            lnkParam.dPar2 = 0
            oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", lnkParam, "", True, True)
            ' The chosen list number and the child form's bPar1 flag are passed on; a dPar2 still
            ' at 0 means nothing is imported.
            If lnkParam.dPar2 <> 0 Then oCleGsre.ImportaDaLista(NTSCInt(lnkParam.dPar2), lnkParam.bPar1)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdRettifica "
    ''' <summary>
    ''' Asks for a new document total and passes it to RettificaTotdoc; the current line is saved
    ''' first, and a failed save ends the command.
    ''' </summary>
    Public Overridable Sub cmdRettifica()
        Dim TipoDiv As Integer = 0
        Dim TotExista As Decimal = 0
        Dim TotDiventi As Decimal = 0
        Dim wFrm As FRMVERTTD = Nothing
        Try
            ValidaLastControl()
            If Not oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow()) Then Exit Sub
            ' Although named TotDiventi, this holds the current total from et_totdoc and is the
            ' base for every option below.
            TotDiventi = NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_totdoc"))
            wFrm = NTSNewFormModal("FRMVERTTD")
            wFrm.Init(oMenu, Nothing, DittaCorrente, Nothing)
            wFrm.oCleGsre = oCleGsre
            wFrm.lbAttuale.Text = oApp.Tr(Me, 128687238887656250, "Totale documento |" & CStr(TotDiventi) & "|")
            wFrm.ShowDialog()
            ' Leaving here without confirmation still disposes the form in the Finally block,
            ' because wFrm has not been cleared yet.
            If wFrm.bOk = False Then Exit Sub
            If wFrm.opDiventi.Checked = True Then
                TipoDiv = 0
                ' Option 0 takes the typed total as the target.
                TotExista = NTSCDec(wFrm.edDiventi.Text)
            End If
            If wFrm.opDiminuiscaDel.Checked = True Then
                TipoDiv = 1
                ' Option 1 reduces by a percentage: with a total of 200 and 10 typed, the target
                ' is 200 - 20 = 180, then rounded to the decimals returned by TrovaNdec(0).
                TotExista = TotDiventi - (TotDiventi * (NTSCDec(wFrm.edDiminuiscaDel.Text) / 100))
                TotExista = ArrDbl(TotExista, oMenu.TrovaNdec(0))
            End If
            If wFrm.opDiminuiscaDi.Checked = True Then
                TipoDiv = 2
                ' Option 2 subtracts a fixed amount without rounding: 200 minus 15 gives 185.
                TotExista = TotDiventi - NTSCDec(wFrm.edDiminuiscaDi.Text)
            End If
            If Not IsNothing(wFrm) Then wFrm.Dispose()
            ' Clearing wFrm after disposing it keeps the Finally block from disposing it a second
            ' time.
            wFrm = Nothing
            ' A target of 0, whether typed, computed or because no option was checked, leaves the
            ' document unchanged.
            If TotExista = 0 Then Exit Sub
            oCleGsre.RettificaTotdoc(TotExista)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not IsNothing(wFrm) Then wFrm.Dispose()
        End Try
    End Sub
#End Region
#Region " cmdSalvaCondPart "
    ''' <summary>
    ''' Opens the special-conditions form for the current grid line, passing a one-row table built
    ''' from header and line values.
    ''' </summary>
    Public Overridable Sub cmdSalvaCondPart()
        Dim lnk_parametri As New CLE__CLDP
        Dim dttView As New DataTable
        Dim dttAppl As New DataTable
        Dim Lavo As Integer = 0
        ' Neither i nor the value of Lavo changes, so codlavo is always sent as 0.
        Dim i As DataRow() = Nothing
        Dim c As Decimal = 0
        Try
            If oCleGsre.LeggiPers("RetailCondizioniParticolari", dttAppl) Then
                ' Exits silently only when the setting is read and its first row holds 0; if the
                ' read fails or returns no rows, the command goes ahead.
                If dttAppl.Rows.Count > 0 AndAlso NTSCInt(dttAppl.Rows(0)("val")) = 0 Then Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776116025474000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Exit Sub
            End If
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
                Exit Sub
            End If
            ' Lines whose price refers to a unit other than the main one (ec_umprz "S") are
            ' refused.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115682184000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbNewLine & "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If
            ValidaLastControl()
            ' The 24 columns added here form the layout the child form receives through ctlPar1;
            ' names and types have to match what it reads.
            dttView.Columns.Add("conto", GetType(Integer))
            dttView.Columns.Add("coddest", GetType(Integer))
            dttView.Columns.Add("valuta", GetType(Integer))
            dttView.Columns.Add("agente", GetType(Integer))
            dttView.Columns.Add("agente2", GetType(Integer))
            dttView.Columns.Add("datdoc", GetType(String))
            dttView.Columns.Add("codart", GetType(String))
            dttView.Columns.Add("fase", GetType(Integer))
            dttView.Columns.Add("quant", GetType(Decimal))
            dttView.Columns.Add("prezzo", GetType(Decimal))
            dttView.Columns.Add("prezvalc", GetType(Decimal))
            dttView.Columns.Add("prznet", GetType(String))
            dttView.Columns.Add("perqta", GetType(Integer))
            dttView.Columns.Add("ump", GetType(String))
            dttView.Columns.Add("scont1", GetType(Decimal))
            dttView.Columns.Add("scont2", GetType(Decimal))
            dttView.Columns.Add("scont3", GetType(Decimal))
            dttView.Columns.Add("scont4", GetType(Decimal))
            dttView.Columns.Add("scont5", GetType(Decimal))
            dttView.Columns.Add("scont6", GetType(Decimal))
            dttView.Columns.Add("provv", GetType(Decimal))
            dttView.Columns.Add("provv2", GetType(Decimal))
            dttView.Columns.Add("codlavo", GetType(Integer))
            dttView.Columns.Add("codtpro", GetType(Integer))
            ' When the header has et_scorpo "S", the VAT-inclusive price ec_preziva is sent;
            ' otherwise the plain ec_prezzo is used.
            If NTSCStr(dsGsre.Tables("TESTA").Rows(0).Item("et_scorpo")) = "S" Then
                c = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_preziva"))
            Else
                c = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezzo"))
            End If
            dttView.Rows.Add(dttView.NewRow)
            With dttView.Rows(0)
                .Item("conto") = NTSCInt(edEt_conto.Text)
                .Item("coddest") = NTSCInt(edEt_coddest.Text)
                .Item("valuta") = 0
                .Item("agente") = NTSCInt(dsGsre.Tables("TESTA").Rows(0).Item("et_codagen"))
                .Item("agente2") = NTSCInt(dsGsre.Tables("TESTA").Rows(0).Item("et_codagen2"))
                ' The document date is sent as a short-date string, so its format follows the
                ' current culture.
                .Item("datdoc") = NTSCDate(dsGsre.Tables("TESTA").Rows(0).Item("et_datcom")).ToShortDateString
                .Item("codart") = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart"))
                .Item("fase") = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
                .Item("quant") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant"))
                .Item("prezzo") = c
                .Item("prezvalc") = 0
                .Item("prznet") = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_flprznet"))
                .Item("perqta") = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_perqta"))
                .Item("ump") = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_ump"))
                .Item("scont1") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont1"))
                .Item("scont2") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont2"))
                .Item("scont3") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont3"))
                .Item("scont4") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont4"))
                .Item("scont5") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont5"))
                .Item("scont6") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont6"))
                .Item("provv") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_provv"))
                .Item("provv2") = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_provv2"))
                .Item("codlavo") = Lavo
                .Item("codtpro") = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codtpro"))
            End With
            ' AcceptChanges marks the new row as unchanged before the table is handed over.
            dttView.AcceptChanges()
            lnk_parametri.Ditta = DittaCorrente
            lnk_parametri.strNomProg = "BNVEBOLL"
            lnk_parametri.ctlPar1 = dttView
            lnk_parametri.bPar1 = False
            oMenu.RunChild("SytaVan", "FRMVECOPA", "", DittaCorrente, "", "BNVECOPA", lnk_parametri, "", True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdGenNumComm "
    ''' <summary>
    ''' Generates a number, chosen by which control has focus: the grid with a current row gets a
    ''' line-level number, and the header account field gets a header-level one.
    ''' </summary>
    Public Overridable Sub cmdGenNumComm()
        Dim subcommeca As String = " "
        Dim commesaR As String = ""
        Dim esito As String = ""
        Try
            If grRighe.Focused And Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                Dim riga As DataRow = grvRighe.NTSGetCurrentDataRow()
                ' Line level passes ec_riga and the line's article, description, internal
                ' description and notes; the header identifiers come from row 0 of dttEt.
                grvRighe.NTSGetCurrentDataRow("ec_commeca") = CType(oCleGsre.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, _
                                                                        oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString(), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_anno")), _
                                                                        oCleGsre.dttEt.Rows(0).Item("et_serie").ToString(), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_numcom")), _
                                                                        NTSCInt(riga("ec_riga")), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto")), _
                                                                        NTSCStr(riga("ec_codart")), _
                                                                        NTSCStr(riga("ec_descr")), _
                                                                        NTSCStr(riga("ec_desint")), _
                                                                        NTSCStr(riga("ec_note")), _
                                                                        NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString(), _
                                                                        subcommeca, _
                                                                        "O", "", esito)

                ' subcommeca and esito are read back after GeneraNumCommeca as outputs, which is
                ' why they are declared in advance.
                grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = subcommeca

                ' A non-empty esito is shown as an error, but the returned number has already been
                ' stored in the row.
                If esito <> "" Then oApp.MsgBoxErr(esito)
            ElseIf edEt_conto.Focused Then
                ' Header level passes line number 0 and blank line fields; besides the number,
                ' commesaR is read back and stored in xx_commeca.
                oCleGsre.dttEt.Rows(0).Item("et_commeca") = CType(oCleGsre.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, _
                                                                        oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString(), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_anno")), _
                                                                        oCleGsre.dttEt.Rows(0).Item("et_serie").ToString(), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_numcom")), _
                                                                        0, _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")), _
                                                                        NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto")), _
                                                                        " ", _
                                                                        " ", _
                                                                        " ", _
                                                                        " ", _
                                                                        NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString(), _
                                                                        subcommeca, _
                                                                        "O", commesaR, esito).ToString()

                oCleGsre.dttEt.Rows(0).Item("xx_commeca") = commesaR
                oCleGsre.dttEt.Rows(0).Item("et_subcommeca") = subcommeca

                If esito <> "" Then oApp.MsgBoxErr(esito)
            Else
                ' Reached when neither the grid nor the account field has focus, so nothing is
                ' generated.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128552466709324500, "Posizionarsi su una riga di griglia con articolo impostato " & _
                                "o nel campo 'Conto' della testata del documento"))
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdSchedaCliente "
    Public Overridable Sub cmdSchedaCliente()
        Dim lnkParams As New CLE__CLDP
        Try
            ' The account is taken from the field's text, so an empty or non-numeric entry is
            ' passed as 0.
            lnkParams.dPar1 = NTSCInt(edEt_conto.Text)
            oMenu.RunChild("SytaVan", "FRMRESCCL", "", DittaCorrente, "", "BNRESCCL", lnkParams, "", True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " cmdGiftCard "
    Public Overridable Sub cmdGiftCard()
        Try
            ' The gift card form is opened with no parameter object.
            oMenu.RunChild("SytaVan", "FRMREMOVG", "", DittaCorrente, "", "BNREMOVG", Nothing, "", True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " BS__ET_CUAL "
    ''' <summary>
    ''' Treats the typed text first as a prepaid card and otherwise as an account code; e.Cancel is
    ''' never set, so focus can always leave the field.
    ''' </summary>
    Public Overridable Sub edEt_conto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles edEt_conto.Validating
        Dim wTessera As Boolean
        Dim dttTmp As DataTable = Nothing
        Dim int As Integer
        ' Normale validazione del conto cliente
        Try
            ' dttTmp starts as Nothing and must be filled by these calls, since the valid-card
            ' branch reads its row 0.
            wTessera = oCleGsre.ValoreTesseraPrepagata(edEt_conto.Text, dttTmp)
            If (oCleGsre).ValidaTessera(edEt_conto.Text, dttTmp) Then
                oCleGsre.lTesseraTmp = NTSCInt(dttTmp.Rows(0)("ret_codtes"))
                ' For a valid card, the card code is kept in lTesseraTmp and the field shows the
                ' card's ret_conto instead of the typed text.
                edEt_conto.NTSTextDB = NTSCStr(dttTmp.Rows(0)("ret_conto"))
            Else
                ' Resetting lTesseraTmp to 0 keeps a card from an earlier validation from carrying
                ' over to a plain account.
                oCleGsre.lTesseraTmp = 0
                ' Only text of up to 9 characters whose value is non-zero and strictly between
                ' -999999 and 999999 is expanded.
                If edEt_conto.Text.Length <= 9 Then
                    int = NTSCInt(edEt_conto.Text)
                    If int <> 0 And int > -999999 And int < 999999 Then
                        If Not wTessera Then
                            If NTSCInt(edEt_conto.Text) > 0 Then
                                int = oMenu.AggiungiMastroCF(DittaCorrente, "C", int)
                            Else
                                ' A negative entry is expanded with type "F" using its absolute
                                ' value; for -42, AggiungiMastroCF receives "F" and 42.
                                int = oMenu.AggiungiMastroCF(DittaCorrente, "F", -int)
                            End If
                            If int <> NTSCInt(edEt_conto.Text) Then
                                ' The text is rewritten only when expansion changed the number,
                                ' which avoids a needless text change.
                                edEt_conto.Text = int.ToString()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edEt_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
        Try
            ' After each validation that lets focus leave the field, focus moves on to the article
            ' code field.
            edCodart.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
#Region " BS__ART_COPA "
    Public Overridable Sub edCodart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCodart.KeyDown
        ' Gestisce l'input di codici EAN/128 da tastiera
        Try
            ' Each key appends its Keys name followed by "§", so typing A then 1 adds "A§D1§";
            ' this handler only appends and never clears the buffer.
            oCleGsre.strEAN128Barcode &= e.KeyCode.ToString & "§"
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
