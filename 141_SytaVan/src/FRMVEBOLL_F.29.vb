' Event handlers for the document form's row context menu and row toolbar, which start other
' programs through oMenu.RunChild and then act on what comes back. The row handlers read the
' focused row of grvRighe, check it, and build a semicolon-separated key such as
' "APRI;type;year;series;number;" that tells the child program which record to open. The location
' pickers pass the warehouse (and the article) to a child form in a CLE__CLDP object and copy the
' location it returns into the row. The export, import and selection handlers work on the "CORPO"
' table of dsBoll, using the xx_sel flag and pipe-separated layouts read from the company
' settings, and hand the file work to oCleBoll. Every handler sends its exceptions to GestError.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATI
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Utils

Partial Public Class FRMVEBOLL_F
  Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "Menu contestuale di riga"

  ''' <summary>
  ''' Opens the product configurator for the article on the focused row, so the row is saved first
  ''' and the caret must be on the article code column.
  ''' </summary>
  Public Overridable Sub tlbApriConfiguratore_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriConfiguratore.ItemClick
    Dim sErr As String
    Dim nCurRow As Integer
    Dim strMYKEY As String = ""

    nCurRow = 0
    Try
      ' The focused row is remembered before validation and saving, so it can be restored below if
      ' those steps move the focus.
      nCurRow = grvRighe.FocusedRowHandle
      ValidaLastControl()

      ' If the row at the binding position cannot be saved, the configurator is not opened.
      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      If Not grRighe.Focused Or grvRighe.FocusedColumn.Name <> "ec_codart" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, "Per poter aprire il 'Configuratore di Prodotto'" & vbCrLf & _
                                       "è necessario posizionarsi sul corpo dell'ordine" & vbCrLf & _
                                       "in corrispondenza del campo 'Cod. Articolo'."))
        Exit Sub
      End If

      ' Puts the focus back on the remembered row and on the article column, so the value written
      ' back below lands in the right cell.
      If grvRighe.FocusedRowHandle <> nCurRow Then
        grvRighe.FocusedRowHandle = nCurRow
        grvRighe.FocusedColumn = ec_codart
      End If

      ' Bit 1 of the company's extra-module mask chooses between the configurator management
      ' program (BSCPCONP) and the plain product configurator (BSCPCOPR).
      If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 1) <> 0 Then
        ' The article code is padded on the left to CodartMaxLen, so a code of only spaces is
        ' still blank after Trim.
        strMYKEY = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CodartMaxLen)

        ' With no article code, the management program is opened in "NUOVO" mode instead of on an
        ' existing code.
        If strMYKEY.Trim = "" Then
          strMYKEY = "NUOVO;" & strMYKEY
          oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134919278000, "Gestione Configuratore di prodotto"), _
                                                     DittaCorrente, "", "", Nothing, strMYKEY, True, True)
          ' After the child returns, a non-empty key string is written into the focused cell of
          ' the article column.
          If strMYKEY <> "" Then
            grvRighe.SetFocusedValue(strMYKEY)
          Else

          End If
        Else
          oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134930666000, "Gestione Configuratore di prodotto"), _
                                                     DittaCorrente, "", "", Nothing, "APRI ;" & strMYKEY, True, True)
        End If
      Else
        ' The key holds the article code padded on the right to CodartMaxLen, then a comma, then
        ' the document date as dd/MM/yyyy. The ten leading spaces make Strings.Right always return
        ' exactly 10 characters.
        strMYKEY = "APRI;" & NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).PadRight(CodartMaxLen) & "," & Strings.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10)
        oMenu.RunChild("BSCPCOPR", "CLSCPCOPR", oApp.Tr(Me, 128776134942678000, "Configuratore di prodotto"), _
                                                 DittaCorrente, "", "", Nothing, strMYKEY, True, True)
      End If

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the order that the focused row fills, in the orders management program.
  ''' </summary>
  Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriOrdineCollegato.ItemClick

    Dim sYKey As String
    Dim sErr As String

    sYKey = ""
    Try
      ' RigaConArticoloOk(False) must accept the current row before its linked-order fields are
      ' read.
      If Not RigaConArticoloOk(False) Then Exit Sub
      ' An order number of zero means the row fills no order.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ornum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade ordini"))
        Exit Sub
      End If

      ' The year is padded to 4 digits and the number to 9, so year 24 and number 15 give
      ' "APRI;type;0024;series;000000015;".
      sYKey = "APRI;" & grvRighe.NTSGetCurrentDataRow()("ec_ortipo").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_oranno")).ToString.PadLeft(4, "0"c) & ";" & _
                        grvRighe.NTSGetCurrentDataRow()("ec_orserie").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ornum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), _
                                                DittaCorrente, "", "", Nothing, sYKey, True, True)

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the picking note that the focused row fills, in this same document management program
  ''' (BSVEBOLL), using the ec_np* fields.
  ''' </summary>
  Public Overridable Sub tlbApriNotaCollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriNotaCollegata.ItemClick

    Dim sYKey As String
    Dim sErr As String

    sYKey = ""
    Try
      If Not RigaConArticoloOk(False) Then Exit Sub
      ' A note number of zero means the row is not tied to a picking note.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_npnum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717311327187500, "La riga su cui si è posizionati non evade note di prelievo"))
        Exit Sub
      End If

      sYKey = "APRI;" & grvRighe.NTSGetCurrentDataRow()("ec_nptipo").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_npanno")).ToString.PadLeft(4, "0"c) & ";" & _
                        grvRighe.NTSGetCurrentDataRow()("ec_npserie").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_npnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118081826000, "Gestione documenti di magazzino"), _
                                                DittaCorrente, "", "", Nothing, sYKey, True, True)

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the contract-work document that the focused row fills, using the ec_cl* fields.
  ''' </summary>
  Public Overridable Sub tlbApriBollaCtoLavcollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriBollaCtoLavcollegata.ItemClick

    Dim sYKey As String
    Dim sErr As String

    sYKey = ""
    Try
      If Not RigaConArticoloOk(False) Then Exit Sub
      ' The row is refused when it has no linked number, or when the link points back to the
      ' document now on screen (same type, year, series and number as the header), since opening
      ' it again would only show this document.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_clnum")) = 0 Or _
         (NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_cltipo")) = cbTipoDoc.SelectedValue And _
         NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_clanno")) = NTSCInt(edAnnoDoc.Text) And _
         NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_clserie")) = edSerieDoc.Text And _
         NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_clnum")) = NTSCInt(edNumDoc.Text)) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717316590781250, "La riga su cui si è posizionati non evade documenti di c.to lavoro attivo"))
        Exit Sub
      End If

      sYKey = "APRI;" & grvRighe.NTSGetCurrentDataRow()("ec_cltipo").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_clanno")).ToString.PadLeft(4, "0"c) & ";" & _
                        grvRighe.NTSGetCurrentDataRow()("ec_clserie").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_clnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118095866000, "Gestione documenti di magazzino"), _
                                                DittaCorrente, "", "", Nothing, sYKey, True, True)

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the production load linked to the focused row through the ec_cc* fields, with the same
  ''' key layout as the other linked-document handlers.
  ''' </summary>
  Public Overridable Sub tlbApriCarProdCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriCarProdCollegato.ItemClick

    Dim sYKey As String
    Dim sErr As String

    sYKey = ""
    Try
      If Not RigaConArticoloOk(False) Then Exit Sub
      ' A load number of zero means the row has no production load.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ccnum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717316519687500, "La riga su cui si è posizionati non evade carichi di produzione"))
        Exit Sub
      End If

      sYKey = "APRI;" & grvRighe.NTSGetCurrentDataRow()("ec_cctipo").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ccanno")).ToString.PadLeft(4, "0"c) & ";" & _
                        grvRighe.NTSGetCurrentDataRow()("ec_ccserie").ToString & ";" & _
                        NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_ccnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118113026000, "Gestione documenti di magazzino"), _
                                                DittaCorrente, "", "", Nothing, sYKey, True, True)

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Lets the user pick a storage location from the stock form (FRMRMGIUB) for the focused row's
  ''' warehouse.
  ''' </summary>
  Public Overridable Sub tlbGiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbGiub.ItemClick

    Dim sErr As String

    Try
      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      ' A new CLE__CLDP is built on each call, so nothing returned by an earlier pick is reused.
      oCallParams = New CLE__CLDP
      oCallParams.strPar1 = ""
      oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
      oCallParams.bPar1 = False

      ' Lancio la maschera che mi fa scegliere l'ubicazione di origine
      oMenu.RunChild("SytaVan", "FRMRMGIUB", oApp.Tr(Me, 128956010155061981, "Giacenza"), _
      DittaCorrente, "", "BNRMGIUB", oCallParams, Nothing, True, True)

      ' A result made only of dashes and spaces counts as no choice and leaves ec_ubicaz as it is.
      ' Otherwise it is padded with dashes to 12 characters, so "A1" becomes "A1----------".
      If oCallParams.strPar3.Trim("-"c).Trim <> "" Then
        grvRighe.NTSGetCurrentDataRow()("ec_ubicaz") = oCallParams.strPar3.PadRight(12, "-"c)
      End If

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Same location pick as tlbGiub, but through the situation form (FRMRMSIUB), which also gets the
  ''' row's article code in strPar2.
  ''' </summary>
  Public Overridable Sub tlbSiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbSiub.ItemClick

    Dim sErr As String

    Try
      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      oCallParams = New CLE__CLDP
      oCallParams.strPar1 = ""
      oCallParams.strPar2 = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
      oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz"))
      oCallParams.bPar1 = False

      ' Lancio la maschera che mi fa scegliere l'ubicazione di origine
      oMenu.RunChild("SytaVan", "FRMRMSIUB", oApp.Tr(Me, 128885197022015890, "Situazione"), _
      DittaCorrente, "", "BNRMSIUB", oCallParams, Nothing, True, True)

      ' The same rule as the stock pick applies: a dash-only result is ignored, and any other is
      ' dash-padded to 12 characters.
      If oCallParams.strPar3.Trim("-"c).Trim <> "" Then
        grvRighe.NTSGetCurrentDataRow()("ec_ubicaz") = oCallParams.strPar3.PadRight(12, "-"c)
      End If

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region

