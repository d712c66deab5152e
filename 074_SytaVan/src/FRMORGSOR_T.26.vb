' Event handlers for a child order form that works on the document held in oCleGsor (used as
' CLEMGDOCU) and on the DataSet dsGsor, mostly through the focused row of grvRighe. Some handlers
' read that row and the header editors and open another program through oMenu.RunChild, passing
' either a key string or a one-row parameter table. Import, export and delete hand the work to the
' business object, while the "xx_sel" column of CORPO holds the row selection that select/deselect
' sets and that export and delete read. Import and export read a pipe-separated configuration per
' company and terminal, and a file name starting with "?" makes the user pick the file. Every
' handler sends exceptions to CLN__STD.GestError instead of letting them escape.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid

Partial Public Class FRMORGSOR_T
   Inherits FRM__CHIL

#Region "Controls"

   ''' <summary>
   ''' Offer-reference columns; tlbApriOffertaCollegata reads the same field names from the focused
   ''' row to build the key of the linked offer.
   ''' </summary>
   Public WithEvents ec_oqanno As SytaVan.NTSGridColumn
   Public WithEvents ec_oqserie As SytaVan.NTSGridColumn
   Public WithEvents ec_oqnum As SytaVan.NTSGridColumn
   Public WithEvents ec_oqvers As SytaVan.NTSGridColumn


   ''' <summary>
   ''' Its field "ec_codtpro" is copied into the "codtpro" column of the parameter table built in
   ''' tlbSalvaCondPart.
   ''' </summary>
   Public WithEvents ec_codtpro As SytaVan.NTSGridColumn

