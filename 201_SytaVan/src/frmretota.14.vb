' Sets the print and option checkboxes of the FRMRETOTA form from the tables held by oCleGsre, and
' opens the FRMMGSCTR child form on the SCHETRASP data. AttivaScontrino and DisattivaScontrino
' both drive the paired sale and return checkboxes (ckPrnScontrino/ckPrnDoc and their Reso twins).
' AttivaScontrino passes control to DisattivaScontrino whenever the header or PC row rules it out.
' Both read user settings through LeggiPers and clear the document boxes when IsBis is true. The
' five checkbox methods read row 0 of oCleGsre tables, so those tables need at least one row;
' exceptions are passed to GestError instead of propagating.
Imports BERECORE
Imports SytaVan.CLN__STD

Partial Public Class FRMRETOTA
  Inherits SytaVan.FRM__CHIL

#Region " Parametri del Call "

#End Region

  ''' <summary>
  ''' Enables the Scontrino boxes and takes defaults from RetailPriorStampa: "D" checks only the
  ''' document boxes, "E" checks all four, and any other value checks only the Scontrino boxes;
  ''' RetailStpScontrinoSel and RetailStpDocuSel can then override them. If LeggiPers finds no
  ''' RetailPriorStampa, the Scontrino-only defaults set right after enabling remain.
  ''' </summary>
  Public Overridable Sub AttivaScontrino()
    Try

      ' A positive tm_numsco or bNoAperturaCassa hands off to DisattivaScontrino, which shows the
      ' lbXx_scostp labels in the tm_numsco case; exiting stops the steps below from re-enabling
      ' the boxes.
      If NTSCInt(oCleGsre.dttEtc.Rows(0).Item("tm_numsco")) > 0 _
      OrElse oCleGsre.bNoAperturaCassa Then
        DisattivaScontrino()

        Exit Sub
      End If

      ' Reaching here means tm_numsco is not positive, so the labels DisattivaScontrino may have
      ' shown are hidden.
      lbXx_scostp.Visible = False
      lbXx_scostp_reso.Visible = False

      ' Or rather than OrElse means all three operands, including both row reads, are evaluated
      ' even when the first already decides.
      If NTSCInt(oCleGsre.dttPC.Rows(0).Item("tb_codreec")) = 0 _
      Or NTSCStr(oCleGsre.dttet.Rows(0).Item("et_scorpo")) = "N" _
      Or oCleGsre.bPCFittizio Then
        DisattivaScontrino()

        Exit Sub
      End If

      Me.ckPrnScontrino.Enabled = True
      Me.ckPrnScontrino.Checked = True
      Me.ckPrnDoc.Checked = False

      Me.ckPrnScontrinoReso.Enabled = True
      Me.ckPrnScontrinoReso.Checked = True
      Me.ckPrnDocReso.Checked = False

      Dim dttPers As DataTable = Nothing
      Dim strFlgStampa As String

      ' When LeggiPers reports a value, row 0 "val" of dttPers is read; dttPers is reused for each
      ' later setting.
      If Me.oCleGsre.LeggiPers("RetailPriorStampa", dttPers) Then

        strFlgStampa = NTSCStr(dttPers.Rows(0).Item("val"))

        If strFlgStampa = "D" Then

          Me.ckPrnScontrino.Checked = False
          Me.ckPrnDoc.Checked = True

          Me.ckPrnScontrinoReso.Checked = False
          Me.ckPrnDocReso.Checked = True

          If oCleGsre.LeggiPers("RetailStpDocuSel", dttPers) Then
            ' One setting value drives both the sale and the return document box, so the pairs
            ' stay in step.
            Me.ckPrnDoc.Checked = CBool(dttPers.Rows(0).Item("val"))
            Me.ckPrnDocReso.Checked = CBool(dttPers.Rows(0).Item("val"))
          End If

        ElseIf strFlgStampa = "E" Then

          Me.ckPrnScontrino.Checked = True
          Me.ckPrnDoc.Checked = True
          Me.ckPrnScontrinoReso.Checked = True
          Me.ckPrnDocReso.Checked = True

          If oCleGsre.LeggiPers("RetailStpScontrinoSel", dttPers) Then
            Me.ckPrnScontrino.Checked = CBool(dttPers.Rows(0).Item("val"))
            Me.ckPrnScontrinoReso.Checked = CBool(dttPers.Rows(0).Item("val"))
          End If

          If oCleGsre.LeggiPers("RetailStpDocuSel", dttPers) Then
            Me.ckPrnDoc.Checked = CBool(dttPers.Rows(0).Item("val"))
            Me.ckPrnDocReso.Checked = CBool(dttPers.Rows(0).Item("val"))
          End If

        Else

          Me.ckPrnScontrino.Checked = True
          Me.ckPrnDoc.Checked = False
          Me.ckPrnScontrinoReso.Checked = True
          Me.ckPrnDocReso.Checked = False

          If oCleGsre.LeggiPers("RetailStpScontrinoSel", dttPers) Then
            Me.ckPrnScontrino.Checked = CBool(dttPers.Rows(0).Item("val"))
            Me.ckPrnScontrinoReso.Checked = CBool(dttPers.Rows(0).Item("val"))
          End If

        End If

      End If

      ' tm_scostp "S" overrides whatever the settings chose for the Scontrino pair: the print
      ' boxes are cleared and the ckScontrinoStampato boxes are shown checked.
      If NTSCStr(oCleGsre.dttEtc.Rows(0).Item("tm_scostp")) = "S" Then

        Me.ckPrnScontrino.Checked = False
        ckScontrinoStampato.Checked = True
        GctlSetVisible(ckScontrinoStampato)

        Me.ckPrnScontrinoReso.Checked = False
        ckScontrinoStampatoReso.Checked = True
        GctlSetVisible(ckScontrinoStampatoReso)

      End If

      ' Must follow the tm_scostp block, otherwise that block would show ckScontrinoStampatoReso
      ' again; with opBuono or opTessera checked the return Scontrino options end disabled,
      ' unchecked and hidden.
      If Me.opBuono.Checked _
      OrElse Me.opTessera.Checked Then

        Me.ckPrnScontrinoReso.Checked = False
        Me.ckPrnScontrinoReso.Enabled = False
        Me.ckScontrinoStampatoReso.Checked = False
        Me.ckScontrinoStampatoReso.Visible = False

      End If

      ' Runs last so that IsBis wins over every setting above.
      If IsBis() Then
        Me.ckPrnDoc.Checked = False
        Me.ckPrnDocReso.Checked = False

      End If

    Catch ex As Exception

      ' Any exception, including a missing row 0, is reported by GestError and swallowed; its
      ' return value is not used.
      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

  ''' <summary>
  ''' Disables the Scontrino boxes and checks the document boxes, subject to RetailStpDocuSel;
  ''' AttivaScontrino calls it on both of its early exits.
  ''' </summary>
  Public Overridable Sub DisattivaScontrino()
    Try

      Me.ckPrnScontrino.Enabled = False
      Me.ckPrnScontrino.Checked = False
      Me.ckPrnDoc.Checked = True

      Me.ckPrnScontrinoReso.Enabled = False
      Me.ckPrnScontrinoReso.Checked = False
      Me.ckPrnDocReso.Checked = True

      Dim dttPers As DataTable = Nothing
      If Me.oCleGsre.LeggiPers("RetailStpDocuSel", dttPers) Then
        Me.ckPrnDoc.Checked = CBool(dttPers.Rows(0).Item("val"))
        Me.ckPrnDocReso.Checked = CBool(dttPers.Rows(0).Item("val"))
      End If

      ' With tm_numsco above 0 the labels are brought to front and the method returns before the
      ' IsBis step, so the document boxes keep the values set above.
      If NTSCInt(oCleGsre.dttEtc.Rows(0).Item("tm_numsco")) > 0 Then
        'Scontrini già emessi 
        lbXx_scostp.Visible = True
        lbXx_scostp.BringToFront()
        lbXx_scostp_reso.Visible = True
        lbXx_scostp_reso.BringToFront()

        Exit Sub

      Else
        lbXx_scostp.Visible = False
        lbXx_scostp_reso.Visible = False

        ' Unlike AttivaScontrino, tm_scostp "S" counts only when strTipo is not "C"; otherwise
        ' both ckScontrinoStampato boxes are unchecked and their visibility is left as it was.
        If oCleGsre.strTipo <> "C" _
        AndAlso NTSCStr(oCleGsre.dttEtc.Rows(0).Item("tm_scostp")) = "S" Then

          Me.ckPrnScontrino.Checked = False
          Me.ckScontrinoStampato.Checked = True
          GctlSetVisible(Me.ckScontrinoStampato)
          Me.ckPrnScontrinoReso.Checked = False
          Me.ckScontrinoStampatoReso.Checked = True
          GctlSetVisible(Me.ckScontrinoStampatoReso)

        Else

          Me.ckScontrinoStampato.Checked = False
          Me.ckScontrinoStampatoReso.Checked = False

        End If

      End If

      If IsBis() Then
        Me.ckPrnDoc.Checked = False
        Me.ckPrnDocReso.Checked = False
      End If

    Catch ex As Exception
      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try
  End Sub

  ''' <summary>
  ''' ckPrnNoFisc starts disabled and is enabled only when et_tipork occurs in
  ''' strTipoRkStampaScontrino and the register row's tb_cfgstr2 is "R" or "P".
  ''' </summary>
  Public Overridable Sub AbilitaStampaNonFiscale()

    If oCleGsre Is Nothing Then Exit Sub

    Try

      Me.ckPrnNoFisc.Enabled = False

      ' IndexOf is a substring search, so if strTipoRkStampaScontrino held "CB", an et_tipork of
      ' "B" would give index 1 and continue.
      If oCleGsre.strTipoRkStampaScontrino.IndexOf(NTSCStr(oCleGsre.dttet.Rows(0).Item("et_tipork"))) > -1 Then

        ' GetRegistratoreCassa is called before dttRegistratore is read, and the result is checked
        ' for Nothing and for rows.
        oCleGsre.GetRegistratoreCassa()

        If Not oCleGsre.dttRegistratore Is Nothing _
        AndAlso oCleGsre.dttRegistratore.Rows.Count > 0 Then

          Dim strTipoStampa As String = NTSCStr(oCleGsre.dttRegistratore.Rows(0).Item("tb_cfgstr2"))

          If strTipoStampa = "R" _
          OrElse strTipoStampa = "P" Then

            GctlSetEnable(Me.ckPrnNoFisc)

          Else

            Me.ckPrnNoFisc.Enabled = False

          End If

        End If

      End If

    Catch ex As Exception

      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

  ''' <summary>
  ''' Shows ckGenFattFigurativa only when all header tests pass and RetailDefTipobfFF gives a
  ''' positive val; every other path without an exception unchecks and hides it.
  ''' </summary>
  Public Overridable Sub AbilitaFatturaFigurativa()

    If oCleGsre Is Nothing Then Exit Sub

    Try

      ' The tests are: et_tipork "C"; et_conto not equal to lClienteGenerico; not (strTipo other
      ' than "C" with et_flfatt "S"); not (et_pagato nonzero with a dttPaga1 row whose tb_tippaga
      ' is not 4). For example, et_pagato 0 passes the last test whatever dttPaga1 holds, as does
      ' et_pagato 10 with tb_tippaga 4.
      If NTSCStr(oCleGsre.dttet.Rows(0).Item("et_tipork")) = "C" _
      AndAlso NTSCInt(oCleGsre.dttet.Rows(0).Item("et_conto")) <> oCleGsre.lClienteGenerico _
      AndAlso Not (oCleGsre.strTipo <> "C" _
      AndAlso NTSCStr(oCleGsre.dttet.Rows(0).Item("et_flfatt")) = "S") _
      AndAlso Not (NTSCDec(oCleGsre.dttet.Rows(0).Item("et_pagato")) <> 0 _
      AndAlso (oCleGsre.dttPaga1 IsNot Nothing _
      AndAlso oCleGsre.dttPaga1.Rows.Count > 0 _
      AndAlso NTSCInt(oCleGsre.dttPaga1.Rows(0).Item("tb_tippaga")) <> 4)) Then

        Dim dttPers As DataTable = Nothing

        If oCleGsre.LeggiPers("RetailDefTipobfFF", dttPers) Then

          If dttPers.Rows.Count > 0 _
          AndAlso NTSCInt(dttPers.Rows(0).Item("val")) > 0 Then

            GctlSetVisible(ckGenFattFigurativa)

            ' Leaving here skips the hide-and-uncheck steps below.
            Exit Sub

          End If

        End If

      End If

      Me.ckGenFattFigurativa.Checked = False
      ckGenFattFigurativa.Visible = False

    Catch ex As Exception

      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

  ''' <summary>
  ''' Each failing test hides and unchecks ckUsaResto. In order, the tests are: dttTessera has a
  ''' row, tb_prepagata is not "N", et_resto is positive, a payment has tb_tipincecr "T", and a
  ''' payment type is found in strTipiPagamentoRicaricaTessera.
  ''' </summary>
  Public Overridable Sub VisualizzaUsaResto()
    Dim strTipInc1 As String = ""
    Dim strTipInc2 As String = ""
    Try

      If oCleGsre.dttTessera Is Nothing _
      OrElse oCleGsre.dttTessera.Rows.Count = 0 Then
        ckUsaResto.Visible = False
        Me.ckUsaResto.Checked = False
        Exit Sub
      End If

      If NTSCStr(oCleGsre.dttTessera.Rows(0).Item("tb_prepagata")) = "N" Then
        ckUsaResto.Visible = False
        Me.ckUsaResto.Checked = False
        Exit Sub
      End If

      If NTSCDec(oCleGsre.dttet.Rows(0).Item("et_resto")) <= 0 Then
        ckUsaResto.Visible = False
        Me.ckUsaResto.Checked = False
        Exit Sub
      End If

      If Not Me.oCleGsre.dttPaga1 Is Nothing _
      AndAlso Me.oCleGsre.dttPaga1.Rows.Count > 0 Then
        strTipInc1 = NTSCStr(Me.oCleGsre.dttPaga1.Rows(0).Item("tb_tipincecr"))
      End If

      If Not Me.oCleGsre.dttPaga2 Is Nothing _
      AndAlso Me.oCleGsre.dttPaga2.Rows.Count > 0 Then
        strTipInc2 = NTSCStr(Me.oCleGsre.dttPaga2.Rows(0).Item("tb_tipincecr"))
      End If

      'Controllo se la tessera è prepagata e se il tipo incasso usato è un buono acquisto 
      If strTipInc1 <> "T" _
      AndAlso strTipInc2 <> "T" Then
        ckUsaResto.Visible = False
        Me.ckUsaResto.Checked = False
        Exit Sub
      End If

      ' The search ignores case and matches substrings. For example, strTipInc1 "T" with an empty
      ' strTipInc2 passes if strTipiPagamentoRicaricaTessera contains "T" or "t".
      If (strTipInc1 = "" OrElse oCleGsre.strTipiPagamentoRicaricaTessera.IndexOf(strTipInc1, StringComparison.CurrentCultureIgnoreCase) = -1) _
      AndAlso (strTipInc2 = "" OrElse oCleGsre.strTipiPagamentoRicaricaTessera.IndexOf(strTipInc2, StringComparison.CurrentCultureIgnoreCase) = -1) Then
        ckUsaResto.Visible = False
        Me.ckUsaResto.Checked = False
        Exit Sub
      End If


      ' bDefaultFlagRicericaTessera is applied only when the box becomes visible, so a user's
      ' choice survives repeat calls while it stays shown.
      If Not ckUsaResto.Visible Then
        Me.ckUsaResto.Checked = oCleGsre.bDefaultFlagRicericaTessera
        ckUsaResto.Visible = True
      End If

    Catch ex As Exception

      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

#Region " Apertura scheda di trasporto in modalità VE "

  ''' <summary>
  ''' bInSalva selects the tables. True passes dttSchedaTraspTmp and dttEtSchedaTrasp. False
  ''' recalculates totals and passes SCHETRASP with a copy of dttet whose et_numcom and et_datcom
  ''' columns are renamed to et_numdoc and et_datdoc; the copy keeps dttet itself unchanged. Returns
  ''' True after the copy-back, and False (the Boolean default) when an exception occurs.
  ''' </summary>
  Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean
    Dim cleAppogg As CLE__CLDP = Nothing
    Try

      'Esegue il backup delle informazioni delle schede di trasp.
      '--------------------------------------------------------------
      If Not bInSalva Then oCleGsre.CalcolaTotali()

      'Preparazione dei dati da passare al pgm
      '--------------------------------------------------------------
      cleAppogg = New CLE__CLDP

      cleAppogg.Ditta = DittaCorrente
      cleAppogg.strNomProg = "BSVEBOLL"

      If bInSalva Then
        cleAppogg.ctlPar1 = oCleGsre.dttSchedaTraspTmp
        cleAppogg.ctlPar2 = oCleGsre.dttEtSchedaTrasp
      Else
        cleAppogg.ctlPar1 = oCleGsre.dsShared.Tables("SCHETRASP")
        cleAppogg.ctlPar2 = oCleGsre.dttet.Copy()
        With DirectCast(cleAppogg.ctlPar2, DataTable)
          .Columns("et_numcom").ColumnName = "et_numdoc"
          .Columns("et_datcom").ColumnName = "et_datdoc"
        End With
      End If

      '--------------------------------------------------------------
      oMenu.RunChild("SytaVan", _
                     "FRMMGSCTR", _
                     "", _
                     DittaCorrente, _
                     "", _
                     "BNMGDOCU", _
                     cleAppogg, _
                     "", _
                     True, _
                     True)

      'Ricostruisce le tabelle come prima del lancio
      '------------------------------------------------------
      Dim dttApp As DataTable

      ' The copy-back target is dttSchedaTraspTmp when set, otherwise SCHETRASP, whatever bInSalva
      ' was. It is cleared and receives only row 0 of ctlPar1, so it ends with zero or one row.
      If oCleGsre.dttSchedaTraspTmp Is Nothing Then
        dttApp = oCleGsre.dsShared.Tables("SCHETRASP")
      Else
        dttApp = oCleGsre.dttSchedaTraspTmp
      End If

      dttApp.Clear()

      If (CType(cleAppogg.ctlPar1, DataTable)).Rows.Count > 0 Then
        dttApp.ImportRow((CType(cleAppogg.ctlPar1, DataTable)).Rows(0))
      End If

      Return True

    Catch ex As Exception
      Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

#End Region

End Class
