Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Drawing.Color
Imports SytaVan.CLE__APP
Imports SytaVan.NTSStrings
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region "Inizio Dichiarazioni"
#Region " Dichiarazioni Variabili "
    ' *** Variabili Locali ***
#End Region

  'variabili per navigazione (recent)
#End Region

  'variabile per resettare la variabile bCreaCarProd alla prima esecuzione - serve per forzare test quando cambia causale
  'variabile per comprendere se il cambio di riga proviene da tasti di navigazione shift+alt+frecce

#Region " Eventi Specifici Form "

#Region " Eventi Specifici Form "

  ''' <summary>
  ''' Saves pending changes, then opens the recent document that follows the last one opened.
  ''' </summary>
  Public Overridable Sub tlbApriDocSucc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocSucc.ItemClick
    Dim strErr As String
    Dim lIndex As Integer = 0
    Dim bTrovataSerieDaSalvare As Boolean = False

    Try

      'salvo in caso di modifiche preventivamente
      If Not Salva(-1, False) Then
        Exit Sub
      End If

      RipristinaInterfaccia()

      If dttOpens.Rows.Count > 0 Then

        'MANAGEMENT FIND CODICE PRECEDENTE NELL'ARRAY DEI VARI OPEN IN BASE AI DATI PASSATI
        For lIndex = 0 To dttOpens.Rows.Count - 1
          ' The series is compared without regard to case. On a match, Exit For leaves lIndex on
          ' the matching row; otherwise the flag stays False.
          If NTSCStr(dttOpens.Rows(lIndex)("tm_tipork")) = strLastTipork And _
           NTSCInt(dttOpens.Rows(lIndex)("tm_anno")) = nLastAnno And _
           NTSCStr(dttOpens.Rows(lIndex)("tm_serie")).ToUpper = strLastSerie.ToUpper And _
           NTSCInt(dttOpens.Rows(lIndex)("tm_numdoc")) = lLastNumdoc Then bTrovataSerieDaSalvare = True : Exit For

        Next

        If Not bTrovataSerieDaSalvare Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129496847590505468, "Tra i recent dell'ultima ricerca non è stato trovato l'ultimo documento aperto. I recent verranno svuotati"))
          ' The recents are cleared because the current position in them can no longer be
          ' determined.
          dttOpens.Clear()
          Exit Sub
        End If

        'SE NON ESISTE NESSUN RECORD SUCCESSIVO SI RESTA SULL'ULTIMO
        If lIndex = dttOpens.Rows.Count - 1 Then
          'non faccio nulla ho già raggiunto appunto la riga da aprire
        Else
          ' On the last entry the index is not advanced, so the same document is reopened.
          lIndex = lIndex + 1
        End If

        GctlSetVisEnab(tlbApriDocPrec, False)
        If lIndex = dttOpens.Rows.Count - 1 Then
          tlbApriDocSucc.Enabled = False
        Else
          GctlSetVisEnab(tlbApriDocSucc, False)
        End If

        cbTipoDoc.SelectedValue = dttOpens.Rows(lIndex)("tm_tipork").ToString
        edAnnoDoc.Text = dttOpens.Rows(lIndex)("tm_anno").ToString
        edSerieDoc.Text = dttOpens.Rows(lIndex)("tm_serie").ToString
        edNumDoc.Text = dttOpens.Rows(lIndex)("tm_numdoc").ToString

        ' The flag is raised just for this open so the row change is seen as coming from
        ' navigation; the Finally block always clears it.
        bDaTastiNavigazione = True
        tlbApri_ItemClick(tlbApri, Nothing)
      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 129496850188542577, "Non sono presenti documenti da aprire tra i recent dell'ultima ricerca"))
        Exit Sub
      End If

      ColoraCampoAbiCab()


    Catch ex As Exception
      strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      bDaTastiNavigazione = False
    End Try

  End Sub

#End Region

#Region " Manager Bottoni della Toolbar "

  ' Salva il documento Testata+Corpo.
  Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

    Dim bNewDoc As Boolean = False
    Try

      ' bNew is read before Salva, so the check further down uses whether the document was new
      ' before saving.
      bNewDoc = oCleBoll.bNew

      If Not Salva(-1, False) Then Exit Sub

      If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()

      ' Creating the production load takes precedence, so no new document is started in that case
      ' even when tlbSalvanuovo is checked.
      If bCreaCarProd Then
        CreaCaricoProduzione()
      Else
        If bNewDoc And tlbSalvanuovo.Checked Then Me.tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)
      End If

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  '=========================================================================================
  ' Cancella il documento su cui si trova l'utente (Testata + Corpo). 
  ' Il DB non esegue alcuna cancellazione ma pone il documento come cancellato, nè permette di 
  '	riaprire un documento cancellato.
  '=========================================================================================
  Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

    Dim strMsg As String = ""
    Dim lRet As DialogResult
    Dim bReturn, bNewDoc As Boolean
    Dim lIndex, lRiapriDocSuSalva As Integer
    Dim aFilter As DataRow()
    Try

      strMsg = oApp.Tr(Me, 127791958837031250, "Cancellare il documento?") & vbNewLine

      ' The commissions warning is added only when ChiamaPnfa returns True and the document is
      ' flagged.
      If oCleBoll.ChiamaPnfa() Then
        If ckEt_flprov.Checked Then
          strMsg = strMsg & vbNewLine & oApp.Tr(Me, 130415988402832301, "Dovrà essere rieseguita l'estrazione delle provvigioni per rimuovere dall'archivio i dati di questo documento")
        End If
      End If

      lRet = oApp.MsgBoxInfoYesNo_DefYes(strMsg)
      Select Case lRet
        Case DialogResult.Yes

          ' Inserimento del flag per evitare la propagazione della modifica alla Classe
          ' CLEMGDOCU per tutte le Selezione Cambio già effettuate.
          oCleBoll.bInUnload = True
          Me.Cursor = Cursors.WaitCursor

          'testo la presenza dei record per forzare gli eventi col main gr del detail per avere i dati aggiornati
          If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
            ' A row that was just added is restored first so the detail data is current; if that
            ' fails the delete is abandoned.
            If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
              'forzo minimale seguendo le orme di tlbCopy_ItemClick
              bReturn = oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter)
              If bReturn = False Then Exit Sub
            End If
          End If

          bReturn = oCleBoll.SalvaDocumento("D")
          If bReturn = False Then Exit Sub

          ' With at most one recent entry there is no neighbour to reopen, so the form falls
          ' through to a plain interface reset.
          If dttOpens.Rows.Count > 1 Then
            bNewDoc = False
            lRiapriDocSuSalva = oCleBoll.bRiapriDocSuSalva
            lIndex = 0
            aFilter = Nothing
            For lIndex = 0 To dttOpens.Rows.Count - 1
              With dttOpens.Rows(lIndex)
                If NTSCStr(.Item("tm_tipork")) = NTSCStr(cbTipoDoc.SelectedValue) And _
                 NTSCInt(.Item("tm_anno")) = NTSCInt(edAnnoDoc.Text) And _
                 NTSCStr(.Item("tm_serie")).ToUpper = edSerieDoc.Text.ToUpper And _
                 NTSCInt(.Item("tm_numdoc")) = NTSCInt(edNumDoc.Text) Then
                  bNewDoc = True
                  Exit For
                End If
              End With
            Next

            ' The neighbour is the row before the deleted one. For example, deleting index 3 of 5
            ' reopens index 2. When the deleted row was at index 0, the index stays 0, which after
            ' the removal points to the former second row.
            If lIndex > 0 Then lIndex = lIndex - 1

            aFilter = dttOpens.Select("tm_tipork = " & CStrSQL(cbTipoDoc.SelectedValue) & _
                                      " AND tm_anno = " & NTSCInt(edAnnoDoc.Text) & _
                                      " AND tm_serie = " & CStrSQL(edSerieDoc.Text) & _
                                      " AND tm_numdoc = " & NTSCInt(edNumDoc.Text))
            If aFilter.Length > 0 Then
              aFilter(0).Delete()
            End If
            ' AcceptChanges is needed so the deleted row actually leaves Rows; until then it stays
            ' there in the Deleted state, and the reads by index below would fail on it.
            dttOpens.AcceptChanges()
            oCleBoll.bInUnload = False
            ' The saved bRiapriDocSuSalva is overridden only while the neighbour is opened, then
            ' restored right after.
            oCleBoll.bRiapriDocSuSalva = -1
            cbTipoDoc.SelectedValue = dttOpens.Rows(lIndex)("tm_tipork").ToString
            edAnnoDoc.Text = dttOpens.Rows(lIndex)("tm_anno").ToString
            edSerieDoc.Text = dttOpens.Rows(lIndex)("tm_serie").ToString
            edNumDoc.Text = dttOpens.Rows(lIndex)("tm_numdoc").ToString
            tlbApri_ItemClick(tlbApri, Nothing)
            oCleBoll.bRiapriDocSuSalva = lRiapriDocSuSalva
            oCleBoll.RipristinaDocumento()
            ' This returns before the interface reset, because a neighbouring document is now
            ' open.
            Exit Sub

          End If


          oCleBoll.bInUnload = False
          RipristinaInterfaccia()
        Case DialogResult.No
          Exit Sub
      End Select


    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' The flag and the cursor are reset here for every exit path, including the early Exit Sub
      ' calls after a failed restore or delete.
      oCleBoll.bInUnload = False
      Me.Cursor = Cursors.Default
    End Try

  End Sub


  ' Ripristina il documento (Testata + Corpo).
  Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

    Try

      RipristinaDocumento()

    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region '' ================= Fine MENU: AZIONE ======================



#End Region



End Class