#End Region

   ''' <summary>
   ''' Builds a one-row DataTable from the header editors and the focused row, then opens FRMVECOPA
   ''' and passes the table as ctlPar1 of a CLE__CLDP. Nothing is opened when the row check fails,
   ''' when the row prices in an alternative unit, or when an "H" document is not for a
   ''' subcontractor.
   ''' </summary>
   Public Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
      Dim oCleCldp As New CLE__CLDP
      Dim dttTest As New System.Data.DataTable
      Dim nCodlavo As Integer = 0
      Dim aR() As DataRow = Nothing
      Dim dPrezzo As Decimal = 0

      Dim strRet As String
      Try
         If RigaConArticoloOk(False) = False Then
            Exit Sub
         End If

         ' "ec_umprz" is trimmed before the test, so a value padded with blanks around "S" is also
         ' refused.
         If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128776135934832000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbNewLine & "riferiti ad una unità di misura diversa dalla principale."))
            Exit Sub
         End If
         ' The subcontractor check applies only to "H" documents; every other document type goes
         ' on whatever bTerzista says.
         If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" And Not CType(oCleGsor, CLEMGDOCU).bTerzista Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
            Exit Sub

         End If


         ValidaLastControl()

         ' These column names and types are what the receiving program reads, and all of them must
         ' exist before the single row is filled below.
         dttTest.Columns.Add("conto", GetType(Integer))
         dttTest.Columns.Add("coddest", GetType(Integer))
         dttTest.Columns.Add("valuta", GetType(Integer))
         dttTest.Columns.Add("agente", GetType(Integer))
         dttTest.Columns.Add("agente2", GetType(Integer))
         dttTest.Columns.Add("datdoc", GetType(String))

         dttTest.Columns.Add("codart", GetType(String))
         dttTest.Columns.Add("fase", GetType(Integer))
         dttTest.Columns.Add("quant", GetType(Decimal))
         dttTest.Columns.Add("prezzo", GetType(Decimal))
         dttTest.Columns.Add("prezvalc", GetType(Decimal))
         dttTest.Columns.Add("prznet", GetType(String))
         dttTest.Columns.Add("perqta", GetType(Integer))
         dttTest.Columns.Add("ump", GetType(String))
         dttTest.Columns.Add("scont1", GetType(Decimal))
         dttTest.Columns.Add("scont2", GetType(Decimal))
         dttTest.Columns.Add("scont3", GetType(Decimal))
         dttTest.Columns.Add("scont4", GetType(Decimal))
         dttTest.Columns.Add("scont5", GetType(Decimal))
         dttTest.Columns.Add("scont6", GetType(Decimal))
         dttTest.Columns.Add("provv", GetType(Decimal))
         dttTest.Columns.Add("provv2", GetType(Decimal))


         dttTest.Columns.Add("codlavo", GetType(Integer))
         dttTest.Columns.Add("codtpro", GetType(Integer))
         ' A work code is looked up only for "H" documents, and in every other case "codlavo" is
         ' 0. The rows of ATTIVIT for the current row number are sorted by at_riga and then
         ' at_fase, so aR(0) is the lowest phase. For example, row 3 with phases 20 and 10 takes
         ' at_codlavo from phase 10, and with no activity rows the code stays 0.
         If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" Then
            nCodlavo = 0

            aR = dsGsor.Tables("ATTIVIT").Select("at_riga = " & grvRighe.NTSGetCurrentDataRow("ec_riga").ToString, "at_riga, at_fase")

            If aR.Length > 0 Then
               nCodlavo = CLN__STD.NTSCInt(aR(0).Item("at_codlavo"))

            End If

         End If


         ' The checkbox picks the price that is sent. When checked the VAT-inclusive "ec_preziva"
         ' is used, otherwise "ec_prezzo".
         If CType(ckEt_scorpo, DevExpress.XtraEditors.CheckEdit).Checked = True Then
            dPrezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_preziva"))
         Else
            dPrezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezzo"))
         End If


         ' Only one row is ever added, so the With block can address Rows(0).
         dttTest.Rows.Add(dttTest.NewRow)
         With dttTest.Rows(0)
            .Item("conto") = CLN__STD.NTSCInt(CType(edEt_conto, DevExpress.XtraEditors.TextEdit).Text)
            .Item("coddest") = CLN__STD.NTSCInt(CType(edEt_coddest, DevExpress.XtraEditors.TextEdit).Text)
            .Item("valuta") = CLN__STD.NTSCInt(CType(edEt_valuta, DevExpress.XtraEditors.TextEdit).Text)
            .Item("agente") = CLN__STD.NTSCInt(CType(edEt_codagen, DevExpress.XtraEditors.TextEdit).Text)
            .Item("agente2") = CLN__STD.NTSCInt(CType(edEt_codagen2, DevExpress.XtraEditors.TextEdit).Text)
            ' The date is stored as text by ToShortDateString, so its format follows the current
            ' culture.
            .Item("datdoc") = CLN__STD.NTSCDate(CType(edet_datdoc, DevExpress.XtraEditors.TextEdit).Text).ToShortDateString


            .Item("codart") = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart"))
            .Item("fase") = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))

            .Item("quant") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant"))
            .Item("prezzo") = dPrezzo
            .Item("prezvalc") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezvalc"))
            .Item("prznet") = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_flprznet"))
            .Item("perqta") = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_perqta"))
            .Item("ump") = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_ump"))
            .Item("scont1") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont1"))
            .Item("scont2") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont2"))
            .Item("scont3") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont3"))
            .Item("scont4") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont4"))
            .Item("scont5") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont5"))
            .Item("scont6") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont6"))
            .Item("provv") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_provv"))
            .Item("provv2") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_provv2"))
            .Item("codlavo") = nCodlavo
            .Item("codtpro") = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_codtpro"))
         End With

         ' Marks the new row as Unchanged before the table is handed to the child program.
         dttTest.AcceptChanges()

         ' strNomProg tells the opened program which program called it, and bPar1 is passed as
         ' False.
         oCleCldp.Ditta = DittaCorrente
         oCleCldp.strNomProg = "BNORGSOR"
         oCleCldp.ctlPar1 = dttTest
         oCleCldp.bPar1 = False

         oMenu.RunChild("SytaVan", "FRMVECOPA", "", DittaCorrente, "", "BNVECOPA", oCleCldp, "", True, True)

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

   ''' <summary>
   ''' Opens the open order that the focused row fulfils, using the key
   ''' "APRI;type;year;series;number;" with the year padded to 4 digits and the number to 9. For
   ''' example, type T, year 7, series A and number 125 give "APRI;T;0007;A;000000125;".
   ''' </summary>
   Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick
      Dim strKey As String = ""
      Dim strRet As String

      Try
         If RigaConArticoloOk(False) = False Then Exit Sub
         ' A zero order number means the row is not linked to any open order, so there is nothing
         ' to open.
         If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oanum")) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128776135182956000, "La riga su cui si è posizionati non evade ordini aperti"))
            Exit Sub
         End If

         strKey = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_oatipo").ToString & _
                  ";" & CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oaanno")).ToString.PadLeft(4, "0"c) & _
                  ";" & grvRighe.NTSGetCurrentDataRow("ec_oaserie").ToString & _
                  ";" & CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oanum")).ToString.PadLeft(9, "0"c) & ";"

         oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), DittaCorrente, "", "", Nothing, strKey, True, True)

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' Opens the linked offer. The key has no type field but adds the version, padded to 9 digits
   ''' like the number. For example, year 5, series B, number 42 and version 1 give
   ''' "APRI;0005;B;000000042;000000001;".
   ''' </summary>
   Public Overridable Sub tlbApriOffertaCollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOffertaCollegata.ItemClick
      Dim strKey As String = ""
      Dim strRet As String

      Try
         If RigaConArticoloOk(False) = False Then Exit Sub
         If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqnum")) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade offerte"))
            Exit Sub
         End If

         strKey = "APRI;" & _
                  CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqanno")).ToString.PadLeft(4, "0"c) & _
                  ";" & grvRighe.NTSGetCurrentDataRow("ec_oqserie").ToString & _
                  ";" & CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqnum")).ToString.PadLeft(9, "0"c) & _
                  ";" & CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oqvers")).ToString.PadLeft(9, "0"c) & ";"

         oMenu.RunChild("BSCRGSOF", "CLSCRGSOF", oApp.Tr(Me, 128728091749375000, "Gestione offerte"), DittaCorrente, "", "", Nothing, strKey, True, True)


      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' Imports rows into the document from a file. It first requires article "D" in the article
   ''' master, then reads the "Import01" setting and falls back to a built-in default string when
   ''' the setting is missing. The user may pick the file, and then ImportaRighe does the work.
   ''' </summary>
   Public Overridable Sub tlbImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImport.ItemClick
      Dim strRet As String
      Dim arrCfg() As String

      Dim strPath As String = ""
      Dim strFile As String = ""

      Dim dlgFile As NTSOpenFileDialog
      Dim dttTest As New DataTable


      Try
         ' ValCodiceDb fills dttTest with the matching ARTICO rows, and an empty result means
         ' article "D" is not coded.
         oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", dttTest, "", "", "")
         If dttTest.Rows.Count = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
            dttTest.Clear()
            Exit Sub
         End If
         dttTest.Clear()

         strRet = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", CType(oCleGsor, CLEMGDOCU).strTermKey, ".", "Import01", "", " ", "")
         arrCfg = strRet.Split(CChar("|"))

         ' A setting with no "|" splits into one element, so an empty or unconfigured setting also
         ' lands here. Field 3 of the default is "C:\?", which carries a "?" for the file-picking
         ' check below.
         If arrCfg.Length <= 1 Then
            strRet = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG"
            arrCfg = strRet.Split(CChar("|"))
         End If

         CType(oCleGsor, CLEMGDOCU).SeparatePathAndFileName(arrCfg(3), strPath, strFile)

         ' A leading "?" on the file part asks the user for the file, and the text after the "?"
         ' becomes the suggested name. For example, "?righe.txt" opens the dialog in strPath with
         ' "righe.txt" filled in. Cancelling stops the import, and the chosen full path replaces
         ' arrCfg(3) for ImportaRighe.
         If Strings.Left(strFile, 1) = "?" Then
            dlgFile = New NTSOpenFileDialog
            dlgFile.Multiselect = False
            dlgFile.ShowHelp = False
            dlgFile.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
            dlgFile.DefaultExt = "TXT"
            dlgFile.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
            dlgFile.InitialDirectory = strPath
            dlgFile.FileName = Mid(strFile, 2)
            dlgFile.oMenu = oMenu
            If dlgFile.ShowDialog() <> DialogResult.OK Then
               dlgFile.Dispose()
               Exit Sub
            End If
            If dlgFile.FileName <> "" Then
               arrCfg(3) = dlgFile.FileName
            End If
            dlgFile.Dispose()
            dlgFile = Nothing
         End If


         'Processa....
         CType(oCleGsor, CLEMGDOCU).ImportaRighe(arrCfg, "BSORGSOR")

         ' Field 9 of the import configuration goes through CBool, so "0" gives False and "1"
         ' gives True. The log opens in Notepad when that flag is on or when logged entries were
         ' counted.
         If CBool(arrCfg(9)) Or oCleGsor.nCountLog <> 0 Then
            'Visualizza file 'NotePad'...
            NTSProcessStart("notepad", oCleGsor.LogFileName)
         End If


      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


   End Sub

   ''' <summary>
   ''' Exports the rows marked "S" in xx_sel using the "Export01" setting. Unlike import there is no
   ''' default configuration, so a missing setting stops the export. Here the log flag is field 5,
   ''' not field 9.
   ''' </summary>
   Public Overridable Sub tlbExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbExport.ItemClick
      Dim strRet As String
      Dim arrCfg() As String

      Dim strPath As String = ""
      Dim strFile As String = ""

      Dim dlgFile As NTSSaveFileDialog

      Dim aR() As DataRow

      Dim dttTest As New DataTable
      Try
         'Righe selezionate per l'esportazione...
         aR = dsGsor.Tables("CORPO").Select("xx_sel = 'S'")

         ' At least one marked row is needed; otherwise EsportaRighe would get an empty array.
         If aR.Length = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899, "Selezionare almeno una riga da esportare."))
            Exit Sub
         End If

         strRet = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", CType(oCleGsor, CLEMGDOCU).strTermKey, ".", "Export01", "", " ", "")
         arrCfg = strRet.Split(CChar("|"))

         If arrCfg.Length <= 1 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483, "Tracciato di esportazione non configurato. Impossibile continuare."))
            Exit Sub
         End If

         CType(oCleGsor, CLEMGDOCU).SeparatePathAndFileName(arrCfg(3), strPath, strFile)

         ' Same "?" rule as the import. The suggested name is the part after "?", and cancelling
         ' the dialog stops the export.
         If Strings.Left(strFile, 1) = "?" Then
            dlgFile = New NTSSaveFileDialog
            dlgFile.ShowHelp = False
            dlgFile.Title = oApp.Tr(Me, 129249503638910508, "File da esportare")
            dlgFile.DefaultExt = "TXT"
            dlgFile.InitialDirectory = strPath
            dlgFile.FileName = Mid(strFile, 2)
            dlgFile.oMenu = oMenu
            If dlgFile.ShowDialog() <> DialogResult.OK Then
               dlgFile.Dispose()
               Exit Sub
            End If
            If dlgFile.FileName <> "" Then
               arrCfg(3) = dlgFile.FileName
            End If
            dlgFile.Dispose()
            dlgFile = Nothing
         End If


         'Processa....
         If CType(oCleGsor, CLEMGDOCU).EsportaRighe(arrCfg, aR, "BSORGSOR") = True Then
            oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804, "Esportazione completata correttamente."))
         End If


         If CBool(arrCfg(5)) Or oCleGsor.nCountLog <> 0 Then
            'Visualizza file 'NotePad'...
            NTSProcessStart("notepad", oCleGsor.LogFileName)
         End If

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

   ''' <summary>
   ''' Toggles the selection of all rows at once. If no row has "N", everything is cleared to "N";
   ''' otherwise everything is set to "S". For example, S,N,S becomes S,S,S, and a second click
   ''' gives N,N,N. Rows whose xx_sel is null do not match "xx_sel = 'N'", so a table holding only
   ''' nulls is cleared to "N".
   ''' </summary>
   Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelectDeselect.ItemClick
      Dim strRet As String
      Dim i As Integer

      Try
         If dsGsor.Tables("CORPO").Select("xx_sel = 'N'").Length = 0 Then
            For i = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
               dsGsor.Tables("CORPO").Rows(i).Item("xx_sel") = "N"
            Next
         Else
            For i = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
               dsGsor.Tables("CORPO").Rows(i).Item("xx_sel") = "S"
            Next
         End If

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


   End Sub

   ''' <summary>
   ''' Deletes the marked rows after a confirmation that defaults to No. Each row is first tested by
   ''' CorpoTestPreCancella; rows it refuses are kept, and accepted rows go through RecordSalva
   ''' before being removed. bInDeleteRow stays True for the whole loop and is reset in Finally,
   ''' even if an error is raised.
   ''' </summary>
   Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick
      Dim drOrdf As DataRow = Nothing
      Dim i As Integer
      Dim nCurrRow As Integer = 0
      Dim strRet As String

      Try


         If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130390078404355233, "Confermi la cancellazione delle righe selezionate?")) = DialogResult.No Then Exit Sub


         bInDeleteRow = True
         Me.Cursor = Cursors.WaitCursor
         ' The loop runs from the last row down, because Delete followed by AcceptChanges takes
         ' the row out of Rows and shifts later indexes. Going backwards keeps each index that is
         ' still to be visited, and each index passed to CorpoTestPreCancella and RecordSalva,
         ' pointing at the same row.
         For i = dsGsor.Tables("CORPO").Rows.Count - 1 To 0 Step -1
            If CLN__STD.NTSCStr(dsGsor.Tables("CORPO").Rows(i).Item("xx_sel")) = "S" Then
               drOrdf = dsGsor.Tables("CORPO").Rows(i)
               If CType(oCleGsor, CLEMGDOCU).CorpoTestPreCancella(i) = False Then
                  Continue For
               End If

               CType(oCleGsor, CLEMGDOCU).RecordSalva(i, True, drOrdf)
               dsGsor.Tables("CORPO").Rows(i).Delete()
               ' AcceptChanges removes the deleted row from the table at once, so Rows.Count and
               ' the indexes stay consistent during the loop. It also commits every other pending
               ' change in CORPO.
               dsGsor.Tables("CORPO").AcceptChanges()
            End If
         Next i

         ' Only when no rows are left are the currency editor and the scorporo checkbox passed to
         ' GctlSetVisEnab with False. The currency editor is skipped when scorporo is checked, or
         ' when bModPM is set on an "H" document, which is why that branch is empty. The checkbox
         ' is included only when the currency text is "0".
         If dsGsor.Tables("CORPO").Rows.Count = 0 Then
            If CType(ckEt_scorpo, DevExpress.XtraEditors.CheckEdit).Checked = False Then
               If CType(oCleGsor, CLEMGDOCU).bModPM = True And CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" Then
               Else
                  GctlSetVisEnab(edEt_valuta, False)
               End If
            End If

            If CType(edEt_valuta, DevExpress.XtraEditors.TextEdit).Text = "0" Then
               GctlSetVisEnab(ckEt_scorpo, False)
            End If

         End If

         ' The focused-row handler is called directly with Nothing as its event arguments, so it
         ' runs again for whatever row now has focus.
         grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

         CType(Me.grvRighe, DevExpress.XtraGrid.Views.Grid.GridView).LeftCoord = 0

         ' The matric column is focused when it is visible, otherwise the article code column.
         If Me.ec_matric.Visible Then
            CType(Me.grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn = Me.ec_matric
         Else
            CType(Me.grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn = Me.ec_codart
         End If

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
         bInDeleteRow = False
         Me.Cursor = Cursors.Default

      End Try


   End Sub




   ''' <summary>
   ''' Zoom on the account editor, which chooses between the ZOOMANAGRAC and ZOOMANAGRAF zooms.
   ''' ZoomHandled is set before anything else, so the event counts as handled even when the method
   ''' stops early. ctlZoom only carries the current account text to the zoom.
   ''' </summary>
   Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_conto.NTSZoomGest
      Dim strRet As String
      Dim cZoom As New CLE__CZOO
      Dim bApriGk As Boolean = True
      Dim ctlZoom As New Control

      Try

         ValidaLastControl()
         e.ZoomHandled = True


         ' An "OPEN" request with no account loaded stops here with no zoom; with an account
         ' loaded, bApriGk is False.
         If e.TipoEvento = "OPEN" Then
            If CType(oCleGsor, CLEMGDOCU).dttEt_conto.Rows.Count = 0 Then Exit Sub
            bApriGk = False
         End If

         ctlZoom.Text = CType(edEt_conto, DevExpress.XtraEditors.TextEdit).Text

         ' With no account loaded, bDocEmesso picks the zoom. Otherwise it depends on an_tipo,
         ' where "C" opens ZOOMANAGRAC and any other value opens ZOOMANAGRAF.
         If CType(oCleGsor, CLEMGDOCU).dttEt_conto.Rows.Count = 0 Then
            If CType(oCleGsor, CLEMGDOCU).bDocEmesso Then
               NTSZOOM.OpenChildGest(ctlZoom, "ZOOMANAGRAC", DittaCorrente, bApriGk, Nothing)
            Else
               NTSZOOM.OpenChildGest(ctlZoom, "ZOOMANAGRAF", DittaCorrente, bApriGk, Nothing)
            End If
         Else
            If CType(oCleGsor, CLEMGDOCU).dttEt_conto.Rows(0).Item("an_tipo").ToString = "C" Then
               NTSZOOM.OpenChildGest(ctlZoom, "ZOOMANAGRAC", DittaCorrente, bApriGk, Nothing)
            Else
               NTSZOOM.OpenChildGest(ctlZoom, "ZOOMANAGRAF", DittaCorrente, bApriGk, Nothing)
            End If
         End If

         CType(edEt_conto, NTSTextBox).Focus()

      Catch ex As Exception
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


   End Sub


   Public Overridable Sub edEt_note_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Enter
      'La finestra non è modale, bisogna disabilitarle il tasto invio come tab
      Try

         ' Works in a pair with NTSEnableEnterComeTab in the Leave handler, so the Enter key stops
         ' acting as Tab only while the notes editor has focus.
         NTSDisableEnterComeTab()

      Catch ex As Exception
         Dim strRet As String
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

   Public Overridable Sub edEt_note_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_note.Leave
      'La finestra non è modale, bisogna riabilitare il tasto invio come tab
      Try

         ' Turns Enter-as-Tab back on, which the Enter handler switched off.
         NTSEnableEnterComeTab()

      Catch ex As Exception
         Dim strRet As String
         strRet = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

End Class