#Region "Menu bar N2"

#Region "ToolBar Esportazione/importazione righe"

  ''' <summary>
  ''' Exports the rows of the CORPO table flagged xx_sel = 'S', using the "Export01" layout from the
  ''' company settings.
  ''' </summary>
  Public Overridable Sub tlbExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbExport.ItemClick

    Dim aRet() As DataRow
    Dim dttExp As DataTable = New DataTable
    Dim vbBuf() As String
    Dim sNomeFile As String
    Dim sPath As String = ""
    sNomeFile = ""

    Dim loFD As NTSSaveFileDialog

    Dim sErr As String

    Try

      ' Only rows whose selection flag is 'S' are exported, and an empty result stops the export.
      aRet = dsBoll.Tables("CORPO").Select("xx_sel = 'S'")

      If aRet.Length = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899, "Selezionare almeno una riga da esportare."))
        Exit Sub
      End If

      ' The layout is one pipe-separated string. Field 3 holds the target path and field 5 says
      ' whether to show the log.
      vbBuf = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, _
                                      ".", "Export01", "", " ", "").Split("|"c)

      ' A value with no pipe splits into a single element, which means no layout is set up.
      If vbBuf.Length <= 1 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483, "Tracciato di esportazione non configurato. Impossibile continuare."))
        Exit Sub
      End If

      oCleBoll.SeparatePathAndFileName(vbBuf(3), sPath, sNomeFile)

      ' A file name beginning with "?" makes the user choose the file, with the rest of the name
      ' as the suggested name. Cancelling ends the export.
      If Strings.Left(sNomeFile, 1) = "?" Then
        loFD = New NTSSaveFileDialog
        loFD.ShowHelp = False
        loFD.Title = oApp.Tr(Me, 129249503638910508, "File da esportare")
        loFD.DefaultExt = "TXT"
        loFD.InitialDirectory = sPath
        loFD.FileName = Mid(sNomeFile, 2)
        loFD.oMenu = oMenu
        If loFD.ShowDialog() <> DialogResult.OK Then Exit Sub
        If loFD.FileName <> "" Then vbBuf(3) = loFD.FileName
        loFD.Dispose()
        loFD = Nothing
      End If

      If oCleBoll.EsportaRighe(vbBuf, aRet, "BSVEBOLL") Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804, "Esportazione completata correttamente."))
      End If

      ' The log opens in Notepad when the layout asks for it, or when the export counted at least
      ' one log entry.
      If CBool(vbBuf(5)) Or oCleBoll.nCountLog <> 0 Then
        NTSProcessStart("notepad", oCleBoll.LogFileName)
      End If

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Imports rows from a text file with the "Import01" layout, or with a built-in default layout
  ''' when none is configured.
  ''' </summary>
  Public Overridable Sub tlbImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbImport.ItemClick

    Dim dttImp As DataTable = New DataTable
    Dim sNomeFile As String
    Dim vbBuf() As String
    Dim sPath As String = ""
    sNomeFile = ""
    Dim loFD As NTSOpenFileDialog
    Dim sErr As String

    Try

      ' The import needs article "D" to exist. The lookup fills dttImp only to check this, and the
      ' table is then cleared.
      oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", dttImp, "", "", "")
      If dttImp.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
        dttImp.Clear()
        Exit Sub
      Else
        dttImp.Clear()
      End If

      vbBuf = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, _
                                      ".", "Import01", "", " ", "").Split("|"c)

      If vbBuf.Length <= 1 Then
        ' In the default layout, field 3 is "C:\?", so the user is always asked for the file,
        ' starting in C:\. Field 9 is "0", so the log is not opened by the layout itself.
        vbBuf = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|"c)
      End If

      oCleBoll.SeparatePathAndFileName(vbBuf(3), sPath, sNomeFile)

      If Strings.Left(sNomeFile, 1) = "?" Then
        loFD = New NTSOpenFileDialog
        loFD.Multiselect = False
        loFD.ShowHelp = False
        loFD.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
        loFD.DefaultExt = "TXT"
        loFD.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        loFD.InitialDirectory = sPath
        loFD.FileName = Mid(sNomeFile, 2)
        loFD.oMenu = oMenu
        ' The dialog result is not checked. A non-empty chosen name replaces field 3, and
        ' otherwise the configured path stays.
        loFD.ShowDialog()
        If loFD.FileName <> "" Then vbBuf(3) = loFD.FileName
        loFD.Dispose()
        loFD = Nothing
      End If

      oCleBoll.ImportaRighe(vbBuf, "BSVEBOLL")
      ' Field 9 of the import layout, or any counted log entry, opens the import log in Notepad.
      If CBool(vbBuf(9)) Or oCleBoll.nCountLog <> 0 Then
        NTSProcessStart("notepad", oCleBoll.LogFileName)
      End If

    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Toggles the selection of all CORPO rows at once.
  ''' </summary>
  Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbSelectDeselect.ItemClick

    Dim sErr As String

    Try
      'Cerco se ho almeno una riga non selezionata.
      'Questo lo faccio per definire come verranno selezionate/deselezionate.
      If dsBoll.Tables("CORPO").Select("xx_sel = 'N'").Length = 0 Then
        For i As Integer = 0 To dsBoll.Tables("CORPO").Rows.Count - 1
          dsBoll.Tables("CORPO").Rows(i).Item("xx_sel") = "N"
        Next i
      Else
        For j As Integer = 0 To dsBoll.Tables("CORPO").Rows.Count - 1
          dsBoll.Tables("CORPO").Rows(j).Item("xx_sel") = "S"
        Next j
      End If
    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Imports rows from a list chosen in FRMMGSELI, filtered on the header warehouse.
  ''' </summary>
  Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbDaLista.ItemClick

    Dim arrPars As CLE__CLDP = New CLE__CLDP
    Dim sErr As String

    Try
      ' The warehouse comes from the first TESTA row, so the header row must already exist.
      arrPars.dPar1 = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_magaz"))
      ' dPar2 is reset to zero so that a non-zero value after the call means the user chose a
      ' list. That list number and the flag in bPar1 are passed to ImportaDaLista.
      arrPars.dPar2 = 0
      oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", arrPars, "", True, True)
      If arrPars.dPar2 <> 0 Then
        oCleBoll.ImportaDaLista(NTSCInt(arrPars.dPar2), arrPars.bPar1)
      End If
    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region

#End Region

End Class
