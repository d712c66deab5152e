Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars

' The state, restore and head handlers of the order screens (FRMORGSOR and its layouts FRMORGSOR_T and FRMORGSOR_F):
' one copy of their logic, each screen passing its own controls, entity, flags and members.
Partial Public Class FRMORGSOR
  ''' <summary>
  ''' SetStato of the order screens on the screen frm with its entity oCle. nStato 0: no order open, the key fields
  ''' (cbTipoDoc, edAnnoDoc, edSerieDoc, edNumDoc) can be typed and only tlbNuovo and tlbApri act (tlbApriDocPrec and
  ''' tlbApriDocSucc too while dttOpens holds more than one order); 1: an order is open, its key fields locked, tsGsor and
  ''' itms on, tlbEmail and tlbDettaglioTCO (Nothing where the layout has none) with their modules; bRicaricaGctlInStato1
  ''' applies the rules of the order's type again, fStato1 (Nothing: nothing) ends state 1. strLastColEdited is the screen's.
  ''' </summary>
  Public Shared Sub StatoVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal nStato As Integer, ByVal bRicaricaGctlInStato1 As Boolean,
                                  ByVal tsGsor As Control, ByVal cbTipoDoc As NTSComboBox, ByVal edAnnoDoc As Control, ByVal edSerieDoc As Control,
                                  ByVal edNumDoc As Control, ByVal tlbNuovo As BarItem, ByVal tlbApri As BarItem, ByVal itms() As BarItem,
                                  ByVal tlbApriDocPrec As BarItem, ByVal tlbApriDocSucc As BarItem, ByVal tlbEmail As BarItem,
                                  ByVal tlbDettaglioTCO As BarItem, ByVal dttOpens As DataTable, ByRef strLastColEdited As String,
                                  ByVal fStato1 As Action)
    Try
      Select Case nStato
        Case 0
          tsGsor.Visible = False
          frm.GctlSetVisEnab(cbTipoDoc, False)
          frm.GctlSetVisEnab(edAnnoDoc, False)
          frm.GctlSetVisEnab(edSerieDoc, False)
          frm.GctlSetVisEnab(edNumDoc, False)
          If edAnnoDoc.Text = "" Then edAnnoDoc.Text = Date.Now.Year.ToString
          strLastColEdited = ""

          frm.GctlSetVisEnab(tlbNuovo, False)
          frm.GctlSetVisEnab(tlbApri, False)
          For Each itm As BarItem In itms
            itm.Enabled = False
          Next
          For Each itm As BarItem In New BarItem() {tlbApriDocPrec, tlbApriDocSucc, tlbEmail, tlbDettaglioTCO}
            If itm IsNot Nothing Then itm.Enabled = False
          Next
          If dttOpens.Rows.Count > 1 Then
            frm.GctlSetVisEnab(tlbApriDocPrec, False)
            frm.GctlSetVisEnab(tlbApriDocSucc, False)
          End If
          If oCle IsNot Nothing Then oCle.DocumentLockRemove()
          cbTipoDoc.Focus()

        Case 1
          cbTipoDoc.Enabled = False
          edAnnoDoc.Enabled = False
          edSerieDoc.Enabled = False
          edNumDoc.Enabled = False
          tsGsor.Visible = True
          tsGsor.Enabled = True

          tlbNuovo.Enabled = False
          tlbApri.Enabled = False
          For Each itm As BarItem In itms
            frm.GctlSetVisEnab(itm, False)
          Next
          If tlbEmail IsNot Nothing AndAlso (oCle.lModuliSupDittaDitt And 32) <> 0 Then frm.GctlSetVisEnab(tlbEmail, False)
          If tlbDettaglioTCO IsNot Nothing AndAlso oCle.bModTCO Then frm.GctlSetVisEnab(tlbDettaglioTCO, False)
          If bRicaricaGctlInStato1 Then
            frm.GctlTipoDoc = NTSCStr(cbTipoDoc.SelectedValue)
            frm.GctlSetRoules()
          End If
          If fStato1 IsNot Nothing Then fStato1()
      End Select
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Ripristina of the order screens: drops the open order's changes in oCle (a row just added in grvRighe / dcRighe
  ''' first), keeps the grid's layout and goes back to the home panel (fSetStato, the screen's SetStato) with edNumDoc at 0.
  ''' </summary>
  Public Shared Function RipristinaVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEORGSOR, ByVal grvRighe As NTSGridView, ByVal dcRighe As BindingSource,
                                            ByVal edNumDoc As NTSTextBoxNum, ByVal fSetStato As Action(Of Integer, Boolean)) As Boolean
    Try
      oCle.bInUnload = True
      If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
          oCle.RecordRipristina(dcRighe.Position, dcRighe.Filter)
        End If
      End If
      If Not oCle.RipristinaDocumento() Then Return False
      frm.GctlSaveConfigGrid()
      fSetStato(0, False)
      edNumDoc.Text = "0"
      edNumDoc.SelectAll()
      Return True
    Catch ex As Exception
      Dim strErr As String = GestError(ex, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
      Return False
    Finally
      oCle.bInUnload = False
    End Try
  End Function

  ''' <summary>
  ''' RipristinaDocumento of FRMORGSOR and FRMORGSOR_F: with an order open (edNumDoc locked) asks and runs fRipristina, the
  ''' screen's Ripristina. True when no order is open or after a Yes.
  ''' </summary>
  Public Shared Function RipristinaDocumentoVersione(ByVal frm As FRM__CHIL, ByVal edNumDoc As Control, ByVal fRipristina As Func(Of Boolean)) As Boolean
    Dim ris As DialogResult
    Try
      ' An editable number field means no document is open, so there is nothing to restore.
      If edNumDoc.Enabled Then Return True
      ris = frm.oApp.MsgBoxInfoYesNo_DefYes(frm.oApp.Tr(frm, 127791958958281250, "Ripristinare le modifiche apportate al documento?"))
      Select Case ris
        Case Windows.Forms.DialogResult.No
          Return False
        Case Windows.Forms.DialogResult.Yes
          frm.Cursor = Cursors.WaitCursor
          fRipristina()
      End Select
      Return True
    Catch exc As Exception
      Dim sErr As String = GestError(exc, frm, "", frm.oApp.InfoError, frm.oApp.ErrorLogFile, True)
      Return False
    Finally
      frm.Cursor = Cursors.Default
    End Try
  End Function
End Class
