' Toolbar handlers for the document form, each working on the focused row of grvRighe and on the
' header row oCleBoll.dttET.Rows(0), whose et_tipork value of "T" decides which functions are
' allowed. Most handlers first commit the pending editor with ValidaLastControl and save the
' current row with oCleBoll.RecordSalva, then let oCleBoll fill a DataSet, show a modal form on
' it, and write it back to the row. Prior-conditions copying gets its data back from a child
' program through the strPar2 field of a shared CLE__CLDP object. The terminal import chain reads
' stored settings, may show a layout form and a file dialog, may run an external command, then
' imports. SelezionaRigheDaFile builds the pipe-separated parameter array used for reading a file
' of rows.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LOGS
Imports SytaVan.CLS__CPRS
Imports SytaVan.CLEVEBOLL
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
#End Region

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL


  ''' <summary>
  ''' Copies price, IVA-related prices and the six discounts from an earlier document picked by the
  ''' user onto the focused row, after checking that the currency and the IVA-included mode match
  ''' the current document.
  ''' </summary>
  Public Overridable Sub tlbPrecMov_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecMov.ItemClick
    Dim oPar As CLE__CLDP = Nothing
    Dim aMemo() As String = Nothing
    Dim nScoArt1 As Decimal = 0
    Dim nScoArt2 As Decimal = 0

    Try
      'politiche commerciali per cliente/articolo
      If Not RigaConArticoloOk(False) Then Exit Sub

      ' With et_tipork "T", only a document whose bTerzista flag is set may continue past this
      ' point.
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString() = "T" And oCleBoll.bTerzista = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569717214375000, "Funzione abilitata solo su Carichi da produzione a terzisti e non interni."))
        Exit Sub
      End If

      ' The row's article, phase, warehouse, units and the header account go to the child program
      ' through oPar.
      oPar = New CLE__CLDP

      oPar.Ditta = DittaCorrente
      oPar.strNomProg = "BNVEBOLL"
      oPar.strPar1 = grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString
      oPar.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))  'fase
      oPar.dPar2 = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz")) 'magazzino
      oPar.dPar3 = NTSCInt(edEt_conto.Text) 'conto
      oPar.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_unmis"))  'um
      oPar.strPar4 = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz"))  'um prezzo

      ' strPar2 is cleared before the call, so an empty value afterwards means the child program
      ' returned no selection.
      oPar.strPar2 = ""

      ' The child program runs here and reports the chosen document back in oPar.strPar2 as a
      ' ";"-separated list.
      oMenu.RunChild("SytaVan", "FRMMGGRSC", "", DittaCorrente, "", "BNMGDOCU", oPar, "", True, True)

      If oPar.strPar2 = "" Then Exit Sub

      ' Even a "T" document that passed the earlier terzista check stops here, after the selection
      ' has been made.
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString() = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128569727909531250, "Non è possibile riportare le precedenti condizioni in ' Carichi da produzione'."))
        Exit Sub
      End If

      ' Fields used below: 0 currency, 1 the "S" flag for IVA-included, 2 to 4 prices, 5 to 10
      ' discounts 1 to 6, 11 IVA code.
      aMemo = oPar.strPar2.Split(";")

      ' A nonzero currency must match exactly: with a current currency of 5 and aMemo(0) of 3 the
      ' copy is refused before any column is written.
      If NTSCInt(edEt_valuta.Text) <> 0 Then
        If NTSCInt(edEt_valuta.Text) <> NTSCInt(aMemo(0)) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128570370248281250, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato riporta una valuta (|" & aMemo(0) & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
          Exit Sub
        End If

        If NTSCInt(edEt_valuta.Text) <> 0 Then
          grvRighe.NTSGetCurrentDataRow()("ec_prezvalc") = NTSCDec(aMemo(2))          'prezzo valuta di compilazione
        End If
        grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aMemo(4))            'prezzo in moneta di conto
      Else
        ' With IVA-included on, the source must also be flagged "S" and must carry the same IVA
        ' code as the row, otherwise nothing is written.
        If ckEt_scorpo.Checked Then
          If aMemo(1).ToUpper = "S" Then
            If NTSCInt(aMemo(11)) <> NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128570375300937500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto nel documento selezionato, di tipo IVA compresa, la riga riporta un codive IVA (|" & aMemo(11) & "|) diverso da quella corrente (|" & NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_codiva")).ToString & "|)."))
              Exit Sub
            End If

            grvRighe.NTSGetCurrentDataRow()("ec_preziva") = NTSCDec(aMemo(3))            'prezzo riferimento  moneta di conto escluso iva
            grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aMemo(4))             'prezzo in moneta di conto compreso iva
          Else
            oApp.MsgBoxErr(oApp.Tr(Me, 128776115829156000, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
            Exit Sub
          End If
        Else
          ' A source flagged "S" cannot be copied onto a document without IVA-included, since its
          ' price includes IVA.
          If aMemo(1).ToUpper = "S" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128570374672187500, "Non è possibile riportare le precedenti condizioni commerciali (prezzi/sconti) in quanto il documento selezionato è di tipo IVA compresa (scorporo) al contrario di quello corrente."))
            Exit Sub
          End If

          grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = NTSCDec(aMemo(4))             'prezzo in moneta di conto compreso iva
        End If
      End If

      ' The discounts are copied on every path that gets this far, whatever the currency or IVA
      ' branch.
      grvRighe.NTSGetCurrentDataRow()("ec_scont1") = NTSCDec(aMemo(5))             'sconto 1
      grvRighe.NTSGetCurrentDataRow()("ec_scont2") = NTSCDec(aMemo(6))             'sconto 2
      grvRighe.NTSGetCurrentDataRow()("ec_scont3") = NTSCDec(aMemo(7))             'sconto 3
      grvRighe.NTSGetCurrentDataRow()("ec_scont4") = NTSCDec(aMemo(8))             'sconto 4
      grvRighe.NTSGetCurrentDataRow()("ec_scont5") = NTSCDec(aMemo(9))             'sconto 5
      grvRighe.NTSGetCurrentDataRow()("ec_scont6") = NTSCDec(aMemo(10))             'sconto 6

      ' The row values were written into the DataRow directly, so when the focused cell is one of
      ' these columns its editor is given the new value rather than the one it held before.
      Select Case grvRighe.FocusedColumn.Name
        Case "ec_prezzo", "ec_preziva", "ec_prezvalc", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"
          grvRighe.SetFocusedValue(grvRighe.NTSGetCurrentDataRow()(grvRighe.FocusedColumn.Name))
      End Select

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the linked unloads for the focused row in FRMVESCAL and saves them back; the header must
  ''' exist and have et_tipork "T".
  ''' </summary>
  Public Overridable Sub tlbScarCollegati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScarCollegati.ItemClick
    Dim ds As New DataSet

    Try
      If oCleBoll.dttET Is Nothing OrElse oCleBoll.dttET.Rows.Count = 0 OrElse Not oCleBoll.dttET.Rows(0)("et_tipork").ToString.ToUpper = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115878920000, "Funzione disponibile solo per 'Scarichi a produzione'"))
        Exit Sub
      End If

      ' The pending edit is committed before the row at dcBollRighe.Position is saved, so the save
      ' sees the value being typed; a failed save stops the function.
      ValidaLastControl()

      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      If Not Me.grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116039982000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116216456000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116230808000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If


      Cursor = Cursors.WaitCursor

      ' oCleBoll fills ds with the data for the row; on False the form is never shown.
      If Not oCleBoll.ApriScarichiCollegatiRiga(grvRighe.NTSGetCurrentDataRow, ds) Then Exit Sub

      ' Header values are passed to the form before InitEntity and InitEntityEx; Using disposes
      ' the form once the dialog closes.
      Using oLavCentFrm As FRMVESCAL = CType(NTSNewFormModal("FRMVESCAL"), FRMVESCAL)
        oLavCentFrm.dttUm = dttUm
        oLavCentFrm.bEt_Scorpo = ckEt_scorpo.Checked
        oLavCentFrm.nEt_valuta = NTSCInt(edEt_valuta.Text)
        oLavCentFrm.nEt_listino = NTSCInt(edEt_listino.Text)
        oLavCentFrm.dtEt_datdoc = NTSCDate(edet_datdoc.Text)
        oLavCentFrm.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
        oLavCentFrm.strSerieDoc = edSerieDoc.Text
        oLavCentFrm.lNumdoc = NTSCInt(edNumDoc.Text)
        oLavCentFrm.nEt_magaz = NTSCInt(edEt_magaz.Text)
        oLavCentFrm.lEt_conto = NTSCInt(edEt_conto.Text)
        oLavCentFrm.InitEntity(oMenu, Me, ds)
        oLavCentFrm.InitEntityEx(oCleBoll, ds)

        oLavCentFrm.ShowDialog()
      End Using

      ' The grid gets focus back before the changes in ds are written to the current row;
      ' AbilitaDisabilitaRigaNum only runs after a successful save.
      grvRighe.Focus()
      If Not oCleBoll.SalvaScarichiCollegatiRiga(grvRighe.NTSGetCurrentDataRow, ds) Then Exit Sub
      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      ' Finally also runs on each Exit Sub inside Try, so the cursor is reset and dtrHT cleared on
      ' every path.
      Cursor = Cursors.Default
      oCleBoll.dtrHT = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as the unload handler but for linked processings shown in FRMVELAVC; the header row
  ''' is read without a null or empty check.
  ''' </summary>
  Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLavCollegate.ItemClick
    Dim ds As New DataSet
    Dim i As Integer = 0
    Dim j As Integer = 0
    Dim rowsCollect() As DataRow = Nothing
    Dim rowsDett() As DataRow = Nothing
    Dim rowsProces() As DataRow = Nothing

    Try
      If oCleBoll.dttET.Rows(0)("et_tipork").ToString.ToUpper <> "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115897640000, "Funzione disponibile solo per 'Carichi da produzione'"))
        Exit Sub
      End If

      ValidaLastControl()

      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      If Not Me.grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116059014000, "Posizionarsi prima su una riga di griglia"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116117240000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776116131280000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
        Exit Sub
      End If

      ValidaLastControl()
      Cursor = Cursors.WaitCursor

      ' ds is filled from the current row; a False result stops before any form is created.
      If Not oCleBoll.ApriLavorazioniCollegateRiga(grvRighe.NTSGetCurrentDataRow, ds) Then Exit Sub

      Using oLavCentFrm As FRMVELAVC = CType(NTSNewFormModal("FRMVELAVC"), FRMVELAVC)
        oLavCentFrm.InitEntity(oMenu, Me, ds)
        oLavCentFrm.InitEntityEx(oCleBoll, ds)

        oLavCentFrm.ShowDialog()
      End Using

      grvRighe.Focus()
      If Not oCleBoll.SalvaLavorazioniCollegateRiga(grvRighe.NTSGetCurrentDataRow, ds) Then Exit Sub
      AbilitaDisabilitaRigaNum()

    Catch ex As Exception
      ' On any exception, changes to the LAVCENT table of dsBoll are rejected before the error is
      ' reported.
      dsBoll.Tables("LAVCENT").RejectChanges()
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
      oCleBoll.dtrHT = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Opens the bill of materials of the row's article in another program, or offers to create one
  ''' when the article has none.
  ''' </summary>
  Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDB.ItemClick
    Dim oCmd As String = ""
    Dim oDtArt As New DataTable
    Dim oDB As String = ""

    Try
      If Not RigaConArticoloOk(False) Then Exit Sub

      ' ValCodiceDb fills oDtArt with the article row; ar_coddb is used only when it is not blank.
      If oMenu.ValCodiceDb(grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString, DittaCorrente, "ARTICO", "S", "", oDtArt, "", "", "") Then
        If NTSCStr(oDtArt.Rows(0)("ar_coddb")).Trim <> "" Then
          oDB = NTSCStr(oDtArt.Rows(0)("ar_coddb"))
        End If
      End If

      ' The code is then checked against DISTBAS; when oDB is empty this check is skipped and the
      ' create branch is taken.
      If oDB <> "" AndAlso oMenu.ValCodiceDb(oDB, DittaCorrente, "DISTBAS", "S", "", Nothing, "", "", "") Then

        ' The command is "APRI;" plus the article padded to CodartMaxLen, the document date as
        ' dd/MM/yyyy, and the ec_commeca value as nine digits: 42 becomes "000000042", and
        ' Strings.Right keeps only the last nine digits of a longer number.
        oCmd = "APRI;" & grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.PadRight(CodartMaxLen) & "," & NTSCDate(oCleBoll.dttET.Rows(0)("et_datdoc")).ToString("dd/MM/yyyy") & "," &
                  Strings.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_commeca")).ToString.PadLeft(9, "0"), 9) & ",000000000"

      Else
        ' The default answer is No, so only an explicit Yes builds the create command.
        Dim oRes As DialogResult = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130954191811948062, "Non esiste la distinta base per l'articolo selezionato." & vbCrLf & "Creare una nuova distinta?"))

        If oRes = Windows.Forms.DialogResult.Yes Then
          ' PadRight then Substring gives exactly CodartMaxLen characters: with a length of 10,
          ' "AB" becomes "AB" followed by eight spaces.
          oCmd = "NUOV;" & grvRighe.NTSGetCurrentDataRow()("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
        Else
          Exit Sub
        End If
      End If

      oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), DittaCorrente, "", "", Nothing, oCmd, True, True)

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Imports rows from a terminal file into the unloads tab; it is refused when et_tipork is "T".
  ''' </summary>
  Public Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezDaTerm.ItemClick
    Dim i As Integer = 0
    Dim sNomeFileCompleto As String = ""
    Dim sNomeFile As String = ""
    Dim oDtIni As New DataTable
    Dim oCleApp As New CLE__CLDP
    Dim objFormLayo As FRMMGLAYO = Nothing

    Try
      'tabpage 2 = scarichi a produzione
      If CType(tsBoll, DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Name IsNot "TabPage2" Then Exit Sub

      If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sui 'Carichi da produzione'."))
        Exit Sub
      End If

      ValidaLastControl()

      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      ' strTermKey is also the key SelezionaRigheDaFile passes to GetSettingBusDitt.
      oCleBoll.strTermKey = "Terminale"
      If oCleBoll.GetImpostazioniFile("BSVEBOLL", oDtIni) Then
        'controllo se ho già i dati impostati
        If oDtIni.Rows.Count > 0 Then
          ' The layout form is shown only when stored settings exist; if it is cancelled,
          ' bLayoAnnullato ends the import.
          objFormLayo = CType(NTSNewFormModal("FRMMGLAYO"), FRMMGLAYO)
          objFormLayo.Init(oMenu, oCleApp, DittaCorrente, Nothing)
          objFormLayo.InitEntity(oCleBoll)
          objFormLayo.ShowDialog()
          'controllo pressione pulsante annulla
          If oCleBoll.bLayoAnnullato Then Exit Sub
        End If
      End If

      Cursor = Cursors.WaitCursor

      ' TerminaleLeggiCheck returning False stops the import, and Finally still resets the cursor.
      If Not oCleBoll.TerminaleLeggiCheck("BSVEBOLL") Then Exit Sub

      ' The configured name is split into folder and file; Contains(".xls") also matches ".xlsx",
      ' so both extensions are refused.
      oCleBoll.SeparatePathAndFileName(oCleBoll.strTermFileName, sNomeFileCompleto, sNomeFile)

      'altro controllo filetipo
      If sNomeFile.Contains(".xls") Then
        oApp.MsgBoxErr(oApp.Tr(Me, 133567783597883371, "Non è possibile importare le righe dal file .xls o .xlsx"))
        Exit Sub
      End If

      ' A name beginning with "?" means the user picks the file, and the rest is the suggested
      ' name: "?righe.txt" proposes "righe.txt".
      If Strings.Left(sNomeFile, 1) = "?" Then
        Dim oNTSOpenFileDialog As New NTSOpenFileDialog
        oNTSOpenFileDialog.Multiselect = False
        oNTSOpenFileDialog.ShowHelp = False
        oNTSOpenFileDialog.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
        oNTSOpenFileDialog.DefaultExt = "TXT"
        oNTSOpenFileDialog.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        oNTSOpenFileDialog.InitialDirectory = sNomeFileCompleto
        oNTSOpenFileDialog.FileName = Mid$(sNomeFile, 2)
        oNTSOpenFileDialog.oMenu = oMenu
        If oNTSOpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' An empty dialog name keeps the configured file name.
        If oNTSOpenFileDialog.FileName <> "" Then oCleBoll.strTermFileName = oNTSOpenFileDialog.FileName
        oNTSOpenFileDialog.Dispose()
        oNTSOpenFileDialog = Nothing
      End If

      'richiamo eventuale shell prima della lettura del file
      If oCleBoll.bTermExecute Then

        Try
          ' With bTermExecute set, the old file is removed first, so anything read later must have
          ' been written after this point; if it cannot be deleted the import stops.
          System.IO.File.Delete(oCleBoll.strTermFileName)
        Catch ex2 As Exception
          oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, "Impossibile cancellare il file '|" & oCleBoll.strTermFileName & "|' prima della acquisizione. Errore: ") & vbCrLf & ex2.Message)
          Exit Sub
        End Try

        If oCleBoll.strTermCommand.Trim <> "" Then
          Try
            ' The command runs through the shell, hidden only when bTermSilent is set, and
            ' WaitForExit blocks this handler until it ends.
            Using iProc As New System.Diagnostics.Process
            If oCleBoll.bTermSilent Then iProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            iProc.StartInfo.FileName = oCleBoll.strTermCommand
            iProc.StartInfo.UseShellExecute = True
            iProc.Start()
            iProc.WaitForExit()
            End Using
          Catch ex2 As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, "Errore durante l'esecuzione della Shell '|" & oCleBoll.strTermCommand & "|'. Errore: ") & vbCrLf & ex2.Message)
            Exit Sub
          End Try
        End If
      End If

      Cursor = Cursors.WaitCursor

      ' False from the import stops before the grid is moved and the log is opened.
      If Not oCleBoll.TerminaleLeggiImportaFile(False) Then Exit Sub

      grvRighe.NTSMoveLastRow()

      ' The log opens in Notepad only when bTermShowLogErr is set and nCountLog is not zero; And
      ' evaluates both sides.
      If oCleBoll.bTermShowLogErr And oCleBoll.nCountLog <> 0 Then
        Call NTSProcessStart("notepad", oCleBoll.LogFileName)
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default

      ' The layout form may have been created without a Using block, so it is disposed here on
      ' every exit path.
      If Not objFormLayo Is Nothing Then objFormLayo.Dispose()
      objFormLayo = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Returns the parameters for reading a file of rows as a "|"-split array, starting from the
  ''' built-in defaults and replacing them with the stored Import01 setting when one is found.
  ''' </summary>
  Public Overridable Function SelezionaRigheDaFile() As String()
    ' The default has a path at index 3 which, like the stored setting, is checked below for an
    ' Excel name and a leading "?".
    Dim aRet() As String = "0||0|C:\?|0|0|0|0|0|0|S|§|,|0|1|1|0|0|1|0|NOCFG".Split("|")
    Dim bEsito As Boolean

    Try
      ' Without the descriptive article, the error is shown and the default array is returned
      ' unchanged.
      bEsito = oCleBoll.VerificaArticoloDescrittivoCodificato()
      If bEsito = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129248817765705749, "E' obbligatorio che sia codificato l'articolo 'D' (descrittivo) in anagrafica articoli."))
      Else
        Dim oCleApp As CLE__CLDP = Nothing
        ' When oCleApp is still Nothing after the layout selection, the default array is returned.
        SelezionaDaFormLayo(oCleApp)
        If Not oCleApp Is Nothing Then
          'estraiamo i parametri preimpostati per la lettura del file
          Dim arrDati() As String = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", oCleBoll.strTermKey, ".", "Import01", "", " ", "").Split("|")
          If arrDati.Length > 1 Then
            aRet = arrDati
          End If

          'controllo se il file è di tipo excel, quindi non compatibile se è TXT in realtà
          Dim sNomeFileCompleto As String = ""
          Dim sNomeFile As String = ""
          ' The path at index 3 is split like in the terminal import, so the same ".xls" and "?"
          ' rules apply.
          oCleBoll.SeparatePathAndFileName(aRet(3), sNomeFileCompleto, sNomeFile)
          If sNomeFile.Contains(".xls") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 133567783661546721, "Non è possibile importare le righe dal file .xls o .xlsx"))
            ' "".Split("|") yields a one-element array holding an empty string, which is what the
            ' caller receives for an Excel file.
            aRet = "".Split("|")
          Else

            If Strings.Left(sNomeFile, 1) = "?" Then
              Using oNTSOpenFileDialog As New NTSOpenFileDialog
                oNTSOpenFileDialog.Multiselect = False
                oNTSOpenFileDialog.ShowHelp = False
                oNTSOpenFileDialog.Title = oApp.Tr(Me, 129249516494700060, "File da acquisire")
                oNTSOpenFileDialog.DefaultExt = "TXT"
                oNTSOpenFileDialog.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
                oNTSOpenFileDialog.InitialDirectory = sNomeFileCompleto
                oNTSOpenFileDialog.FileName = Mid$(sNomeFile, 2)
                oNTSOpenFileDialog.oMenu = oMenu
                oNTSOpenFileDialog.ShowDialog()

                ' Only a non-empty dialog file name replaces index 3; the result of ShowDialog
                ' itself is not checked.
                If oNTSOpenFileDialog.FileName <> "" Then
                  aRet(3) = oNTSOpenFileDialog.FileName
                End If
              End Using
            End If
          End If
        End If
      End If

      Return aRet

    Catch ex As Exception
      ' After GestErr the function ends without a Return, so the caller receives Nothing.
      GestErr(ex, Me, "")
    End Try
  End Function




End Class
