Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' What the batches of effects (238, CLECGDIST) call on the common entity: the value date of a
''' batch's entry from the bank's conditions (condban), and the files for the bank made from the
''' instalments of a saved batch (scaden rows with sc_fldis 'S' and the batch's type, year and
''' number): the CBI flat files of 120-character records (RiBa, credit transfers, RID, MAV) and the
''' SEPA XML messages (SDD pain.008 for the SEPA RID, pain.001 for the foreign transfers).
''' Generators give back the file's full name in strNomeFile and, when they refuse, the reason in
''' strMsg (False, no file written).
''' </summary>
Partial Public Class CLELBMENU

#Region "Data valuta"
  ''' <summary>
  ''' The value date of an entry on account nCodConto from the average date strDtValutamedia: the
  ''' conditions (condban) of the bank whose ledger account nCodConto is, else of bank nBanca, for
  ''' causale nCausale: cb_ggvalu days forward (cb_avaind "+") or back ("-"), not counting the days
  ''' cb_valfiss excludes ("D" Sundays and holidays, "N" also Saturdays, "S" none), and never landing
  ''' on one. bApp tells whether conditions were found; without them the date comes back unchanged.
  ''' </summary>
  Public Overridable Function CalcolaDataValuta(ByVal strDitta As String, ByVal nBanca As Integer, ByVal nCodConto As Integer, ByVal nCausale As Integer,
                                                ByVal strDtValutamedia As String, ByRef bApp As Boolean) As String
    bApp = False
    Try
      If Not IsDate(strDtValutamedia) Then Return strDtValutamedia
      Dim nCodbanc As Integer = nBanca
      If nCodConto <> 0 Then
        Dim dttB As DataTable = oCldLbme.LeggiBancaDaConto(strDitta, nCodConto)
        If dttB.Rows.Count > 0 Then nCodbanc = NTSCInt(dttB.Rows(0)!tb_codbanc)
      End If
      If nCodbanc = 0 Then Return strDtValutamedia
      Dim dtt As DataTable = oCldLbme.LeggiCondban(strDitta, nCodbanc, nCausale)
      If dtt.Rows.Count = 0 Then Return strDtValutamedia

      Dim dtData As Date = NTSCDate(strDtValutamedia).Date
      Dim nVerso As Integer = If(NTSCStr(dtt.Rows(0)!cb_avaind).Trim = "-", -1, 1)
      Dim strEsclusi As String = NTSCStr(dtt.Rows(0)!cb_valfiss).Trim
      For i As Integer = 1 To Math.Abs(NTSCInt(dtt.Rows(0)!cb_ggvalu))
        Do
          dtData = dtData.AddDays(nVerso)
        Loop While GiornoEsclusoValuta(dtData, strEsclusi)
      Next
      While GiornoEsclusoValuta(dtData, strEsclusi)
        dtData = dtData.AddDays(nVerso)
      End While
      bApp = True
      Return dtData.ToShortDateString
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return strDtValutamedia
    End Try
  End Function

  ''' <summary>Whether dtData is a day strEsclusi leaves out of the value: "D" Sundays and national holidays, "N" Saturdays too.</summary>
  Public Overridable Function GiornoEsclusoValuta(ByVal dtData As Date, ByVal strEsclusi As String) As Boolean
    Select Case strEsclusi
      Case "D"
        Return dtData.DayOfWeek = DayOfWeek.Sunday OrElse GiornoFestivo(dtData)
      Case "N"
        Return dtData.DayOfWeek = DayOfWeek.Sunday OrElse dtData.DayOfWeek = DayOfWeek.Saturday OrElse GiornoFestivo(dtData)
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>The national holidays: the fixed ones and Easter Monday.</summary>
  Public Overridable Function GiornoFestivo(ByVal dtData As Date) As Boolean
    Dim strGM As String = dtData.ToString("ddMM")
    For Each s As String In New String() {"0101", "0601", "2504", "0105", "0206", "1508", "0111", "0812", "2512", "2612"}
      If strGM = s Then Return True
    Next
    ' Easter Sunday by the Gregorian computus; the day after is a holiday.
    Dim y As Integer = dtData.Year
    Dim a As Integer = y Mod 19, b As Integer = y \ 100, c As Integer = y Mod 100
    Dim d As Integer = b \ 4, e As Integer = b Mod 4, f As Integer = (b + 8) \ 25, g As Integer = (b - f + 1) \ 3
    Dim h As Integer = (19 * a + b - d - g + 15) Mod 30, i As Integer = c \ 4, k As Integer = c Mod 4
    Dim l As Integer = (32 + 2 * e + 2 * i - h - k) Mod 7, m As Integer = (a + 11 * h + 22 * l) \ 451
    Dim nMese As Integer = (h + l - 7 * m + 114) \ 31, nGiorno As Integer = ((h + l - 7 * m + 114) Mod 31) + 1
    Return dtData.Date = New Date(y, nMese, nGiorno).AddDays(1)
  End Function
#End Region

#Region "File per la banca"
  ''' <summary>
  ''' The CBI file of a batch: receipts (RiBa, records IB 14 20 30 40 50 51 70 EF) for a batch of
  ''' receivables (strTipoScadenze "A"), credit transfers to suppliers (PC 10 16 17 20 30 40 50 70 EF)
  ''' for payables. Transfers take the beneficiary's value date strDtvalbon (the due date when
  ''' bDataScadInDataValBenef, the batch date when neither), one per supplier and bank account when
  ''' bRaggruppaBonificiForn.
  ''' </summary>
  Public Overridable Function GenAbiBonifRiba(ByVal strDitta As String, ByVal strOperat As String, ByVal strDtdist As String, ByVal strDtvalbon As String,
                                              ByRef strNomeFile As String, ByVal strTipoScadenze As String, ByVal strDistTipo As String,
                                              ByVal nDistAnno As Integer, ByVal lDistNum As Integer, ByVal strPnint As String,
                                              ByVal bPrefissaFileAbiConDitta As Boolean, ByVal bOldPrefixRiba As Boolean, ByVal bOldPrefixBonif As Boolean,
                                              ByVal bRaggruppaBonificiForn As Boolean, ByVal bStampaRiferimentiFatture As Boolean,
                                              ByVal bDataScadInDataValBenef As Boolean, ByVal strPathFileAbi As String, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      Dim oD As New DistintaBanca
      If Not DistCarica(oD, strDitta, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, strDtdist, True, strMsg) Then Return False
      Dim sb As New StringBuilder
      Dim nDisp As Integer = 0, nRec As Integer = 0, dTot As Decimal = 0

      If strTipoScadenze = "A" Then
        ' Receipts: every instalment needs the debtor's bank (ABI and CAB).
        For Each dtr As DataRow In oD.dttEff.Rows
          If NTSCInt(dtr!sc_abi) = 0 OrElse NTSCInt(dtr!sc_cab) = 0 Then
            strMsg = oApp.Tr(Me, 130100000000238010, "Scadenza del conto |" & DistConto(dtr).ToString & "| (partita |" & DistPartita(dtr) & "|) senza ABI/CAB della banca di appoggio: file non generato.")
            Return False
          End If
        Next
        CbiRec(sb, nRec, CbiTesta("IB", oD))
        For Each dtr As DataRow In oD.dttEff.Rows
          nDisp += 1
          Dim p As String = DistPrefisso(dtr)
          Dim dImp As Decimal = Math.Abs(NTSCDec(dtr!sc_importo))
          dTot += dImp
          CbiRec(sb, nRec, " 14" & N(nDisp, 7) & Space(12) & CbiData(NTSCDate(dtr!sc_datsca)) & "30000" & CbiImp(dImp, 13) & "-" &
                 N(oD.nAbi, 5) & N(oD.nCab, 5) & A(oD.strConto, 12) & N(NTSCInt(dtr!sc_abi), 5) & N(NTSCInt(dtr!sc_cab), 5) & Space(12) &
                 A(oD.strSia, 5) & "4" & A(DistConto(dtr).ToString, 16) & Space(6) & "E")
          CbiRec(sb, nRec, " 20" & N(nDisp, 7) & CbiDescrDitta(oD, 24) & Space(14))
          CbiRec(sb, nRec, " 30" & N(nDisp, 7) & A(dtr(p & "descr1"), 30) & A(dtr(p & "descr2"), 30) & A(DistCodfis(dtr, p), 16) & Space(34))
          CbiRec(sb, nRec, " 40" & N(nDisp, 7) & A(dtr(p & "indir"), 30) & A(dtr(p & "cap"), 5) & A((NTSCStr(dtr(p & "citta")).Trim & " " & NTSCStr(dtr(p & "prov")).Trim).Trim, 25) &
                 A((NTSCStr(dtr!sc_banc1).Trim & " " & NTSCStr(dtr!sc_banc2).Trim).Trim, 50))
          CbiRec(sb, nRec, " 50" & N(nDisp, 7) & A(DistRiferimento(dtr, bStampaRiferimentiFatture), 80) & Space(10) & A(oD.strCodfis, 16) & Space(4))
          CbiRec(sb, nRec, " 51" & N(nDisp, 7) & N(nDisp, 10) & A(oD.strRags, 20) & Space(80))
          CbiRec(sb, nRec, " 70" & N(nDisp, 7) & Space(110))
        Next
        CbiRec(sb, nRec, CbiCoda("IB", oD, nDisp, dTot, 0, nRec + 1))
        strNomeFile = DistNomeFile(strDitta, strPathFileAbi, If(bOldPrefixRiba, "RB", "RIBA_"), nDistAnno, lDistNum, ".txt", bPrefissaFileAbiConDitta)
      Else
        ' Transfers: the ordering account is the bank's, the beneficiary's is the instalment's.
        Dim lstBon As List(Of Bonifico) = Nothing
        If Not DistBonifici(oD, bRaggruppaBonificiForn, bStampaRiferimentiFatture, bDataScadInDataValBenef, strDtvalbon, lstBon, strMsg) Then Return False
        If oD.strIban = "" Then
          strMsg = oApp.Tr(Me, 130100000000238011, "Indicare l'IBAN della banca |" & oD.nBanca.ToString & "| (tabella banche): file non generato.")
          Return False
        End If
        CbiRec(sb, nRec, CbiTesta("PC", oD))
        For Each b As Bonifico In lstBon
          nDisp += 1
          dTot += b.dImporto
          Dim strIbanB As String = b.strIban.PadRight(27)
          CbiRec(sb, nRec, " 10" & N(nDisp, 7) & Space(6) & CbiData(oD.dtDist) & CbiData(b.dtValuta) & "48000" & CbiImp(b.dImporto, 13) & "+" &
                 N(oD.nAbi, 5) & N(oD.nCab, 5) & A(oD.strConto, 12) & A(strIbanB.Substring(5, 5), 5) & A(strIbanB.Substring(10, 5), 5) & A(strIbanB.Substring(15, 12), 12) &
                 A(oD.strSia, 5) & "5" & A(b.lConto.ToString, 16) & "E" & Space(6))
          CbiRec(sb, nRec, " 16" & N(nDisp, 7) & A(oD.strIban, 27) & Space(83))
          CbiRec(sb, nRec, " 17" & N(nDisp, 7) & A(b.strIban, 27) & Space(83))
          CbiRec(sb, nRec, " 20" & N(nDisp, 7) & CbiDescrDitta(oD, 24) & Space(14))
          CbiRec(sb, nRec, " 30" & N(nDisp, 7) & A(b.strNome1, 30) & A(b.strNome2, 30) & A(b.strIndir, 30) & A(b.strCodfis, 16) & Space(4))
          CbiRec(sb, nRec, " 40" & N(nDisp, 7) & A(b.strIndir, 30) & A(b.strCap, 5) & A(b.strCitta, 25) & A(b.strBanca, 50))
          CbiRec(sb, nRec, " 50" & N(nDisp, 7) & A(b.strRif, 90) & Space(20))
          CbiRec(sb, nRec, " 70" & N(nDisp, 7) & Space(110))
        Next
        CbiRec(sb, nRec, CbiCoda("PC", oD, nDisp, 0, dTot, nRec + 1))
        strNomeFile = DistNomeFile(strDitta, strPathFileAbi, If(bOldPrefixBonif, "BB", "BONIF_"), nDistAnno, lDistNum, ".txt", bPrefissaFileAbiConDitta)
      End If

      File.WriteAllText(strNomeFile, sb.ToString, Encoding.ASCII)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The CBI RID file of a batch of receivables (IR 10 16 17 20 30 40 50 70 EF): needs the RID
  ''' handling (bGestRid) and each debtor's bank account. The debtor's code in the file is the
  ''' customer's account (bRidCodCLieDeb), account and destination (bRidCodClieDebTurnoDest), else
  ''' its tax code.
  ''' </summary>
  Public Overridable Function GenRid(ByVal strDitta As String, ByVal strOperat As String, ByVal strDtdist As String, ByRef strNomeFile As String,
                                     ByVal strTipoScadenze As String, ByVal strDistTipo As String, ByVal nDistAnno As Integer, ByVal lDistNum As Integer,
                                     ByVal strPnint As String, ByVal bPrefissaFileAbiConDitta As Boolean, ByVal bGestRid As Boolean,
                                     ByVal bRidCodCLieDeb As Boolean, ByVal bRidCodClieDebTurnoDest As Boolean, ByVal bStampaRiferimentiFatture As Boolean,
                                     ByVal strPathFileAbi As String, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      If Not DistRidControlli(bGestRid, strTipoScadenze, strMsg) Then Return False
      Dim oD As New DistintaBanca
      If Not DistCarica(oD, strDitta, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, strDtdist, True, strMsg) Then Return False
      For Each dtr As DataRow In oD.dttEff.Rows
        If DistIban(dtr) = "" Then
          strMsg = oApp.Tr(Me, 130100000000238020, "Scadenza del conto |" & DistConto(dtr).ToString & "| (partita |" & DistPartita(dtr) & "|) senza le coordinate bancarie del debitore: file non generato.")
          Return False
        End If
      Next
      Dim sb As New StringBuilder
      Dim nDisp As Integer = 0, nRec As Integer = 0, dTot As Decimal = 0
      CbiRec(sb, nRec, CbiTesta("IR", oD))
      For Each dtr As DataRow In oD.dttEff.Rows
        nDisp += 1
        Dim p As String = DistPrefisso(dtr)
        Dim dImp As Decimal = Math.Abs(NTSCDec(dtr!sc_importo))
        dTot += dImp
        Dim strIbanD As String = DistIban(dtr).PadRight(27)
        Dim strCodDeb As String
        If bRidCodClieDebTurnoDest Then
          strCodDeb = DistConto(dtr).ToString & NTSCInt(dtr!sc_coddest).ToString("0000")
        ElseIf bRidCodCLieDeb Then
          strCodDeb = DistConto(dtr).ToString
        Else
          strCodDeb = DistCodfis(dtr, p)
        End If
        CbiRec(sb, nRec, " 10" & N(nDisp, 7) & Space(12) & CbiData(NTSCDate(dtr!sc_datsca)) & "50000" & CbiImp(dImp, 13) & "-" &
               N(oD.nAbi, 5) & N(oD.nCab, 5) & A(oD.strConto, 12) & A(strIbanD.Substring(5, 5), 5) & A(strIbanD.Substring(10, 5), 5) & A(strIbanD.Substring(15, 12), 12) &
               A(oD.strSia, 5) & "4" & A(strCodDeb, 16) & "E" & Space(6))
        CbiRec(sb, nRec, " 16" & N(nDisp, 7) & A(oD.strIban, 27) & Space(83))
        CbiRec(sb, nRec, " 17" & N(nDisp, 7) & A(DistIban(dtr), 27) & Space(83))
        CbiRec(sb, nRec, " 20" & N(nDisp, 7) & CbiDescrDitta(oD, 24) & Space(14))
        CbiRec(sb, nRec, " 30" & N(nDisp, 7) & A(dtr(p & "descr1"), 30) & A(dtr(p & "descr2"), 30) & A(DistCodfis(dtr, p), 16) & Space(34))
        CbiRec(sb, nRec, " 40" & N(nDisp, 7) & A(dtr(p & "indir"), 30) & A(dtr(p & "cap"), 5) & A((NTSCStr(dtr(p & "citta")).Trim & " " & NTSCStr(dtr(p & "prov")).Trim).Trim, 25) &
               A((NTSCStr(dtr!sc_banc1).Trim & " " & NTSCStr(dtr!sc_banc2).Trim).Trim, 50))
        CbiRec(sb, nRec, " 50" & N(nDisp, 7) & A(DistRiferimento(dtr, bStampaRiferimentiFatture), 80) & Space(30))
        CbiRec(sb, nRec, " 70" & N(nDisp, 7) & Space(110))
      Next
      CbiRec(sb, nRec, CbiCoda("IR", oD, nDisp, dTot, 0, nRec + 1))
      strNomeFile = DistNomeFile(strDitta, strPathFileAbi, "RID_", nDistAnno, lDistNum, ".txt", bPrefissaFileAbiConDitta)
      File.WriteAllText(strNomeFile, sb.ToString, Encoding.ASCII)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The SEPA direct debits of a batch of receivables (pain.008.001.02): one payment block per scheme
  ''' (sc_tiporid "C" CORE, "B" B2B), sequence (sc_tiposeqrid " " OOFF, "P" FRST, "R" RCUR, "U" FNAL)
  ''' and collection date; each debit with its mandate (sc_idmandrid, sc_dtmandrid) and the debtor's
  ''' IBAN. Needs the RID handling and the creditor identifier of the bank (tb_rididcred).
  ''' </summary>
  Public Overridable Function GenRidSepa(ByVal strDitta As String, ByVal strOperat As String, ByVal strDtdist As String, ByRef strNomeFile As String,
                                         ByVal strTipoScadenze As String, ByVal strDistTipo As String, ByVal nDistAnno As Integer, ByVal lDistNum As Integer,
                                         ByVal strPnint As String, ByVal bPrefissaFileAbiConDitta As Boolean, ByVal bGestRid As Boolean,
                                         ByVal bRidCodCLieDeb As Boolean, ByVal bRidCodClieDebTurnoDest As Boolean, ByVal bStampaRiferimentiFatture As Boolean,
                                         ByVal strPathFileAbi As String, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      If Not DistRidControlli(bGestRid, strTipoScadenze, strMsg) Then Return False
      Dim oD As New DistintaBanca
      If Not DistCarica(oD, strDitta, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, strDtdist, False, strMsg) Then Return False
      If oD.strIban = "" OrElse oD.strIdCred = "" Then
        strMsg = oApp.Tr(Me, 130100000000238021, "Indicare IBAN e identificativo creditore RID della banca |" & oD.nBanca.ToString & "| (tabella banche): file non generato.")
        Return False
      End If
      For Each dtr As DataRow In oD.dttEff.Rows
        If DistIban(dtr) = "" OrElse NTSCStr(dtr!sc_idmandrid).Trim = "" OrElse Not IsDate(dtr!sc_dtmandrid) OrElse NTSCStr(dtr!sc_tiporid).Trim = "" Then
          strMsg = oApp.Tr(Me, 130100000000238022, "Scadenza del conto |" & DistConto(dtr).ToString & "| (partita |" & DistPartita(dtr) & "|) senza tipo RID, mandato (codice e data) o IBAN del debitore: file non generato.")
          Return False
        End If
      Next

      ' The blocks: scheme, sequence and date of the rows, in due date order.
      Dim lstBlocchi As New List(Of String)
      For Each dtr As DataRow In oD.dttEff.Rows
        Dim k As String = SddSchema(dtr) & "|" & SddSequenza(dtr) & "|" & NTSCDate(dtr!sc_datsca).ToString("yyyy-MM-dd")
        If Not lstBlocchi.Contains(k) Then lstBlocchi.Add(k)
      Next
      Dim strMsgId As String = DistIdMessaggio(strDitta, "SDD", nDistAnno, lDistNum)
      Dim ms As New MemoryStream
      Using w As XmlWriter = SepaApri(ms, "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02", "CstmrDrctDbtInitn")
        SepaTestata(w, oD, strMsgId, oD.dttEff.Rows.Count, DistTotale(oD.dttEff))
        For nB As Integer = 0 To lstBlocchi.Count - 1
          Dim v() As String = lstBlocchi(nB).Split("|"c)
          Dim lst As New List(Of DataRow)
          For Each dtr As DataRow In oD.dttEff.Rows
            If SddSchema(dtr) & "|" & SddSequenza(dtr) & "|" & NTSCDate(dtr!sc_datsca).ToString("yyyy-MM-dd") = lstBlocchi(nB) Then lst.Add(dtr)
          Next
          Dim dBlocco As Decimal = 0
          For Each dtr As DataRow In lst
            dBlocco += Math.Abs(NTSCDec(dtr!sc_importo))
          Next
          w.WriteStartElement("PmtInf")
          w.WriteElementString("PmtInfId", strMsgId & "-" & (nB + 1).ToString)
          w.WriteElementString("PmtMtd", "DD")
          w.WriteElementString("NbOfTxs", lst.Count.ToString)
          w.WriteElementString("CtrlSum", SepaImp(dBlocco))
          w.WriteStartElement("PmtTpInf")
          w.WriteStartElement("SvcLvl") : w.WriteElementString("Cd", "SEPA") : w.WriteEndElement()
          w.WriteStartElement("LclInstrm") : w.WriteElementString("Cd", v(0)) : w.WriteEndElement()
          w.WriteElementString("SeqTp", v(1))
          w.WriteEndElement()
          w.WriteElementString("ReqdColltnDt", v(2))
          w.WriteStartElement("Cdtr") : w.WriteElementString("Nm", Sepa(oD.strRags, 70)) : w.WriteEndElement()
          SepaConto(w, "CdtrAcct", oD.strIban)
          SepaAgente(w, "CdtrAgt", oD.strSwift)
          w.WriteElementString("ChrgBr", "SLEV")
          w.WriteStartElement("CdtrSchmeId") : w.WriteStartElement("Id") : w.WriteStartElement("PrvtId") : w.WriteStartElement("Othr")
          w.WriteElementString("Id", oD.strIdCred)
          w.WriteStartElement("SchmeNm") : w.WriteElementString("Prtry", "SEPA") : w.WriteEndElement()
          w.WriteEndElement() : w.WriteEndElement() : w.WriteEndElement() : w.WriteEndElement()
          For Each dtr As DataRow In lst
            Dim p As String = DistPrefisso(dtr)
            Dim strE2E As String = DistPartita(dtr).Replace(" ", "").Replace("/", "-")
            w.WriteStartElement("DrctDbtTxInf")
            w.WriteStartElement("PmtId")
            w.WriteElementString("InstrId", (oD.dttEff.Rows.IndexOf(dtr) + 1).ToString)
            w.WriteElementString("EndToEndId", Sepa(strE2E, 35))
            w.WriteEndElement()
            w.WriteStartElement("InstdAmt") : w.WriteAttributeString("Ccy", "EUR") : w.WriteString(SepaImp(Math.Abs(NTSCDec(dtr!sc_importo)))) : w.WriteEndElement()
            w.WriteStartElement("DrctDbtTx") : w.WriteStartElement("MndtRltdInf")
            w.WriteElementString("MndtId", Sepa(dtr!sc_idmandrid, 35))
            w.WriteElementString("DtOfSgntr", NTSCDate(dtr!sc_dtmandrid).ToString("yyyy-MM-dd"))
            w.WriteEndElement() : w.WriteEndElement()
            SepaAgente(w, "DbtrAgt", NTSCStr(dtr!sc_swift).Trim)
            w.WriteStartElement("Dbtr")
            w.WriteElementString("Nm", Sepa((NTSCStr(dtr(p & "descr1")).Trim & " " & NTSCStr(dtr(p & "descr2")).Trim).Trim, 70))
            If bRidCodCLieDeb OrElse bRidCodClieDebTurnoDest Then
              w.WriteStartElement("Id") : w.WriteStartElement("PrvtId") : w.WriteStartElement("Othr")
              w.WriteElementString("Id", DistConto(dtr).ToString & If(bRidCodClieDebTurnoDest, NTSCInt(dtr!sc_coddest).ToString("0000"), ""))
              w.WriteEndElement() : w.WriteEndElement() : w.WriteEndElement()
            End If
            w.WriteEndElement()
            SepaConto(w, "DbtrAcct", DistIban(dtr))
            w.WriteStartElement("RmtInf") : w.WriteElementString("Ustrd", Sepa(DistRiferimento(dtr, bStampaRiferimentiFatture), 140)) : w.WriteEndElement()
            w.WriteEndElement()
          Next
          w.WriteEndElement()
        Next
        SepaChiudi(w)
      End Using
      strNomeFile = DistNomeFile(strDitta, strPathFileAbi, "SDD_", nDistAnno, lDistNum, ".xml", bPrefissaFileAbiConDitta)
      File.WriteAllBytes(strNomeFile, ms.ToArray)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The CBI MAV file of a batch of receivables (IM 14 20 30 40 50 51 [59] 70 EF): needs the MAV
  ''' handling (bGestMav); with bGestMavExt each notice also carries the invoice reference in record
  ''' 59. strDtvalbon, when given, is the date of the notices instead of the batch date.
  ''' </summary>
  Public Overridable Function GenMav(ByVal strDitta As String, ByVal strOperat As String, ByVal strDtdist As String, ByVal strDtvalbon As String,
                                     ByRef strNomeFile As String, ByVal strTipoScadenze As String, ByVal strDistTipo As String,
                                     ByVal nDistAnno As Integer, ByVal lDistNum As Integer, ByVal strPnint As String,
                                     ByVal bPrefissaFileAbiConDitta As Boolean, ByVal bGestMav As Boolean, ByVal bGestMavExt As Boolean,
                                     ByVal strPathFileAbi As String, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      If Not bGestMav Then
        strMsg = oApp.Tr(Me, 130100000000238030, "Gestione MAV non attiva (opzione GestMAV): file non generato.")
        Return False
      End If
      If strTipoScadenze <> "A" Then
        strMsg = oApp.Tr(Me, 130100000000238031, "I MAV si generano solo per distinte di scadenze attive.")
        Return False
      End If
      Dim oD As New DistintaBanca
      If Not DistCarica(oD, strDitta, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, If(IsDate(strDtvalbon), strDtvalbon, strDtdist), True, strMsg) Then Return False
      Dim sb As New StringBuilder
      Dim nDisp As Integer = 0, nRec As Integer = 0, dTot As Decimal = 0
      CbiRec(sb, nRec, CbiTesta("IM", oD))
      For Each dtr As DataRow In oD.dttEff.Rows
        nDisp += 1
        Dim p As String = DistPrefisso(dtr)
        Dim dImp As Decimal = Math.Abs(NTSCDec(dtr!sc_importo))
        dTot += dImp
        CbiRec(sb, nRec, " 14" & N(nDisp, 7) & Space(12) & CbiData(NTSCDate(dtr!sc_datsca)) & "07000" & CbiImp(dImp, 13) & "-" &
               N(oD.nAbi, 5) & N(oD.nCab, 5) & A(oD.strConto, 12) & Space(22) & A(oD.strSia, 5) & "4" & A(DistConto(dtr).ToString, 16) & Space(6) & "E")
        CbiRec(sb, nRec, " 20" & N(nDisp, 7) & CbiDescrDitta(oD, 24) & Space(14))
        CbiRec(sb, nRec, " 30" & N(nDisp, 7) & A(dtr(p & "descr1"), 30) & A(dtr(p & "descr2"), 30) & A(DistCodfis(dtr, p), 16) & Space(34))
        CbiRec(sb, nRec, " 40" & N(nDisp, 7) & A(dtr(p & "indir"), 30) & A(dtr(p & "cap"), 5) & A((NTSCStr(dtr(p & "citta")).Trim & " " & NTSCStr(dtr(p & "prov")).Trim).Trim, 25) & Space(50))
        CbiRec(sb, nRec, " 50" & N(nDisp, 7) & A(DistRiferimento(dtr, False), 80) & Space(10) & A(oD.strCodfis, 16) & Space(4))
        CbiRec(sb, nRec, " 51" & N(nDisp, 7) & N(nDisp, 10) & A(oD.strRags, 20) & Space(80))
        If bGestMavExt Then CbiRec(sb, nRec, " 59" & N(nDisp, 7) & A(DistRiferimento(dtr, True), 110))
        CbiRec(sb, nRec, " 70" & N(nDisp, 7) & Space(110))
      Next
      CbiRec(sb, nRec, CbiCoda("IM", oD, nDisp, dTot, 0, nRec + 1))
      strNomeFile = DistNomeFile(strDitta, strPathFileAbi, "MAV_", nDistAnno, lDistNum, ".txt", bPrefissaFileAbiConDitta)
      File.WriteAllText(strNomeFile, sb.ToString, Encoding.ASCII)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The foreign credit transfers of a batch of payables (pain.001.001.03): in the instalments'
  ''' currency (the currency amount and ISO code when not the company's), with the beneficiary's IBAN
  ''' and BIC, executed on strDtvalbon (the batch date when not given); one per supplier and account
  ''' when bRaggruppaBonificiForn. Charges shared (SHAR), SEPA service level only in euro (SLEV).
  ''' </summary>
  Public Overridable Function GenBonifEst(ByVal strDitta As String, ByVal strOperat As String, ByVal strDtdist As String, ByVal strDtvalbon As String,
                                          ByRef strNomeFile As String, ByVal strTipoScadenze As String, ByVal strDistTipo As String,
                                          ByVal nDistAnno As Integer, ByVal lDistNum As Integer, ByVal strPnint As String,
                                          ByVal bPrefissaFileAbiConDitta As Boolean, ByVal strPathFileAbi As String, ByRef strMsg As String,
                                          ByVal bRaggruppaBonificiForn As Boolean) As Boolean
    Try
      strMsg = ""
      If strTipoScadenze <> "P" Then
        strMsg = oApp.Tr(Me, 130100000000238040, "I bonifici esteri si generano solo per distinte di scadenze passive.")
        Return False
      End If
      Dim oD As New DistintaBanca
      If Not DistCarica(oD, strDitta, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, strDtdist, False, strMsg) Then Return False
      If oD.strIban = "" Then
        strMsg = oApp.Tr(Me, 130100000000238011, "Indicare l'IBAN della banca |" & oD.nBanca.ToString & "| (tabella banche): file non generato.")
        Return False
      End If
      Dim lstBon As List(Of Bonifico) = Nothing
      If Not DistBonifici(oD, bRaggruppaBonificiForn, True, False, "", lstBon, strMsg) Then Return False
      For Each b As Bonifico In lstBon
        If b.strSwift = "" Then
          strMsg = oApp.Tr(Me, 130100000000238041, "Bonifico al conto |" & b.lConto.ToString & "| senza codice BIC/SWIFT della banca del beneficiario: file non generato.")
          Return False
        End If
      Next
      Dim dtEsec As Date = If(IsDate(strDtvalbon), NTSCDate(strDtvalbon).Date, oD.dtDist)
      Dim dTot As Decimal = 0
      For Each b As Bonifico In lstBon
        dTot += b.dImporto
      Next
      Dim strMsgId As String = DistIdMessaggio(strDitta, "BE", nDistAnno, lDistNum)
      Dim ms As New MemoryStream
      Using w As XmlWriter = SepaApri(ms, "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03", "CstmrCdtTrfInitn")
        SepaTestata(w, oD, strMsgId, lstBon.Count, dTot)
        w.WriteStartElement("PmtInf")
        w.WriteElementString("PmtInfId", strMsgId & "-1")
        w.WriteElementString("PmtMtd", "TRF")
        w.WriteElementString("NbOfTxs", lstBon.Count.ToString)
        w.WriteElementString("CtrlSum", SepaImp(dTot))
        w.WriteElementString("ReqdExctnDt", dtEsec.ToString("yyyy-MM-dd"))
        w.WriteStartElement("Dbtr") : w.WriteElementString("Nm", Sepa(oD.strRags, 70)) : w.WriteEndElement()
        SepaConto(w, "DbtrAcct", oD.strIban)
        SepaAgente(w, "DbtrAgt", oD.strSwift)
        For nT As Integer = 0 To lstBon.Count - 1
          Dim b As Bonifico = lstBon(nT)
          w.WriteStartElement("CdtTrfTxInf")
          w.WriteStartElement("PmtId")
          w.WriteElementString("InstrId", (nT + 1).ToString)
          w.WriteElementString("EndToEndId", Sepa(strMsgId & "-" & (nT + 1).ToString, 35))
          w.WriteEndElement()
          If b.strValuta = "EUR" Then
            w.WriteStartElement("PmtTpInf") : w.WriteStartElement("SvcLvl") : w.WriteElementString("Cd", "SEPA") : w.WriteEndElement() : w.WriteEndElement()
          End If
          w.WriteStartElement("Amt") : w.WriteStartElement("InstdAmt") : w.WriteAttributeString("Ccy", b.strValuta) : w.WriteString(SepaImp(b.dImporto)) : w.WriteEndElement() : w.WriteEndElement()
          w.WriteElementString("ChrgBr", If(b.strValuta = "EUR", "SLEV", "SHAR"))
          SepaAgente(w, "CdtrAgt", b.strSwift)
          w.WriteStartElement("Cdtr")
          w.WriteElementString("Nm", Sepa((b.strNome1 & " " & b.strNome2).Trim, 70))
          w.WriteStartElement("PstlAdr")
          If b.strStato <> "" Then w.WriteElementString("Ctry", b.strStato)
          If b.strIndir <> "" Then w.WriteElementString("AdrLine", Sepa(b.strIndir, 70))
          If (b.strCap & b.strCitta).Trim <> "" Then w.WriteElementString("AdrLine", Sepa((b.strCap & " " & b.strCitta).Trim, 70))
          w.WriteEndElement()
          w.WriteEndElement()
          SepaConto(w, "CdtrAcct", b.strIban)
          w.WriteStartElement("RmtInf") : w.WriteElementString("Ustrd", Sepa(b.strRif, 140)) : w.WriteEndElement()
          w.WriteEndElement()
        Next
        w.WriteEndElement()
        SepaChiudi(w)
      End Using
      strNomeFile = DistNomeFile(strDitta, strPathFileAbi, "BONEST_", nDistAnno, lDistNum, ".xml", bPrefissaFileAbiConDitta)
      File.WriteAllBytes(strNomeFile, ms.ToArray)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

#Region "Dati della distinta"
  ''' <summary>What the generators read once per batch: its instalments, the company's bank and the company.</summary>
  Public Class DistintaBanca
    Public dttEff As DataTable
    Public nBanca As Integer
    Public nAbi As Integer
    Public nCab As Integer
    Public strConto As String = ""
    Public strIban As String = ""
    Public strSwift As String = ""
    Public strIdCred As String = ""
    Public strSia As String = ""
    Public strRags As String = ""
    Public strRags2 As String = ""
    Public strIndir As String = ""
    Public strLocalita As String = ""
    Public strCodfis As String = ""
    Public strPiva As String = ""
    Public dtDist As Date
    Public strSupporto As String = ""
  End Class

  ''' <summary>One credit transfer: an instalment, or the instalments of one supplier and account put together.</summary>
  Public Class Bonifico
    Public lConto As Integer
    Public strIban As String = ""
    Public strSwift As String = ""
    Public strNome1 As String = ""
    Public strNome2 As String = ""
    Public strIndir As String = ""
    Public strCap As String = ""
    Public strCitta As String = ""
    Public strStato As String = ""
    Public strCodfis As String = ""
    Public strBanca As String = ""
    Public strRif As String = ""
    Public strValuta As String = "EUR"
    Public dImporto As Decimal
    Public dtValuta As Date
  End Class

  ''' <summary>
  ''' Reads the batch (side "D" for receivables, "A" for payables) and checks what every file needs:
  ''' instalments, the bank with ABI and CAB, and (bSia, flat files) the SIA code of the bank
  ''' (tb_rifriba) or of the company (tb_azcodsia).
  ''' </summary>
  Protected Overridable Function DistCarica(ByVal oD As DistintaBanca, ByVal strDitta As String, ByVal strTipoScadenze As String, ByVal strDistTipo As String,
                                            ByVal nDistAnno As Integer, ByVal lDistNum As Integer, ByVal strPnint As String, ByVal strDtdist As String,
                                            ByVal bSia As Boolean, ByRef strMsg As String) As Boolean
    oD.dttEff = oCldLbme.LeggiEffettiDistinta(strDitta, strPnint, NTSCInt(strDistTipo), nDistAnno, lDistNum, If(strTipoScadenze = "P", "A", "D"))
    If oD.dttEff.Rows.Count = 0 Then
      strMsg = oApp.Tr(Me, 130100000000238001, "Nessuna scadenza nella distinta |" & strDistTipo & "/" & nDistAnno.ToString & "/" & lDistNum.ToString & "|: salvarla prima di generare il file.")
      Return False
    End If
    oD.nBanca = NTSCInt(oD.dttEff.Rows(0)!sc_codbanc)
    Dim dtt As DataTable = oCldLbme.LeggiBancaDistinta(strDitta, oD.nBanca)
    If dtt.Rows.Count = 0 OrElse NTSCInt(dtt.Rows(0)!tb_abi) = 0 OrElse NTSCInt(dtt.Rows(0)!tb_cab) = 0 Then
      strMsg = oApp.Tr(Me, 130100000000238002, "Banca |" & oD.nBanca.ToString & "| della distinta inesistente o senza ABI/CAB: file non generato.")
      Return False
    End If
    Dim dtrB As DataRow = dtt.Rows(0)
    oD.nAbi = NTSCInt(dtrB!tb_abi)
    oD.nCab = NTSCInt(dtrB!tb_cab)
    oD.strConto = NTSCStr(dtrB!tb_csbf).Trim
    oD.strIban = NTSCStr(dtrB!tb_iban).Replace(" ", "").Trim.ToUpper
    If oD.strIban = "" AndAlso NTSCStr(dtrB!tb_prefiban).Trim <> "" AndAlso oD.strConto <> "" Then
      oD.strIban = (NTSCStr(dtrB!tb_prefiban).Trim & NTSCStr(dtrB!tb_cin).Trim & oD.nAbi.ToString("00000") & oD.nCab.ToString("00000") & oD.strConto.PadLeft(12, "0"c)).ToUpper
    End If
    oD.strSwift = NTSCStr(dtrB!tb_swift).Trim.ToUpper
    oD.strIdCred = NTSCStr(dtrB!tb_rididcred).Trim
    If oD.strIdCred = "" Then oD.strIdCred = NTSCStr(dtrB!tb_codcuc).Trim
    oD.strSia = NTSCStr(dtrB!tb_rifriba).Trim

    Dim dttD As DataTable = oCldLbme.LeggiDittaDistinta(strDitta)
    If dttD.Rows.Count > 0 Then
      Dim dtrD As DataRow = dttD.Rows(0)
      oD.strRags = NTSCStr(dtrD!tb_azrags1).Trim
      oD.strRags2 = NTSCStr(dtrD!tb_azrags2).Trim
      oD.strIndir = NTSCStr(dtrD!tb_azindir).Trim
      oD.strLocalita = (NTSCStr(dtrD!tb_azcap).Trim & " " & NTSCStr(dtrD!tb_azcitta).Trim & " " & NTSCStr(dtrD!tb_azprov).Trim).Trim
      oD.strCodfis = NTSCStr(dtrD!tb_azcodf).Trim
      oD.strPiva = NTSCStr(dtrD!tb_azpiva).Trim
      If oD.strCodfis = "" Then oD.strCodfis = oD.strPiva
      If oD.strSia = "" Then oD.strSia = NTSCStr(dtrD!tb_azcodsia).Trim
    End If
    If bSia AndAlso oD.strSia = "" Then
      strMsg = oApp.Tr(Me, 130100000000238003, "Indicare il codice SIA della banca |" & oD.nBanca.ToString & "| o della ditta: file non generato.")
      Return False
    End If
    oD.dtDist = If(IsDate(strDtdist), NTSCDate(strDtdist).Date, Date.Today)
    ' The name of the medium: unique per company and batch.
    oD.strSupporto = strDitta.Trim.ToUpper & NTSCInt(strDistTipo).ToString & nDistAnno.ToString & lDistNum.ToString("000000")
    Return True
  End Function

  Protected Overridable Function DistRidControlli(ByVal bGestRid As Boolean, ByVal strTipoScadenze As String, ByRef strMsg As String) As Boolean
    If Not bGestRid Then
      strMsg = oApp.Tr(Me, 130100000000238023, "Gestione RID non attiva (opzione GestRID): file non generato.")
      Return False
    End If
    If strTipoScadenze <> "A" Then
      strMsg = oApp.Tr(Me, 130100000000238024, "I RID si generano solo per distinte di scadenze attive.")
      Return False
    End If
    Return True
  End Function

  ''' <summary>The transfers of a batch of payables, one per instalment or (bRaggruppa) per supplier, account and value date; refuses instalments without the beneficiary's IBAN.</summary>
  Protected Overridable Function DistBonifici(ByVal oD As DistintaBanca, ByVal bRaggruppa As Boolean, ByVal bRifFatture As Boolean, ByVal bDataScadInDataValBenef As Boolean,
                                              ByVal strDtvalbon As String, ByRef lstBon As List(Of Bonifico), ByRef strMsg As String) As Boolean
    lstBon = New List(Of Bonifico)
    For Each dtr As DataRow In oD.dttEff.Rows
      Dim p As String = DistPrefisso(dtr)
      Dim strIban As String = DistIban(dtr)
      If strIban = "" Then
        strMsg = oApp.Tr(Me, 130100000000238012, "Scadenza del conto |" & DistConto(dtr).ToString & "| (partita |" & DistPartita(dtr) & "|) senza IBAN del beneficiario: file non generato.")
        Return False
      End If
      Dim dtVal As Date
      If bDataScadInDataValBenef Then
        dtVal = NTSCDate(dtr!sc_datsca).Date
      ElseIf IsDate(strDtvalbon) Then
        dtVal = NTSCDate(strDtvalbon).Date
      Else
        dtVal = oD.dtDist
      End If
      Dim strValuta As String = "EUR"
      Dim dImp As Decimal = Math.Abs(NTSCDec(dtr!sc_importo))
      If NTSCInt(dtr!sc_codvalu) <> 0 AndAlso NTSCStr(dtr!xx_nomvalu).Trim <> "" Then
        strValuta = NTSCStr(dtr!xx_nomvalu).Trim.ToUpper
        dImp = Math.Abs(NTSCDec(dtr!sc_impval))
      End If
      Dim b As Bonifico = Nothing
      If bRaggruppa Then
        b = lstBon.Find(Function(x) x.lConto = DistConto(dtr) AndAlso x.strIban = strIban AndAlso x.dtValuta = dtVal AndAlso x.strValuta = strValuta)
      End If
      Dim strRif As String = DistRiferimento(dtr, bRifFatture)
      If b Is Nothing Then
        b = New Bonifico
        b.lConto = DistConto(dtr)
        b.strIban = strIban
        b.strSwift = NTSCStr(dtr!sc_swift).Trim.ToUpper
        b.strNome1 = NTSCStr(dtr(p & "descr1")).Trim
        b.strNome2 = NTSCStr(dtr(p & "descr2")).Trim
        b.strIndir = NTSCStr(dtr(p & "indir")).Trim
        b.strCap = NTSCStr(dtr(p & "cap")).Trim
        b.strCitta = (NTSCStr(dtr(p & "citta")).Trim & " " & NTSCStr(dtr(p & "prov")).Trim).Trim
        b.strStato = NTSCStr(dtr(p & "stato")).Trim.ToUpper
        If b.strStato.Length <> 2 Then b.strStato = If(strIban.Length >= 2, strIban.Substring(0, 2), "")
        b.strCodfis = DistCodfis(dtr, p)
        b.strBanca = (NTSCStr(dtr!sc_banc1).Trim & " " & NTSCStr(dtr!sc_banc2).Trim).Trim
        b.strValuta = strValuta
        b.dtValuta = dtVal
        b.strRif = strRif
        lstBon.Add(b)
      Else
        b.strRif = b.strRif & "; " & strRif
      End If
      b.dImporto += dImp
    Next
    Return True
  End Function

  ''' <summary>The column prefix of the customer/supplier of an instalment: its counterpart (cp_) when its account is a ledger account (an_tipo "S") with one, else the account (an_).</summary>
  Protected Overridable Function DistPrefisso(ByVal dtr As DataRow) As String
    If NTSCStr(dtr!an_tipo) = "S" AndAlso NTSCInt(dtr!sc_controp) <> 0 Then Return "cp_"
    Return "an_"
  End Function

  Protected Overridable Function DistConto(ByVal dtr As DataRow) As Integer
    If DistPrefisso(dtr) = "cp_" Then Return NTSCInt(dtr!sc_controp)
    Return NTSCInt(dtr!sc_conto)
  End Function

  Protected Overridable Function DistCodfis(ByVal dtr As DataRow, ByVal p As String) As String
    Dim s As String = NTSCStr(dtr(p & "codfis")).Trim
    If s = "" Then s = NTSCStr(dtr(p & "pariva")).Trim
    Return s
  End Function

  Protected Overridable Function DistPartita(ByVal dtr As DataRow) As String
    Dim strAlf As String = NTSCStr(dtr!sc_alfpar).Trim
    Return NTSCInt(dtr!sc_annpar).ToString & "/" & If(strAlf = "", "", strAlf & "/") & NTSCInt(dtr!sc_numpar).ToString & "/" & NTSCInt(dtr!sc_numrata).ToString
  End Function

  ''' <summary>The counterpart's IBAN: sc_iban, else made of sc_prefiban, sc_cin, ABI, CAB and sc_numcc; blank when they are missing.</summary>
  Protected Overridable Function DistIban(ByVal dtr As DataRow) As String
    Dim s As String = NTSCStr(dtr!sc_iban).Replace(" ", "").Trim.ToUpper
    If s <> "" Then Return s
    If NTSCStr(dtr!sc_prefiban).Trim = "" OrElse NTSCStr(dtr!sc_numcc).Trim = "" OrElse NTSCInt(dtr!sc_abi) = 0 OrElse NTSCInt(dtr!sc_cab) = 0 Then Return ""
    Return (NTSCStr(dtr!sc_prefiban).Trim & NTSCStr(dtr!sc_cin).Trim & NTSCInt(dtr!sc_abi).ToString("00000") & NTSCInt(dtr!sc_cab).ToString("00000") &
            NTSCStr(dtr!sc_numcc).Trim.PadLeft(12, "0"c)).ToUpper
  End Function

  ''' <summary>What the debt is: the invoice (number, series, date) when bRifFatture, else the instalment's description or its partita.</summary>
  Protected Overridable Function DistRiferimento(ByVal dtr As DataRow, ByVal bRifFatture As Boolean) As String
    If bRifFatture AndAlso NTSCInt(dtr!sc_numdoc) <> 0 Then
      Dim s As String = "FATT. " & NTSCInt(dtr!sc_numdoc).ToString
      If NTSCStr(dtr!sc_alfdoc).Trim <> "" Then s &= "/" & NTSCStr(dtr!sc_alfdoc).Trim
      If IsDate(dtr!sc_datdoc) Then s &= " DEL " & NTSCDate(dtr!sc_datdoc).ToString("dd/MM/yyyy")
      Return s & " RATA " & NTSCInt(dtr!sc_numrata).ToString
    End If
    If NTSCStr(dtr!sc_descr).Trim <> "" Then Return NTSCStr(dtr!sc_descr).Trim
    Return "PARTITA " & DistPartita(dtr)
  End Function

  Protected Overridable Function DistTotale(ByVal dtt As DataTable) As Decimal
    Dim d As Decimal = 0
    For Each dtr As DataRow In dtt.Rows
      d += Math.Abs(NTSCDec(dtr!sc_importo))
    Next
    Return d
  End Function

  ''' <summary>The file in strPathFileAbi (the program folder AscDir when blank): [company_]prefix year number.ext.</summary>
  Protected Overridable Function DistNomeFile(ByVal strDitta As String, ByVal strPathFileAbi As String, ByVal strPrefisso As String, ByVal nAnno As Integer,
                                              ByVal lNum As Integer, ByVal strEst As String, ByVal bPrefissaDitta As Boolean) As String
    Dim strDir As String = NTSCStr(strPathFileAbi).Trim
    If strDir = "" Then strDir = oApp.AscDir
    Directory.CreateDirectory(strDir)
    Return Path.Combine(strDir, If(bPrefissaDitta, strDitta.Trim & "_", "") & strPrefisso & nAnno.ToString & lNum.ToString("000000") & strEst)
  End Function

  Protected Overridable Function DistIdMessaggio(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal lNum As Integer) As String
    Return Sepa(strDitta.Trim.ToUpper & "-" & strTipo & "-" & nAnno.ToString & "-" & lNum.ToString & "-" & DateTime.Now.ToString("yyyyMMddHHmmss"), 35)
  End Function
#End Region

#Region "Record CBI e SEPA"
  ''' <summary>A field of a CBI record: text in capitals without accents, left-aligned, cut or filled with blanks to nLen.</summary>
  Protected Shared Function A(ByVal o As Object, ByVal nLen As Integer) As String
    Dim s As String = TestoAscii(NTSCStr(o)).ToUpper
    If s.Length > nLen Then Return s.Substring(0, nLen)
    Return s.PadRight(nLen)
  End Function

  ''' <summary>A numeric field: right-aligned, zero-filled.</summary>
  Protected Shared Function N(ByVal lVal As Long, ByVal nLen As Integer) As String
    Dim s As String = Math.Abs(lVal).ToString
    If s.Length > nLen Then Return s.Substring(s.Length - nLen)
    Return s.PadLeft(nLen, "0"c)
  End Function

  ''' <summary>An amount in euro cents.</summary>
  Protected Shared Function CbiImp(ByVal dImp As Decimal, ByVal nLen As Integer) As String
    Return N(CLng(Math.Round(Math.Abs(dImp) * 100D, 0, MidpointRounding.AwayFromZero)), nLen)
  End Function

  Protected Shared Function CbiData(ByVal dt As Date) As String
    Return dt.ToString("ddMMyy")
  End Function

  ''' <summary>Text without accents and outside printable ASCII (accented letters lose their accent).</summary>
  Protected Shared Function TestoAscii(ByVal s As String) As String
    Dim sb As New StringBuilder
    For Each ch As Char In s.Normalize(NormalizationForm.FormD)
      If ch >= " "c AndAlso AscW(ch) < 127 Then
        sb.Append(ch)
      ElseIf Globalization.CharUnicodeInfo.GetUnicodeCategory(ch) <> Globalization.UnicodeCategory.NonSpacingMark Then
        sb.Append(" "c)
      End If
    Next
    Return sb.ToString
  End Function

  ''' <summary>Appends a 120-character record (a shorter or longer one is a fault of the layout) and counts it.</summary>
  Protected Shared Sub CbiRec(ByVal sb As StringBuilder, ByRef nRec As Integer, ByVal strRec As String)
    If strRec.Length <> 120 Then Throw New InvalidOperationException("CBI record '" & strRec.Substring(0, 3) & "' of " & strRec.Length.ToString & " characters")
    sb.Append(strRec).Append(vbCrLf)
    nRec += 1
  End Sub

  ''' <summary>The header record (IB, PC, IR, IM): sender SIA, receiving bank's ABI, creation date, medium name, currency.</summary>
  Protected Shared Function CbiTesta(ByVal strTipo As String, ByVal oD As DistintaBanca) As String
    Return " " & strTipo & A(oD.strSia, 5) & N(oD.nAbi, 5) & CbiData(oD.dtDist) & A(oD.strSupporto, 20) & Space(6) & Space(68) & "E" & Space(6)
  End Function

  ''' <summary>The closing record (EF): the header's keys, the number of orders, the totals (negative, positive) in cents and the number of records.</summary>
  Protected Shared Function CbiCoda(ByVal strTipo As String, ByVal oD As DistintaBanca, ByVal nDisp As Integer, ByVal dNeg As Decimal, ByVal dPos As Decimal, ByVal nRec As Integer) As String
    Return " EF" & A(oD.strSia, 5) & N(oD.nAbi, 5) & CbiData(oD.dtDist) & A(oD.strSupporto, 20) & Space(6) & N(nDisp, 7) & CbiImp(dNeg, 15) & CbiImp(dPos, 15) &
           N(nRec, 7) & Space(24) & "E" & Space(6)
  End Function

  ''' <summary>The creditor/ordering party in four segments: name, address, place, tax code.</summary>
  Protected Shared Function CbiDescrDitta(ByVal oD As DistintaBanca, ByVal nLen As Integer) As String
    Return A((oD.strRags & " " & oD.strRags2).Trim, nLen) & A(oD.strIndir, nLen) & A(oD.strLocalita, nLen) & A(If(oD.strPiva <> "", oD.strPiva, oD.strCodfis), nLen)
  End Function

  Protected Shared Function SddSchema(ByVal dtr As DataRow) As String
    Return If(NTSCStr(dtr!sc_tiporid).Trim = "B", "B2B", "CORE")
  End Function

  Protected Shared Function SddSequenza(ByVal dtr As DataRow) As String
    Select Case NTSCStr(dtr!sc_tiposeqrid).Trim
      Case "P" : Return "FRST"
      Case "R" : Return "RCUR"
      Case "U" : Return "FNAL"
      Case Else : Return "OOFF"
    End Select
  End Function

  ''' <summary>Text in the SEPA character set (letters, digits, / - ? : ( ) . , ' + and blank), cut to nLen.</summary>
  Protected Shared Function Sepa(ByVal o As Object, ByVal nLen As Integer) As String
    Dim sb As New StringBuilder
    For Each ch As Char In TestoAscii(NTSCStr(o))
      If Char.IsLetterOrDigit(ch) OrElse "/-?:().,'+ ".IndexOf(ch) >= 0 Then sb.Append(ch) Else sb.Append(" "c)
    Next
    Dim s As String = sb.ToString.Trim
    If s.Length > nLen Then s = s.Substring(0, nLen)
    Return s
  End Function

  Protected Shared Function SepaImp(ByVal d As Decimal) As String
    Return Math.Round(d, 2, MidpointRounding.AwayFromZero).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
  End Function

  Protected Shared Function SepaApri(ByVal ms As Stream, ByVal strNs As String, ByVal strRadice As String) As XmlWriter
    Dim st As New XmlWriterSettings
    st.Indent = True
    st.Encoding = New UTF8Encoding(False)
    Dim w As XmlWriter = XmlWriter.Create(ms, st)
    w.WriteStartDocument()
    w.WriteStartElement("Document", strNs)
    w.WriteStartElement(strRadice)
    Return w
  End Function

  Protected Shared Sub SepaChiudi(ByVal w As XmlWriter)
    w.WriteEndElement()
    w.WriteEndElement()
    w.WriteEndDocument()
    w.Flush()
  End Sub

  ''' <summary>The group header: message id, time, count and sum, and the initiating party (the company, with its CUC/SIA code issued by CBI).</summary>
  Protected Shared Sub SepaTestata(ByVal w As XmlWriter, ByVal oD As DistintaBanca, ByVal strMsgId As String, ByVal nTx As Integer, ByVal dTot As Decimal)
    w.WriteStartElement("GrpHdr")
    w.WriteElementString("MsgId", strMsgId)
    w.WriteElementString("CreDtTm", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"))
    w.WriteElementString("NbOfTxs", nTx.ToString)
    w.WriteElementString("CtrlSum", SepaImp(dTot))
    w.WriteStartElement("InitgPty")
    w.WriteElementString("Nm", Sepa(oD.strRags, 70))
    If oD.strSia <> "" Then
      w.WriteStartElement("Id") : w.WriteStartElement("OrgId") : w.WriteStartElement("Othr")
      w.WriteElementString("Id", Sepa(oD.strSia, 35))
      w.WriteElementString("Issr", "CBI")
      w.WriteEndElement() : w.WriteEndElement() : w.WriteEndElement()
    End If
    w.WriteEndElement()
    w.WriteEndElement()
  End Sub

  Protected Shared Sub SepaConto(ByVal w As XmlWriter, ByVal strTag As String, ByVal strIban As String)
    w.WriteStartElement(strTag) : w.WriteStartElement("Id") : w.WriteElementString("IBAN", strIban) : w.WriteEndElement() : w.WriteEndElement()
  End Sub

  ''' <summary>A bank by its BIC, or "NOTPROVIDED" when it has none (allowed for SEPA payments in euro).</summary>
  Protected Shared Sub SepaAgente(ByVal w As XmlWriter, ByVal strTag As String, ByVal strBic As String)
    w.WriteStartElement(strTag) : w.WriteStartElement("FinInstnId")
    If strBic <> "" Then
      w.WriteElementString("BIC", strBic)
    Else
      w.WriteStartElement("Othr") : w.WriteElementString("Id", "NOTPROVIDED") : w.WriteEndElement()
    End If
    w.WriteEndElement() : w.WriteEndElement()
  End Sub
#End Region
End Class
