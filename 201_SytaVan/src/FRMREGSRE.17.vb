' Runs the checkout of the current order and prints its documents. ApriTotali opens a modal totals
' dialog; when that dialog confirms a new order, ApriTotali runs the POS payment, the
' cash-register output and the optional follow-up steps while a progress window shows each stage.
' NuovaComandaStampaVecchioDocumento copies the header and return-practice rows before calling
' NuovaComanda, then uses those copies to choose the print routine. StampaComanda, StampaDoc and
' StampaOrd share one pattern: build a selection formula from the document keys, get the report
' jobs from oMenu.ReportPEInit, set formulas on each job and run it. A down payment loops back
' into ApriTotali through PredisponiDocumentoAcconto.
Imports System.Reflection

Partial Public Class FRMREGSRE
  Inherits FRM__CHIL
  ''' <summary>
  ''' Returns True when the dialog path completes. It returns False when the pre-check fails, Init
  ''' fails or the POS request fails, and also when an exception is logged, because the Catch leaves
  ''' the default False. lSelTabIndex picks the tcPaga tab page shown first.
  ''' </summary>
  Public Overridable Function ApriTotali(ByVal lSelTabIndex As Integer) As Boolean
    Dim oFrmM As FRMRETOTA = Nothing
    Dim oFrmPlay As FRMRESPLA = Nothing

    Try
      Dim bBloccoTotali As Boolean
      ' TestPreAperturaTotali both decides whether to continue and fills bBloccoTotali by
      ' reference; the flag is then handed to the dialog.
      If Not TestPreAperturaTotali(lSelTabIndex, bBloccoTotali) Then
        Return False
      End If
      oFrmM = NTSNewFormModal("FRMRETOTA")
      If Not oFrmM.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Return False
      oFrmM.InitEntity(oCleGsre)
      oFrmM.tcPaga.SelectedTabPageIndex = lSelTabIndex
      oFrmM.bBloccoTotali = bBloccoTotali
      oFrmM.frmParent = Me
      oFrmM.ShowDialog()
      ' bNuovaComanda is read from the dialog after it closes. When it is False, the form only
      ' refreshes the scorporo columns, the promotions and the filter, and stays on the current
      ' document.
      If oFrmM.bNuovaComanda Then
        oFrmPlay = NTSNewFormModal("FRMRESPLA")
        oFrmPlay.Init(oMenu, Nothing, DittaCorrente, Nothing)
        oFrmPlay.Show()
        If oCleGsre.bSalvaCondizioniFinali Then
          oFrmPlay.AggiornaTesto(oApp.Tr(Me, 130906914064597824, "Aggiornamento condizioni di vendita..."))
          SalvaCondizioniFinali()
        End If
        oFrmPlay.AggiornaTesto(oApp.Tr(Me, 130906914046407357, "Comunicazione con il POS..."))
        ' On POS failure, et_numcom in the header row is put back to its Original DataRowVersion,
        ' discarding the number held since the last AcceptChanges. The totals dialog then reopens
        ' on the first tab through a recursive call, and this call returns False whatever the
        ' reopened dialog does.
        If Not oCleGsre.RichiestaPagamentoPOS() Then
          oCleGsre.dttEt.Rows(0).Item("et_numcom") = oCleGsre.dttEt.Rows(0).Item("et_numcom", DataRowVersion.Original)
          oFrmPlay.Dispose() : oFrmPlay = Nothing
          ApriTotali(0)
          Return False
        End If
        oFrmPlay.AggiornaTesto(oApp.Tr(Me, 130906914031742390, "Stampa scontrino su registratore di cassa..."))
        ' The print flags are read from the dialog's check boxes; the dialog is still usable here
        ' because it is disposed only in Finally.
        oCleGsre.FileRegcassa(oFrmM.ckPrnScontrino.Checked, oFrmM.ckPrnNoFisc.Checked)
        oFrmPlay.AggiornaTesto(oApp.Tr(Me, 130906914016434944, "Completamento operazioni..."))
        If oFrmM.ckScontrinoStampato.Checked Then oCleGsre.ScontrinoStampatoAMano()
        If oFrmM.ckSovraccollo.Checked Then ApriEtichetteSovracollo()
        If oFrmM.ckUsaResto.Checked Then RicaricaTesseraConResto()
        If oFrmM.ckGenFattFigurativa.Checked Then GeneraFatturaFigurativa()
        ' With a down payment, the progress window is closed before the print step, because that
        ' step reopens the totals dialog.
        If oFrmM.edAccontoOrdine.TextDec > 0 Then If Not oFrmPlay Is Nothing Then oFrmPlay.Dispose()
        NuovaComandaStampaVecchioDocumento(oFrmM.ckPrnDoc.Checked, oFrmM.ckPrnScreen.Checked, oFrmM.edAccontoOrdine.TextDec)
      Else
        VisualizzaColonneScorporo()
        AggiornaPromozioni()
        ApplicaDcFilter()
      End If
      Return True
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Finally runs on every exit path, including the early Returns, so the forms are released
      ' and bReqAuth is cleared each time.
      If Not oFrmM Is Nothing Then oFrmM.Dispose()
      oFrmM = Nothing
      If Not oFrmPlay Is Nothing Then oFrmPlay.Dispose()
      oFrmPlay = Nothing
      System.GC.Collect()
      oCleGsre.bReqAuth = False
    End Try
  End Function
  ''' <summary>
  ''' Overload without a down payment: it forwards dAcconto = 0, so PredisponiDocumentoAcconto is
  ''' skipped.
  ''' </summary>
  Public Overridable Sub NuovaComandaStampaVecchioDocumento(ByVal bPrnDoc As Boolean, ByVal bPrnScreen As Boolean)
    Try
      NuovaComandaStampaVecchioDocumento(bPrnDoc, bPrnScreen, 0)
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub NuovaComandaStampaVecchioDocumento(ByVal bPrnDoc As Boolean, ByVal bPrnScreen As Boolean, ByVal dAcconto As Decimal)
    Try
      Dim retObj As Object = Nothing
      ' If a custom class handles this method, the standard logic is skipped entirely.
      If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, New ArrayList(New Object() {bPrnDoc, bPrnScreen, dAcconto}), retObj) Then Exit Sub
      ' The copies keep the finished document's header and first return-practice row across
      ' NuovaComanda; every print call below reads only these copies.
      Dim dttEtSave As DataTable = oCleGsre.dttEt.Copy
      Dim dttPratRes As DataTable = oCleGsre.dsShared.Tables("REPRATRESI").Clone
      ' Only the first REPRATRESI row is copied, and AcceptChanges marks it unchanged.
      If oCleGsre.dsShared.Tables("REPRATRESI").Rows.Count > 0 Then dttPratRes.Rows.Add(oCleGsre.dsShared.Tables("REPRATRESI").Rows(0).ItemArray) : dttPratRes.AcceptChanges()
      NuovaComanda()
      ' Each print call gets destination 0 when bPrnScreen is True and 1 otherwise.
      If bPrnDoc Then
        If dttPratRes.Rows.Count > 0 Then
          ' When a return-practice row exists, pr_tiporeso chooses the routine: "1" calls
          ' StampaDoc, "2" StampaBuono, "3" StampaRicaricaTess, and any other value prints
          ' nothing.
          Select Case CLN__STD.NTSCStr(dttPratRes.Rows(0).Item("pr_tiporeso"))
            Case "1"
              StampaDoc(CLN__STD.NTSCInt(IIf(bPrnScreen, 0, 1)), False, dttEtSave)
            Case "2"
              StampaBuono(CLN__STD.NTSCInt(IIf(bPrnScreen, 0, 1)), dttPratRes)
            Case "3"
              StampaRicaricaTess(CLN__STD.NTSCInt(IIf(bPrnScreen, 0, 1)), dttPratRes)
          End Select
        Else
          ' Without a return practice, et_tipork decides: R or Q goes to StampaOrd; A, B, C, N, F,
          ' S or Z goes to StampaDoc; any other type prints nothing.
          Select Case CLN__STD.NTSCStr(dttEtSave.Rows(0).Item("et_tipork"))
            Case "R", "Q"
              StampaOrd(CLN__STD.NTSCInt(IIf(bPrnScreen, 0, 1)), dttEtSave)
            Case "A", "B", "C", "N", "F", "S", "Z"
              StampaDoc(CLN__STD.NTSCInt(IIf(bPrnScreen, 0, 1)), False, dttEtSave)
          End Select
        End If
      End If
      ' Runs after printing and leads back into ApriTotali.
      If dAcconto > 0 Then PredisponiDocumentoAcconto(dttEtSave, dAcconto)
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  Public Overridable Sub PredisponiDocumentoAcconto(ByVal dttEtTmp As DataTable, ByVal dAcconto As Decimal)
    Try
      ' The flag is set on the entity before it prepares the document and is not cleared in this
      ' method.
      oCleGsre.bGenerazioneDocumentoAccontoAutomatica = True
      oCleGsre.PredisponiDocumentoAcconto(dttEtTmp, dAcconto)
      ApriTotali(0)
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  ''' <summary>
  ''' nDestin is passed to ReportPEInit; lNumCom selects the MOVCOM rows of the current company.
  ''' </summary>
  Public Overridable Sub StampaComanda(ByVal nDestin As Integer, ByVal lNumCom As Integer)
    Dim nI As Integer
    Dim nRet As Integer
    Dim rsComanda As Object
    Dim nPEStatus As Integer = 0
    Dim PEFormulaString As String = ""
    Dim tmpnomerpt As String = "Reports1" 'variabile temporanea del nome del rpt da stampare
    Dim nomeRPT As String = "BSREGSRE.rpt"
    Try
      ImpostaStampante()
      ' Example: order 42 gives a selection ending in {MOVCOM.mc_numcom} = 42, preceded by the
      ' company test.
      PEFormulaString = "{MOVCOM.codditt} = '" & DittaCorrente & "' AND {MOVCOM.mc_numcom} = " & lNumCom
      rsComanda = oMenu.ReportPEInit(DittaCorrente, Me, "BSREGSRE", tmpnomerpt, "", 0, nDestin, nomeRPT, False, "Stampa comanda", False)

      If rsComanda Is Nothing Then Exit Sub 'l'utente ha premuto Esci

      ' rsComanda is a two-dimensional array with one column per report job, starting at index 1.
      ' Row 0 holds the job handle, row 2 the base selection formula, rows 3 to 12 formula names,
      ' and rows 13 to 22 the matching formula texts.
      For nI = 1 To UBound(rsComanda, 2)
        nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), "OPERAT", "'" & oApp.User.Nome & "'")
        nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), "DESAZ", "'" & DittaCorrente & "'")
        ' The order number is padded to nine digits after the barcode marker, e.g. 42 becomes
        ' 000000042.
        nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), "BARCODE", "'" & oCleGsre.strMarcatoreBarcodeComande & lNumCom.ToString("000000000") & "'")
        nPEStatus = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(2, nI), PEFormulaString))
        For nRet = 3 To 12
          ' Empty formula-name slots are skipped, so a job may set none of the ten optional
          ' formulas.
          If Trim(CType(rsComanda, Array).GetValue(nRet, nI)) <> "" Then
            nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CType(rsComanda, Array).GetValue(nRet, nI), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(nRet + 10, nI), ""))
          End If
        Next
        nPEStatus = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)))
      Next nI
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Reset on every exit, including the user leaving at ReportPEInit.
      oMenu.ReportUseLastPrinter = False
    End Try
  End Sub
  ''' <summary>
  ''' et_scorpo = "S" selects Reports2 and the scorporo file of each type; otherwise Reports1 and
  ''' the other file are used.
  ''' </summary>
  Public Overridable Sub StampaDoc(ByVal nDestin As Integer, ByVal bPrzBoll As Boolean, ByVal dttEtTmp As DataTable)
    Dim nI As Integer
    Dim nRet As Integer
    Dim rsComanda As Object
    Dim nPEStatus As Integer = 0
    Dim PEFormulaString As String = ""
    Dim tmpnomerpt As String = "" 'variabile temporanea del nome del rpt da stampare
    Dim nomeRPT As String = "BSVEBOLL.rpt"

    Try
      ImpostaStampante()
      If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
        tmpnomerpt = "Reports2"
      Else
        tmpnomerpt = "Reports1"
      End If
      ' Example: a type F header with et_scorpo "S" gives BSVERIFC.RPT, and a type F header
      ' without it gives BSVERIFI.RPT. Types outside these cases keep BSVEBOLL.rpt.
      Select Case dttEtTmp.Rows(0).Item("et_tipork").ToString
        Case "A", "N", "C"
          If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
            nomeRPT = "BSVEFATC.RPT"
          Else
            nomeRPT = "BSVEFATI.RPT"
          End If
        Case "B", "Z"
          If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
            nomeRPT = "BSVEBOLC.RPT"
          Else
            nomeRPT = "BSVEBOLL.RPT"
          End If
        Case "F"
          If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
            nomeRPT = "BSVERIFC.RPT"
          Else
            nomeRPT = "BSVERIFI.RPT"
          End If
        Case "S"
          If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
            nomeRPT = "BSVEFRFC.RPT"
          Else
            nomeRPT = "BSVEFRFI.RPT"
          End If
      End Select

      ' Rows with mm_stasino 'N' are always excluded, and for type B the value 'D' is excluded as
      ' well.
      PEFormulaString = "{MOVMAG.codditt} = '" & DittaCorrente & "'" & _
                        " And {MOVMAG.mm_anno} = " & dttEtTmp.Rows(0).Item("et_anno").ToString & _
                        " AND {MOVMAG.mm_numdoc} = " & dttEtTmp.Rows(0).Item("et_numcom").ToString & _
                        " AND {MOVMAG.mm_serie} = '" & dttEtTmp.Rows(0).Item("et_serie").ToString & "'" & _
                        " AND {MOVMAG.mm_tipork} = '" & dttEtTmp.Rows(0).Item("et_tipork").ToString & "'" & _
                        " AND {MOVMAG.mm_stasino} <> 'N'"
      If dttEtTmp.Rows(0).Item("et_tipork").ToString = "B" Then
        PEFormulaString &= " AND {MOVMAG.mm_stasino} <> 'D'"
      End If

      rsComanda = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", tmpnomerpt, dttEtTmp.Rows(0).Item("et_tipork").ToString, 0, nDestin, nomeRPT, False, "Stampa documento", False)

      If rsComanda Is Nothing Then Exit Sub 'l'utente ha premuto Esci

      For nI = 1 To UBound(rsComanda, 2)
        If dttEtTmp.Rows(0).Item("et_tipork").ToString = "B" Then
          ' PREZZOINBOLLA is set only for type B headers, from xx_przbol quoted through CStrSQL.
          nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), "PREZZOINBOLLA", CLN__STD.CStrSQL(dttEtTmp.Rows(0).Item("xx_przbol")))
        End If

        nPEStatus = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(2, nI), PEFormulaString))

        For nRet = 3 To 12
          If Trim(CType(rsComanda, Array).GetValue(nRet, nI)) <> "" Then
            nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CType(rsComanda, Array).GetValue(nRet, nI), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(nRet + 10, nI), ""))
          End If
        Next nRet
        nPEStatus = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)))
      Next nI
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      oMenu.ReportUseLastPrinter = False
    End Try


  End Sub
  ''' <summary>
  ''' Follows the StampaDoc flow on the order tables, with the single Bsorgsor template and the job
  ''' set chosen by et_scorpo.
  ''' </summary>
  Public Overridable Sub StampaOrd(ByVal nDestin As Integer, ByVal dttEtTmp As DataTable)
    Dim nI As Integer
    Dim nRet As Integer
    Dim rsComanda As Object
    Dim nPEStatus As Integer = 0
    Dim PEFormulaString As String = ""
    Dim tmpnomerpt As String = ""
    Dim nomeRPT As String = "Bsorgsor.rpt"

    Try
      ImpostaStampante()
      If dttEtTmp.Rows(0).Item("et_scorpo").ToString = "S" Then
        tmpnomerpt = "Reports2"
      Else
        tmpnomerpt = "Reports1"
      End If
      ' Besides the key match and mo_stasino <> 'N', the selection drops rows where td_magaz2
      ' equals ko_magaz.
      PEFormulaString = "{MOVORD.codditt} = '" & DittaCorrente & "'" & _
                        " And {MOVORD.mo_anno} = " & dttEtTmp.Rows(0).Item("et_anno").ToString & _
                        " AND {MOVORD.mo_numord} = " & dttEtTmp.Rows(0).Item("et_numcom").ToString & _
                        " AND {MOVORD.mo_serie} = '" & dttEtTmp.Rows(0).Item("et_serie").ToString & "'" & _
                        " AND {MOVORD.mo_tipork} = '" & dttEtTmp.Rows(0).Item("et_tipork").ToString & "'" & _
                        " AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

      rsComanda = oMenu.ReportPEInit(DittaCorrente, Me, "Bsorgsor", tmpnomerpt, dttEtTmp.Rows(0).Item("et_tipork").ToString, 0, nDestin, nomeRPT, False, "Stampa Ordine", False)

      If rsComanda Is Nothing Then Exit Sub 'l'utente ha premuto Esci

      For nI = 1 To UBound(rsComanda, 2)
        nPEStatus = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(2, nI), PEFormulaString))

        For nRet = 3 To 12
          If Trim(CType(rsComanda, Array).GetValue(nRet, nI)) <> "" Then
            nPEStatus = oMenu.PESetFormula(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)), CType(rsComanda, Array).GetValue(nRet, nI), CrpeResolveFormula(Me, CType(rsComanda, Array).GetValue(nRet + 10, nI), ""))
          End If
        Next nRet
        nPEStatus = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(rsComanda, Array).GetValue(0, nI)))
      Next nI
      ' Reached only when every job has run without an exception; the Exit Sub taken when the user
      ' leaves at ReportPEInit skips it.
      oCleGsre.AggiornaFlagStampato()
    Catch ex As Exception
      Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      oMenu.ReportUseLastPrinter = False
    End Try


  End Sub


End Class
