' Toolbar and menu handlers for the document form act on the focused row of the line grid
' grvRighe, or on the rows flagged xx_sel = 'S'. Most handlers read key fields from the row or the
' header and build a semicolon-separated parameter string such as "APRI;tipo;anno;serie;numero;".
' They then open another program through oMenu.RunChild, usually passing the current establishment
' in a CLE__CLDP object. Several handlers read values back from that object or string after the
' child closes and write them into the current row, or pass them to oCleBoll. Export and import
' take their layout from settings read under the terminal key "Terminale", and each handler sends
' any exception to GestErr.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLDP__STD
Imports System.IO
Imports SytaVan.CLE__MENU
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.Cls_Configuratore
Imports SytaVan.CLE__BASE
Imports SytaVan.CLN__STRI
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports SytaVan.CLE__ARCH
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports SytaVan.CLE__STMP
Imports SytaVan.CLE__DOCU
Imports SytaVan.CLU__STR

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region " Eventi della Toolbar "

    ''' <summary>
    ''' Opens the product configurator (BSCPCONP) when bit 1 of the company's extra modules is set,
    ''' otherwise the variant manager (BSGVCONV). For a row with no article code it asks for a new
    ''' code and writes the result into the cell. For an existing code it opens that code and then
    ''' refreshes the row description from the article archive.
    ''' </summary>
    Public Overridable Sub tlbApriConfiguratore_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriConfiguratore.ItemClick
        Dim strParam As String = "", PosRiga As Integer = 0, DesArt As String = ""
        Dim nContoEList = 0

        Try
            ' The focused row is saved before ValidaLastControl and RecordSalva because those
            ' calls can move the grid focus; it is restored further down.
            PosRiga = grvRighe.FocusedRowHandle
            ValidaLastControl()

            ' The current row must save successfully first, otherwise the child would work from
            ' unsaved data.
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then
                Exit Sub
            End If

            ' Both conditions are needed: the grid itself must have focus and the focused column
            ' must be the article code column.
            If grRighe.Focused = False Or grvRighe.FocusedColumn.Name <> "ec_codart" Then

                oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, "Per poter aprire il 'Configuratore di Prodotto'" & vbCrLf &
                    "è necessario posizionarsi sul corpo dell'ordine" & vbCrLf &
                    "in corrispondenza del campo 'Cod. Articolo'."))
                Exit Sub
            End If

            If grvRighe.FocusedRowHandle <> PosRiga Then
                grvRighe.FocusedRowHandle = PosRiga
                grvRighe.FocusedColumn = ec_codart
            End If

            ' Bitwise And with 1 tests only the lowest module bit; any nonzero result counts as
            ' True and selects the configurator branch.
            If oMenu.ModuliExtDittaDitt(DittaCorrente) And 1 Then

                ' Padding to CodartMaxLen turns an empty code into a string of spaces, so the Trim
                ' test below detects a row without an article.
                strParam = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CLN__STD.CodartMaxLen)
                If strParam.Trim = "" Then
                    ' The new-code request is "NUOVO;", the blank padded code and a suffix chosen
                    ' by nPassaContoeListino. Mode 0 adds nine zeros, mode 1 adds nine zeros plus
                    ' the price list, mode 2 adds the account padded to nine digits, and mode 3
                    ' adds the account and the price list. For example, mode 3 with account "1234"
                    ' and price list "12" appends "000001234" and "0012".
                    strParam = "NUOVO;" & strParam
                    Select Case oCleBoll.nPassaContoeListino
                        Case 0 'niente
                            strParam = strParam & "000000000"
                            strParam = strParam & ""
                        Case 1 'listino old
                            strParam = strParam & "000000000"
                            ' A negative price list keeps its sign in front and zero-pads only the
                            ' absolute value. For example, "-5" becomes "-005", whereas PadLeft on
                            ' the text would give "00-5".
                            If NTSCInt(edEt_listino.Text) < 0 Then
                                nContoEList = Math.Abs(NTSCInt(edEt_listino.Text))
                                strParam = strParam & "-" & nContoEList.ToString.PadLeft(3, "0"c)
                            Else
                                strParam = strParam & edEt_listino.Text.PadLeft(4, "0"c)
                            End If
                        Case 2 'conto
                            strParam = strParam & edEt_conto.Text.PadLeft(9, "0"c)
                            strParam = strParam & ""
                        Case 3 'conto+list
                            strParam = strParam & edEt_conto.Text.PadLeft(9, "0"c)
                            If NTSCInt(edEt_listino.Text) < 0 Then
                                nContoEList = Math.Abs(NTSCInt(edEt_listino.Text))
                                strParam = strParam & "-" & nContoEList.ToString.PadLeft(3, "0"c)
                            Else
                                strParam = strParam & edEt_listino.Text.PadLeft(4, "0"c)
                            End If
                    End Select
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, _
                        128776134919278000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, strParam, True, True)
                    ' Whatever strParam holds after the child returns is written into the focused
                    ' code cell, but only when it is not empty.
                    If strParam <> "" Then
                        grvRighe.SetFocusedValue(strParam)
                    Else
                    End If
                Else
                    ' For an existing article the child is opened on that code with the "APRI ;"
                    ' prefix.
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, _
                        128776134930666000, "Gestione Configuratore di prodotto"), _
                        DittaCorrente, "", "", Nothing, "APRI ;" & strParam, True, True)
                    ' ValCodiceDb looks up the code in ARTICO and fills DesArt; the row
                    ' description is overwritten only when it differs.
                    oMenu.ValCodiceDb(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)), DittaCorrente, "ARTICO", "S", DesArt, Nothing, "", "", "")
                    'se è cambiato lo codice/descrizione lo memorizza sulla riga documento
                    If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_descr")) <> DesArt Then grvRighe.NTSGetCurrentDataRow.Item("ec_descr") = DesArt
                End If
            Else

                ' This branch works the same way as the configurator branch above, with the same
                ' parameter layout, but targets the variant manager.
                strParam = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CLN__STD.CodartMaxLen)
                If strParam.Trim = "" Then
                    strParam = "NUOVO;" & strParam
                    Select Case oCleBoll.nPassaContoeListino
                        Case 0 'niente
                            strParam = strParam & "000000000"
                            strParam = strParam & ""
                        Case 1 'listino old
                            strParam = strParam & "000000000"
                            If NTSCInt(edEt_listino.Text) < 0 Then
                                nContoEList = Math.Abs(NTSCInt(edEt_listino.Text))
                                strParam = strParam & "-" & nContoEList.ToString.PadLeft(3, "0"c)
                            Else
                                strParam = strParam & edEt_listino.Text.PadLeft(4, "0"c)
                            End If
                        Case 2 'conto
                            strParam = strParam & edEt_conto.Text.PadLeft(9, "0"c)
                            strParam = strParam & ""
                        Case 3 'conto+list
                            strParam = strParam & edEt_conto.Text.PadLeft(9, "0"c)
                            If NTSCInt(edEt_listino.Text) < 0 Then
                                nContoEList = Math.Abs(NTSCInt(edEt_listino.Text))
                                strParam = strParam & "-" & nContoEList.ToString.PadLeft(3, "0"c)
                            Else
                                strParam = strParam & edEt_listino.Text.PadLeft(4, "0"c)
                            End If
                    End Select
                    oMenu.RunChild("BSGVCONV", "CLSGVCONV", oApp.Tr(Me, _
                        128776134919278001, "Gestione Varianti di prodotto"), DittaCorrente, "", "", Nothing, strParam, True, True)
                    If strParam <> "" Then
                        grvRighe.SetFocusedValue(strParam)
                    Else
                    End If
                Else
                    oMenu.RunChild("BSGVCONV", "CLSGVCONV", oApp.Tr(Me, _
                        128776134930666001, "Gestione Varianti di prodotto"), _
                        DittaCorrente, "", "", Nothing, "APRI ;" & strParam, True, True)
                    oMenu.ValCodiceDb(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)), DittaCorrente, "ARTICO", "S", DesArt, Nothing, "", "", "")
                    'se è cambiato lo codice/descrizione lo memorizza sulla riga documento
                    If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_descr")) <> DesArt Then grvRighe.NTSGetCurrentDataRow.Item("ec_descr") = DesArt
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the order that the focused row fulfils, keyed by the row's ec_or* fields.
    ''' </summary>
    Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick
        Dim strParam As String = ""
        Dim CallParams As New CLE__CLDP

        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' A zero order number means the row is not linked to any order.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_ornum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade ordini"))
                Exit Sub
            End If

            ' Year and number are zero-padded to 4 and 9 digits, and type and series are copied as
            ' they are. For example, type "R", series "A" and number 42 give "APRI;R;<4-digit
            ' year>;A;000000042;".
            strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow.Item("ec_ortipo").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_oranno")).ToString.PadLeft(4, "0"c) & ";" &
                                grvRighe.NTSGetCurrentDataRow.Item("ec_orserie").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_ornum")).ToString.PadLeft(9, "0"c) & ";"

            CallParams.strParam = strParam
            ' The child receives the establishment code of the current document together with the
            ' key string.
            CallParams.nCodStab = oCleBoll.dtoGestStab.nCodStab
            oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), DittaCorrente, "", "", CallParams, "", True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the picking note fulfilled by the focused row in the document manager, using the
    ''' ec_np* fields and the same key layout as the order link.
    ''' </summary>
    Public Overridable Sub tlbApriNotaCollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriNotaCollegata.ItemClick
        Dim strParam As String = ""
        Dim CallParams As New CLE__CLDP

        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' A zero picking-note number means the row has no linked note.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_npnum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128717311327187500, "La riga su cui si è posizionati non evade note di prelievo"))
                Exit Sub
            End If

            strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow.Item("ec_nptipo").ToString & ";" & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_npanno")).ToString.PadLeft(4, "0"c) & ";" &
                                grvRighe.NTSGetCurrentDataRow.Item("ec_npserie").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_npnum")).ToString.PadLeft(9, "0"c) & ";"

            CallParams.strParam = strParam
            CallParams.nCodStab = oCleBoll.dtoGestStab.nCodStab
            oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118081826000, "Gestione documenti di magazzino"), DittaCorrente, "", "", CallParams, "", True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the subcontracting document linked to the focused row through the ec_cl* fields.
    ''' </summary>
    Public Overridable Sub tlbApriBollaCtoLavcollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriBollaCtoLavcollegata.ItemClick
        Dim strParam As String = ""
        Dim CallParams As New CLE__CLDP

        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            ' The row is rejected if it has no linked number, or if its type, year, series and
            ' number all equal the header of the document currently shown. A link that points back
            ' to this same document is therefore treated like no link.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_clnum")) = 0 Or (NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_cltipo")) = cbTipoDoc.SelectedValue And
                                                                               NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_clanno")) = NTSCInt(edAnnoDoc.Text) And
                                                                               NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_clserie")) = edSerieDoc.Text And
                                                                               NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_clnum")) = NTSCInt(edNumDoc.Text)) Then 'MODIFICA PER DEPOSITO CLFR
                oApp.MsgBoxErr(oApp.Tr(Me, 128717316590781250, "La riga su cui si è posizionati non evade documenti di c.to lavoro attivo"))
                Exit Sub
            End If

            strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow.Item("ec_cltipo").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_clanno")).ToString.PadLeft(4, "0"c) & ";" &
                                grvRighe.NTSGetCurrentDataRow.Item("ec_clserie").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_clnum")).ToString.PadLeft(9, "0"c) & ";"

            CallParams.strParam = strParam
            CallParams.nCodStab = oCleBoll.dtoGestStab.nCodStab
            oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118095866000, "Gestione documenti di magazzino"), DittaCorrente, "", "", CallParams, "", True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the production load linked to the focused row through the ec_cc* fields, with the same
    ''' key layout and checks as the other links.
    ''' </summary>
    Public Overridable Sub tlbApriCarProdCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriCarProdCollegato.ItemClick
        Dim strParam As String = ""
        Dim CallParams As New CLE__CLDP

        Try
            If Not RigaConArticoloOk(False) Then Exit Sub

            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_ccnum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128717316519687500, "La riga su cui si è posizionati non evade carichi di produzione"))
                Exit Sub
            End If

            strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow.Item("ec_cctipo").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_ccanno")).ToString.PadLeft(4, "0"c) & ";" &
                                grvRighe.NTSGetCurrentDataRow.Item("ec_ccserie").ToString & ";" &
                                NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_ccnum")).ToString.PadLeft(9, "0"c) & ";"

            CallParams.strParam = strParam
            CallParams.nCodStab = oCleBoll.dtoGestStab.nCodStab
            oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118113026000, "Gestione documenti di magazzino"), DittaCorrente, "", "", CallParams, "", True, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
