' Sets up a document search form: the header filters, the results grid and its status lists, the
' alternative column layouts for the line grid, and the stock quantity fields shown for a line.
' InitControls_Home builds three small code/description tables in memory. These feed the combo
' columns for approval status, electronic invoice status and automated warehouse status. It then
' gives each filter field and grid column its translated caption, format and limits.
' InitControls_LayoutGriglie registers one named column set, chosen by nCodice, for the context
' menu of grvRighe. FormatQtaEsistCorpo applies one quantity format to the stock fields and hides
' the calculated columns whose names are blank in TABPEVE. Each routine sends its exceptions to
' GestErr instead of raising them.
Imports System.IO
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLU_STRINGTOOLS
Imports SytaVan.CLS__LOG
Imports SytaVan.CLS_LANGUAGE
Imports SytaVan.CLU_QUERY_CNT
Imports System.Collections.Generic

Partial Public Class FRMVEBOLL
  Inherits FRM__CHIL

  ''' <summary>
  ''' Valorizzazione campi di ricerca
  ''' </summary>
  Overridable Sub InitControls_Home()
    ' Every setup call sits in one Try block. If a call throws, the controls after it stay
    ' unconfigured and GestErr handles the error.
    Try
      ' Valorizzazione combobox
      Dim oDatiCbx1 As New DataTable
      ' Each lookup table has a "cod" column holding the stored value and a "val" column holding
      ' the visible text. The combo columns below bind them with "val" as display member and "cod"
      ' as value member.
      oDatiCbx1.Columns.Add("cod", GetType(System.String))
      oDatiCbx1.Columns.Add("val", GetType(System.String))

      oDatiCbx1.Rows.Add(New Object() {"N", "Non vistato"})
      oDatiCbx1.Rows.Add(New Object() {"T", "Trasferito per picking"})
      oDatiCbx1.Rows.Add(New Object() {"E", "Etichette stampate"})
      oDatiCbx1.Rows.Add(New Object() {"P", "Sospeso su palmare"})
      oDatiCbx1.Rows.Add(New Object() {"S", "Vistato"})
      ' AcceptChanges marks the added rows as unchanged, so the table starts with no pending
      ' edits.
      oDatiCbx1.AcceptChanges()

      Dim oDatiCbx2 As New DataTable
      oDatiCbx2.Columns.Add("cod", GetType(System.String))
      oDatiCbx2.Columns.Add("val", GetType(System.String))

      ' The combo matches these letters against the stored status values. Changing a letter
      ' changes which description a document row shows.
      oDatiCbx2.Rows.Add(New Object() {"N", "Da generare file"})
      oDatiCbx2.Rows.Add(New Object() {"G", "Generato file"}) 'vecchio 'I' 
      oDatiCbx2.Rows.Add(New Object() {"Z", "In elaborazione presso Hub"}) 'vecchio 'G' 
      oDatiCbx2.Rows.Add(New Object() {"I", "File inviato"}) 'vecchio 'F' 
      oDatiCbx2.Rows.Add(New Object() {"C", "Consegnata"}) 'vecchio 'C' 
      oDatiCbx2.Rows.Add(New Object() {"A", "Accettata"}) 'vecchio 'A' 
      oDatiCbx2.Rows.Add(New Object() {"D", "Accettata per decor. max termini"}) 'vecchio 'D'
      oDatiCbx2.Rows.Add(New Object() {"S", "Scartata da SdI"}) 'vecchio 'S' 
      oDatiCbx2.Rows.Add(New Object() {"R", "Rifiutata dal cliente"}) 'vecchio 'R' 
      oDatiCbx2.Rows.Add(New Object() {"M", "Mancata consegna"}) 'vecchio 'M' 
      oDatiCbx2.Rows.Add(New Object() {"U", "In attesa di controlli manuali"}) 'vecchio 'U' 
      ' This entry pairs a single-space code with a single-space text, giving a blank status a
      ' matching item in the list.
      oDatiCbx2.Rows.Add(New Object() {" ", " "})
      oDatiCbx2.AcceptChanges()

      Dim oDatiCbx3 As New DataTable
      oDatiCbx3.Columns.Add("cod", GetType(System.String))
      oDatiCbx3.Columns.Add("val", GetType(System.String))

      ' In this list the blank code comes first and is paired with an empty description.
      oDatiCbx3.Rows.Add(New Object() {" ", ""})
      oDatiCbx3.Rows.Add(New Object() {"I", "Inviato al Mag. Aut."})
      oDatiCbx3.Rows.Add(New Object() {"E", "In elabor. sul Mag. Aut."})
      oDatiCbx3.Rows.Add(New Object() {"C", "Completato sul Mag. Aut."})
      oDatiCbx3.AcceptChanges()

      ' Testata
      cbTipoDoc.NTSSetParam(oApp.Tr(Me, 129055174083067898, "Tipo documento"))
      ' The year filter gets format "0", length 4 and the bounds 1900 and 2099. The document
      ' number below uses bounds 0 and 999999999.
      edAnnoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176609336762, "Anno documento"), "0", 4, 1900, 2099)
      edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176628714118, "Serie documento"), CLN__STD.SerieMaxLen, False)
      edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 129055176648091474, "Numero documento"), "0", 9, 0, 999999999)
      ' NTSSetParamTabe ties the field to a lookup identified by the number passed, here 283 and 4
      ' for the account field.
      edTipobf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128660311571875000, "Da tipo bolla/fattura"), 283)
      edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023303908894, "Da codice cliente/fornitore"), 4)
      edDataA.NTSSetParam(oMenu, oApp.Tr(Me, 128230023304065067, "A data documento"))
      edDataDa.NTSSetParam(oMenu, oApp.Tr(Me, 128230023304221240, "Da data documento"))
      edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023304377413, "Serie documento"), CLN__STD.SerieMaxLen, True)
      edSerieDoc.NTSForzaVisZoom = True
      edRiferim.NTSSetParam(oMenu, oApp.Tr(Me, 128534192493170000, "Riferimenti"), 255, True)
      edNumDocEsteso.NTSSetParam(oMenu, oApp.Tr(Me, 133548171170983430, "Numero documento esteso"), 20, True)

      edNumpar.NTSSetParam(oMenu, oApp.Tr(Me, 128782946799724000, "Numero partita"), "0", 9, 0, 999999999)
      edArticolo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130882561295353082, "Articolo"), 1, True)

      ceModd.NTSSetParam(oMenu, oApp.Tr(Me, 131974584224128691, "Modelli documento"), "BSVEBOLL")

      ' Righe
      grvSedoc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023305002105, "Selezione Documenti"))
      ' The selection column stores "S" when ticked and "N" when not. The "Fatturato" flag uses
      ' the same pair.
      xx_selzoom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129496814860183202, "Seleziona"), "S", "N")
      tm_numdocex.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132040478428612370, "Numero documento esteso"))
      tm_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023305158278, "Tipo documento"))
      tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023305314451, "Anno"), "0", 4, 0, 9999)
      tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023305470624, "Serie"), CLN__STD.SerieMaxLen)
      tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023305626797, "Numero"), "0", 9, 0, 999999999)
      tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230023305782970, "Data documento"))
      tm_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023305939143, "Codice conto"), "0", 9, 0, 999999999)
      xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023306095316, "Descr. conto"))
      ' The Vistato column shows the text from the first table while the row keeps the one-letter
      ' code.
      tm_vistato.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023306251489, "Vistato"), oDatiCbx1, "val", "cod")
      ' Amount columns use the application-wide currency format oApp.FormatImporti with length 13,
      ' so they follow any change to that setting.
      tm_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023306407662, "Tot. documento"), oApp.FormatImporti, 13)
      tm_totacceva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023306563835, "Acconto evaso"), oApp.FormatImporti, 13)
      xx_residuo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023306720008, "Tot. merce / Acc. residuo"), oApp.FormatImporti, 13)
      tm_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023306876181, "Cod. destin."), "0", 9, 0, 999999999)
      xx_destin.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023307032354, "Descr. destin."))
      tm_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023307188527, "Commessa"), "0", 9, 0, 999999999)
      xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023307344700, "Descr. commeca"))
      tm_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128660330980468750, "Cod. pagam."), "0", 4, 0, 9999)
      xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128660330980625000, "Descr. pagam."))
      tm_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128660330980781250, "Riferimenti"))
      tm_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128660330980937500, "Annp P."), "0", 4, 0, 9999)
      tm_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128660330981093750, "Serie P."), CLN__STD.SerieMaxLen)
      tm_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128660330981250000, "Numero P."), "0", 9, 0, 999999999)
      tm_datpar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128660330981406250, "Data P."))
      tm_tipobf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128674151216402500, "Tipo bolla/fattura"), "0", 4, 0, 9999)
      xx_tipobf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128674151227027500, "Descr. tipo bolla/fattura"))
      tm_flfatt.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131929693247757560, "Fatturato"), "S", "N")
      tm_modellidoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131970539335376138, "Modello"))
      xx_modellidoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131970539335532367, "Descr. Modello"))
      ' The electronic invoice status column resolves its letters through the second table. The
      ' automated warehouse column resolves its letters through the third.
      xx_festatus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132236366469226939, "Status Fattura elettronica"), oDatiCbx2, "val", "cod")
      tm_numprot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133023503683057471, "Numero protocollo"), "0", 9, 0, 999999999)
      tm_alfpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133023503917581862, "Serie protocollo"))

      xx_mgastato.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132236366469226039, "Status Invio a Mag. Aut."), oDatiCbx3, "val", "cod")

      ' 2022/08/16
      tm_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129145010928020657, "Mag. 1"), "0", 4, 0, 9999)
      xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129145010928176907, "Descr. Mag. 1"))
      tm_magaz2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129145010928333157, "Mag. 2"), "0", 4, 0, 9999)
      xx_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129145010928489407, "Descr. Mag. 2"))

      tm_ydeanumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 133772764964329208, "N° documento Ydea"), "0", 0)

      edNumDoc.NTSForzaVisZoom = True
      ConfiguraZoomContoHome()

      ' The grid refuses inserts and deletes but allows updates, such as ticking the selection
      ' column. The set of documents loaded into it stays fixed.
      grvSedoc.NTSAllowDelete = False
      grvSedoc.NTSAllowInsert = False
      grvSedoc.NTSAllowUpdate = True

      'Valorizzazione icona cancella
      cmdCancContratto1.ImagePath = oApp.ChildImageDir & "\delete.png"
      cmdCancContratto2.ImagePath = oApp.ChildImageDir & "\delete.png"
      cmdCancContratto3.ImagePath = oApp.ChildImageDir & "\delete.png"
      cmdCancContratto4.ImagePath = oApp.ChildImageDir & "\delete.png"
      cmdCancContratto5.ImagePath = oApp.ChildImageDir & "\delete.png"
      cmdCancContratto6.ImagePath = oApp.ChildImageDir & "\delete.png"
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Creazione layout griglie: sequenza colonne associate al menu contestuale
  ''' </summary>
  Overridable Sub InitControls_LayoutGriglie(nCodice As Integer)
    ' Each block calls NTSSetParamLayout with nCodice as the layout index, a translated caption,
    ' the shared liLayout and an ordered column list. Any value other than 1 to 8 registers
    ' nothing and raises no error.
    Try

      'Dati su menu contestuale
      If nCodice = 1 Then
        ' Columns appear in the order listed. Row number, article and description lead every set
        ' except layout 8.
        Call grvRighe.NTSSetParamLayout(1, oApp.Tr(Me, 131048321897687444, "Agenti"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_codagen, ec_codagen2, ec_codagen3, ec_codagen4, ec_codagen5, xxo_desagen, xxo_desagen2, xxo_desagen3, xxo_desagen4, xxo_desagen5, ec_provv, ec_provv2, ec_provv3, ec_provv4, ec_provv5, ec_vprovv, ec_vprovv2, ec_vprovv3, ec_vprovv4, ec_vprovv5}))
      End If
      'qta/prezzo/valore/codiva
      If nCodice = 2 Then
        ' This set groups quantity, price, discounts, value and VAT code with their description
        ' columns.
        Call grvRighe.NTSSetParamLayout(2, oApp.Tr(Me, 131048321915313722, "Qtà / Prezzo / Valore"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_colli, ec_quant, ec_preziva, ec_prezvalc, ec_prezzo, ec_scont1, ec_scont2, ec_valore, ec_stasino, ec_codiva, xxo_codiva, ec_controp, xxo_controp}))
      End If

      'Commesse
      If nCodice = 3 Then
        Call grvRighe.NTSSetParamLayout(3, oApp.Tr(Me, 131048321932980126, "Commesse"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_codcfam, xxo_codcfam, ec_commeca, xxo_commeca, ec_commeca2, xxo_commeca2, ec_subcommeca, ec_subcommeca2, ec_codcena, xxo_codcena}))
      End If

      'Ordini
      If nCodice = 4 Then
        Call grvRighe.NTSSetParamLayout(4, oApp.Tr(Me, 131048321949755503, "Ordini"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_ortipo, ec_orserie, ec_orriga, ec_ornum, ec_oranno, ec_salcon, ec_commen}))
      End If

      'Project Management
      If nCodice = 5 Then
        Call grvRighe.NTSSetParamLayout(5, oApp.Tr(Me, 131048321966964623, "Project Management"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_pmtaskid, ec_pmsalcon, xxo_pmqtadisda, xxo_pmqtares, xxo_pmqtarim, xxo_pmtaskid, xxo_pmvaldisda, xxo_pmvalres, xxo_pmvalrim}))
      End If

      'Distinta base 
      If nCodice = 6 Then
        Call grvRighe.NTSSetParamLayout(6, oApp.Tr(Me, 131048321984711410, "Distinta Base"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_disbas, ec_disbasvers, ec_ciclo, ec_ciclovers}))
      End If

      'Riferimenti
      If nCodice = 7 Then
        ' This is the widest set. It lists the reference fields of the linked document types, such
        ' as prtipo/pranno/prserie/prnum/prriga, side by side.
        Call grvRighe.NTSSetParamLayout(7, oApp.Tr(Me, 131044970893737739, "Riferimenti"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_riga, ec_codart, ec_descr, ec_prtipo, ec_pranno, ec_prserie, ec_prnum, ec_prriga, ec_clanno, ec_clnum, ec_clriga, ec_clserie, ec_cltipo, ec_npanno, ec_npcoldis, ec_npnum, ec_npqtadis, ec_nprcoleva, ec_nprflevas, ec_npriga, ec_nprquaeva, ec_nprvalore, ec_npsalcon, ec_npserie, ec_nptipo, ec_npvaldis, ec_ccanno, ec_ccnum, ec_ccriga, ec_ccserie, ec_cctipo, ec_cvanno, ec_cvnum, ec_cvriga, ec_cvserie, ec_cvtipo, ec_actipo, ec_acanno, ec_acserie, ec_acnum}))
      End If

      ' Layout 8 omits ec_riga and adds the units of measure ec_unmis and ec_ump to the quantity
      ' and value columns.
      If nCodice = 8 Then
        Call grvRighe.NTSSetParamLayout(8, oApp.Tr(Me, 131595446607174412, "Dati contabili"), liLayout, New List(Of NTSGridColumn)(New NTSGridColumn() {ec_codart, ec_descr, ec_unmis,
           ec_colli, ec_ump, ec_quant, ec_prezzo, ec_scont1, ec_scont2, ec_valore, ec_stasino, ec_codiva, xxo_codiva, ec_controp, xxo_controp}))
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' FormatQtaEsistCorpo sets the captions and the shared quantity format of the eight stock
  ''' fields. It then reads the TABPEVE row to decide whether the two calculated-column fields stay
  ''' visible.
  ''' </summary>
  Overridable Sub FormatQtaEsistCorpo()
    ' The table is declared outside the Try, so the Finally block can clear and dispose it even
    ' when the lookup throws.
    Dim oDatatable As New DataTable
    Try
      ' Every stock field takes its format from oCleBoll.strFormatQtaEsistCorpo. A change to that
      ' property changes all eight fields together.
      edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"), oCleBoll.strFormatQtaEsistCorpo)
      edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"), oCleBoll.strFormatQtaEsistCorpo)
      edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"), oCleBoll.strFormatQtaEsistCorpo)
      edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"), oCleBoll.strFormatQtaEsistCorpo)
      edEsistenza.NTSSetParam(oMenu, oApp.Tr(Me, 131229885080254258, "Esistenza"), oCleBoll.strFormatQtaEsistCorpo)
      edInarr.NTSSetParam(oMenu, oApp.Tr(Me, 133193025161514815, "In arrivo"), oCleBoll.strFormatQtaEsistCorpo)
      edFormulacol1.NTSSetParam(oMenu, oApp.Tr(Me, 133193025197808501, "Colonna calcolata 1"), oCleBoll.strFormatQtaEsistCorpo)
      edFormulacol2.NTSSetParam(oMenu, oApp.Tr(Me, 133193025213676380, "Colonna calcolata 2"), oCleBoll.strFormatQtaEsistCorpo)

      ' ValCodiceDb looks up code "1" in TABPEVE for the current company and fills oDatatable. The
      ' column names are checked only when the call returns True and yields a row. Otherwise both
      ' calculated fields keep their current visibility.
      If oMenu.ValCodiceDb("1", MyBase.DittaCorrente, "TABPEVE", "N", "", oDatatable) Then
        If oDatatable.Rows.Count > 0 Then
          With oDatatable.Rows(0)
            ' A null name, or one that trims to an empty string, hides both the label and its
            ' field. For example, tb_nomecol1 = "   " hides column 1, while a non-blank
            ' tb_nomecol2 leaves column 2 as it was.
            If .Item("tb_nomecol1").Equals(DBNull.Value) OrElse NTSCStr(.Item("tb_nomecol1")).Trim = "" Then
              lbNomecol1.Visible = False
              edFormulacol1.Visible = False
            End If
            ' The second column is tested on its own, so either column can be hidden without the
            ' other.
            If .Item("tb_nomecol2").Equals(DBNull.Value) OrElse NTSCStr(.Item("tb_nomecol2")).Trim = "" Then
              lbNomecol2.Visible = False
              edFormulacol2.Visible = False
            End If
          End With
        End If
      End If
    Catch ex As Exception
      ' Unlike the other routines, this call passes GestErr an extra empty string argument.
      GestErr(ex, Me, "")
    Finally
      ' Clear and Dispose run on both the success path and the error path, releasing the lookup
      ' rows once the visibility decision is made.
      oDatatable.Clear()
      oDatatable.Dispose()
    End Try
  End Sub

End Class
