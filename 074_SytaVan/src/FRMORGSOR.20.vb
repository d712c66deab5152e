' Toolbar handlers for the order form. Deletion asks for confirmation, reverts an unsaved new row,
' then deletes through oCleGsor.SalvaOrdine("D"). It then updates dttOpens, the table of orders
' open on the form, and either reopens a neighbouring order through tlbApri_ItemClick or resets
' the form to its empty state. The restore handler hands off to RipristinaDocumento.
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraPrinting

Partial Public Class FRMORGSOR
  Inherits FRM__CHIL

#Region " Dichiarazioni "

  '--------------------------------------------

#End Region

#Region " Designer generated code "

#End Region

#Region " Codice modulo "

#Region " Gestione toolbar "

  ''' <summary>
  ''' Asks for confirmation, restores an unsaved new row, then deletes the order. If other orders
  ''' are open, it drops this one from dttOpens and reopens a neighbour; otherwise it drops it and resets the
  ''' screen.
  ''' </summary>
  Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
    Dim nRes As DialogResult
    Try
      nRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791958837031250, "Cancellare il documento?"))
      Select Case nRes
        Case DialogResult.No
          Return
        Case DialogResult.Yes
          ' bInUnload stays True for the whole deletion, and the Finally block clears it on every
          ' exit path, including early returns.
          oCleGsor.bInUnload = True
          Me.Cursor = Cursors.WaitCursor
          If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
            ' A row still in Added state has never been saved, so it is reverted before deleting.
            ' If the revert fails, the handler stops.
            If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then If Not oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter) Then Return
          End If
          ' If the delete fails, the handler returns with dttOpens unchanged.
          If Not oCleGsor.SalvaOrdine("D") Then Return
          ' The dttOpens row for this order is captured by its key (type, year, series, number)
          ' before any row is removed.
          Dim rwSel() As DataRow = dttOpens.Select("td_tipork = " & CLN__STD.CStrSQL(cbTipoDoc.SelectedValue) & " AND " & _
                                    "td_anno = " & CLN__STD.NTSCInt(edAnnoDoc.Text) & " AND " & _
                                    "td_serie = " & CLN__STD.CStrSQL(edSerieDoc.Text) & " AND " & _
                                    "td_numord = " & CLN__STD.NTSCInt(edNumDoc.Text))
          If dttOpens.Rows.Count > 1 Then
            Dim bMovePrec As Boolean = False
            ' The reopen flag is stored here and put back after the neighbour is opened, so
            ' forcing it to True affects only this reopen.
            Dim nRiapriDocSuSalva As Integer = oCleGsor.bRiapriDocSuSalva
            Dim i As Integer = 0
            Dim rw As DataRow
            ' The loop stops at the current order's index. For example, a match at index 2 gives i
            ' = 1, so the previous order reopens. A match at index 0 keeps i = 0, which after the
            ' delete points to the order that followed it.
            For i = 0 To dttOpens.Rows.Count - 1
              rw = dttOpens.Rows(i)
              If CLN__STD.NTSCStr(rw("td_tipork")) = CLN__STD.NTSCStr(cbTipoDoc.SelectedValue) And CLN__STD.NTSCInt(rw("td_anno")) = CLN__STD.NTSCInt(edAnnoDoc.Text) And CLN__STD.NTSCStr(rw("td_serie")).ToUpper = edSerieDoc.Text.ToUpper And CLN__STD.NTSCInt(rw("td_numord")) = CLN__STD.NTSCInt(edNumDoc.Text) Then
                bMovePrec = True
                Exit For
              End If
              rw = Nothing
            Next
            If i > 0 Then
              i -= 1
            End If
            If rwSel.Length > 0 Then rwSel(0).Delete()
            dttOpens.AcceptChanges()
            oCleGsor.bInUnload = False
            oCleGsor.bRiapriDocSuSalva = True
            ' Writing the neighbour's key into the fields makes tlbApri_ItemClick load that order.
            cbTipoDoc.SelectedValue = dttOpens.Rows(i).Item("td_tipork").ToString
            edAnnoDoc.Text = dttOpens.Rows(i).Item("td_anno").ToString
            edSerieDoc.Text = dttOpens.Rows(i).Item("td_serie").ToString
            edNumDoc.Text = dttOpens.Rows(i).Item("td_numord").ToString
            tlbApri_ItemClick(tlbApri, Nothing)
            oCleGsor.bRiapriDocSuSalva = nRiapriDocSuSalva
            oCleGsor.RipristinaDocumento()
          Else
            If rwSel.Length > 0 Then rwSel(0).Delete()
            dttOpens.AcceptChanges()
            ' When this was the only open order, the form goes back to state 0. The number is set
            ' to 0 and selected, ready for a new entry.
            Me.SetStato(0, False)
            oCleGsor.bInUnload = False
            edNumDoc.Text = "0"
            edNumDoc.SelectAll()
          End If
      End Select
    Catch ex As Exception
      Dim sMsgError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      oCleGsor.bInUnload = False
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
    Try
      ' Exceptions from the restore go through the same GestError handling as deletion.
      RipristinaDocumento()
    Catch ex As Exception
      Dim sMsgError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#End Region

End Class