#End Region

#Region " Menu 'Dati' "

    ''' <summary>
    ''' Shows the stock of the row's warehouse (ec_magaz) and lets the user take a location back
    ''' into ec_ubicaz.
    ''' </summary>
    Public Overridable Sub tlbGiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGiub.ItemClick
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' oCallParams is a form-level field and is recreated on each call, so values returned
            ' by an earlier lookup are not reused.
            oCallParams = New CLE__CLDP
            oCallParams.strPar1 = "" 'Descr Articolo
            oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz"))
            oCallParams.bPar1 = False
            oMenu.RunChild("SytaVan", _
                            "FRMRMGIUB", _
                            oApp.Tr(Me, 128956010155061981, "Giacenza"), _
                             DittaCorrente, "", "BNRMGIUB", _
                             oCallParams, Nothing, True, True)

            ' The returned location is accepted only if something other than dashes and spaces
            ' remains. It is padded with dashes to 12 characters, so "A1" becomes "A1----------"
            ' and "----" is ignored.
            If oCallParams.strPar3.Trim("-"c).Trim <> "" Then
                grvRighe.NTSGetCurrentDataRow.Item("ec_ubicaz") = _
                    oCallParams.strPar3.PadRight(12, "-"c)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the stock lookup, but also passes the article code in strPar2 so the situation
    ''' screen is limited to that article.
    ''' </summary>
    Public Overridable Sub tlbSiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSiub.ItemClick
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            oCallParams = New CLE__CLDP
            oCallParams.strPar1 = "" 'Descr Articolo
            oCallParams.strPar2 = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
            oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_magaz"))
            oCallParams.bPar1 = False
            oMenu.RunChild("SytaVan", _
                            "FRMRMSIUB", _
                            oApp.Tr(Me, 128885197022015890, "Situazione"), _
                             DittaCorrente, "", "BNRMSIUB", _
                             oCallParams, Nothing, True, True)

            If oCallParams.strPar3.Trim("-"c).Trim <> "" Then
                grvRighe.NTSGetCurrentDataRow.Item("ec_ubicaz") = _
                    oCallParams.strPar3.PadRight(12, "-"c)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " Menu 'File' "

    ''' <summary>
    ''' Exports the selected rows, using the pipe-separated "Export01" layout stored for this
    ''' program under the terminal key.
    ''' </summary>
    Public Overridable Sub tlbExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbExport.ItemClick
        Dim aIMPE() As String
        Dim ElencoRigheDaEsportare() As DataRow
        Dim tbImpostazioni As New DataTable
        Dim strPath As String = ""
        Dim strFile As String = ""
        Dim CallParams As New CLE__CLDP
        Dim frmFormatoStampa As FRMMGLAYO = Nothing

        Try
            ValidaLastControl()

            ' Only rows whose xx_sel flag is 'S' are exported; the handler stops if there are
            ' none.
            ElencoRigheDaEsportare = dsBoll.Tables("CORPO").Select("xx_sel = 'S'")
            If ElencoRigheDaEsportare.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899, "Selezionare almeno una riga da esportare."))
                Exit Sub
            End If

            ' strTermKey selects the settings branch read both by GetImpostazioniFile and by
            ' GetSettingBusDitt below.
            oCleBoll.strTermKey = "Terminale"

            'Se non ci sono impostazioni, deve accodamento o varianti di layout esce
            If oCleBoll.GetImpostazioniFile("BSVEBOLL", tbImpostazioni) Then
                If tbImpostazioni.Rows.Count > 0 Then
                    frmFormatoStampa = NTSNewFormModal("FRMMGLAYO")
                    frmFormatoStampa.Init(oMenu, CallParams, DittaCorrente, Nothing)
                    frmFormatoStampa.InitEntity(oCleBoll)
                    frmFormatoStampa.ShowDialog()
                    If oCleBoll.bLayoAnnullato = True Then Exit Sub
                End If
            End If

            ' In the split setting, element 3 is the output path and element 5 is a flag for
            ' showing the log. A setting with no "|" yields a single element and counts as not
            ' configured.
            aIMPE = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, ".", "Export01", "", " ", "").Split("|"c)

            If aIMPE.Length <= 1 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483, "Tracciato di esportazione non configurato. Impossibile continuare."))
                Exit Sub
            Else
                oCleBoll.SeparatePathAndFileName(aIMPE(3), strPath, strFile)
                ' A file name starting with "?" means the user is asked for the file, using the
                ' rest as the default. For example, "?righe.txt" proposes "righe.txt" in the
                ' configured folder.
                If Strings.Left(strFile, 1) = "?" Then
                    Dim oSfileExport As New NTSSaveFileDialog
                    oSfileExport.ShowHelp = False
                    oSfileExport.Title = oApp.Tr(Me, 129249503638910508, "File da esportare")
                    oSfileExport.DefaultExt = "TXT"
                    oSfileExport.InitialDirectory = strPath
                    oSfileExport.FileName = Mid(strFile, 2)
                    oSfileExport.oMenu = oMenu 'Voce di menu in uso...
                    If oSfileExport.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        oSfileExport.Dispose()
                        Exit Sub
                    End If
                    ' An empty name from the dialog leaves the configured path in element 3
                    ' unchanged.
                    If oSfileExport.FileName <> "" Then
                        aIMPE(3) = oSfileExport.FileName
                    End If
                    oSfileExport.Dispose()
                    oSfileExport = Nothing
                End If

                If oCleBoll.EsportaRighe(aIMPE, ElencoRigheDaEsportare, "BSVEBOLL") Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804, "Esportazione completata correttamente."))
                End If

                ' The log opens in Notepad when the layout asks for it or when the export wrote
                ' log entries, even if the export failed.
                If CBool(aIMPE(5)) Or oCleBoll.nCountLog <> 0 Then
                    NTSProcessStart("notepad", oCleBoll.LogFileName)
                End If

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The layout form is disposed in Finally, so it is also released on the early exits
            ' inside the Try.
            If frmFormatoStampa IsNot Nothing Then frmFormatoStampa.Dispose()
            frmFormatoStampa = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Imports rows from a file, and only while the tab page named "TabPage2" is selected.
    ''' </summary>
    Public Overridable Sub tlbImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImport.ItemClick
        Try
            If Not tsBoll.SelectedTabPage.Name Is "TabPage2" Then Exit Sub

            oCleBoll.strTermKey = "Terminale"
            ' SelezionaRigheDaFile returns the import settings array; element 9 is read later as
            ' the flag for showing the log.
            Dim aIMPI() As String = SelezionaRigheDaFile()
            oCleBoll.ImportaRighe(aIMPI, "BSVEBOLL")

            ' The focused-row handler is called with Nothing as arguments to refresh the form
            ' after the new rows are added.
            grvRighe_NTSFocusedRowChanged(Me, Nothing)

            If CBool(aIMPI(9)) Or oCleBoll.nCountLog <> 0 Then
                NTSProcessStart("notepad", oCleBoll.LogFileName)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " Menu 'Modifica' "

    ''' <summary>
    ''' Works as a toggle. If no row in CORPO has xx_sel = 'N', all visible rows are deselected;
    ''' otherwise all visible rows are selected. The check covers the whole table, so an unselected
    ''' row hidden by a filter also leads to selecting.
    ''' </summary>
    Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelectDeselect.ItemClick
        Try
            If (dsBoll.Tables("CORPO").Select("xx_sel = 'N'").Length = 0) Then
                grvRighe.NTSDeselezionaRigheVisibili()
            Else
                grvRighe.NTSSelezionaRigheVisibili()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the list picker for the header's warehouse and account, then imports the chosen list
    ''' into the document body.
    ''' </summary>
    Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaLista.ItemClick
        Dim CallParams As New CLE__CLDP
        Try
            If Not tsBoll.SelectedTabPage.Name Is "TabPage2" Then Exit Sub

            ' The header is read from row 0 of TESTA, so a header row must exist.
            CallParams.dPar1 = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_magaz"))
            ' dPar2 is cleared before the call, so a value other than zero afterwards can only be
            ' the list chosen in the picker.
            CallParams.dPar2 = 0
            CallParams.dPar3 = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_conto"))

            oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", CallParams, "", True, True)

            If CallParams.dPar2 <> 0 Then
                ' The chosen list is imported with bPar1 as returned by the picker.
                oCleBoll.ImportaDaLista(NTSCInt(CallParams.dPar2), CallParams.bPar1, False)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

End Class
