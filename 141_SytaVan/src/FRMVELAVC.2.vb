' Event handlers and helpers for a child form whose grid edits work-centre rows held by oCleBoll.
' The detail toolbar button builds a dataset for a modal dialog. When MES does not apply, it uses
' cached rows filtered by centre and opens FRMVEAVEX; otherwise it uses GetAVMES rows and opens
' FRMVEAVME. Leaving the grid or committing a row calls Salva, which saves the record at
' dcLavc.Position and keeps the user on the grid when the save fails. Other handlers toggle
' controls, open a zoom for alternative machines, and show a context menu on right-click unless
' IsBis is true.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLS_SQL
Imports SytaVan.CLN_STR
Imports SytaVan.CLS_STR
Imports SytaVan.CLN_VAR
Imports SytaVan.CLS_VAR
Imports SytaVan.CLN__APP
Imports SytaVan.CLS__APP
Imports SytaVan.CLN_ZOOM
Imports SytaVan.CLS_ZOOM
Imports SytaVan.CLE__CLDP

Partial Public Class FRMVELAVC
  Inherits FRM__CHIL

  '***************************************************************************
  '***************************************************************************
  Public Overridable Sub tlbDettaglioLav_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettaglioLav.ItemClick
    Dim lForm As FRMVEAVEX = Nothing
    Dim dtrAVEX As DataTable = Nothing
    Dim dtrAVLAVPBisU As DataTable = Nothing
    Dim dtrCurRow As DataRow = Nothing
    Dim drFilter() As DataRow = Nothing
    Dim strTIPORK As String = String.Empty
    Dim lANNO As Integer = 0
    Dim strSERIE As String = String.Empty
    Dim lNUMDOC As Integer = 0
    Dim lRIGA As Integer = 0
    Dim lCENTRO As Integer = 0
    Dim dsAVEX As DataSet = Nothing
    Dim lFormAVME As FRMVEAVME = Nothing
    Dim dtrAVME As DataTable = Nothing
    Dim lRIGAA As Integer = 0

    Try
      ' The focused grid row supplies the document key; with no focused row the handler does
      ' nothing.
      dtrCurRow = grvRighe.NTSGetCurrentDataRow

      If dtrCurRow Is Nothing Then Exit Sub

      ' The cached-data branch runs when MES mode is off, or when it is on but the article in
      ' dtrHT ec_codart is not MES-managed. Every other case goes to the GetAVMES branch.
      If oCleBoll.bModMES = False OrElse _
      (oCleBoll.bModMES = True And oCleBoll.GestitoMes(NTSCStr(oCleBoll.dtrHT("ec_codart"))) = False) Then
        ' This branch acts only on documents that are not new and only when bCarProdInAvlavpALIAS
        ' is set; otherwise the click shows nothing, not even a message.
        If Not oCleBoll.bNew Then
          If oCleBoll.bCarProdInAvlavpALIAS Then
            strTIPORK = NTSCStr(dtrCurRow("lce_tipork"))
            lANNO = NTSCInt(dtrCurRow("lce_anno"))
            strSERIE = NTSCStr(dtrCurRow("lce_serie"))
            lNUMDOC = NTSCInt(dtrCurRow("lce_numdoc"))
            lRIGA = NTSCInt(dtrCurRow("lce_riga"))
            lCENTRO = NTSCInt(dtrCurRow("lce_codcent"))

            ' The cache is keyed by type, year, series, number and row; lCENTRO is used afterwards
            ' to filter the returned rows.
            dtrAVEX = oCleBoll.GetCacheDttAVEX(strTIPORK, lANNO, strSERIE, lNUMDOC, lRIGA)

            If Not dtrAVEX Is Nothing Then
              'Salvo i campi "tempo100U" e "tempo100attU" in minuscolo
              'Per permettere l'importazione della tabella dtrAVEX in dtrAVLAVPBisU.
              '*********************************************************************************
              dtrAVEX.Columns("tempo100U").ColumnName = dtrAVEX.Columns("tempo100U").ColumnName.ToLower
              dtrAVEX.Columns("tempo100attU").ColumnName = dtrAVEX.Columns("tempo100attU").ColumnName.ToLower
              dtrAVEX.Columns("PrcU").ColumnName = dtrAVEX.Columns("PrcU").ColumnName.ToLower
              '*********************************************************************************

              dtrAVLAVPBisU = dtrAVEX.Clone
              dtrAVLAVPBisU.Columns.Add("xx_tempo", Type.GetType("System.Decimal"))
              dtrAVLAVPBisU.Columns.Add("xx_tempoatt", Type.GetType("System.Decimal"))
              dtrAVLAVPBisU.Columns.Add("xx_tempou", Type.GetType("System.Decimal"))
              dtrAVLAVPBisU.Columns.Add("xx_tempoattu", Type.GetType("System.Decimal"))

              ' The table is renamed AVLAVP, which is the name the dialog's dataset exposes.
              dtrAVLAVPBisU.TableName = "AVLAVP"

              ' Only rows of the current row's centre are imported. ImportRow keeps each row's
              ' values and state until AcceptChanges runs.
              drFilter = dtrAVEX.Select("centro = " & CStrSQL(lCENTRO))

              For i As Integer = 0 To drFilter.Length - 1
                dtrAVLAVPBisU.ImportRow(drFilter(i))
              Next
            End If

            ' If the cache returned Nothing, or no row matched the centre, the "no data" error is
            ' shown instead of the dialog.
            If Not dtrAVLAVPBisU Is Nothing AndAlso dtrAVLAVPBisU.Rows.Count > 0 Then
              For i As Integer = 0 To dtrAVLAVPBisU.Rows.Count - 1
                ' Each hundredths-based time field goes through ConvOra100Ora60 into its matching
                ' xx_ column; the source columns keep their original values.
                dtrAVLAVPBisU.Rows(i)("xx_tempo") = ConvOra100Ora60(NTSCDec(dtrAVLAVPBisU.Rows(i)("tempo100")))
                dtrAVLAVPBisU.Rows(i)("xx_tempoatt") = ConvOra100Ora60(NTSCDec(dtrAVLAVPBisU.Rows(i)("tempo100att")))
                dtrAVLAVPBisU.Rows(i)("xx_tempou") = ConvOra100Ora60(NTSCDec(dtrAVLAVPBisU.Rows(i)("tempo100u")))
                dtrAVLAVPBisU.Rows(i)("xx_tempoattu") = ConvOra100Ora60(NTSCDec(dtrAVLAVPBisU.Rows(i)("tempo100attu")))
              Next

              dsAVEX = New DataSet
              dsAVEX.Tables.Add(dtrAVLAVPBisU)

              ' AcceptChanges marks all rows as Unchanged, so the dialog starts with no pending
              ' edits.
              dsAVEX.AcceptChanges()

              ' The dialog is created through NTSNewFormModal and given the menu and current
              ' company, then the entity and dataset, before it is shown. It is disposed in
              ' Finally.
              lForm = CType(NTSNewFormModal("FRMVEAVEX"), FRMVEAVEX)

              lForm.Init(oMenu, Nothing, DittaCorrente, Nothing)

              lForm.InitEntity(oCleBoll, dsAVEX)
              lForm.ShowDialog() 'Form modale
            Else
              oApp.MsgBoxErr(oApp.Tr(Me, 132757522583359840, "Nessun dato estratto."))
            End If

          End If
        End If

      Else
        ' The MES branch also reads lce_rigaa and passes it to GetAVMES; the centre code plays no
        ' part here.
        strTIPORK = NTSCStr(dtrCurRow("lce_tipork"))
        lANNO = NTSCInt(dtrCurRow("lce_anno"))
        strSERIE = NTSCStr(dtrCurRow("lce_serie"))
        lNUMDOC = NTSCInt(dtrCurRow("lce_numdoc"))
        lRIGA = NTSCInt(dtrCurRow("lce_riga"))
        lRIGAA = NTSCInt(dtrCurRow("lce_rigaa"))

        dtrAVME = oCleBoll.GetAVMES(strTIPORK, lANNO, strSERIE, lNUMDOC, lRIGA, lRIGAA)

        If dtrAVME.Rows.Count > 0 Then
          ' Times are converted in place in the table GetAVMES returned. A Copy then goes into the
          ' dataset, so the dialog works on a table separate from the returned one.
          For i As Integer = 0 To dtrAVME.Rows.Count - 1
            dtrAVME.Rows(i)("xx_tottempo") = ConvOra100Ora60(NTSCDec(dtrAVME.Rows(i)("lcd_tottempo")))
            dtrAVME.Rows(i)("xx_tempo") = ConvOra100Ora60(NTSCDec(dtrAVME.Rows(i)("lcd_tempo")))
          Next

          dsAVEX = New DataSet
          dsAVEX.Tables.Add(dtrAVME.Copy)

          dsAVEX.AcceptChanges()

          lFormAVME = CType(NTSNewFormModal("FRMVEAVME"), FRMVEAVME)

          lFormAVME.Init(oMenu, Nothing, DittaCorrente, Nothing)

          lFormAVME.InitEntity(oCleBoll, dsAVEX)
          lFormAVME.ShowDialog() 'Form modale
        Else
          oApp.MsgBoxErr(oApp.Tr(Me, 132757522583459840, "Nessun dato estratto."))
        End If
      End If


    Catch ex As System.Exception
      GestErr(ex, Me, "")
    Finally
      ' Both dialog variables start as Nothing, so only the dialog actually created is disposed,
      ' even after an exception.
      If Not lForm Is Nothing Then
        lForm.Dispose()
      End If
      lForm = Nothing

      If Not lFormAVME Is Nothing Then
        lFormAVME.Dispose()
      End If
      lFormAVME = Nothing
    End Try
  End Sub

  '********************************************************************************


  Public Overridable Sub grRighe_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grRighe.Leave
    Try
      ' Leaving the grid saves the current record; on failure focus goes back to the grid so the
      ' row cannot be left unsaved.
      Me.Cursor = Cursors.WaitCursor

      If Salva() = False Then
        grRighe.Focus()
      End If
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
    Try
      Me.Cursor = Cursors.WaitCursor

      ' Setting e.Allow to False cancels the row update when the save fails, keeping the row in
      ' edit.
      If Salva() = False Then
        e.Allow = False
      End If
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
    Dim strDesc As String = ""

    Try
      ' Returns early when no LAVCENT rows are loaded; after these checks the handler performs no
      ' further work.
      If oCleBoll.dsLavc Is Nothing Then Exit Sub

      If oCleBoll.dsLavc.Tables("LAVCENT") Is Nothing Then Exit Sub

      If oCleBoll.dsLavc.Tables("LAVCENT").Rows.Count = 0 Then Exit Sub
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try

  End Sub

  Public Overridable Sub grvRighe_NTSRowColChange(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvRighe.NTSRowColChange
    Try
      ' With no current row the lce_flevas control is disabled before leaving.
      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then lce_flevas.Enabled = False : Exit Sub


      ' A row with lce_ornum equal to 0 disables lce_flevas directly; any other row passes it to
      ' GctlSetVisEnab with False.
      If NTSCInt(grvRighe.NTSGetCurrentDataRow()("lce_ornum")) = 0 Then
        lce_flevas.Enabled = False
      Else
        GctlSetVisEnab(lce_flevas, False)
      End If
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Function Salva() As Boolean
    Try
      ' Saves the record at the binding position. On an exception GestErr runs and the function
      ' falls through, returning the Boolean default False, so callers treat it as a failed save.
      If oCleBoll.LavcentRecordSalva(dcLavc.Position, False, Nothing) = False Then
        Return False
      End If
      Return True
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Sub CheckGestioneTempiUM()
    Try
      ' xx_predomcent is always disabled. When man/machine time management is off, the man and
      ' machine time and operator controls are hidden together with it.
      xx_predomcent.Enabled = False
      If Not oApp.oGvar.GestioneTempiUomoMacchina Then
        xx_tempatteu.Visible = False
        lce_operatte.Visible = False
        xx_tempeseu.Visible = False
        lce_operese.Visible = False
        xx_predomcent.Visible = False
      End If
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbMaccineAlt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMaccineAlt.ItemClick
    Dim objCtrl As Control = Nothing

    Dim drCurr As DataRow
    Dim strCS As String
    Dim cleFZ As New CLE__CLDP 'Classe zoom

    Try

      ' The zoom acts only when the control found for zooming is a grid, detected by "NTSGrid" in
      ' its type name; its editing value primes SetFastZoom.
      objCtrl = NTSFindControlForZoom()

      If objCtrl Is Nothing Then Exit Sub

      If objCtrl.GetType.ToString.IndexOf("NTSGrid") > -1 Then
        strCS = NTSCStr(CType(CType(objCtrl, NTSGrid).DefaultView, GridView).EditingValue)
        SetFastZoom(strCS, cleFZ)

        drCurr = grvRighe.NTSGetCurrentDataRow

        If Not drCurr Is Nothing Then
          ' The zoom is limited by the current row's cycle code and cycle row, and CANCELZOOM is
          ' reset before it opens.
          cleFZ.lCommessa = NTSCInt(drCurr("lce_cicloriga"))
          cleFZ.strCodice = NTSCStr(drCurr("lce_ciclo"))
          cleFZ.CANCELZOOM = False

          NTSZOOM.strIn = NTSCStr(CType(grvRighe, GridView).EditingValue)
          NTSZOOM.ZoomStrIn("ZOOMTABMACCALT", DittaCorrente, cleFZ)

          ' An empty result, as after a cancelled zoom, leaves the cell unchanged. The machine
          ' code is written only when it differs from the value being edited.
          If NTSZOOM.strIn.Trim = "" Then
            Exit Sub
          End If

          If NTSZOOM.strIn <> NTSCStr(CType(grvRighe, GridView).EditingValue) Then
            grvRighe.SetFocusedRowCellValue(lce_codmacc, NTSZOOM.strIn)
          End If
        End If
      End If


    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub grRighe_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grRighe.MouseClick
    Try

      ' No context menu is shown when IsBis returns true.
      If IsBis() Then Exit Sub

      Select Case e.Button
        Case MouseButtons.Right
          NTSShowContextMenuFile(tlbStrumenti)
      End Select
    Catch ex As System.Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Property NTSMenu() As NTSBarSubItem
    Get
      Return mnuOption.NTSSubMenuItem
    End Get

    Set(ByVal Value As NTSBarSubItem)
      ' The setter takes the BarManager of the given item so the popup can be displayed; Nothing
      ' clears the manager.
      mnuOption.NTSSubMenuItem = Value

      If Not Value Is Nothing Then
        mnuOption.Manager = CType(Value, DevExpress.XtraBars.BarItem).Manager
      Else
        mnuOption.Manager = Nothing
      End If


      ' REPERISCO IL NOME PER L'AUTOMATISMO 
      If mnuOption.Name = "" Then
        mnuOption.Name = "NTSMenu"
      End If
    End Set
  End Property

  Public Overloads Sub NTSShowContextMenuFile(ByVal tlbToolbar As NTSBarSubItem)
    ' Going through the NTSMenu property sets the manager before ShowPopup, which places the menu
    ' at the current screen cursor position.
    NTSMenu = tlbToolbar
    If Not mnuOption Is Nothing Then
      If IsBis() Then Exit Sub
      CType(mnuOption, DevExpress.XtraBars.PopupMenu).ShowPopup(New Point(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y))
    End If
  End Sub

End Class
