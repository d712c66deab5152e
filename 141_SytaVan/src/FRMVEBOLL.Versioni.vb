Imports SytaVan.CLN__STD

' The logic of FRMVEBOLL's members as the other versions of the window, FRMVEBOLL_T and FRMVEBOLL_F, run it: one copy
' for both, each passing its own controls, entity and flags (FRMVEBOLL keeps its own members).
Partial Public Class FRMVEBOLL
  ''' <summary>
  ''' SetBlocchiRetail (FRMVEBOLL.44.vb) of FRMVEBOLL_T and FRMVEBOLL_F on the screen frm: a document made at the till
  ''' (tm_retail "S") gets ctrls, ctrlsTipo and fms disabled and no new rows, and with bCa2InCG (the company's bit 128)
  ''' ctrlsCa and tlbRicalcPrz too; bReset gives them back (ctrlsTipo only when cbTipo's type is neither W nor ")",
  ''' tlbSelectDeselect too), with the rows' columns cols (colsCa with bCa2InCG) of a retail document.
  ''' </summary>
  Public Shared Function BlocchiRetail(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal bReset As Boolean, ByRef bCa2InCG As Boolean,
                                       ByVal ctrls() As Object, ByVal cbTipo As NTSComboBox, ByVal ctrlsTipo() As Object, ByVal tlbSelectDeselect As Object,
                                       ByVal fms() As Object, ByVal ctrlsCa() As Object, ByVal tlbRicalcPrz As Object, ByVal grv As NTSGridView,
                                       ByVal cols() As NTSGridColumn, ByVal colsCa() As NTSGridColumn) As Boolean
    Dim bRetail As Boolean = False
    Try
      If bReset Then
        ' *** Resetto il contenuto della configurazione dei campi della griglia
        frm.GctlSetConfigGrid()
        ' bCa2InCG is cleared before the unlock. The next non-reset call recomputes it
        ' only when bit 128 of lModuliSupDittaDitt is set; otherwise it stays False.
        bCa2InCG = False
        For Each ctrl As Object In ctrls
          frm.GctlSetVisEnab(ctrl, False)
        Next
        If cbTipo.SelectedValue <> "W" AndAlso cbTipo.SelectedValue <> ")" Then
          For Each ctrl As Object In ctrlsTipo
            frm.GctlSetVisEnab(ctrl, False)
          Next
        End If
        frm.GctlSetVisEnab(tlbSelectDeselect, False)
        grv.NTSAllowInsert = True
        For Each ctrl As Object In ctrlsCa
          frm.GctlSetVisEnab(ctrl, False)
        Next
        For Each fm As Object In fms
          frm.GctlSetEnable(fm)
        Next
        ' The negation reduces to: dttETC exists, has rows and tm_retail is "S". The row
        ' columns are re-enabled only for documents that the retail branch had locked.
        If Not (oCle.dttETC Is Nothing OrElse oCle.dttETC.Rows.Count <= 0 OrElse NTSCStr(oCle.dttETC.Rows(0).Item("tm_retail")) <> "S") OrElse bCa2InCG Then
          ' *** Rigacolonna
          For Each col As NTSGridColumn In cols
            frm.GctlSetEnable(col)
          Next
          If bCa2InCG Then
            For Each col As NTSGridColumn In colsCa
              frm.GctlSetEnable(col)
            Next
          End If
        End If
        Return True
      End If

      ' With no header row nothing is locked and the call still reports success.
      If oCle.dttETC.Rows.Count = 0 Then
        Return True
      End If

      If (oCle.lModuliSupDittaDitt And 128) <> 0 Then
        ' bCa2InCG is read right after this call. If bit 128 is clear, it keeps the value
        ' left by the last reset.
        oCle.TestPreCancellaTestmag_CheckCa2(True, True, bCa2InCG)
        If bCa2InCG Then
          bRetail = True
        End If
      End If

      If NTSCStr(oCle.dttETC.Rows(0).Item("tm_retail")) = "S" Then
        frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm, 129588241428593750, "Attenzione!" & vbCrLf & "Il documento selezionato è stato creato con il programma" & vbCrLf & "'Gestione punto vendita'." & vbCrLf & "Non sarà possibile modificare tutto ciò che potrebbe influire " & vbCrLf & "sulla determinazione dei valori del documento." & vbCrLf & "Alcune informazione specifiche del retail non saranno visualizzate"), True)
        bRetail = True
      Else
        ' This Else overwrites any True set from bCa2InCG just above. The locks below,
        ' including the bCa2InCG block, therefore apply only to documents whose tm_retail
        ' is "S".
        bRetail = False
      End If

      ' The retail locks only disable controls and never hide them. The reset branch above
      ' must list every control disabled here so that it can be given back.
      If bRetail Then
        For Each ctrl As Object In ctrls
          ctrl.Enabled = False
        Next
        For Each ctrl As Object In ctrlsTipo
          ctrl.Enabled = False
        Next
        ' Blocks adding grid rows to retail documents; the reset branch sets it back to
        ' True.
        grv.NTSAllowInsert = False
        For Each fm As Object In fms
          fm.Enabled = False
        Next
        If bCa2InCG Then
          ' *** Intestazione solo in visualizzazione e alcuni campi in testata
          For Each ctrl As Object In ctrlsCa
            ctrl.Enabled = False
          Next
          tlbRicalcPrz.Enabled = False
        End If
      End If
      ' Success always returns True, whether or not the document was locked; bRetail is not
      ' returned.
      Return True
    Catch ex As Exception
      GestErr(ex, frm)
      ' Callers see False only on an exception.
      Return False
    End Try
  End Function
End Class
