Option Strict Off
Option Explicit On

''' <summary>
''' The credit check of an account (BECGDCST), on CLDCGDCST: its exposure (ledger balance, bank
''' receipts at risk, invoices not yet posted, delivery notes to invoice, open orders, and the
''' document being entered) against its credit limit (an_fido), its unpaid instalments of the
''' last twelve months and its overdue direct remittances. oDcst (CLE__DCST) says what to check;
''' with bVismess each finding is raised as a message, with bBlocca an account over its limit or
''' with unpaid instalments is blocked (an_blocco) with the type that the options BSCGDCST
''' Bl_cliente_sup_fido and Bl_cliente_per_insol name (none: no block).
''' </summary>
Public Class CLECGDCST
  Inherits CLE__BASN

  Public oCldDcst As CLDCGDCST
  ''' <summary>What to check, set by the caller before Esegui.</summary>
  Public oDcst As New CLE__DCST

  ''' <summary>The figures of the last Esegui.</summary>
  Public dFido As Decimal = 0
  Public dSaldoContabile As Decimal = 0
  Public dRBRischio As Decimal = 0
  Public dFattureNonContab As Decimal = 0
  Public dBolleDaFatturare As Decimal = 0
  Public dOrdiniDaEvadere As Decimal = 0
  Public dDocumento As Decimal = 0
  Public dEsposizione As Decimal = 0
  Public dInsoluti As Decimal = 0
  Public lNumeroInsoluti As Integer = 0
  Public dRDScadute As Decimal = 0
  Public bFidoSuperato As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGDCST"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldDcst = CType(ocldBase, CLDCGDCST)
    Return True
  End Function

  ''' <summary>Init as the callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  Private Sub Messaggio(ByVal strMsg As String)
    If oDcst.bVismess Then ThrowRemoteEvent(New NTSEventArgs("", strMsg))
  End Sub

  ''' <summary>Blocks the account with the type that option strOpzione names, when asked to block and the option names one.</summary>
  Private Sub Blocca(ByVal strOpzione As String)
    If Not oDcst.bBlocca Then Exit Sub
    Dim strTipo As String = oCldDcst.GetSettingBus("BSCGDCST", "OPZIONI", ".", strOpzione, " ", " ", " ")
    If strTipo.Trim = "" Then Exit Sub
    oCldDcst.BloccaCliente(strDittaCorrente, oDcst.lConto, strTipo.Trim)
    oDcst.bClienteBloccatoOut = True
    Messaggio(oApp.Tr(Me, 130559600000000001, "Il conto |" & oDcst.lConto.ToString & "| è stato bloccato (blocco '|" & strTipo.Trim & "|')."))
  End Sub

  ''' <summary>
  ''' Runs the checks of oDcst on account oDcst.lConto of strDitta. False when the account does
  ''' not exist (or on error); True otherwise, whatever the checks found.
  ''' </summary>
  Public Overridable Function Esegui(ByVal strDitta As String) As Boolean
    Dim dttConto As New DataTable
    Dim dttPecg As New DataTable
    Try
      strDittaCorrente = strDitta
      oDcst.bClienteBloccatoOut = False
      bFidoSuperato = False
      If Not oCldDcst.ValCodiceDb(oDcst.lConto.ToString, strDitta, "ANAGRA", "N", "", dttConto) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130559600000000002, "Conto |" & oDcst.lConto.ToString & "| inesistente")))
        Return False
      End If
      Dim strTipoConto As String = NTSCStr(dttConto.Rows(0)!an_tipo)
      Dim strDescr As String = NTSCStr(dttConto.Rows(0)!an_descr1).Trim
      Dim strData As String = If(oDcst.strData.Trim = "", Now.ToShortDateString, oDcst.strData)

      If oDcst.bControllaFido Then
        dFido = NTSCDec(dttConto.Rows(0)!an_fido)
        dSaldoContabile = oCldDcst.GetSaldocontabile(strDitta, oDcst.lConto, False, strData, oDcst.nEscomp)
        ' The bank receipts still at risk are those on the effects account (TABPECG record 1) not yet due.
        dRBRischio = 0
        If oCldDcst.ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttPecg) Then
          Dim lConeff As Integer = oCldDcst.TrovaContoDaContrEConto(strDitta, NTSCInt(dttPecg.Rows(0)!tb_contreff), NTSCInt(dttPecg.Rows(0)!tb_coneff))
          If lConeff <> 0 Then dRBRischio = oCldDcst.GetRBrischio(strDitta, oDcst.lConto, lConeff, strData, 0)
        End If
        dFattureNonContab = oCldDcst.GetFattureNonContab(strDitta, oDcst.lConto, strTipoConto, strData)
        dBolleDaFatturare = oCldDcst.GetBolleDaFatturare(strDitta, oDcst.lConto, strTipoConto, strData)
        ' -999999999 says that there is no delivery note to invoice.
        If dBolleDaFatturare = -999999999 Then dBolleDaFatturare = 0
        dOrdiniDaEvadere = oCldDcst.GetOrdiniDaEvadere(strDitta, oDcst.lConto, strTipoConto, strData, False, False, False, False,
                                                       oDcst.strTipork, oDcst.nAnno, oDcst.strSerie, oDcst.lNumdoc)
        ' The document being entered counts at today's amount; a saved one already counts at its
        ' stored total, which is replaced.
        dDocumento = oDcst.dImpOdierno
        If oDcst.bOpendoc Then dDocumento -= oCldDcst.GetTotDoc(strDitta, oDcst.strTipork, oDcst.nAnno, oDcst.strSerie, oDcst.lNumdoc)
        dEsposizione = dSaldoContabile + dRBRischio + dFattureNonContab + dBolleDaFatturare + dOrdiniDaEvadere + dDocumento
        If dFido > 0 AndAlso dEsposizione > dFido Then
          bFidoSuperato = True
          Messaggio(oApp.Tr(Me, 130559600000000003, "Conto |" & oDcst.lConto.ToString & " " & strDescr & "|: esposizione |" & dEsposizione.ToString("N2") &
                                                    "| superiore al fido di |" & dFido.ToString("N2") & "|."))
          Blocca("Bl_cliente_sup_fido")
        End If
      End If

      If oDcst.bControllaInsoluti Then
        lNumeroInsoluti = 0
        dInsoluti = oCldDcst.GetInsolutiUmtimiMesi(strDitta, oDcst.lConto, lNumeroInsoluti, strData)
        If lNumeroInsoluti > 0 Then
          Messaggio(oApp.Tr(Me, 130559600000000004, "Conto |" & oDcst.lConto.ToString & " " & strDescr & "|: |" & lNumeroInsoluti.ToString &
                                                    "| insoluti negli ultimi 12 mesi per |" & dInsoluti.ToString("N2") & "|."))
          Blocca("Bl_cliente_per_insol")
        End If
      End If

      If oDcst.bStatPagamenti Then
        dRDScadute = oCldDcst.GetRDscadute(strDitta, oDcst.lConto, True, strData)
        If dRDScadute <> 0 Then
          Messaggio(oApp.Tr(Me, 130559600000000005, "Conto |" & oDcst.lConto.ToString & " " & strDescr & "|: rimesse dirette scadute e non saldate per |" &
                                                    dRDScadute.ToString("N2") & "|."))
        End If
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
