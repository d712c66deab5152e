' Pre-save checks for stock documents of CLEVEBOLL, each returning True to let the save go on and
' False to stop it after raising a message through ThrowRemoteEvent. They read the in-memory
' document tables: body rows (dttEC), linked discharge rows (dttECIMP) with their size and colour
' detail (dttECIMPTC), processing rows (DttLAVCENT) and the header (dttET). One method compares
' the quantities worked across processing steps with the quantity loaded. One validates
' warehouses, causals, counterpart and VAT codes, analytic accounts and economic periods. One
' validates size quantities on linked discharges. Blocking messages name only the first offending
' row found, and exceptions are handed to GestErr.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports SytaVan.CLN_SQL
Imports SytaVan.CLV__INFO
Imports SytaVan.CLE_SEPACBI
Imports SytaVan.CLU_UPDATE
Imports System.Math
Imports SytaVan.CLVEBOLLPF

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " TestPreSalva Documenti Interni / Archivio Sospesi - Tests di Magazzino "

  ''' <summary>
  ''' For each body row, checks that its processing rows form a consistent chain. Each step must
  ''' start from what the previous step produced (good plus scrapped), and the last step's good
  ''' quantity must equal ec_quant, the quantity loaded into stock. Returns True at once when
  ''' bNpienpSaltaControlli is set.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckSequenzaQtaLavorate() As Boolean

    Dim Righe() As DataRow = Nothing
    Dim dttNoOrdiniSide As New DataTable
    Dim dttOrdiniSide As New DataTable
    Dim lRigaPrec, lRigaAprec As Integer
    Dim lCnt As Integer = 0
    Dim nQtaEsePrec As Decimal = 0
    Dim nQtaLavorataRM As Decimal = 0
    Dim rsLAVCENTgridPrec() As DataRow = Nothing
    Dim oGroupBy As New CLEGROUPBY

    Try

      If bNpienpSaltaControlli Then Return True

      For Each oDR As DataRow In DttEc.Rows

        ' Both group tables are reused for every body row, so they are emptied before NTSGroupBy
        ' refills them for the current row.
        dttOrdiniSide.Clear()
        dttNoOrdiniSide.Clear()

        ' Ordino la DttLAVCENT per numero riga documento e numero riga avanzamento
        If Not DttLAVCENT Is Nothing Then
          ' DttLAVCENT is rebuilt in lce_riga, lce_rigaa order: the table is copied, the copy is
          ' selected sorted, the original is cleared and each row's values are added back.
          ' AcceptChanges then marks the re-added rows as unchanged. The Last() aggregates below
          ' and the Rows(0) reads further down see rows in this order. The rebuild runs again for
          ' every body row.
          If DttLAVCENT.Rows.Count > 0 Then
            Dim dttLAVCENTord As New DataTable
            Dim rsLAVCENTord As DataRow() = Nothing
            dttLAVCENTord = DttLAVCENT.Copy
            rsLAVCENTord = dttLAVCENTord.Select("", "lce_riga, lce_rigaa")
            DttLAVCENT.Clear()
            For lCnt = 0 To rsLAVCENTord.Length - 1
              DttLAVCENT.Rows.Add(rsLAVCENTord(lCnt).ItemArray)
            Next lCnt
            DttLAVCENT.AcceptChanges()
          End If
        End If

        ' Rows of this document row with lce_ornum > 0 are grouped per linked order line and
        ' phase, each group carrying summed good and scrapped quantities and Last(lce_rigaa).
        ' Example: two rows on the same order phase with lce_qtaes 4 and 6 give one group row with
        ' lce_qtaes 10. A failing NTSGroupBy ends the check with False.
        If Not oGroupBy.NTSGroupBy(DttLAVCENT, dttNoOrdiniSide, "Sum(lce_qtaes) AS lce_qtaes, Sum(lce_qtascart) AS lce_qtascart, lce_riga, Last(lce_rigaa) AS lce_rigaa", "lce_ornum > 0 AND lce_riga = " & oDR("ec_riga").ToString, "lce_riga, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase") Then Return False

        ' Rows with lce_ornum = 0 collapse into a single group per document row, taking Last()
        ' values instead of sums.
        If Not oGroupBy.NTSGroupBy(DttLAVCENT, dttOrdiniSide, "last(lce_qtaes) AS lce_qtaes, last(lce_qtascart) AS lce_qtascart, lce_riga, last(lce_rigaa) AS lce_rigaa", "lce_ornum = 0 AND lce_riga = " & oDR("ec_riga").ToString, "lce_riga") Then Return False

        ' Inserisco le righe senza commessa all'interno della gestione
        For lCnt = 0 To dttOrdiniSide.Rows.Count - 1
          ' The groups without an order are appended to dttNoOrdiniSide, which from here on holds
          ' both sets and is the only table the sequence check reads.
          dttNoOrdiniSide.ImportRow(dttOrdiniSide.Rows(lCnt))
        Next lCnt
        dttNoOrdiniSide.AcceptChanges()

        ' Controllo di congruità
        If dttNoOrdiniSide.Rows.Count = 0 Then Continue For

        ' Inizializzo lo vaiabile della riga precedente e la setto come se fosse arrivata da un carico 
        ' A cui poi aggiungo la quantità lavorata su una singola commessa
        ' Se nella riga precedente ho quantità lavorata su più commesse la ciclo
        rsLAVCENTgridPrec = dttNoOrdiniSide.Select("", "lce_riga, lce_rigaa")
        ' The first step in lce_riga, lce_rigaa order seeds the previous-step values.
        ' nQtaLavorataRM is the body row's loaded quantity, the figure the final step must reach.
        lRigaPrec = NTSCInt(rsLAVCENTgridPrec(0)("lce_riga"))
        lRigaAprec = NTSCInt(rsLAVCENTgridPrec(0)("lce_rigaa"))
        nQtaEsePrec = NTSCDec(rsLAVCENTgridPrec(0)("lce_qtaes"))
        nQtaLavorataRM = NTSCDec(oDR("ec_quant"))

        ' Istanzio la riga successiva
        rsLAVCENTgridPrec = dttNoOrdiniSide.Select("", "lce_riga, lce_rigaa")

        ' Tengo presente che su una stessa riga possono esserci più lavorazioni con ordini
        For lCnt = 1 To rsLAVCENTgridPrec.Length - 1

          ' Se la riga è la stessa del loop precedente tengo presente della somma delle quantità eseguite
          If lRigaPrec = NTSCInt(rsLAVCENTgridPrec(lCnt)("lce_riga")) Then

            ' Within the same document row, the previous step's good quantity must equal this
            ' step's good plus scrapped quantity. Example: previous lce_qtaes 12 against current
            ' lce_qtaes 10 and lce_qtascart 2 gives 12 = 12 and passes. With lce_qtascart 1 it
            ' goes on to CheckInAvlavp.
            If nQtaEsePrec <> NTSCDec(rsLAVCENTgridPrec(lCnt)("lce_qtaes")) + NTSCDec(rsLAVCENTgridPrec(lCnt)("lce_qtascart")) Then
              ' se ciclata ogni quantità consecutiva lavorata su riga deve essere uguale
              ' su riga differente la quantità dell'ultima consecutiva lavorata su ogni commessa deve essere uguale

              If Not oCldBoll.CheckInAvlavp(strDittaCorrente, NTSCStr(dttLAVCENT.Rows(0)("lce_tipork")), NTSCInt(dttLAVCENT.Rows(0)("lce_anno")), _
                                            NTSCStr(dttLAVCENT.Rows(0)("lce_serie")), NTSCInt(dttLAVCENT.Rows(0)("lce_numdoc")), NTSCInt(dttNoOrdiniSide.Rows(0)("lce_riga")), NTSCInt(dttNoOrdiniSide.Rows(0)("lce_rigaa")), Nothing) Then
                ' The mismatch is reported only when CheckInAvlavp returns False. That call
                ' receives the document keys from the first DttLAVCENT row and the row numbers of
                ' the first grouped row.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667470287500000,
                                                           "La quantità lavorata (buona + scartata) nella riga |" & rsLAVCENTgridPrec(lCnt)("lce_rigaa").ToString & _
                                                           "| delle LAVORAZIONI (associata al CARICO DA PRODUZIONE n° |" & NTSCInt(oDR("ec_numdoc")) & _
                                                           "| riga n° |" & rsLAVCENTgridPrec(lCnt)("lce_riga").ToString & _
                                                           "|) non è uguale alla quantità eseguita della riga |" & lRigaAprec.ToString & _
                                                           "| precedente.")))
                Return False
              End If

            End If

          Else

            ' When the document row changes, the last step of the previous row must have produced
            ' exactly the loaded quantity.
            If nQtaEsePrec <> nQtaLavorataRM Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667470367343750,
                "La quantità eseguita dell'ultima lavorazione (Qta: |" & nQtaEsePrec.ToString(oApp.FormatQta) & _
                             "|, Riga |" & lRigaAprec.ToString & "| associata al CARICO DA PRODUZIONE n° |" & NTSCInt(oDR("ec_numdoc")) & _
                             "| riga n° |" & lRigaPrec.ToString & "|) non è uguale alla quantità |" & _
                             nQtaLavorataRM.ToString(oApp.FormatQta) & "| effettivamente caricata in magazzino.")))
              Return False
            End If

          End If
          ' The current step becomes the previous one for the next iteration. nQtaLavorataRM is
          ' reread from the same body row, so its value does not change.
          lRigaPrec = NTSCInt(rsLAVCENTgridPrec(lCnt)("lce_riga"))
          lRigaAprec = NTSCInt(rsLAVCENTgridPrec(lCnt)("lce_rigaa"))
          nQtaEsePrec = NTSCDec(rsLAVCENTgridPrec(lCnt)("lce_qtaes"))
          nQtaLavorataRM = NTSCDec(oDR("ec_quant"))

        Next lCnt

        ' Controllo sulla exit del loop per massimizzare le performance
        If nQtaEsePrec <> nQtaLavorataRM Then
          ' Nuovo messaggio 13/11/2012
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667471341875000,
                                               "La quantità eseguita dell'ultima lavorazione (Qta: |" & nQtaEsePrec.ToString(oApp.FormatQta) & _
                                               "|, Riga |" & lRigaAprec.ToString & "| associata al CARICO DA PRODUZIONE n° |" & NTSCInt(oDR("ec_numdoc")) & _
                                               "| riga n° |" & lRigaPrec.ToString & "|) non è uguale alla quantità |" & _
                                               nQtaLavorataRM.ToString(oApp.FormatQta) & "| effettivamente caricata in magazzino.")))
          ' Reached when, after the loop, the last step's good quantity differs from ec_quant.
          ' With a single grouped row the loop body never runs and only this comparison applies.
          ' Example: ec_quant 10 and a last lce_qtaes of 9 stops the save.
          Return False
        End If

      Next

      ' Reached only when every body row passed or had no processing rows.
      Return True

    Catch ex As Exception

      ' If GestErr returns, the function ends without a Return and so yields False, the default
      ' Boolean value.
      GestErr(ex, Me, "")

    Finally

      ' The group tables are emptied on every exit path, including the early returns inside the
      ' loop.
      dttNoOrdiniSide.Clear()
      dttOrdiniSide.Clear()

    End Try

  End Function

  ''' <summary>
  ''' Validates body rows and, for header type T, the linked discharges and processing rows. It
  ''' checks warehouse and causal consistency, counterpart and VAT codes, analytic accounts required
  ''' by the causal, and the economic period of counterparts when the company flag asks for it.
  ''' Missing analytic accounts on body rows only warn and let the user continue; the other failures
  ''' stop the save.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckContropartite() As Boolean

    Dim Righe() As DataRow = Nothing
    Dim dttGenericCpBoa As New DataTable
    Dim oGroupBy As CLEGROUPBY = Nothing
    Dim dttSommeGruppi As New DataTable
    Dim lCnt As Integer = 0
    Dim bEliminaMovInteressiConto As Boolean = False
    Dim oMessage As NTSEventArgs = Nothing

    Try

      ' A row is flagged when any of these holds: both sides share warehouse, job, subjob and
      ' location while a second causal is set; the two causals are equal; a second causal is set
      ' without a second warehouse, or the reverse; or the second causal differs from xxo_causec.
      Righe = dttEC.Select("(ec_magaz = ec_magaz2 AND ec_commeca = ec_commeca2 AND ec_subcommeca = ec_subcommeca2 AND ec_ubicaz = ec_ubicaz2 AND ec_causale2 <> 0) OR ec_causale = ec_causale2 OR (ec_causale2 > 0 AND ec_magaz2 = 0) OR (ec_causale2 = 0 AND ec_magaz2 > 0) OR (xxo_causec <> ec_causale2)")
      If Righe.Length > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667200696250000, "La riga |" & Righe(0)("ec_riga").ToString & "| (articolo |" & Righe(0)("ec_codart").ToString & "|) possiede una o più anomalie sui campi magazzini e/o causali. Verificare:" & vbNewLine & vbNewLine & _
                                                 " - Codice causale 2 diversa dalla causale secondaria del codice causale 1;" & vbNewLine & _
                                                 " - Magazzino 1 = Magazzino 2 e Commessa 1 = Commessa 2 e Subcommessa 1 = Subcommessa 2 e Ubicazione 1 = Ubicazione 2;" & vbNewLine & _
                                                 " - Codice causale 1 uguale al codice causale 2;" & vbNewLine & _
                                                 " - Codice causale 2 diversa da 0 e codice magazzino 2 uguale a 0;" & vbNewLine & _
                                                 " - Codice magazzino 2 diverso da 0 e codice causale 2 uguale a 0.")))
        Return False
      End If

      ' Controllo che contropartitia e aliquota Iva non siano a zero
      Righe = dttEC.Select("ec_quant <> 0 AND ec_prezzo <> 0 AND (ec_controp = 0 OR ec_codiva = 0)")
      ' Rows with zero quantity or zero price are exempt, so such a row may lack counterpart and
      ' VAT code.
      If Righe.Length > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667203774375000, "La riga |" & Righe(0)("ec_riga").ToString & "| (articolo |" & Righe(0)("ec_codart").ToString & "|) possiede il Codice IVA e/o Contropartita pari a 0.")))
        Return False
      End If

      ' Controllo se manca la contropartita gli do la possibilita di continuare o no
      If dttET.Rows(0)("et_tipork").ToString <> "W" AndAlso dttET.Rows(0)("et_tipork").ToString <> ")" Then
        ' Applies only when bit 128 of lModuliDittaDitt is set and the header type is neither W
        ' nor ). Priced rows with no contocontr, whose causal has xxo_testci filled, ask the user,
        ' and any answer other than YES stops the save.
        If (lModuliDittaDitt And 128) <> 0 Then
          Righe = dttEC.Select("ec_prezzo <> 0 AND xxo_testci <> ' ' AND ec_contocontr = 0")
          If Righe.Length > 0 Then
            oMessage = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128667211048750000,
              "Attenzione!" & vbNewLine & _
              "Esistono righe, nel corpo del documento, che posseggono il Conto contropartita pari a 0 mentre la causale di magazzino lo richiede." & vbNewLine & _
              "La prima riga trovata è la N°|" & Righe(0)("ec_riga").ToString & "| (articolo |" & Righe(0)("ec_codart").ToString & "|)" & vbNewLine & _
              "Si consiglia di utilizzare un Codice contropartita che possegga il Conto di contabilità analitica." & vbNewLine & _
              "Proseguire ugualmente?"))
            ThrowRemoteEvent(oMessage)
            If oMessage.RetValue <> "YES" Then
              Return False
            End If
          End If
          ' The second causal is checked the same way through xxo_testci2. This runs only after
          ' the user accepted the first warning or no row matched it.
          Righe = dttEC.Select("ec_prezzo <> 0 AND xxo_testci2 <> ' ' AND ec_contocontr = 0")
          If Righe.Length > 0 Then
            oMessage = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131002798781847710,
              "Attenzione!" & vbNewLine & _
              "Esistono righe, nel corpo del documento, che posseggono il Conto contropartita pari a 0 mentre la causale di magazzino 2 lo richiede." & vbNewLine & _
              "La prima riga trovata è la N°|" & Righe(0)("ec_riga").ToString & "| (articolo |" & Righe(0)("ec_codart").ToString & "|)" & vbNewLine & _
              "Si consiglia di utilizzare un Codice contropartita che possegga il Conto di contabilità analitica." & vbNewLine & _
              "Proseguire ugualmente?"))
            ThrowRemoteEvent(oMessage)
            If oMessage.RetValue <> "YES" Then
              Return False
            End If
          End If
        End If
      End If

      ' Controllo che contropartitia e aliquota iva non siano a zero 
      If dttET.Rows(0)("et_tipork").ToString = "T" Then
        ' For type T the counterpart and VAT rule is applied to dttECIMP as well, and missing
        ' analytic accounts there block the save instead of asking.
        Righe = dttECIMP.Select("ec_quant <> 0 AND ec_prezzo <> 0 AND (ec_controp = 0 OR ec_codiva = 0)")
        If Righe.Length > 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667215821250000, "La riga |" & Righe(0)("ec_riga").ToString &
          "| di SCARICO DI PRODUZIONE, associata alla riga |" & Righe(0)("ec_prriga").ToString &
          "| del CARICO DI PRODUZIONE, (articolo |" & Righe(0)("ec_codart").ToString & "|) possiede il Codice IVA e/o Contropartita pari a 0.")))
          Return False
        End If

        If (lModuliDittaDitt And 128) <> 0 Then
          ' With bDisabilitaObblContoCASuScarichiSL set, the filter also requires ec_disbas = '',
          ' so rows with a non-empty ec_disbas escape the analytic-account rule.
          Righe = dttECIMP.Select("ec_prezzo <> 0 AND xxo_testci <> ' ' AND ec_contocontr = 0 " & IIf(bDisabilitaObblContoCASuScarichiSL, "AND ec_disbas = ''", "").ToString)
          If Righe.Length > 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667216927968750, "La riga |" & Righe(0)("ec_riga").ToString &
            "| di SCARICO DI PRODUZIONE, associata alla riga |" & Righe(0)("ec_prriga").ToString &
            "| del CARICO DI PRODUZIONE, (articolo |" & Righe(0)("ec_codart").ToString &
            "|) possiede il Conto contropartita pari a 0 mentre la causale di magazzino lo richiede." & vbNewLine & _
            "Utilizzare un Codice contropartita che possiede il Conto di contabilità analitica.")))
            Return False
          End If
        End If

        ' Same rule, driven by bit 128 of lModuliSupDittaDitt and by xxo_codcacadd instead of
        ' xxo_testci.
        If (lModuliSupDittaDitt And 128) <> 0 Then
          Righe = dttECIMP.Select("ec_prezzo <> 0 AND xxo_codcacadd <> 0 AND ec_contocontr = 0")
          If Righe.Length > 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129270509605878906, "La riga |" & Righe(0)("ec_riga").ToString &
            "| di SCARICO DI PRODUZIONE, associata alla riga |" & Righe(0)("ec_prriga").ToString &
            "| del CARICO DI PRODUZIONE, (articolo |" & Righe(0)("ec_codart").ToString &
            "|) possiede il Conto contropartita pari a 0 mentre la causale di magazzino lo richiede." & vbNewLine & _
            "Utilizzare un Codice contropartita che possiede il Conto di contabilità analitica.")))
            Return False
          End If
        End If

        ' Any processing row with lce_controp = 0 blocks the save, whatever its quantity or price.
        Righe = dttLAVCENT.Select("lce_controp = 0")
        If Righe.Length > 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667216917187500,
            "La riga di LAVORAZIONE |" & Righe(0)("lce_rigaa").ToString & "|, associata alla riga |" & Righe(0)("lce_riga").ToString &
            "| del CARICO DI PRODUZIONE, (articolo |" & Righe(0)("lce_codart").ToString & "|) possiede il Codice contropartita o il Conto contropartita pari a 0.")))
          Return False
        End If

      End If

      ' Controllo che se sul documento è attivato il flag fornitore rifatturato bolla in entrata se tutta la quantità della riga ha 
      ' una contropertita non appartenente al conto fornitori
      oCldBoll.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dttGenericCpBoa, "", "", "")
      ' dttGenericCpBoa is filled by ValCodiceDb from ANADITAC for the current company. With no
      ' row returned, the period check is skipped.
      If dttGenericCpBoa.Rows.Count > 0 Then
        If NTSCStr(dttGenericCpBoa.Rows(0)("ac_flrifboi")) = "S" Then
          oGroupBy = New CLEGROUPBY
          dttSommeGruppi.Clear()
          ' Only rows whose start date is not before their end date are grouped, one group per
          ' counterpart, with the summed ec_valore in xx_valore. Groups where ec_codart is D and
          ' the sum is zero are skipped below.
          If Not oGroupBy.NTSGroupBy(dttEC, dttSommeGruppi, "ec_controp, ec_codart, Sum(ec_valore) As xx_valore", "ec_datini >= ec_datfin", "ec_controp") Then Return False
          For lCnt = 0 To dttSommeGruppi.Rows.Count - 1
            If NTSCStr(dttSommeGruppi.Rows(lCnt)("ec_codart")) <> "D" OrElse (NTSCStr(dttSommeGruppi.Rows(lCnt)("ec_codart")) = "D" AndAlso NTSCDec(dttSommeGruppi.Rows(lCnt)("xx_valore")) <> 0) Then
              ' SalvaDocumentoTestDataComp is consulted for each counterpart, and a False result
              ' ends the check. The bEliminaMovInteressiConto variable passed to it is read right
              ' after the call.
              If Not oCldBoll.SalvaDocumentoTestDataComp(strDittaCorrente, NTSCInt(dttSommeGruppi.Rows(lCnt)("ec_controp")), (lModuliDittaDitt And 128) <> 0, bEliminaMovInteressiConto) Then Return False
              If bEliminaMovInteressiConto Then
                Righe = dttEC.Select("(ec_codart <> 'D' OR (ec_codart = 'D' AND ec_valore <> 0)) AND ec_datini >= ec_datfin AND ec_controp = " & NTSCInt(dttSommeGruppi.Rows(lCnt)("ec_controp")).ToString)
                If Righe.Length > 0 Then
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667211955781250,
                    "La riga |" & Righe(0)("ec_riga").ToString & "| (articolo |" & Righe(0)("ec_codart").ToString & "|) " & vbNewLine & _
                    "possiede una contropartita il cui codice conto (di CG e/o CA) richiede obbligatoriamente l'indicazione di un periodo competenza economica valido " & vbNewLine & _
                    "('Data inizio comp. economica' deve essere inferiore alla 'data fine comp. economica')")))
                End If
                ' Once bEliminaMovInteressiConto is True the method returns False, whether or not
                ' a row was found to name in the message.
                Return False
              End If
            End If
          Next lCnt
        End If
      End If

      Return True

    Catch ex As Exception

      ' As in the other checks, an exception yields False once GestErr returns.
      GestErr(ex, Me, "")

    Finally

      dttGenericCpBoa.Clear()

    End Try

  End Function

  ''' <summary>
  ''' Validates linked discharge rows of size-managed articles (xxo_codtagl &lt;&gt; 0). Their
  ''' quantity must match the sum of the 24 size columns of the detail row with the same ec_riga,
  ''' and zero quantities need the user's confirmation. With BORDINI set, each such discharge must
  ''' also carry a size.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckMMTRASCATC() As Boolean

    Dim Righe() As DataRow = Nothing
    Dim RiTc() As DataRow = Nothing
    Dim lCnt As Integer = 0
    Dim bEspostaMsgNoyesMMTRASCKO As Boolean = False
    Dim oMessage As NTSEventArgs = Nothing

    Try

      Righe = dttECIMP.Select("xxo_codtagl <> 0")
      For lCnt = 0 To Righe.Length - 1
        ' A zero quantity does not stop the loop; it only arms the question asked after all rows
        ' are checked.
        If NTSCDec(Righe(lCnt)("ec_quant")) = 0 Then bEspostaMsgNoyesMMTRASCKO = True
        ' Controllo che la somma delle quantità delle taglie e colori dello scarico coincida con quelle della riga scarico
        RiTc = dttECIMPTC.Select("ec_riga = " & NTSCInt(Righe(lCnt)("ec_riga")).ToString)
        ' Rows without a detail row in dttECIMPTC are not compared. Example: ec_quant 5 with
        ' ec_quant01 = 2, ec_quant02 = 3 and the rest 0 passes, while ec_quant 6 against the same
        ' detail blocks the save.
        If RiTc.Length > 0 Then
          If NTSCDec(Righe(lCnt)("ec_quant")) <> NTSCDec(RiTc(0)("ec_quant01")) + NTSCDec(RiTc(0)("ec_quant02")) + NTSCDec(RiTc(0)("ec_quant03")) + _
                                                  NTSCDec(RiTc(0)("ec_quant04")) + NTSCDec(RiTc(0)("ec_quant05")) + NTSCDec(RiTc(0)("ec_quant06")) + _
                                                  NTSCDec(RiTc(0)("ec_quant07")) + NTSCDec(RiTc(0)("ec_quant08")) + NTSCDec(RiTc(0)("ec_quant09")) + _
                                                  NTSCDec(RiTc(0)("ec_quant10")) + NTSCDec(RiTc(0)("ec_quant11")) + NTSCDec(RiTc(0)("ec_quant12")) + _
                                                  NTSCDec(RiTc(0)("ec_quant13")) + NTSCDec(RiTc(0)("ec_quant14")) + NTSCDec(RiTc(0)("ec_quant15")) + _
                                                  NTSCDec(RiTc(0)("ec_quant16")) + NTSCDec(RiTc(0)("ec_quant17")) + NTSCDec(RiTc(0)("ec_quant18")) + _
                                                  NTSCDec(RiTc(0)("ec_quant19")) + NTSCDec(RiTc(0)("ec_quant20")) + NTSCDec(RiTc(0)("ec_quant21")) + _
                                                  NTSCDec(RiTc(0)("ec_quant22")) + NTSCDec(RiTc(0)("ec_quant23")) + NTSCDec(RiTc(0)("ec_quant24")) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128528299762180000,
            "L'articolo |'" & Righe(lCnt)("ec_codart").ToString & _
            "'|, riga |'" & Righe(lCnt)("ec_riga").ToString & _
            "'| negli 'Scarichi collegati', possiede una quantità di riga diversa dalla sommatoria presente nel Dettaglio quantità - Taglie e colori-." & vbNewLine & _
            "Intervenire su tali valori prima di salvare il documento di produzione.")))
            Return False
          End If
        End If
      Next

      If bEspostaMsgNoyesMMTRASCKO Then
        oMessage = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128528302186490000,
                                    "Esistono righe con quantità pari a zero negli Scarichi collegati." & vbNewLine & _
                                    "Proseguire ugualmente con il salvataggio del documento di produzione?"))
        ThrowRemoteEvent(oMessage)
        ' Only an explicit NO stops the save; any other answer lets it go on.
        If oMessage.RetValue = "NO" Then Return False
      End If

      If BORDINI Then
        ' Controllo che le righe di scarico che possiedono la taglia (articolo tagliati), posseggano un valore valido (tct_taglia)
        Righe = dttEC.Select("xxo_codtagl <> 0")
        For lCnt = 0 To Righe.Length - 1
          ' Body rows of size-managed articles are matched to dttECIMP by equal ec_riga. A single
          ' match with a blank ec_tctaglia blocks the save.
          If dttECIMP.Select("ec_riga = " & NTSCInt(Righe(lCnt)("ec_riga")).ToString & " AND ec_tctaglia = ' '").Length <> 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128528307575666000,
            "Attenzione!" & vbNewLine & _
            "Negli 'Scarichi collegati' relativi all'articolo |'" & NTSCStr(Righe(lCnt)("ec_codart")) & _
            "'| (riga |'" & NTSCInt(Righe(lCnt)("ec_riga")).ToString & _
            "'|)" & vbNewLine & _
            "esistono righe nelle quali non è stata indicata una taglia valida.")))
            Return False
          End If
        Next
      End If

      Return True

    Catch ex As Exception

      ' There is no Finally here, and once GestErr returns the function again yields the default
      ' False.
      GestErr(ex, Me, "")

    End Try

  End Function

#End Region

End Class
