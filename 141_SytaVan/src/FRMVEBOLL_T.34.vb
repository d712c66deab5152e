' Toolbar click handlers for a document form that inherits FRM__CHIL; each one works from the
' current row of grvRighe or from the CORPO and TESTA tables of dsBoll. Some handlers open another
' program through oMenu.RunChild, either with a semicolon-separated strParam string or with a
' CLE__CLDP object that the child fills in and that is read after RunChild returns. Others hand
' the work to oCleBoll cast to CLEMGDOCU, for export, import and loading from a list. Export and
' import read a pipe-separated company setting, may ask for a file, and then may show the log in
' notepad. Each handler sends any exception to GestError rather than letting it escape the click
' event.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__LINGUE
Imports System.ComponentModel
Imports SytaVan.CLI__STD

Partial Public Class FRMVEBOLL_T
  Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region


  ''' <summary>
  ''' Opens the order that the current row fulfils. The row must first pass
  ''' RigaConArticoloOk(False), and a zero ec_ornum counts as no linked order. The key is sent as
  ''' "APRI;type;year;series;number;", with the year zero-padded to 4 digits and the number to 9.
  ''' For example, type O, year 24, series A and number 57 give "APRI;O;0024;A;000000057;".
  ''' </summary>
  Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick

    Dim strParam As String = ""

    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717309928750000, "La riga su cui si è posizionati non evade ordini"))
        Exit Sub
      End If

      strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_ortipo").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_oranno")).ToString.PadLeft(4, "0"c) & ";" & _
                  grvRighe.NTSGetCurrentDataRow("ec_orserie").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ornum")).ToString.PadLeft(9, "0"c) & ";"

      ' The string built above goes in as strParam, so the child program gets the order key and no
      ' CLE__CLDP object.
      oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), DittaCorrente, "", "", Nothing, strParam, True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Works like the order handler but on the ec_np* columns, and opens the linked pick note in the
  ''' document program BSVEBOLL.
  ''' </summary>
  Public Overridable Sub tlbApriNotaCollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriNotaCollegata.ItemClick

    Dim strParam As String = ""

    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717311327187500, "La riga su cui si è posizionati non evade note di prelievo"))
        Exit Sub
      End If

      strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_nptipo").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npanno")).ToString.PadLeft(4, "0"c) & ";" & _
                  grvRighe.NTSGetCurrentDataRow("ec_npserie").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_npnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118081826000, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strParam, True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Opens the linked account-work document from the ec_cl* columns, using the same padded APRI key
  ''' format as the other open handlers.
  ''' </summary>
  Public Overridable Sub tlbApriBollaCtoLavcollegata_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriBollaCtoLavcollegata.ItemClick

    Dim strParam As String = ""

    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      ' A row counts as having no linked document when its ec_cl key is zero or equals the
      ' document now shown in cbTipoDoc, edAnnoDoc, edSerieDoc and edNumDoc, so the form never
      ' reopens its own document. VB Or and And evaluate every operand, so all five columns are
      ' always read.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")) = 0 Or _
        (NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_cltipo")) = cbTipoDoc.SelectedValue And _
        NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clanno")) = NTSCInt(edAnnoDoc.Text) And _
        NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_clserie")) = edSerieDoc.Text And _
        NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")) = NTSCInt(edNumDoc.Text)) Then

        oApp.MsgBoxErr(oApp.Tr(Me, 128717316590781250, "La riga su cui si è posizionati non evade documenti di c.to lavoro attivo"))
        Exit Sub
      End If

      strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_cltipo").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clanno")).ToString.PadLeft(4, "0"c) & ";" & _
                  grvRighe.NTSGetCurrentDataRow("ec_clserie").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118095866000, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strParam, True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Opens the linked production load from the ec_cc* columns; like the other open handlers, a zero
  ''' number stops with an error message.
  ''' </summary>
  Public Overridable Sub tlbApriCarProdCollegato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriCarProdCollegato.ItemClick

    Dim strParam As String = ""

    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccnum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128717316519687500, "La riga su cui si è posizionati non evade carichi di produzione"))
        Exit Sub
      End If

      strParam = "APRI;" & grvRighe.NTSGetCurrentDataRow("ec_cctipo").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccanno")).ToString.PadLeft(4, "0"c) & ";" & _
                  grvRighe.NTSGetCurrentDataRow("ec_ccserie").ToString & ";" & _
                  NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccnum")).ToString.PadLeft(9, "0"c) & ";"

      oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128776118113026000, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strParam, True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Opens the FRMRMGIUB child with the current row's warehouse in dPar1. Afterwards it copies any
  ''' location returned in strPar3 into ec_ubicaz.
  ''' </summary>
  Public Overridable Sub tlbGiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGiub.ItemClick

    Try

      ' Without a current row there is no warehouse to pass and no cell to write back into.
      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      oCallParams = New CLE__CLDP
      oCallParams.strPar1 = ""
      oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz"))
      oCallParams.bPar1 = False
      oMenu.RunChild("SytaVan", "FRMRMGIUB", oApp.Tr(Me, 128956010155061981, "Giacenza"), DittaCorrente, "", "BNRMGIUB", oCallParams, Nothing, True, True)
      ' The write happens only when strPar3 still has text after trimming dashes and then spaces;
      ' "-- --" trims to "" and leaves ec_ubicaz as it was. The value is right-padded with dashes
      ' to 12 characters, so "A1" becomes "A1----------". PadRight never shortens a value, so one
      ' longer than 12 is kept in full.
      If oCallParams.strPar3.Trim("-"c).Trim <> "" Then grvRighe.NTSGetCurrentDataRow("ec_ubicaz") = oCallParams.strPar3.PadRight(12, "-"c)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Does the same as the handler above but opens FRMRMSIUB, and also passes the row's article code
  ''' in strPar2.
  ''' </summary>
  Public Overridable Sub tlbSiub_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSiub.ItemClick

    Try

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

      oCallParams = New CLE__CLDP
      oCallParams.strPar1 = ""
      oCallParams.strPar2 = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart"))
      oCallParams.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz"))
      oCallParams.bPar1 = False
      oMenu.RunChild("SytaVan", "FRMRMSIUB", oApp.Tr(Me, 128885197022015890, "Situazione"), DittaCorrente, "", "BNRMSIUB", oCallParams, Nothing, True, True)
      If oCallParams.strPar3.Trim("-"c).Trim <> "" Then grvRighe.NTSGetCurrentDataRow("ec_ubicaz") = oCallParams.strPar3.PadRight(12, "-"c)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Exports the CORPO rows marked for selection, using the "Export01" setting of BSVEBOLL for the
  ''' current terminal key.
  ''' </summary>
  Public Overridable Sub tlbExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbExport.ItemClick

    Dim sConfigureParams() As String
    Dim tbResult As New DataTable
    Dim drwSel() As DataRow
    Dim strPathK As String = ""
    Dim strFilePathK As String = ""
    Dim dlgFileSaveAs As NTSSaveFileDialog

    Try

      ' Only rows whose xx_sel is 'S' are exported; the select/deselect toolbar button sets this
      ' flag.
      drwSel = dsBoll.Tables("CORPO").Select("xx_sel = 'S'")

      If drwSel.Length = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248818662149899, "Selezionare almeno una riga da esportare."))
        Exit Sub
      End If

      ' The setting is a list of fields separated by "|". Field 3 holds the file path and field 5
      ' is the flag that shows the log.
      sConfigureParams = oMenu.GetSettingBusDitt( _
              DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, ".", "Export01", "", " ", "").Split("|"c)
      ' An empty or missing setting splits into one element, so a length of 1 or less means no
      ' export layout is configured.
      If sConfigureParams.Length <= 1 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248818703401483, "Tracciato di esportazione non configurato. Impossibile continuare."))
        Exit Sub
      End If
      ' Splits field 3 into a folder and a file name so that a leading "?" on the file name can be
      ' checked.
      CType(oCleBoll, CLEMGDOCU).SeparatePathAndFileName(sConfigureParams(3), strPathK, strFilePathK)

      ' A file name starting with "?" asks the user for the file. The rest of the name is proposed
      ' in the dialog, so "?righe.txt" proposes "righe.txt".
      If Microsoft.VisualBasic.Left(strFilePathK, 1) = "?" Then
        dlgFileSaveAs = New NTSSaveFileDialog
        dlgFileSaveAs.ShowHelp = False
        dlgFileSaveAs.Title = oApp.Tr(Me, 129249503638910508, "File da esportare")
        dlgFileSaveAs.DefaultExt = "TXT"
        dlgFileSaveAs.InitialDirectory = strPathK
        dlgFileSaveAs.FileName = Mid(strFilePathK, 2)
        dlgFileSaveAs.oMenu = oMenu
        ' Cancelling the dialog stops the export before anything is written.
        If dlgFileSaveAs.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The chosen full path replaces field 3 before the array is passed to EsportaRighe.
        If dlgFileSaveAs.FileName <> "" Then sConfigureParams(3) = dlgFileSaveAs.FileName
        dlgFileSaveAs.Dispose()
        dlgFileSaveAs = Nothing
      End If

      ' The success message appears only when EsportaRighe returns True.
      If CType(oCleBoll, CLEMGDOCU).EsportaRighe(sConfigureParams, drwSel, "BSVEBOLL") Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129248624479620804, "Esportazione completata correttamente."))
      End If
      ' The log opens in notepad when field 5 is true or when oCleBoll.nCountLog shows entries
      ' were logged, even if the export failed.
      If CBool(sConfigureParams(5)) Or oCleBoll.nCountLog <> 0 Then NTSProcessStart("notepad", oCleBoll.LogFileName)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Imports rows from a file, using the "Import01" setting. Before that, it checks that article
  ''' "D" exists in ARTICO.
  ''' </summary>
  Public Overridable Sub tlbImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImport.ItemClick

    Dim sConfigureParams() As String
    Dim tbResult As New DataTable
    Dim strPathK As String = ""
    Dim strFilePathK As String = ""
    Dim dlgFileOpen As NTSOpenFileDialog

    Try

      oMenu.ValCodiceDb("D", DittaCorrente, "ARTICO", "S", "", tbResult, "", "", "")
      ' No rows in tbResult means article "D" was not found, and the import stops before any file
      ' is read.
      If tbResult.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
        tbResult.Clear()
        Exit Sub
      Else
        tbResult.Clear()
      End If

      sConfigureParams = oMenu.GetSettingBusDitt( _
              DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, ".", "Import01", "", " ", "").Split("|"c)
      ' With no saved setting, a built-in layout of 21 fields is used. Its path "C:\?" has a file
      ' name starting with "?", so the user is always asked for the file.
      If sConfigureParams.Length <= 1 Then
        sConfigureParams = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|"c)
      End If
      CType(oCleBoll, CLEMGDOCU).SeparatePathAndFileName(sConfigureParams(3), strPathK, strFilePathK)

      If Microsoft.VisualBasic.Left(strFilePathK, 1) = "?" Then
        dlgFileOpen = New NTSOpenFileDialog
        dlgFileOpen.Multiselect = False
        dlgFileOpen.ShowHelp = False
        dlgFileOpen.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
        dlgFileOpen.DefaultExt = "TXT"
        dlgFileOpen.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        dlgFileOpen.InitialDirectory = strPathK
        dlgFileOpen.FileName = Mid(strFilePathK, 2)
        dlgFileOpen.oMenu = oMenu
        ' The dialog result is not checked; whatever FileName holds afterwards is used when it is
        ' not empty.
        dlgFileOpen.ShowDialog()
        If dlgFileOpen.FileName <> "" Then sConfigureParams(3) = dlgFileOpen.FileName
        dlgFileOpen.Dispose()
        dlgFileOpen = Nothing
      End If
      CType(oCleBoll, CLEMGDOCU).ImportaRighe(sConfigureParams, "BSVEBOLL")
      ' For import the show-log flag is field 9, not field 5 as in the export setting.
      If CBool(sConfigureParams(9)) Or oCleBoll.nCountLog <> 0 Then NTSProcessStart("notepad", oCleBoll.LogFileName)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Toggles the xx_sel flag on every CORPO row. On an empty table no row is 'N', so the first
  ''' branch runs, and its loop does nothing.
  ''' </summary>
  Public Overridable Sub tlbSelectDeselect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelectDeselect.ItemClick

    Dim i As Integer

    Try

      'Se tutte le righe sono selezionate -> deseleziono tutto altrimenti seleziono tutto
      If dsBoll.Tables("CORPO").Select("xx_sel = 'N'").Length = 0 Then
        For i = 0 To dsBoll.Tables("CORPO").Rows.Count - 1
          dsBoll.Tables("CORPO").Rows(i)("xx_sel") = "N"
        Next i
      Else
        For i = 0 To dsBoll.Tables("CORPO").Rows.Count - 1
          dsBoll.Tables("CORPO").Rows(i)("xx_sel") = "S"
        Next i
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Loads rows from a list chosen in FRMMGSELI, passing in dPar1 the warehouse of the first TESTA
  ''' row.
  ''' </summary>
  Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaLista.ItemClick

    Dim oParamsServizio As New CLE__CLDP

    Try

      oParamsServizio.dPar1 = NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_magaz"))
      ' dPar2 is cleared before the call, so a non-zero value afterwards means the child chose a
      ' list.
      oParamsServizio.dPar2 = 0
      oMenu.RunChild("SytaVan", _
                     "FRMMGSELI", "", _
                     DittaCorrente, "", _
                     "BNMGDOCU", _
                     oParamsServizio, "", True, True)

      ' The chosen list number and the child's bPar1 flag are handed to ImportaDaLista.
      If oParamsServizio.dPar2 <> 0 Then CType(oCleBoll, CLEMGDOCU).ImportaDaLista(NTSCInt(oParamsServizio.dPar2), oParamsServizio.bPar1)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  ''' <summary>
  ''' Opens the test sheet for the current grid row in FRMSQCOLL. It first checks that the grid has
  ''' focus and a current row, and that EsisteCollaudo finds a sheet for that row's ec_riga.
  ''' </summary>
  Public Overridable Sub tlbCollaudi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCollaudi.ItemClick

    Dim oParamsCollaudi As CLE__CLDP = Nothing

    Try

      ' Runs before the grid checks below.
      ValidaLastControl()

      If Not grRighe.Focused Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129727371904827736, "Attenzione!" & vbCrLf & "Posizionarsi prima su una riga di griglia."))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129727371933774160, "Attenzione!" & vbCrLf & "Posizionarsi prima su una riga di griglia."))
        Exit Sub
      End If

      ' When no sheet exists for the row, the message asks the user to save the document and
      ' reopen it.
      If Not oCleBoll.EsisteCollaudo(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga"))) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 129727371956968410, "Attenzione!" & vbCrLf & "Scheda collaudo inesistente per questa riga relativa al documento corrente." & vbCrLf & "Salvare il documento e riaprirlo."))
        Exit Sub
      End If

      oParamsCollaudi = New CLE__CLDP

      With oParamsCollaudi
        .Ditta = DittaCorrente
        .strNomProg = "BSVEBOLL"
        ' Unlike the APRI strings, this key has no zero-padding and no trailing semicolon, and it
        ' ends with the row number. Type B, year 24, series A, number 5 and row 3 give
        ' "VEBOLLAPRI;B;24;A;5;3".
        .strParam = "VEBOLLAPRI;" & oCleBoll.dttET.Rows(0)("et_tipork").ToString & ";" & _
                      oCleBoll.dttET.Rows(0)("et_anno").ToString & ";" & _
                      oCleBoll.dttET.Rows(0)("et_serie").ToString & ";" & _
                      oCleBoll.dttET.Rows(0)("et_numdoc").ToString & ";" & _
                      grvRighe.NTSGetCurrentDataRow("ec_riga").ToString
      End With

      oMenu.RunChild("SytaVan", _
                     "FRMSQCOLL", "", _
                     DittaCorrente, "", _
                     "BNSQCOLL", _
                     oParamsCollaudi, "", True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


End Class
