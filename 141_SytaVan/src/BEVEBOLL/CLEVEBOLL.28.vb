' Validates a goods-movement document against the "duplice contabile" analytic accounting (CA)
' setup before it is saved, returning True when saving may go on and False after raising a message
' through ThrowRemoteEvent. The document header is read from dttET and the rows from dttEC, or
' from dttECIMP for type "T" documents. Each row can produce up to two CA movements. For each one,
' the CA account and the "giro" account are resolved through the contropartita table TABCOVE and
' loaded with oCldBoll.ValCodiceDb, and their "rich*" flags then decide which row data is
' mandatory. After the rows, the method delegates to the processing and footer-expense checks, and
' then to a delete-time check or a last-CA-update date check.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Math
Imports System.Data.SqlClient


Imports SytaVan.CLN__STD
Imports SytaVan.CLN_PITD


Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' Every rule that fails ends the method at once with False, so only the first problem found is
  ''' reported. Date-mode warnings only raise a message, and the checks go on after them.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckCa2() As Boolean

    ' Cached CA account record for the movement's own account. It is reloaded only when the
    ' account number changes, so passes that share an account do not query again.
    Dim dtbAnacabff As New DataTable
    ' Cached CA account record for the "giro" account, kept with the same reload-on-change rule as
    ' dtbAnacabff.
    Dim dtmAnacabff As New DataTable
    Dim strErrori As String = ""

    Dim nContoCab As Integer = 0
    Dim nContopMov As Integer = 0
    Dim nContopCab As Integer = 0

    Dim dtrTabcove() As DataRow = Nothing

    Dim nRow As Integer = 0
    Dim nCauscabff As Integer = 0
    Dim nContovapff As Integer = 0
    Dim bFlagInformazioniIncompleteContrOrCaus As Boolean = False
    Dim nCodStabCA As Integer = 0

    Dim nMovForIndex As Integer = 0

    Dim strTipocena As String = ""
    Dim dtrSppfbf() As DataRow = Nothing

    ' Starts True and is cleared as soon as any row pass gets past the contropartita filters.
    ' After the row loop it decides, together with the footer causale, whether the footer-expense
    ' check must run.
    Dim bSpeseConAccPiede As Boolean = True
    Dim dtbAnadita As New DataTable

    Dim strDataIniCompRiga As String = ""
    Dim strDataFinCompRiga As String = ""

    Try

      ' When the bit with value 128 is clear in the company's module mask, no CA checks apply and
      ' the document is accepted as it is.
      If (lModuliSupDittaDitt And 128) = 0 Then
        '..non gestisce la CA Duplice contabile: esci.
        Return True
      End If

      ' The fiscal year is chosen by the document date in short-date form. Documents outside the
      ' CA-managed years are accepted without checks.
      If Not oCldBoll.CheckEsercizioInCa2(strDittaCorrente, CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString) Then
        '..il documento non è di un esercizio gestito nella CA duplice contabile: esci.
        Return True
      End If

      '..leggo il tipo movimento della riga di movimentazione gestionale
      Select Case CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")).ToUpper
        Case "B", "M", "Z", "T"   '[18595]
          'da considerare (elaboro): Bolla buono di trasferimento, movimento di magazzino, ordine di trasferimento, BOLLA TRANSITATA [2549]
      End Select


      ' For type "T" only the first CA flag on the goods rows in dttECIMP is considered. For other
      ' types a row qualifies if either flag is set. In both cases rows whose quantity and value
      ' are both zero are left out, and rows are taken in ec_riga order.
      If dttET.Rows(0)("et_tipork").ToString = "T" Then
        '..in questo caso considero il flag di 'CA da rilevare' sui movimenti merce.
        dtrSppfbf = dttECIMP.Select("xxo_testci <> ' ' AND (ec_quant <> 0 OR ec_valore <> 0)", "ec_riga")
      Else
        dtrSppfbf = dttEC.Select("(xxo_testci <> ' ' OR xxo_testci2 <> ' ') AND (ec_quant <> 0 OR ec_valore <> 0)", "ec_riga")
      End If


      Dim nNumMovCod As Integer = 0

      For nRow = 0 To dtrSppfbf.Length - 1

        ' A row with a nonzero second causale gets two passes, and otherwise one. For example,
        ' ec_causale2 = 7 gives nNumMovCod = 2, while 0 gives 1. IIf returns Object, which is why
        ' the result is converted again.
        nNumMovCod = CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_causale2")) <> 0, 2, 1))

        ' Pass 1 works from the first CA data of the row (xxo_testci, xxo_codcacadd) and pass 2
        ' from the second (xxo_testci2, xxo_codcacadd2). A pass whose flag is blank is skipped.
        For nMovForIndex = 1 To nNumMovCod
          If nMovForIndex = 1 Then
            If CLN__STD.NTSCStr(dtrSppfbf(nRow)("xxo_testci")).Trim = "" Then Continue For
          Else
            If CLN__STD.NTSCStr(dtrSppfbf(nRow)("xxo_testci2")).Trim = "" Then Continue For
          End If

          nContopCab = CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_controp"))

          nContoCab = 0
          nContovapff = 0
          '..leggo la tabella delle contropartite
          dtrTabcove = dsTabcove.Tables("TABCOVE").Select("tb_codcove = " & nContopCab.ToString)

          ' A cost/revenue contropartita whose xx_flci flag is blank produces no CA movement, so
          ' the pass is skipped. And evaluates both operands, but both only read the same row.
          If CLN__STD.NTSCInt(dtrTabcove(0)("tb_concove")) <> 0 And (CLN__STD.NTSCStr(dtrTabcove(0)("xx_flci")).Trim = "") Then
            '..Conto di costo/ricavo ma l'operazione non deve rilevare movimenti in contabilità industriale: esci
            Continue For
          End If

          ' A contropartita with neither a cost/revenue account nor a stock account is not
          ' relevant to CA.
          If CLN__STD.NTSCInt(dtrTabcove(0)("tb_concove")) = 0 And CLN__STD.NTSCInt(dtrTabcove(0)("tb_concova")) = 0 Then
            '..se non è un conto di costo/ricavo o di rimanenza: esco
            Continue For
          End If

          'determino il mastro legato alla contropartita
          nContopMov = CLN__STD.NTSCInt(dtrTabcove(0)("tb_concove"))
          bSpeseConAccPiede = False

          ' On pass 1 the CA account comes from the row (ec_contocontr). On pass 2 it comes from
          ' the contropartita's second stock account (tb_concova2).
          If nMovForIndex = 1 Then
            nCauscabff = CLN__STD.NTSCInt(dtrSppfbf(nRow)("xxo_codcacadd"))
            nContoCab = CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_contocontr"))
          Else
            nCauscabff = CLN__STD.NTSCInt(dtrSppfbf(nRow)("xxo_codcacadd2"))
            nContoCab = CLN__STD.NTSCInt(dtrTabcove(0)("tb_concova2"))
          End If


          ' A missing CA causale is reported per row. Type "T" messages also name the linked
          ' loading row ec_prriga.
          If nCauscabff = 0 Then
            If (dttET.Rows(0)("et_tipork").ToString = "T") Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                            129277347409199219, _
                                                            "ATTENZIONE: la riga di scarico |" & dtrSppfbf(nRow)("ec_riga").ToString & _
                                                            "| (collegata alla riga di carico |" & dtrSppfbf(nRow)("ec_prriga").ToString & "|) contiene dei costi/ricavi da rilevare in CA ma nella tabelle delle causali di magazzino non è indicata la causale di Contabilità analitica da utilizzare")))
            Else
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                            129277115869277344, _
                                                            "ATTENZIONE: la riga |" & dtrSppfbf(nRow)("ec_riga").ToString & _
                                                            "| contiene dei costi/ricavi da rilevare in CA ma nella tabelle delle causali di magazzino non è indicata la causale di Contabilità analitica da utilizzare")))
            End If
            Return False
          End If
          If nContoCab = 0 Then

            strErrori = "ATTENZIONE!" & vbCrLf & "Il documento contiene dei costi/ricavi da rilevare in CA ma, nella tabella delle contropartite vendite, per il codice |" & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_controp")).ToString & "| non è indicata la contropartita di CA da utilizzare." & vbCrLf & "Aggiornare la tabella delle contropartite e ricaricare il programma di Gestione Documenti."
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                            129277351772011719, _
                                                            strErrori)))
            Return False
          End If


          ' The account record is fetched only when the cache is empty or holds a different
          ' ac_conto. For example, two consecutive passes on account 5010 do a single lookup.
          If dtbAnacabff.Rows.Count = 0 Then
            oCldBoll.ValCodiceDb(nContoCab.ToString, _
                                 strDittaCorrente, _
                                 "ANAGCA", _
                                 "N", _
                                 "", _
                                 dtbAnacabff, _
                                 "", _
                                 "", _
                                 "")
          Else
            If Not CLN__STD.NTSCInt(dtbAnacabff.Rows(0)("ac_conto")) = nContoCab Then
              oCldBoll.ValCodiceDb(nContoCab.ToString, _
                                   strDittaCorrente, _
                                   "ANAGCA", _
                                   "N", _
                                   "", _
                                   dtbAnacabff, _
                                   "", _
                                   "", _
                                   "")
            End If
          End If

          ' An empty cache after the lookup means the account is not in the CA chart of accounts,
          ' and saving is stopped.
          If dtbAnacabff.Rows.Count = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                          129301651510830078, _
                                                          "ATTENZIONE: il documento contiene dei costi/ricavi da rilevare in CA sul conto |" & nContoCab.ToString & "| che non risulta essere presente nel piano dei conti di CA. (Contropartita |" & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_controp")).ToString & "|)")))
            Return False
          End If


          ': leggo la contropartita di giro
          nContovapff = CLN__STD.NTSCInt(dtrTabcove(0)("tb_concovag"))
          If nContovapff = 0 Then

            strErrori = "ATTENZIONE!" & vbCrLf & "Il documento contiene dei costi/ricavi da rilevare in CA ma, nella tabella delle contropartite vendite, per il codice |" & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_controp")).ToString & "| non è indicata la contropartita di 'giro' da utilizzare." & vbCrLf & "Aggiornare la tabella delle contropartite e ricaricare il programma di Gestione Documenti."
            ThrowRemoteEvent(New NTSEventArgs("", _
                                              oApp.Tr(Me, _
                                                      129277425994121094, _
                                                      strErrori)))

            Return False
          End If

          If dtmAnacabff.Rows.Count = 0 Then
            oCldBoll.ValCodiceDb(nContovapff.ToString, _
                                strDittaCorrente, _
                                "ANAGCA", _
                                "N", _
                                "", _
                                dtmAnacabff, _
                                "", _
                                "", _
                                "")
          Else
            If Not CLN__STD.NTSCInt(dtmAnacabff.Rows(0)("ac_conto")) = nContovapff Then
              oCldBoll.ValCodiceDb(nContovapff.ToString, _
                                  strDittaCorrente, _
                                  "ANAGCA", _
                                  "N", _
                                  "", _
                                  dtmAnacabff, _
                                  "", _
                                  "", _
                                  "")
            End If
          End If

          If dtmAnacabff.Rows.Count = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                          129301652227705078, _
                                                          "ATTENZIONE: il documento contiene dei costi/ricavi da rilevare in CA sul conto |" & nContovapff.ToString & "| che non risulta essere presente nel piano dei conti di CA. (Contropartita |" & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_controp")).ToString & "|)")))
            Return False
          End If

          ' strErrori is only the common prefix ending in "l'indicazione". Each later check
          ' appends its own suffix naming the missing datum, for example " del centro di
          ' costo/ricavo.".
          If dttET.Rows(0)("et_tipork").ToString = "T" Then
            strErrori = oApp.Tr(Me, _
                                129270518107939453, _
                                "ATTENZIONE. Sulla riga di scarico |" & _
                                dtrSppfbf(nRow)("ec_riga").ToString & _
                                "| collegata alla riga di carico |" & _
                                dtrSppfbf(nRow)("ec_prriga").ToString & _
                                "| è richiesta dalla 'contabilità analitica duplice contabile'  (causale di CA |" & _
                                 nCauscabff.ToString & _
                                 "|, conto |" & _
                                 nContoCab.ToString & _
                                 "|, contropartita |" & _
                                nContovapff.ToString & "|) l'indicazione")
          Else
            strErrori = oApp.Tr(Me, _
                                129270529761875000, _
                                "ATTENZIONE. Sulla riga |" & _
                                dtrSppfbf(nRow)("ec_riga").ToString & _
                                "| è richiesta dalla 'contabilità analitica duplice contabile' (causale di CA |" & _
                                nCauscabff.ToString & _
                                "|, conto |" & _
                                nContoCab.ToString & _
                                "|, contropartita |" & _
                                nContovapff.ToString & "|) l'indicazione ")
          End If

          ' Applies only to cost/revenue contropartite. The date-request mode xx_accperi must
          ' match ac_accperi on both CA accounts, compared case-insensitively. A mismatch with
          ' either account stops the save.
          If CLN__STD.NTSCInt(dtrTabcove(0)("tb_concove")) <> 0 Then
            If CLN__STD.NTSCStr(dtrTabcove(0)("xx_accperi")).ToUpper <> dtbAnacabff.Rows(0)("ac_accperi").ToString.ToUpper _
              Or CLN__STD.NTSCStr(dtrTabcove(0)("xx_accperi")).ToUpper <> dtmAnacabff.Rows(0)("ac_accperi").ToString.ToUpper Then

              ThrowRemoteEvent(New NTSEventArgs("", _
                                                strErrori & _
                                                oApp.Tr(Me, _
                                                        129272889980166015, _
                                                         " del 'RICHIEDI DATE' non è lo stesso sui conti coinvolti (conto CG |" & nContopMov.ToString & "|).")))
              Return False
            End If
          End If

          ' Rows of type "U" carry no competence dates of their own. Their dates are read from the
          ' linked loading row in dttEC whose ec_riga equals this row's ec_prriga. The branch
          ' taken depends on ac_accperi of the movement's account only, not of the giro account.
          If dtrSppfbf(nRow)("ec_tipork").ToString = "U" Then
            Select Case dtbAnacabff.Rows(0)("ac_accperi").ToString.ToUpper
              Case "S"

                strDataIniCompRiga = NTSCDate(dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datini")).ToShortDateString
                strDataFinCompRiga = NTSCDate(dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datfin")).ToShortDateString

                ' Dates are compared as short-date strings, so any time part is ignored. In period
                ' mode, identical start and end dates on the loading row stop the save.
                If strDataIniCompRiga = strDataFinCompRiga Then

                  ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129509529756914062, " della data inizio competenza DEVE essere DIVERSA dalla data di fine competenza nella riga di carico (i conti di CA sono gestiti a PERIODO di competenza economica).")))

                  Return False
                End If

              Case "D"
                ' When nDatiniCompMese is -1 the limit is the first of the document's month.
                ' AddDays(-(Day-1)) computes it, so a document dated the 17th gives AddDays(-16),
                ' the 1st. Otherwise the limit is the document date itself. Either way only a
                ' warning is raised.
                If nDatiniCompMese = -1 Then

                  strDataIniCompRiga = NTSCDate(dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datini")).ToShortDateString
                  strDataFinCompRiga = NTSCDate(dttET.Rows(0)("et_datdoc")).AddDays((NTSCDate(dttET.Rows(0)("et_datdoc")).Day - 1) * (-1)).ToShortDateString

                  If NTSCDate(strDataIniCompRiga) < NTSCDate(strDataFinCompRiga) Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 130945659471800287, " la data inizio competenza SULLA RIGA DI CARICO: tale data è INFERIORE al primo del mese della data del documento (i conti di CA sono gestiti a DATA di competenza economica): proseguo ugualmente.")))
                  End If
                Else

                  strDataIniCompRiga = NTSCDate(dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datini")).ToShortDateString
                  strDataFinCompRiga = NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString

                  If NTSCDate(strDataIniCompRiga) < NTSCDate(strDataFinCompRiga) Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129509529773876953, " la data inizio competenza SULLA RIGA DI CARICO: tale data è INFERIORE alla data del documento (i conti di CA sono gestiti a DATA di competenza economica): proseguo ugualmente.")))
                  End If
                End If
              ' Without competence management the loading row's start date is forced to the
              ' document date. AcceptChanges then marks that row Unchanged, so the adjusted date
              ' is not recorded as a pending modification of it.
              Case "N"
                strDataIniCompRiga = NTSCDate(dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datini")).ToShortDateString
                strDataFinCompRiga = NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString

                If strDataIniCompRiga <> strDataFinCompRiga Then

                  dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0)("ec_datini") = dttET.Rows(0)("et_datdoc")
                  dttEC.Select("ec_riga = " & dtrSppfbf(nRow)("ec_prriga").ToString)(0).AcceptChanges()

                End If

            End Select

          Else
            ' Ordinary rows use their own ec_datini and ec_datfin, with the same three modes as
            ' above.
            Select Case dtbAnacabff.Rows(0)("ac_accperi").ToString.ToUpper
              Case "S"
                ' Equal start and end dates are rejected only when the company CA parameters
                ' (ANADITAC) are found and are not both ac_flrifboi = "X" and ac_gprincomp = "S".
                ' With both of those set, a single-day period is accepted. AndAlso skips the date
                ' test when the lookup returns no rows.
                If oCldDocu.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dtbAnadita, "", "", "") AndAlso dtbAnadita.Rows.Count > 0 _
                  AndAlso (CLN__STD.NTSCStr(dtbAnadita.Rows(0)("ac_flrifboi")) <> "X" OrElse CLN__STD.NTSCStr(dtbAnadita.Rows(0)("ac_gprincomp")) <> "S") _
                  AndAlso CLN__STD.NTSCDate(dtrSppfbf(nRow)("ec_datini")).ToShortDateString = CLN__STD.NTSCDate(dtrSppfbf(nRow)("ec_datfin")).ToShortDateString Then

                  ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129272892637089843, " della data inizio competenza DEVE essere DIVERSA dalla data di fine competenza (i conti di CA sono gestiti a PERIODO di competenza economica).")))
                  Return False
                End If
                ' The company parameter table is emptied so that dtbAnadita can be reused for the
                ' footer causale lookup after the loop.
                dtbAnadita.Clear()
                dtbAnadita.Dispose()
              Case "D"
                If nDatiniCompMese = -1 Then
                  ' Same first-of-month limit as in the "U" branch, compared on the Date part.
                  ' This is a warning only.
                  If CLN__STD.NTSCDate(dtrSppfbf(nRow)("ec_datini")).Date < CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).AddDays((CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).Day - 1) * (-1)).Date Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 130945660389472754, " la data inizio competenza: tale data è INFERIORE al primo del mese della data del documento (i conti di CA sono gestiti a DATA di competenza economica): proseguo ugualmente.")))
                  End If
                Else
                  If CLN__STD.NTSCDate(dtrSppfbf(nRow)("ec_datini")).Date < CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).Date Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129509518087333984, " la data inizio competenza: tale data è INFERIORE alla data del documento (i conti di CA sono gestiti a DATA di competenza economica): proseguo ugualmente.")))
                  End If
                End If

              Case "N"
                ' Here the row itself is aligned to the document date and marked Unchanged,
                ' instead of the linked loading row.
                If CLN__STD.NTSCDate(dtrSppfbf(nRow)("ec_datini")).ToShortDateString <> CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString Then
                  dtrSppfbf(nRow)("ec_datini") = dttET.Rows(0)("et_datdoc")
                  dtrSppfbf(nRow).AcceptChanges()
                End If
            End Select
          End If

          ' Each "rich*" flag set to "S" on either the movement account or the giro account makes
          ' the matching row datum mandatory. A zero or blank value stops the save with the shared
          ' prefix plus a specific suffix.
          If (dtbAnacabff.Rows(0)("ac_richcena").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richcena").ToString.ToUpper = "S") _
            And CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_codcena")) = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129270519476562500, " del centro di costo/ricavo.")))
            Return False
          End If

          ' Pass 1 needs ec_commeca. Pass 2 needs ec_commeca2, but only when the row has a second
          ' warehouse (ec_magaz2 nonzero).
          If nMovForIndex = 1 Then
            If (dtbAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper = "S") _
              And CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_commeca")) = 0 Then
              ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129270519490800781, " della commessa.")))
              Return False
            End If
          Else
            If (dtbAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper = "S") _
                And CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_commeca2")) = 0 And CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_magaz2")) <> 0 Then
              ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 130864506865088219, " della commessa 2.")))
              Return False
            End If
          End If

          If (dtbAnacabff.Rows(0)("ac_richcfam").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richcfam").ToString.ToUpper = "S") _
            And CLN__STD.NTSCStr(dtrSppfbf(nRow)("ec_codcfam")).Trim = "" Then
            ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129270519350644531, " della linea/famiglia.")))
            Return False
          End If

          If (dtbAnacabff.Rows(0)("ac_richdivi").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richdivi").ToString.ToUpper = "S") _
            And CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_coddivi")) = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", strErrori & oApp.Tr(Me, 129270519764716797, " della divisione.")))
            Return False
          End If

          ' The customer comes from the document header rather than the row, so this message
          ' stands alone instead of using the row prefix.
          If (dtbAnacabff.Rows(0)("ac_richcli").ToString.ToUpper = "S" Or dtmAnacabff.Rows(0)("ac_richcli").ToString.ToUpper = "S") _
            And CLN__STD.NTSCInt(dttET.Rows(0)("et_codcli")) = 0 Then

            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270520103916015, "ATTENZIONE. la gestione della 'contabilità analitica duplice contabile' richiede l'indicazione del cliente di CA in testata documento (il dato è richiesto dalla contropartita di CA indicata sulla riga |" & dtrSppfbf(nRow)("ec_riga").ToString & "|.")))
            Return False
          End If


          bFlagInformazioniIncompleteContrOrCaus = False

          ' The plant is not stored on the row. It is read from TABMAGA for the row's warehouse:
          ' ec_magaz on pass 1 and ec_magaz2 on pass 2. A warehouse whose tb_codstab is 0 cannot
          ' supply the required plant.
          If dtbAnacabff.Rows(0)("ac_richstab").ToString.ToUpper = "S" _
             Or dtmAnacabff.Rows(0)("ac_richstab").ToString.ToUpper = "S" Then

            nCodStabCA = 0

            If nMovForIndex = 1 Then
              nCodStabCA = CLN__STD.NTSCInt(dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_magaz")).ToString)(0)("tb_codstab"))
            Else
              nCodStabCA = CLN__STD.NTSCInt(dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_magaz2")).ToString)(0)("tb_codstab"))
            End If

            If nCodStabCA <> 0 Then
              bFlagInformazioniIncompleteContrOrCaus = True
            End If
            If bFlagInformazioniIncompleteContrOrCaus = False Then
              ThrowRemoteEvent(New NTSEventArgs("", _
                                                strErrori & _
                                                oApp.Tr(Me, _
                                                        129271328571367187, _
                                                         " dello stabilimento/filiale/negozio ma nella tabella dei magazzini, per i magazzini indicati nella riga in analisi, non è riportato tale dato.")))
              Return False
            End If
          End If

          ' When a cost centre is given and either account allows one (flag not "N"), the centre
          ' must be of type "P" or "*" if any further dimension is present and allowed. Those
          ' dimensions are order (either one), family, division, header customer and plant. The
          ' article term needs no value: it is enough that ac_richarti is not "N" on either
          ' account.
          If CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_codcena")) <> 0 _
            And (dtbAnacabff.Rows(0)("ac_richcena").ToString.ToUpper <> "N" _
            Or dtmAnacabff.Rows(0)("ac_richcena").ToString.ToUpper <> "N") Then
            If ((CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_commeca")) <> 0 _
                And (dtbAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper <> "N" _
                    Or dtmAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper <> "N") _
                Or (CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_commeca2")) <> 0 _
                And (dtbAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper <> "N" _
                    Or dtmAnacabff.Rows(0)("ac_richcomm").ToString.ToUpper <> "N"))) _
                Or (CLN__STD.NTSCStr(dtrSppfbf(nRow)("ec_codcfam")).Trim <> "" _
                    And (dtbAnacabff.Rows(0)("ac_richcfam").ToString.ToUpper <> "N" _
                        Or dtmAnacabff.Rows(0)("ac_richcfam").ToString.ToUpper <> "N")) _
                Or (CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_coddivi")) <> 0 _
                And (dtbAnacabff.Rows(0)("ac_richdivi").ToString.ToUpper <> "N" _
                    Or dtmAnacabff.Rows(0)("ac_richdivi").ToString.ToUpper <> "N")) _
                    Or (CLN__STD.NTSCInt(dttET.Rows(0)("et_codcli")) <> 0 _
                    And (dtbAnacabff.Rows(0)("ac_richcli").ToString.ToUpper <> "N" _
                        Or dtmAnacabff.Rows(0)("ac_richcli").ToString.ToUpper <> "N")) _
                Or (nCodStabCA <> 0 _
                And (dtbAnacabff.Rows(0)("ac_richstab").ToString.ToUpper <> "N" _
                    Or dtmAnacabff.Rows(0)("ac_richstab").ToString.ToUpper <> "N")) _
                Or ((dtbAnacabff.Rows(0)("ac_richarti").ToString.ToUpper <> "N" _
                    Or dtmAnacabff.Rows(0)("ac_richarti").ToString.ToUpper <> "N"))) Then

              ' The centre type is looked up per pass through oCldBoll.GetTipcenaCa2. It is not
              ' cached.
              strTipocena = oCldBoll.GetTipcenaCa2(strDittaCorrente, CLN__STD.NTSCInt(dtrSppfbf(nRow)("ec_codcena")))
              If strTipocena <> "P" And strTipocena <> "*" Then

                ThrowRemoteEvent(New NTSEventArgs("", _
                                                  oApp.Tr(Me, _
                                                          129351509737929687, _
                                                          "ATTENZIONE: Riga |" & dtrSppfbf(nRow)("ec_riga").ToString & _
                                                         "||" & CLN__STD.NTSCStr(IIf(dttET.Rows(0)("et_tipork").ToString = "T", _
                                      oApp.Tr(Me, _
                                              129351511824082031, _
                                              " di scarico collegata alla riga di carico |" & _
                                              dtrSppfbf(nRow)("ec_prriga").ToString & _
                                              "| "), "")) & _
                                                   "|: " & vbCrLf & "se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo (e tale dato risulta obbligatorio o facontativo nell'anagrafica del sottoconto di CA|" & dtbAnacabff.Rows(0)("ac_conto").ToString & "| / |" & dtmAnacabff.Rows(0)("ac_conto").ToString & "|) l'eventuale centro indicato deve essere di tipo 'Principale'")))

                Return False
              End If
            End If
          End If
        Next
      Next


      ' Runs only after every row has passed, and a failure there stops the save as well.
      If Not TestPreSalvaTestmag_CheckCa2_Lavorazioni() Then
        Return False
      End If

      ' nContovapff is reused here to hold the footer-expense CA causale, read from TABTPBF for
      ' the document's et_tipobf.
      nContovapff = 0
      '..leggo la causale di CA sulle spese a piede
      oCldBoll.ValCodiceDb(CLN__STD.NTSCInt(dttET.Rows(0)("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", "", dtbAnadita, "", "", "")

      nContovapff = CLN__STD.NTSCInt(dtbAnadita.Rows(0)("tb_codcacadd"))

      dtbAnadita.Clear()

      ' The footer check is skipped only when there is no footer causale and no row pass got past
      ' the contropartita filters. In every other case it runs and can block saving.
      If nContovapff = 0 AndAlso bSpeseConAccPiede Then
        '..nessuna causale di CA sulle spese a piede e nessuna riga elaborata

      Else
        If Not TestPreSalvaTestmag_CheckCa2_SpesePiede() Then
          Return False
        End If

      End If


      ' An existing document goes through the delete-time CA check with the arguments (True,
      ' False, False). Its result decides whether the save may go on.
      If Not bNew Then
        If Not TestPreCancellaTestmag_CheckCa2(True, False, False) Then
          Return False
        End If

      Else

        ' For a new document, the last-update date check applies only if a CA causale appears
        ' somewhere: xxo_codcacadd, xxo_codcacadd2 or xxo_codcacalv on the rows, or xxo_codcacadd
        ' on the goods rows.
        If dttEC.Select("xxo_codcacadd <> 0").Length = 0 And _
          dttEC.Select("xxo_codcacadd2 <> 0").Length = 0 And _
          dttEC.Select("xxo_codcacalv <> 0").Length = 0 And _
          dttECIMP.Select("xxo_codcacadd <> 0").Length = 0 Then

        Else
          ' The document date must be strictly later than tb_dtulaca. For example, with a last
          ' update on 31/03, a document dated 31/03 is rejected and one dated 01/04 is accepted.
          If CLN__STD.NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")) >= CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")) Then

            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129273987278515625, "Documento non inseribile: dovrebbe alimentare la Contabilità analitica 'Duplice contabile' ma la data del documento non è successiva alla data ultimo aggiornamento contabilità analitica indicata in anagrafica ditta (|" & CLN__STD.NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")).ToShortDateString & "|)")))
            Return False
          End If
        End If
      End If

      ' Reached only when every applicable check has passed.
      Return True
    Catch ex As Exception
      ' After GestErr handles the exception, control leaves the Try block with no Return, so the
      ' function yields Boolean's default, False.
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' Empties the cached CA account table on every exit path, including the early returns.
      dtbAnacabff.Clear()
      dtbAnacabff.Clear()
    End Try
  End Function

End Class
