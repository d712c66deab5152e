' Saves a stock/sales document that is being entered ("N"), changed ("U") or deleted ("D"). It
' works on the single header row of dttET and the line rows of dttEC, both held in dsShared. It
' first runs blocking checks: MES lines, retail origin, document lock and timestamp. For
' non-delete saves it then recomputes totals, commitments, payment, VAT protocol and due dates,
' and where needed removes the accounting registrations already linked to the document. It stamps
' ultagg/opnome and hands dsShared to oCldBoll.SalvaDocumento for persistence. After a successful
' save it runs follow-up work: MES sends, picking, alerts, posting through oClePnfa, electronic
' invoice through oCleFecons, and PDF. Every blocking condition raises a remote event and returns
' False. Exceptions reach GestErr, which first restores the header stamp and the pro-forma swap.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer
Imports System.Xml
Imports System.Data.Common
Imports System.Reflection

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " Methods "

#Region "SalvaDocumento"

  ''' <summary>
  ''' Salva il documento in fase di immissione / modifica
  ''' </summary>
  ''' <param name="strState">Stato del programma ("N" nuovo, "U" modifica, "D" cancellazione)</param>
  ''' <returns>True se OK; False in caso di errore</returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento(ByVal strState As String) As Boolean
    ' Header last-update stamp and operator as read on entry, kept so they can be written back
    ' when the persistence call fails or an exception is caught.
    Dim UltAgg As Date
    Dim OpNome As String
    Dim blnret As Boolean = False
    Dim strMsgErrore As String = ""
    Dim strTipoRk As String = ""
    Dim nDecimalDocument As Integer = 0
    Dim dtt As DataTable = New DataTable
    ' Passed to the persistence call; set True only for a new L/J document whose IVA register,
    ' protocol and prefix still match the auto-numbered values, and set back to False for TD29
    ' types.
    Dim bModIva As Boolean = False 'serve  per non essere obbligati a mettere l'iva della riga
    Dim strTesto As String = ""
    Dim l As Integer = 0
    ' Output of CheckAperturaSchetrasp: when that check returns False and this flag comes back
    ' True, the save stops.
    Dim bDocAperturaSchetrasp As Boolean = False

    Dim outT As CLELBMENU.OutTestata = Nothing

    ' Becomes True only when bit 128 of lModuliSupDittaDitt is on and CheckEsercizioInCa2 also
    ' confirms it for the document date; it is then passed to the persistence call.
    Dim bCambioAnno As Boolean = False
    Dim evt As NTSEventArgs = Nothing
    ' Records that ec_ornum was moved into ec_commen for a pro-forma document, so the move can be
    ' undone on failure or in the Catch block.
    Dim bProForma As Boolean = False
    Dim nAnnoCompetenzaNewDoc As Integer = 0
    ' Receives settlement rows from TestPreCancellaRegistrazioneEx; the three checks share it and
    ' clear it before each call.
    Dim dtSaldature As New DataTable
    Dim nCon As Integer = 0
    ' Filled by TestWorkFlow and then handed to the persistence call.
    Dim AllWfDT As New ArrayList
    Dim bRetCodArfo As Integer = 0

#Region "variabili x allineamento ICY"
    ' Filled by ICY_Connetti and then consumed by ICY_ModificaDocOrigine; used only when deleting
    ' an intercompany document whose et_iystato is "R".
    Dim bAllinIcy As Boolean = False
    Dim strAllinIcyTipoCommand As String = ""
    Dim strAllinIcyQuery As String = ""
    Dim lAllinIcyConnAzi As Integer = 0
    Dim AllinIcyCn As System.Data.SqlClient.SqlConnection = Nothing
    Dim ds_Cnt_Rag As New DataSet
#End Region

    ' Lookup tables reused row after row by the MES preparation loops below; each ValCodiceDb call
    ' refills them.
    Dim dtt_causale As New DataTable
    Dim dtt_magaz As New DataTable
    Dim dtt_artico As New DataTable

    Try
      UltAgg = NTSCDate(dttET.Rows(0).Item("et_ultagg"))
      OpNome = NTSCStr(dttET.Rows(0).Item("et_opnome"))
      'PRODMES////
      strTipoRk = dttET.Rows(0).Item("et_tipork").ToString
      ' MES guard, active only when bModMES_WMS is on and bSbIsMEIMPO is off. Each line passes
      ' through a chain of Continue For skips, and every line that survives all of them is
      ' appended to strMsgErrore. One such line is enough to block the save.
      If bModMES_WMS AndAlso bSbIsMEIMPO = False Then

        Dim dtt_art, dtt_tabmaga As New DataTable
        For Each dr_check As DataRow In dttEC.Rows
          'Ciclo le righe, se è cambiato qualche articolo che genera/legge carichi o scarichi in produzione NON fare entrare nel documento
          If CType(oCleSbDocu, CLESBLINK).IsArtConsumedMes(strDittaCorrente, NTSCStr(dr_check("ec_codart")), Nothing) = False Then
            Continue For
          End If

          'se l'articolo fa ingresso in produzione, entrare in modifica del documento solo se il numprod è 0, in cancellazione si può fare
          If NTSCInt(dr_check("ec_npnum")) <> 0 AndAlso strState <> "D" Then
            Continue For
          End If

          ' Looks up the line's causal in TABCAUM. A causal with tb_esist 0 does not move stock,
          ' so the line is skipped.
          oCldBoll.ValCodiceDb(NTSCStr(dr_check("ec_causale")), strDittaCorrente, "TABCAUM", "N", , dtt_art)
          'qui, controllo che le causali non facciano comminca produzione
          If dtt_art.Rows.Count > 0 AndAlso NTSCInt(dtt_art.Rows(0).Item("tb_esist")) = 0 Then
            Continue For
          End If

          'in questo punto controlliamo se è cambiato il magazzino della riga che sia un mag dove NON devo fare produzione.
          oCldBoll.ValCodiceDb(NTSCStr(dr_check("ec_magaz")), strDittaCorrente, "tabmaga", "N", , dtt_tabmaga)
          ' When the main store has tb_flclavo "F" or "X", the line is skipped if there is no
          ' second store, or if the second store is also "F"/"X". Example: main "F" with ec_magaz2
          ' 0 is skipped; main "F" with a second store flagged "C" goes on to the type check.
          If dtt_tabmaga.Rows.Count > 0 Then
            If NTSCStr(dtt_tabmaga.Rows(0)("tb_flclavo")) = "F" OrElse NTSCStr(dtt_tabmaga.Rows(0)("tb_flclavo")) = "X" Then
              If NTSCDec(dr_check("ec_magaz2")) <> 0 Then
                Dim dt_magtemp As New DataTable
                'controllo che NON sia un magazzino 2 dove non devo fare ingresso in produzione
                oCldBoll.ValCodiceDb(NTSCStr(dr_check("ec_magaz2")), strDittaCorrente, "tabmaga", "N", , dt_magtemp)
                If dt_magtemp.Rows.Count > 0 Then
                  If (NTSCStr(dt_magtemp.Rows(0)("tb_flclavo")) = "F" OrElse NTSCStr(dt_magtemp.Rows(0)("tb_flclavo")) = "X") Then
                    Continue For
                  End If
                End If
              Else
                Continue For
              End If
            End If
          End If

          'se è una lavorazione terzi (tipork=T) su magazzino senza conto lavoro NON controllo l'articolo
          If strTipoRk = NTSTipoRk.Tipi.Car_Prod__T AndAlso dtt_tabmaga.Rows.Count > 0 AndAlso _
             (NTSCStr(dtt_tabmaga.Rows(0)("tb_flclavo")) = " " OrElse NTSCStr(dtt_tabmaga.Rows(0)("tb_flclavo")) = "C") Then
            Continue For
          ElseIf strTipoRk = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa Then
            Continue For
          ElseIf strTipoRk = NTSTipoRk.Tipi.Nota_Prel__W Then
            Continue For
          Else
            'In tutte le altre casistiche: segnalo l'articolo
            strMsgErrore = strMsgErrore & String.Format(" {0} riga {1},", dr_check("ec_codart"), dr_check("ec_riga"))
          End If
        Next

        If strMsgErrore <> String.Empty Then
          strMsgErrore = "Non è possibile movimentare/canceallare articoli da gestire con il MES, occorre quindi modificare gli articoli: " & strMsgErrore
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133347701415315333, strMsgErrore)))
          Return False
        End If

      End If

      ' Only existing documents can be retail-generated or locked by another operator, so these
      ' two blocks are checked only when bNew is False.
      If Not bNew Then
        If bDocRetail Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832251204278030, _
                                                                   "Documenti generati con il modulo RETAIL non possono essere " & _
                                                                   "salvati e/o cancellati con questo programma")))
          Return False
        End If
        If bDocumentLockNoSave Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129176049337099640, _
                                                                   "Il documento non può essere modificato/cancellato perchè " & _
                                                                   "(come avvisato in apertura documento) un altro operatore lo aveva già " & _
                                                                   "in consultazione/modifica. E' possibile solo ripristinare")))
          Return False
        End If
      End If

      ' The timestamp check runs for all three states, before any data is changed.
      If CheckTimeStamp(strState) = False Then Return False

      ' For a new document, the customer/supplier notes for the document date and type are merged
      ' into et_notecf by GetNoteCfNuovoDocumento.
      If strState = "N" Then
        Dim testonote As String = CType(oCleComm, CLELBMENU).GetNoteCF(strDittaCorrente, NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCStr(dttET.Rows(0).Item("et_tipork"))).Trim
        dttET.Rows(0)("et_notecf") = GetNoteCfNuovoDocumento(testonote, NTSCStr(dttET.Rows(0)("et_notecf")))
      End If


      '************************** AGGIORNA TESTATA ET ESISTENTE ************************'
      If strState = "D" Then

        ' On delete, only TestPreCancellaTestmag runs here; the totals, commitment, payment and
        ' due-date recalculation in the Else branch is skipped entirely.
        If TestPreCancellaTestmag() = False Then Return False

      Else

        ' The flag is forced to "N" before OkTestata validates the header.
        If SpeseIncSoloSuPrimaFatt() Then dttET.Rows(0).Item("et_flspinc") = "N"

        If OkTestata() = False Then Return False

        ' MES row preparation. Every row's ec_magorig is reset to 0. It is set back to a store,
        ' with ec_qtaorig = ec_quant, only on rows whose ec_statusmes is blank or "SC" and whose
        ' article has a non-blank ar_codclma and ar_flconsumed "S".
        If bModMES_WMS Then

          ' For a W document, only a causal with tb_esist -1 on a store flagged blank or "X" makes
          ' the row eligible. A consumed MES article on any other row aborts the save.
          If NTSCStr(dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W Then
            'dare scarico solo se lo stato è "" E "In process"
            For Each Drc As DataRow In dttEC.Rows


              Drc("ec_magorig") = 0
              If NTSCStr(Drc("ec_statusmes")) = CStr(" ") OrElse NTSCStr(Drc("ec_statusmes")) = CStr("SC") Then

                Dim bAllowMagCarico As Boolean = False
                Dim bAllowMagScarico As Boolean = False
                Dim nMagScarico As Integer = 0     'mag scarico eventuale 
                'qui, controllo che le causali facciano comminca produzione
                oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_causale")), strDittaCorrente, "TABCAUM", "N", , dtt_causale)

                'ho la generico carico che va sul magazzino selezionato
                If NTSCInt(dtt_causale.Rows(0).Item("tb_esist")) = -1 Then

                  oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_magaz")), strDittaCorrente, "TABMAGA", "N", , dtt_magaz)
                  If NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr(" ") OrElse NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr("X") Then
                    bAllowMagCarico = True
                    nMagScarico = NTSCInt(Drc("ec_magaz"))
                  End If

                End If

                'siccome siamo qui, l'articolo legge o scarica in produzione quindi deve esserci  e deve avere il mes
                oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_codart")), strDittaCorrente, "ARTICO", "S", , dtt_artico)

                ' Example: ar_codclma "X1", ar_flconsumed "S", causal tb_esist -1 and store flag "
                ' " sets ec_magorig to the row's store and ec_qtaorig to its quantity.
                If NTSCStr(dtt_artico.Rows(0)("ar_codclma")).Trim <> String.Empty AndAlso NTSCStr(dtt_artico.Rows(0)("ar_flconsumed")) = "S" Then
                  If bAllowMagCarico Then
                    Drc("ec_magorig") = nMagScarico
                    Drc("ec_qtaorig") = Drc("ec_quant")
                  Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133911015839850038, _
                                       "Si sta cercando di Salvare un documento con articoli Consumed che devono essere comunicati al MES con Causali che non diminuisce la giacenza sul Magazzino 1.")))
                    Return False
                  End If
                End If
              End If
            Next

            'confermo per ora le modifiche  
            dttEC.AcceptChanges()

          Else

            'se  il documento è diverso da Nota di prelievo

            For Each Drc As DataRow In dttEC.Rows


              Drc("ec_magorig") = 0
              ' A T document of a non-subcontractor leaves every row with ec_magorig 0. VB's And
              ' evaluates both sides here.
              If NTSCStr(dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Car_Prod__T And bTerzista = False Then
                'manda l'RK  T con  ec_magorig = 0  
              Else
                If NTSCStr(Drc("ec_statusmes")) = CStr(" ") OrElse NTSCStr(Drc("ec_statusmes")) = CStr("SC") Then

                  Dim bAllowMagCarico As Boolean = False
                  Dim bAllowMagScarico As Boolean = False
                  Dim nMagScarico As Integer = 0     'mag scarico eventuale

                  oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_causale")), strDittaCorrente, "TABCAUM", "N", , dtt_causale)

                  'ho la generico carico che va sul magazzino selezionato

                  If NTSCInt(dtt_causale.Rows(0).Item("tb_esist")) = 1 Then
                    oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_magaz")), strDittaCorrente, "TABMAGA", "N", , dtt_magaz)
                    If NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr(" ") OrElse NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr("C") Then
                      bAllowMagCarico = True
                      nMagScarico = NTSCInt(Drc("ec_magaz"))
                    End If

                  Else
                    If NTSCInt(Drc("ec_magaz2")) <> 0 Then
                      ' RD non fatturati
                      oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_causale2")), strDittaCorrente, "TABCAUM", "N", , dtt_causale)
                      'qui, controllo che le causali facciano comminca produzione
                      If NTSCInt(dtt_causale.Rows(0).Item("tb_esist")) = 1 Then
                        oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_magaz2")), strDittaCorrente, "TABMAGA", "N", , dtt_magaz)
                        If NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr(" ") OrElse NTSCStr(dtt_magaz.Rows(0)("tb_flclavo")) = CStr("C") Then
                          bAllowMagScarico = True
                          nMagScarico = NTSCInt(Drc("ec_magaz2"))
                        End If
                      End If
                    End If


                  End If
                  'siccome siamo qui, l'articolo legge o scarica in produzione quindi deve esserci  e deve avere il mes
                  oCldBoll.ValCodiceDb(NTSCStr(Drc("ec_codart")), strDittaCorrente, "ARTICO", "S", , dtt_artico)

                  ' Unlike the W branch, this branch also requires ec_npnum to be 0 before it
                  ' demands an eligible store.
                  If NTSCStr(dtt_artico.Rows(0).Item("ar_codclma")).Trim <> String.Empty AndAlso NTSCStr(dtt_artico.Rows(0)("ar_flconsumed")) = "S" AndAlso NTSCInt(Drc("ec_npnum")) = 0 Then

                    If bAllowMagCarico = True Or bAllowMagScarico = True Then

                      Drc("ec_magorig") = nMagScarico
                      Drc("ec_qtaorig") = Drc("ec_quant")
                    Else
                      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133911014003320681, _
                                         "Si sta cercando di Salvare un documento con articoli Consumed che devono essere comunicati al MES con Causali che non aumetano la giacenza sul Magazzino 1 o 2.")))
                      Return False

                    End If
                  End If
                End If


              End If
            Next

            'confermo per ora le modifiche  
            dttEC.AcceptChanges()
          End If
        End If
        '///////////////////PRODMES

        If CalcolaTotali(outT) = False Then Return False

        '********************** GESTIONE DOCUMENTO DI DISIMPEGNO *****************************
        Do
          bSalvaRicalcolaDisimpegno = False
          If AggiornaDisimpegno() = False Then Return False

          'TEST PRESALVA PER EVENTI INTERNI
          If TestPreSalvaTestmag() = False Then Return False


          'TEST per GESTIONE SPEZZAMENTO DOC
          'ATTENZIONE: "Do...Loop" all'esterno
          If bSpezzaDocArt62Deterior AndAlso strState <> "D" Then
            If SpezzaDocArt62() = False Then
              If bNew = True Then
                If Not bSalvaRicalcolaDisimpegno Then
                  Exit Do 'Completato lo spezzamento del documento, proseguire con salvataggio documento
                Else
                  Continue Do 'Il documento originale (numero iniziale prima dello spezzamento) ha solamente qualche riga in più che va ricalcolata sullla base di tutti i documenti spezzati. 
                End If
              Else
                Return False
              End If
            End If
          End If
          If Not bSalvaRicalcolaDisimpegno Then
            Exit Do
          End If
        Loop
        '*********************************************************************************

        CambiaFormaDiPagamento(False)


        ' AcceptChanges marks every row of every table in dsShared as unchanged.
        dsShared.AcceptChanges()  ' ESTREMAMENTE NECESSARIO

        ' Reads the decimal setting of the document's payment code. dtt is cleared afterwards so
        ' it can be reused by later lookups.
        oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", , dtt)
        nDecimalDocument = NTSCInt(dtt.Rows(0).Item("tb_decpaga"))
        dtt.Clear()

        If AggSpeaccRiga() = False Then Return False

        dsShared.AcceptChanges()  '  E' ESTREMAMENTE NECESSARIO


        ' Updates the class movements using the document's full key, its date and its account.
        With dttET.Rows(0)
          If AggMovcla(.Item("et_tipork").ToString, NTSCInt(.Item("et_anno")), .Item("et_serie").ToString, _
                       NTSCInt(.Item("et_numdoc")), bTmp501, NTSCDate(.Item("et_datdoc")), NTSCInt(.Item("et_conto"))) = False Then Return False
        End With

        '--- AGGIORNO NUMERI PROTOCOLLO IVA
        If bNew = True Then
          If (nRegiva = NTSCInt(dttET.Rows(0).Item("et_nregiva"))) AndAlso (lNumprot = NTSCInt(dttET.Rows(0).Item("et_numprot"))) Then
            If (strAlfpro = NTSCStr(dttET.Rows(0).Item("et_alfpro"))) AndAlso (strAutoNumProt = "S") Then
              If dttET.Rows(0).Item("et_tipork").ToString = "L" OrElse dttET.Rows(0).Item("et_tipork").ToString = "J" Then
                bModIva = True

                If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_tipobf")) _
                                      , strDittaCorrente _
                                      , "TABTPBF", "N", , dtt) AndAlso dtt.Rows.Count > 0 AndAlso Not dtt.Rows(0).Item("tb_fetipodoc").Equals(DBNull.Value) Then
                  ' A TD29 type (compared in upper case) gets register 0, protocol 0 and a
                  ' one-space prefix, and bModIva goes back to False.
                  If NTSCStr(dtt.Rows(0).Item("tb_fetipodoc")).ToUpper = "TD29" Then
                    dttET.Rows(0).Item("et_nregiva") = 0
                    dttET.Rows(0).Item("et_numprot") = 0
                    dttET.Rows(0).Item("et_alfpro") = "".PadLeft(1)
                    bModIva = False
                  End If
                End If

                dtt.Clear()
                dtt.Dispose()
                '---
              End If
            End If
          End If
        End If

        'gestione PVR
        If bGestPVR And (strTipoRk = "A" Or strTipoRk = "L") Then
          strTesto = CalcolaStringaPVR()
          dttET.Rows(0).Item("et_andescr2") = Left(strTesto, 30)
          dttET.Rows(0).Item("et_anindir") = Mid(strTesto, 31)
        End If
        '--- CASO RIBALTATO MANUALMENTE
        If (NTSCInt(dttET.Rows(0).Item("et_ccambiati")) And bsVEBOLLmodifCastScad) <> 0 Then
          ' NON ELABORO NULLA, PERCHE' SONO STATI MODIFICATI DAI PANNelli
        Else
          If bDocDaRetail = False Then
            ' Clears the slots _1 to _8 of payment type, due date and the two amounts before
            ' CalcolaScadenzeStandard refills them.
            For l = 1 To 8
              dttET.Rows(0).Item("et_tippaga_" & l.ToString) = 0
              dttET.Rows(0).Item("et_datsca_" & l.ToString) = DBNull.Value
              dttET.Rows(0).Item("et_impsca_" & l.ToString) = 0
              dttET.Rows(0).Item("et_impscav_" & l.ToString) = 0
            Next
            If CalcolaScadenzeStandard(False) = False Then Return False
          End If
        End If

      End If
      '__________________________________________________________________________


      '**************************** AGGIORNA TESTMAG ET ESISTENTE ***********************'
      If strState <> "D" Then

        If TestPreSalvaTestmag_CheckRitenuta() = False Then Return False

        '*****Inizio Controlo Aperture Schede di Trasporto*****'
        If CheckAperturaSchetrasp(True, bDocAperturaSchetrasp) Then
          ThrowRemoteEvent(New NTSEventArgs("SCHEDATRAS:", ""))
        Else
          If bDocAperturaSchetrasp = True Then
            Return False
          End If
        End If
        '******Fine Controllo Aperture Schede di Trasporto******'

      End If


      '8) AGGIORNA ULTAGG E OPNOME
      dttET.Rows(0).Item("et_ultagg") = System.DateTime.Now

      If Not bInImportDaPicking And Not bDocDaRetail Then
        dttET.Rows(0).Item("et_opnome") = oApp.User.Nome
      End If

      ' Lines and commitment lines get the same ultagg as the header, then AcceptChanges marks
      ' them unchanged.
      For Each Drc As DataRow In dttEC.Rows
        Drc("ec_ultagg") = dttET.Rows(0).Item("et_ultagg")
      Next
      dttEC.AcceptChanges()

      If Not dttECIMP Is Nothing Then
        For Each Drc As DataRow In dttECIMP.Rows
          Drc("ec_ultagg") = dttET.Rows(0).Item("et_ultagg")
        Next
        dttECIMP.AcceptChanges()
      End If

      bCambioAnno = ((lModuliSupDittaDitt And 128) <> 0)
      If bCambioAnno Then
        bCambioAnno = oCldBoll.CheckEsercizioInCa2(strDittaCorrente, NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString)
      End If

      ' Pro-forma documents move ec_ornum into ec_commen and zero it before persistence. Example:
      ' ornum 57 becomes commen 57, ornum 0; the failure path swaps it back.
      If dttET.Rows(0).Item("et_proforma").ToString = "S" Then
        bProForma = True
        For l = 0 To dttEC.Rows.Count - 1
          dttEC.Rows(l).Item("ec_commen") = dttEC.Rows(l).Item("ec_ornum")
          dttEC.Rows(l).Item("ec_ornum") = 0
        Next
        dttEC.AcceptChanges()
      End If

      If strState = "N" Then SettaDatiCreazione()
      ' VB's And binds tighter than Or, so this holds for any delete. For an update it holds only
      ' for a B document with bContabIncassoDDT, ChiamaPnfa, et_pagato 0, et_flfatt "N",
      ' et_numrgin set, et_numregef 0 and et_flelvuo "N". Being non-short-circuit, every operand
      ' is evaluated.
      If strState = "D" Or strState = "U" And bContabIncassoDDT And ChiamaPnfa() And _
          NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" And NTSCDec(dttET.Rows(0).Item("et_pagato")) = 0 And _
          NTSCStr(dttET.Rows(0).Item("et_flfatt")) = "N" And NTSCInt(dttET.Rows(0).Item("et_numrgin")) <> 0 And _
          NTSCInt(dttET.Rows(0).Item("et_numregef")) = 0 And NTSCStr(dttET.Rows(0).Item("et_flelvuo")) = "N" Then
        ' Existing registrations are removed when bCancellaRegCG is set, when Pnfa is active and
        ' et_datregef is filled, or when the same DDT-payment state as above holds.
        If bCancellaRegCG Or (ChiamaPnfa() And NTSCStr(dttET.Rows(0).Item("et_datregef")).Trim <> "") Or (bContabIncassoDDT And ChiamaPnfa() And NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" _
           And NTSCInt(dttET.Rows(0).Item("et_numrgin")) <> 0 And NTSCInt(dttET.Rows(0).Item("et_numregef")) = 0 And NTSCStr(dttET.Rows(0).Item("et_flelvuo")) = "N") Then
          'CANCELLO REGISTRAZIONI ESISTENTI (RICREATE)

          If NTSCInt(dttET.Rows(0).Item("et_numregom")) <> 0 Then
            dtSaldature.Clear()
            If CType(oCleComm, CLELBMENU) _
                .TestPreCancellaRegistrazioneEx(strDittaCorrente _
                                          , NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString _
                                          , NTSCInt(dttET.Rows(0).Item("et_numregom")), "N", False, strMsgErrore _
                                          , dtSaldature) = False Then
              If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
              Return False
            End If
          End If

          If NTSCInt(dttET.Rows(0).Item("et_numrgin")) <> 0 Then
            dtSaldature.Clear()
            If CType(oCleComm, CLELBMENU) _
                .TestPreCancellaRegistrazioneEx(strDittaCorrente _
                                          , NTSCDate(dttET.Rows(0).Item("et_datregin")).ToShortDateString _
                                          , NTSCInt(dttET.Rows(0).Item("et_numrgin")), "N", False, strMsgErrore _
                                          , dtSaldature) = False Then
              If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
              Return False
            End If
          End If

          If NTSCInt(dttET.Rows(0).Item("et_numregef")) <> 0 Then
            dtSaldature.Clear()
            If CType(oCleComm, CLELBMENU) _
                .TestPreCancellaRegistrazioneEx(strDittaCorrente _
                                          , NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString _
                                          , NTSCInt(dttET.Rows(0).Item("et_numregef")), "N", False, strMsgErrore _
                                          , dtSaldature) = False Then


              'CONTROLLO CHE LA REGISTRAZIONE SALDATA PER RINVIO NON ABBIA SALDATURE ESTERNE
              If NTSCInt(dttET.Rows(0).Item("et_numregom")) <> 0 Then
                ' Drops settlements that point to the document's own om registration. Example:
                ' sc_flsaldato 'S', sc_dtsaldato = et_datregef and sc_rgsaldato = et_numregom all
                ' match.
                Dim dtr() As DataRow = dtSaldature.Select("sc_flsaldato = 'S' AND sc_dtsaldato = " & CDataSQL(NTSCDate(dttET.Rows(0).Item("et_datregef"))) & _
                                                          " AND sc_rgsaldato = " & NTSCInt(dttET.Rows(0).Item("et_numregom")))
                For Each drEliminando As DataRow In dtr
                  drEliminando.Delete()
                Next
                dtSaldature.AcceptChanges()
              End If


              If NTSCInt(dttET.Rows(0).Item("et_numrgin")) <> 0 Then
                Dim dtr() As DataRow = dtSaldature.Select("sc_flsaldato = 'S' AND sc_dtsaldato = " & CDataSQL(NTSCDate(dttET.Rows(0).Item("et_datregin"))) & _
                                                          " AND sc_rgsaldato = " & NTSCInt(dttET.Rows(0).Item("et_numrgin")))
                For Each drEliminando As DataRow In dtr
                  drEliminando.Delete()
                Next
                dtSaldature.AcceptChanges()
              End If


              'Attenzione: NON cancellare il legame con le registrazioni contabili INTERNE del documento
              Dim drrOURI() As DataRow = dtSaldature.Select("sc_flsaldato = 'S' AND sc_dtsaldato = sc_datreg AND sc_rgsaldato = sc_numreg")
              For Each drEliminando As DataRow In drrOURI
                drEliminando.Delete()
              Next
              dtSaldature.AcceptChanges()

              ' Only settlements with sc_codincdiff 0 and sc_tippaga up to 2 may go on; any other
              ' row aborts with the collected message.
              If dtSaldature.Select("sc_codincdiff > 0 or sc_tippaga > 2").Length > 0 Then 'solo pagamenti
                If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                Return False
              End If

              ' The effects account comes from row "1" of TABPECG. A zero result, including the
              ' case where the row is missing, aborts.
              oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPECG", "N", , dtt)
              If dtt.Rows.Count > 0 Then
                nCon = oCldBoll.TrovaContoDaContrEConto(strDittaCorrente, NTSCInt(dtt.Rows(0).Item("tb_contreff")), NTSCInt(dtt.Rows(0).Item("tb_coneff")))
              End If
              dtt.Clear()
              If nCon = 0 Then
                If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                Return False
              End If

              'Solo gli effetti saldati per rimessa 
              For Each dr As DataRow In dtSaldature.Rows
                If oCldBoll.GetScadEffetti(strDittaCorrente, nCon, NTSCInt(dr("sc_annpar")) _
                                                                 , NTSCStr(dr("sc_alfpar")) _
                                                                 , NTSCInt(dr("sc_numpar")) _
                                                                 , NTSCInt(dr("sc_numrata")) _
                                                                 , dtt) = False Then
                  If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                  Return False
                End If

                If dtt.Rows.Count = 0 Then
                  If NTSCStr(dr("sc_flsaldato")) = "S" Then
                    If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                    Return False
                  Else
                    dr("sc_flsaldato") = DBNull.Value
                    dr("sc_rgsaldato") = 0
                  End If
                Else
                  If NTSCStr(dtt.Rows(0).Item("sc_flsaldato")) = "S" Then
                    If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                    Return False
                  Else
                    dr("sc_dtsaldato") = NTSCDate(dtt.Rows(0).Item("sc_datreg"))
                    dr("sc_rgsaldato") = NTSCInt(dtt.Rows(0).Item("sc_numreg"))
                  End If
                End If

                ' A repointed registration must also pass the deletion test before anything is
                ' actually deleted.
                If NTSCInt(dr("sc_rgsaldato")) <> 0 Then
                  If CType(oCleComm, CLELBMENU).TestPreCancellaRegistrazione(strDittaCorrente _
                                                         , NTSCDate(dr("sc_dtsaldato")).ToShortDateString _
                                                         , NTSCInt(dr("sc_rgsaldato")), "N", False) = False Then
                    If strMsgErrore <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
                    Return False
                  End If
                End If
              Next
              dtSaldature.AcceptChanges()
            End If

          End If


          ' Only rows with a non-blank settlement date are deleted. Then the om, in and ef
          ' registrations are removed in that order; the om registration uses et_datregef as its
          ' date.
          For Each dr As DataRow In dtSaldature.Rows
            If NTSCStr(dr("sc_dtsaldato")) <> "" Then
              If CType(oCleComm, CLELBMENU).CancellaRegistrazione(strDittaCorrente _
                                              , NTSCDate(dr("sc_dtsaldato")).ToShortDateString _
                                              , NTSCInt(dr("sc_rgsaldato")), "N") = False Then Return False
            End If
          Next

          If NTSCInt(dttET.Rows(0).Item("et_numregom")) <> 0 Then
            If CType(oCleComm, CLELBMENU).CancellaRegistrazione(strDittaCorrente _
                                            , NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString _
                                            , NTSCInt(dttET.Rows(0).Item("et_numregom")), "N") = False Then Return False
          End If

          If NTSCInt(dttET.Rows(0).Item("et_numrgin")) <> 0 Then
            If CType(oCleComm, CLELBMENU).CancellaRegistrazione(strDittaCorrente _
                                            , NTSCDate(dttET.Rows(0).Item("et_datregin")).ToShortDateString _
                                            , NTSCInt(dttET.Rows(0).Item("et_numrgin")), "N") = False Then Return False
          End If

          If NTSCInt(dttET.Rows(0).Item("et_numregef")) <> 0 Then
            If CType(oCleComm, CLELBMENU).CancellaRegistrazione(strDittaCorrente _
                                            , NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString _
                                            , NTSCInt(dttET.Rows(0).Item("et_numregef")), "N") = False Then Return False
          End If
          dttET.Rows(0).Item("et_flcont") = "N"

          ' Clears the message collected by the ef check, so the later strMsgErrore tests do not
          ' treat this path as an error.
          strMsgErrore = ""

        End If
      Else
        '---OPERAZIONI SU STANZIAMENTI AUTOMATICI
        If dsShared.Tables.Contains("PRINOTSTANZ") Then dsShared.Tables.Remove("PRINOTSTANZ")  'Togliere tabella longtext, in quanto storicizzata su file
        ' Automatic accruals apply only to N/U saves of types B, M or T that are not invoiced, and
        ' only when GestStanziamentiAutomatici allows them.
        If (strState = "N" Or strState = "U") AndAlso "BMT".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) AndAlso _
          NTSCStr(dttET.Rows(0).Item("et_flfatt")) = "N" AndAlso oCldBoll.GestStanziamentiAutomatici(strDittaCorrente, Nothing) Then
          dtt.Clear()
          oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", , dtt)
          If NTSCStr(dtt.Rows(0).Item("tb_flresocl")) <> "N" Then
            If CreaPnsx() Then
              Dim strDataCompStanzAut As String = NTSCStr(dttET.Rows(0).Item("et_datdoc"))
              ' The accrual date is et_datdoc, replaced by et_datpar only when both competence
              ' flags are on and et_datpar is non-null and non-blank.
              If bPropDataParPerContiComp AndAlso bUsaDataCompPerStanzAut AndAlso dttET.Rows(0).Item("et_datpar").Equals(System.DBNull.Value) = False _
                AndAlso NTSCStr(dttET.Rows(0).Item("et_datpar")).Trim <> "" Then
                strDataCompStanzAut = NTSCStr(dttET.Rows(0).Item("et_datpar"))
              End If
              oClePnsx.ElaboraSingoloDoc("BNVEBOLL", strDittaCorrente, _
                NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                NTSCInt(dttET.Rows(0).Item("et_anno")), _
                  NTSCStr(dttET.Rows(0).Item("et_serie")), _
                    NTSCInt(dttET.Rows(0).Item("et_numdoc")), _
                      strDataCompStanzAut, NTSCInt(dttET.Rows(0).Item("et_tipobf")), dsShared)
              ' Any log message from the accrual run aborts the save and asks the client to open
              ' the log file.
              If oClePnsx.LogError Then
                strTesto = oApp.Tr(Me, 132575923930087702, _
                                   "Esistono dei messaggi nel file di log del programma di contabilizzazione stanziamenti. " & _
                                   "Salvataggio non avvenuto")
                ThrowRemoteEvent(New NTSEventArgs("", strTesto))
                ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", oClePnsx.LogFileName))
                Return False
              End If
            End If
          End If
          dtt.Clear()
        End If
      End If
      '---

      If (Me.ModuliSupExtDittaDitt(strDittaCorrente) And 4) <> 0 Then
        If TestWorkFlow(strState, AllWfDT) = False Then Return False
      End If

      '--Documento intercompany: aggiornare il documento originario in cancellazione
      If strState = "D" And bModIcy And (bIsDittaMaster Or bIsDittaSlave) And _
                                              dttET.Rows(0).Item("et_iystato").ToString = "R" Then
        If oCldBoll.ICY_Connetti(dttET.Rows(0), bAllinIcy, strAllinIcyTipoCommand, strAllinIcyQuery, lAllinIcyConnAzi, AllinIcyCn) = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129176049337099610, _
                                                                  "Il documento non può essere cancellato perchè non è possibile collegarsi" & vbCrLf & _
                                                                  "al db.azienda/ditta dove risiede il documento originario che lo ha generato (intercompany).")))
          Return False
        End If

        If oCldBoll.ICY_ModificaDocOrigine(False, dttET.Rows(0), bAllinIcy, strAllinIcyTipoCommand, strAllinIcyQuery, lAllinIcyConnAzi, AllinIcyCn, ds_Cnt_Rag) = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129176049337099660, _
                                                                  "Il documento non può essere cancellato perchè non è possibile aggiornare" & vbCrLf & _
                                                                  "il documento originario che lo ha generato (intercompany).")))
          Return False
        End If
      End If


      'Gestione Variazione provvigioni su storiche: DEVE ANDARE PRIMA DELLA CANCELLAZIONE (provvigioni)
      Dim bImpModScadPassate As Boolean = oCldBoll.VariazioneProvvigioniDocumentoFatturato(dsShared.Tables("TESTA").Rows(0), dsShared.Tables("CORPO"), Nothing)

      ' On delete, the MGA selection replaces any earlier SELDOCMGA table in oCleMdSend.dsShared,
      ' disposing the old one first.
      If strState = "D" Then
        Dim dtSelDocMga As DataTable = SelezionaDocumentiMga()
        If dtSelDocMga IsNot Nothing Then
          If oCleMdSend.dsShared Is Nothing Then oCleMdSend.dsShared = New DataSet
          dtSelDocMga.TableName = "SELDOCMGA"
          If oCleMdSend.dsShared.Tables.Contains(dtSelDocMga.TableName) Then
            Dim dtOld As DataTable = oCleMdSend.dsShared.Tables(dtSelDocMga.TableName)
            dtOld.Dispose()
            oCleMdSend.dsShared.Tables.Remove(dtSelDocMga.TableName)
          End If
          oCleMdSend.dsShared.Tables.Add(dtSelDocMga)
        End If
      End If

      ' Built from dsDocOpen, the document as opened before the save. Example: type B, number 15,
      ' series A gives "DDT emesso n. 15/A del " followed by the short date; a type not listed
      ' gives a text that starts with " n. ".
      Dim LogScriviDoc As String = ""
      'Write di ActLog2
      If oApp.ScriviActlog2 AndAlso strState = "U" AndAlso dsDocOpen.Tables.Contains("TESTA") AndAlso dsDocOpen.Tables("TESTA").Rows.Count > 0 Then
        Select Case dttET.Rows(0).Item("et_tipork").ToString.ToUpper
          Case "A"
            LogScriviDoc = "Fattura Imm. emessa"
          Case "B"
            LogScriviDoc = "DDT emesso"
          Case "C"
            LogScriviDoc = "Corrispettivo emesso"
          Case "E"
            LogScriviDoc = "Nota di Addeb. emessa"
          Case "F"
            LogScriviDoc = "Ric.Fiscale Emessa"
          Case "I"
            LogScriviDoc = "Riemissione Ric.Fiscali"
          Case "J"
            LogScriviDoc = "Nota Accr. ricevuta"
          Case "L"
            LogScriviDoc = "Fattura Imm. ricevuta"
          Case "M"
            LogScriviDoc = "DDT ricevuto"
          Case "N"
            LogScriviDoc = "Nota Accr. emessa"
          Case "S"
            LogScriviDoc = "Fatt.Ric.Fisc. Emessa"
          Case "T"
            LogScriviDoc = "Carico da produz."
          Case "U"
            LogScriviDoc = "Scarico a produz."
          Case "W"
            LogScriviDoc = "Nota di prelievo"
          Case ")"
            LogScriviDoc = "Nota di arrivo"
          Case "Z"
            LogScriviDoc = "Bolla di mov. interna"
        End Select
        LogScriviDoc &= " n. " & NTSCStr(dsDocOpen.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
        If dsDocOpen.Tables("TESTA").Rows(0).Item("et_serie").ToString.Trim <> "" Then LogScriviDoc &= "/" & dsDocOpen.Tables("TESTA").Rows(0).Item("et_serie").ToString
        LogScriviDoc &= " del " & NTSCDate(dsDocOpen.Tables("TESTA").Rows(0).Item("et_datdoc")).ToShortDateString
      End If
      'PRODMES////////////////////////////////////////////////
      If bModMES_WMS AndAlso bSbIsMEIMPO = False Then

        Dim StrRetCheckTipork As String = String.Empty
        Dim strMsgMes As String = String.Empty
        If (strTipoRk = NTSTipoRk.Tipi.Fatt_Imm_Em__A _
                OrElse strTipoRk = NTSTipoRk.Tipi.DDT_Em__B _
                 OrElse strTipoRk = NTSTipoRk.Tipi.Corrispettivo__C _
                  OrElse strTipoRk = NTSTipoRk.Tipi.Ric_Fisc_Em__F) _
                     OrElse strTipoRk = NTSTipoRk.Tipi.Fatt_Ric_Fisc_Em__S Then


          'INIZIO CHIAMATA INVIO--------------------------------------------------------------------------------------------
          Dim dic As New Dictionary(Of String, DTOMGDOCU_Documento)
          Dim dtt_nota1 As New DataTable
          Dim dtt_nota2 As New DataTable
          ' Lines pointing to the same production note produce one dictionary key, so each note is
          ' fetched and sent with "DE" only once.
          For Each dr_check_n As DataRow In dttEC.Select("ec_npnum <> 0")
            Dim dto As DTOMGDOCU_Documento = NTSIstanziaDTO(Of DTOMGDOCU_Documento)()
            dto.strTipork = NTSCStr(dr_check_n("ec_nptipo"))
            dto.nAnno = NTSCInt(dr_check_n("ec_npanno"))
            dto.strSerie = NTSCStr(dr_check_n("ec_npserie"))
            dto.nNum = NTSCInt(dr_check_n("ec_npnum"))
            ' The key concatenates type, year, series and number as strings, for example "W" &
            ' year & "A" & "12".
            Dim chiave As String = String.Concat(dto.strTipork, NTSCStr(dto.nAnno), dto.strSerie, NTSCStr(dto.nNum))
            If Not dic.ContainsKey(chiave) Then dic.Add(chiave, dto)
          Next

          For Each dto_n As DTOMGDOCU_Documento In dic.Values
            oCldBoll.GetNoteDiPrelievoDaDocumento(strDittaCorrente, dto_n, dtt_nota1, dtt_nota2)
            oCleSbDocu.SendOutBound(dtt_nota1, dtt_nota2, False, "DE")
          Next

        Else

          ' W and ) rows with a non-blank ec_statusmes are marked xx_sel "S". InvioAMes is called
          ' with "OU" for a W document and "IN" for ")" or T.
          If (strTipoRk = NTSTipoRk.Tipi.Nota_Prel__W OrElse strTipoRk = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa) _
            OrElse strTipoRk = NTSTipoRk.Tipi.Car_Prod__T Then
            'CHIAMATA INVIO--------------------------------------------------------------------------------------------
            'Set di sel per impostare il campo xx_sel = "S" nelle righe da inviare
            For Each dr_sel As DataRow In dttEC.Select(String.Format("(ec_tipork IN ({0}, {1}))AND ec_statusmes <> ''", _
                                                                      CStrSQL(NTSTipoRk.Tipi.Nota_Prel__W), _
                                                                      CStrSQL(NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa)))
              dr_sel.Item("xx_sel") = "S"
            Next

            bResInvioAMes = InvioAMes(StrRetCheckTipork, NTSCStr(IIf(NTSCStr(dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W, "OU", "IN")), Nothing, strMsgMes)

          End If
        End If


        ' A non-empty check result blocks the save. Otherwise a MES message is shown only as an
        ' information popup and the save goes on.
        If String.IsNullOrEmpty(StrRetCheckTipork) = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133052906819456783, StrRetCheckTipork)))
          Return False
        ElseIf String.IsNullOrEmpty(strMsgMes) = False Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO_POPUP", oApp.Tr(Me, 133863544938971131, strMsgMes)))
        End If

      End If
      '/////////////////////////////
      Dim TaskSalva As Task(Of String) = Task.Run(Function()
                                                    Return ""
                                                  End Function)
      '--- Salvataggio definitivo documento (dsShared)
      blnret = oCldBoll.SalvaDocumento(dsShared, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport _
                                     , dtInizEser, bCarProdInAvlavp, bModIva, strMsgErrore, bCambioAnno _
                                     , (lModuliDittaDitt And 134217728) <> 0, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT _
                                     , (lModuliSupDittaDitt And 2097152) <> 0, bDichint, AllWfDT, (lModuliDittaDitt And 4096) <> 0, oFirma, strDesFirma _
                                     , bClavMan, bModNES, nMagNesting, strProgChiamante, bDocEmesso, dtrNufeFt, bDatiFiscaliCambiati _
                                     , bModIntra, nIntra_EstraiAncheOmaggi, strIntra_CodiciIva, nIntra_UsaContoFatturazione _
                                     , bModSup2KSP)


      TaskSalva.Wait()
      Dim strSalvaResult As String = TaskSalva.Result
      If strSalvaResult.StartsWith("*") Then Throw New Exception(strSalvaResult.Substring(1))

      If blnret = True Then
        'Write di ActLog2
        If oApp.ScriviActlog2 AndAlso strState = "U" AndAlso strSalvaResult.Trim <> "" AndAlso LogScriviDoc <> "" Then
          Dim LogChiave As String = "'" & dttET.Rows(0).Item("codditt").ToString & "', '" & _
                                    dttET.Rows(0).Item("et_tipork").ToString & "', " & _
                                    dttET.Rows(0).Item("et_anno").ToString & ", '" & _
                                    dttET.Rows(0).Item("et_serie").ToString & "', " & _
                                    dttET.Rows(0).Item("et_numdoc").ToString
          oCldBoll.ScriviActLog(strDittaCorrente, "BSVEBOLL", "TESTMAG", "TESTMAG", LogChiave, "M", "D", "." & LogScriviDoc & "|" & strSalvaResult, False)
        End If
        SetHasChangesET = False
        bProForma = False

        CheckIpApertiSuOpChiusi(strState)


        'Gestione Variazione provvigioni su storiche: CORPO ANCORA PRESENTE
        If bImpModScadPassate Or bDatiFiscaliCambiati Then
          AggiornaFattDiffSuVariazioneDDT()
        End If

        'Upd di una nota che arriva da wf
        If (Me.ModuliSupExtDittaDitt(strDittaCorrente) And 4) <> 0 Then
          CType(oCleComm, CLELBMENU).WfEseguiUpdateNotifiche()
        End If

        'post salvataggio seleziono gli articoli appena caricati e li mando ad mga
        InviaAMga(strState, True)


        ' For a T document with checks enabled and a pick-managed commitment store, each
        ' commitment line whose evaded quantity exceeds the assigned one raises a warning; the
        ' save is not undone.
        If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" AndAlso strState <> "D" AndAlso nIpcl_NoAvvisoCPQtaEvasaQtaAss = 0 Then

          Dim MagGestPick As DataRow() = dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " & NTSCInt(dttET.Rows(0).Item("et_magimp")))
          If MagGestPick.Length > 0 Then
            If NTSCStr(MagGestPick(0)("tb_gestipcl")) = "S" Then
              For Each Dr_ecimp As DataRow In dttECIMP.Rows
                'Controllo che la quantità evasa non superi quella assegnata
                If oCldBoll.IPCL_ControllaQtaEvasaAssegnata(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_magimp")), Dr_ecimp, dtt) Then
                  If dtt.Rows.Count > 0 Then
                    If NTSCDec(dtt.Rows(0)("xx_qtaass")) < NTSCDec(dtt.Rows(0)("mo_quaeva")) Then
                      ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132434423480807768, _
                      "Attenzione! Per la riga |" & (NTSCInt(Dr_ecimp.Item("ec_orriga"))) & _
                      "| dell'impegno di produzione |" & (NTSCInt(Dr_ecimp.Item("ec_ornum"))) & "/" & (NTSCStr(Dr_ecimp.Item("ec_orserie"))) & "/" & (NTSCInt(Dr_ecimp.Item("ec_anno"))) & _
                      "| la quantità evasa supera la quantità assegnata.")))
                    End If
                  End If
                End If
              Next
            End If
          End If
        End If


        'INIZIO CHIAMATA PER RINVIO POST SALVA TESTMAG PER AVVISARE SULL'EVENTUALE SFORAMENTO E INSOLUTI
        If (strContr_fido_insol_DopoSalva = "S") _
         AndAlso (strContrFidoInsolinInsDoc <> "N") _
         AndAlso ((strBloccaSforamFido & strBloccaRDscadute & strBloccainsolu & _
                        strSbloccaSforamFido & strSbloccaRDscadute & strSbloccainsolu).Trim.ToUpper.IndexOf("S") > -1) Then
          TestPreSalvaTestmag_CheckFido("DopoSalva")
        End If
        'FINE

      Else
        ' Failure path: undoes the pro-forma swap and restores the header and line stamps saved on
        ' entry.
        If bProForma = True Then
          bProForma = False
          For ll As Integer = 0 To dttEC.Rows.Count - 1
            dttEC.Rows(ll).Item("ec_ornum") = dttEC.Rows(ll).Item("ec_commen")
            dttEC.Rows(ll).Item("ec_commen") = 0
          Next
          dttEC.AcceptChanges()
        End If

        dttET.Rows(0).Item("et_ultagg") = UltAgg
        dttET.Rows(0).Item("et_opnome") = OpNome

        For Each Drc As DataRow In dttEC.Rows
          Drc("ec_ultagg") = UltAgg
        Next
        dttEC.AcceptChanges()

        If Not dttECIMP Is Nothing Then
          For Each Drc As DataRow In dttECIMP.Rows
            Drc("ec_ultagg") = UltAgg
          Next
          dttECIMP.AcceptChanges()
        End If

      End If

      ' A message starting with "*N*" signals a split document that hit a numbering conflict. The
      ' prefix is stripped and CambiaNumdoc assigns a new number. In batch, or when
      ' DisabilitaMsgCambioNumDoc is set, the whole method runs again recursively and returns that
      ' result.
      If strMsgErrore <> "" Then

        'PATCH E MESSAGGIO PER SPLIT DOCUMENTI
        If strMsgErrore.Substring(0, 3) = "*N*" Then
          bErroreInSpezzaDocumentoSuNumerazioni = True
          strMsgErrore = strMsgErrore.Substring(3)
          CambiaNumdoc(dsShared, dttET.Rows(0).Item("et_tipork").ToString, _
                NTSCInt(dttET.Rows(0).Item("et_numdoc")), String.Empty, 0, False, String.Empty)
          If oApp.Batch Then
            If Not DisabilitaMsgCambioNumDoc() Then
              ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132672928714156930, _
                                                                       "Salvo il documento con il nuovo numero assegnato.")))
            End If
            Return SalvaDocumento(strState)
          Else
            If DisabilitaMsgCambioNumDoc() Then
              Return SalvaDocumento(strState)
            End If
            'Visualizzare MSG
          End If
        End If
        'FINE PATCH E MESSAGGIO

        ThrowRemoteEvent(New NTSEventArgs("", strMsgErrore))

      End If


      ' For bModIMP, updates and deletes first remove the old project progress and billing;
      ' non-delete saves then rebuild them from dsShared.
      If blnret = True Then
        If bModIMP Then
          '--- Cancellazione dell'avanzamento del progetto
          If strState = "U" OrElse strState = "D" Then
            CancellaConsuntivazioneProgettoImpiantisti(dsECImpiantisti, True)
            CancellaFatturazioneProgettoImpiantisti(dsECImpiantisti)
          End If

          '--- Gestione dell'avanzamento del progetto impiantisti  {dsShared}
          If strState <> "D" Then
            ConsuntivaProgettoImpiantisti(dsShared)

            '--- Gestione della fatturazione di contratti e/o variazioni e/o contratti quadro {dsShared}
            FatturaProgettoImpiantisti(dsShared)
          End If
        End If

        ' Date and account of the new document are kept in fields for later use.
        If bNew Then
          dtDataNewDoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))
          lContoNewDoc = NTSCInt(dttET.Rows(0).Item("et_conto"))
        End If

        DocumentLockRemove()

        ' Deleting a W note with a picking id removes the file GetPikDir & "PIK" & zero-padded id
        ' & ".PIK" (id 42 gives PIK000000042.PIK); any error from Kill is ignored.
        If strState = "D" AndAlso NTSCInt(dttET.Rows(0).Item("et_idpick")) <> 0 AndAlso dttET.Rows(0).Item("et_tipork").ToString = "W" Then
          If CType(oCleComm, CLELBMENU).GetPikDir <> "" Then
            Try
              Kill(CType(oCleComm, CLELBMENU).GetPikDir _
                   & "PIK" & NTSCInt(dttET.Rows(0).Item("et_idpick")).ToString("000000000") & ".PIK")
            Catch ex As Exception
            End Try
          End If
          ' With bit 4 set, picking tables are deleted only when tb_chiuso is "G" or "S";
          ' otherwise only a warning is raised.
          If (lModuliSupDittaDitt And 4) <> 0 Then
            oCldBoll.StatoPickingRicevimento(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_idpick")), dtt)
            If dtt.Rows.Count <> 0 Then
              If NTSCStr(dtt.Rows(0).Item("tb_chiuso")) = "G" Or NTSCStr(dtt.Rows(0).Item("tb_chiuso")) = "S" Then
                oCldBoll.CancellaTabellePickingRicevimento(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_idpick")))
              Else
                strTesto = oApp.Tr(Me, 128872239266857867, _
                                   "La nota di prelievo non sembra allineata con il picking. Il picking non verrà cancellato")
                ThrowRemoteEvent(New NTSEventArgs("", strTesto))
              End If
              dtt.Clear()
            End If
          End If
        End If
        ' For deleted L, M, N, Z or T documents, receipt tables are deleted only when tb_chiuso is
        ' exactly "S".
        If strState = "D" AndAlso ((dttET.Rows(0).Item("et_tipork").ToString = "L" OrElse dttET.Rows(0).Item("et_tipork").ToString = "M" _
        OrElse dttET.Rows(0).Item("et_tipork").ToString = "N" OrElse dttET.Rows(0).Item("et_tipork").ToString = "Z") _
        OrElse dttET.Rows(0).Item("et_tipork").ToString = "T") Then
          If (lModuliSupDittaDitt And 4) <> 0 Then
            oCldBoll.StatoPickingRicevimento(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_idpick")), dtt)
            If dtt.Rows.Count <> 0 Then
              If NTSCStr(dtt.Rows(0).Item("tb_chiuso")) = "S" Then
                oCldBoll.CancellaTabellePickingRicevimento(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_idpick")))
              Else
                strTesto = oApp.Tr(Me, 128872841332073036, _
                                   "Il documento non sembra allineato con il ricevimento. Il ricevimento non verrà cancellato.")
                ThrowRemoteEvent(New NTSEventArgs("", strTesto))
              End If
              dtt.Clear()
            End If
          End If
        End If

        If blnret = True AndAlso bGestAlert Then
          If strState <> "D" Then
            AlertSottoCosto()
            If strState = "U" And dttET.Rows(0).Item("et_flcont").ToString = "S" Then
              AlertContabilizzato()
            End If
          End If
        End If

        'La generazione del picking è ammessa purchè il documento sia NON vistato
        If dttET.Rows(0).Item("et_tipork").ToString = "W" AndAlso strState <> "D" AndAlso bInImportDaPicking = False Then
          If bCreaFilePick Then
            If oCldBoll.VerificaModuloLogisticaSuPalmareAttivoInInsg Then
              If dttET.Rows(0).Item("et_flevas").ToString = "N" Then
                If (dttET.Rows(0).Item("et_vistato").ToString <> "S") And NTSCInt(dttET.Rows(0).Item("et_idpick")) = 0 Then

                  Dim bDoit As Boolean = False
                  If strProgChiamante <> "BERMPICK" Then
                    evt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129658225390282636, "Generare il file di picking?"))
                    ThrowRemoteEvent(evt)
                    If evt.RetValue = "YES" Then bDoit = True
                  Else
                    bDoit = True
                  End If

                  If bDoit Then
                    Dim IdPckTmp As Integer = NTSCInt(dttET.Rows(0).Item("et_idpick"))
                    CType(oCleComm, CLELBMENU).CreaPicking("BSVEBOLL" _
                                              , strDittaCorrente _
                                              , dttET.Rows(0).Item("et_tipork").ToString _
                                              , NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString _
                                              , NTSCInt(dttET.Rows(0).Item("et_numdoc")), IdPckTmp, False, False)
                    dttET.Rows(0).Item("et_idpick") = IdPckTmp
                  End If

                ElseIf NTSCInt(dttET.Rows(0).Item("et_idpick")) <> 0 And Not bInCreaDocDaGnor Then
                  ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129967712049375000, _
                                                "Il picking non può essere generato in quanto risulta già generato precedentemente.")))
                ElseIf dttET.Rows(0).Item("et_vistato").ToString = "S" And Not bInCreaDocDaGnor Then
                  ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129967711782187500, _
                                                "Non è possibile generare il picking sulle note di prelievo vistate.")))
                End If
              End If
            End If
          End If
          'FINE
        End If

        ' Distinct article/correspondent-code pairs are taken through DataView.ToTable(True, ...).
        ' After confirmation each non-blank code is inserted, and a bRetCodArfo of 0 raises a
        ' duplicate warning.
        If bCreaCodArfo AndAlso dttEC.Select("ec_codarfo <> ''").Length > 0 Then

          Dim dv As New DataView(dttEC)
          Dim dtCodArfo As DataTable = dv.ToTable(True, "ec_codart", "ec_codarfo")

          'gestione articoli su Codice Arfo
          If CreaArticoliSuCodarfo(NTSCInt(dttET.Rows(0).Item("et_conto")), dtCodArfo) Then
            Dim msg As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132272862194363938, "Procedere con la creazione degli articoli cliente/fornitore inesistenti?"))
            ThrowRemoteEvent(msg)
            If msg.RetValue = "YES" Then
              For Each Drc As DataRow In dtCodArfo.Rows
                If Not String.IsNullOrEmpty(NTSCStr(Drc("ec_codarfo")).Trim) Then
                  oCldBoll.InserisciCodArfo(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCStr(Drc("ec_codart")), NTSCStr(Drc("ec_codarfo")), bCodarfoMultiforn, bRetCodArfo)
                  If bRetCodArfo = 0 Then
                    strTesto = oApp.Tr(Me, 132545004386263792, _
    "ATTENZIONE" & vbCrLf & "Il 'Cod. Corrispondente': '" & NTSCStr(Drc("ec_codarfo")) & _
    "' NON è stato inserito," & vbCrLf & "in quanto nè è già presente un'altro per il cliente/fornitore: '" & NTSCInt(dttET.Rows(0).Item("et_conto")) & _
    "' e l'articolo: '" & NTSCStr(Drc("ec_codart")) & "'.")
                    ThrowRemoteEvent(New NTSEventArgs("", strTesto))
                  End If
                End If
              Next
            End If
          End If
          '---

        End If

      End If
      ' For an existing document whose TABTPBF type has tb_flacconto "S", the advance payment is
      ' updated after the save.
      If blnret = True AndAlso Not bNew Then
        '---Aggiornamento acconto sul documento modificato
        oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, _
                                                                    "TABTPBF", "N", , dtt)
        If dtt.Rows.Count > 0 Then
          If NTSCStr(dtt.Rows(0).Item("tb_flacconto")) = "S" Then
            oCldBoll.AggiornaAcconto(strDittaCorrente, dsShared)
          End If
        End If
        '---
      End If

      ' Sets the function result before the remaining steps, so an exception thrown later skips
      ' the restore in the Catch block when the save already succeeded.
      SalvaDocumento = blnret

      'CONTABILIZZAZIONE DOCUMENTO
      Dim strTipiContab As String = "ADNEFISPLKJ(£"
      If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "C" AndAlso bsModOSS AndAlso bDocumentoOSS AndAlso bContabAutomCorrOSS Then strTipiContab &= "C"
      If (bSaltaContabilizzazione = False AndAlso strMsgErrore = "") And blnret And (strState = "N" Or strState = "U") And ChiamaPnfa() And NTSCInt(dttET.Rows(0).Item("et_numdoc")) > 0 _
        And (strTipiContab.Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) Or bContabIncassoDDT And NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" And NTSCDec(dttET.Rows(0).Item("et_pagato")) <> 0 _
                And NTSCStr(dttET.Rows(0).Item("et_flfatt")) = "N" And NTSCInt(dttET.Rows(0).Item("et_numregef")) = 0 And NTSCStr(dttET.Rows(0).Item("et_flelvuo")) = "N") Then


        ' EscompFromDate fills nAnnoCompetenzaNewDoc. A value of 0 means the date is outside every
        ' accounting year, so only a warning is shown.
        oCldBoll.EscompFromDate(strDittaCorrente, NTSCDate(dttET.Rows(0).Item("et_datdoc")), nAnnoCompetenzaNewDoc, Nothing)


        If CreaPnfa() Then

          If nAnnoCompetenzaNewDoc = 0 Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132545004386263772, _
                                                                     "Attenzione!" & vbCrLf & _
                                                                     "La data del documento (|" & _
                                                                     NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString & "|)" & vbCrLf & _
                                                                     "NON è presente negli esercizi contabili della ditta corrente." & vbCrLf & _
                                                                     "Il documento non è stato contabilizzato.")))
          Else
            ' Posting is treated as a change for updates, and also for new documents when
            ' dtrNufeFt is set.
            Dim bModificaDoc As Boolean = (strState = "U")
            If strState = "N" AndAlso dtrNufeFt IsNot Nothing Then bModificaDoc = True

            oClePnfa.ElaboraSingoloDoc("BSVEBOLL", NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno")), _
                  NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc")), _
                  NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, _
                  nAnnoCompetenzaNewDoc, bModificaDoc)

            '-------------------------------Errori-------------------------------
            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, strDittaCorrente, "TABTPBF", "N", , dtt)
            ' The log offer is suppressed when the document's type has tb_tprofor "S".
            If oClePnfa.LogError And NTSCStr(dtt.Rows(0).Item("tb_tprofor")) <> "S" Then
              Dim evt_log As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127940796626250000, "Esistono dei messaggi nel file di log del programma di contabilizzazione. Visualizzare il file?"))
              ThrowRemoteEvent(evt_log)
              If evt_log.RetValue = "YES" Then
                ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", oClePnfa.LogFileName))
              End If
            End If
            '-------------------------------//////////-------------------------------
          End If

        End If
      End If

      'Inizio Controllo Generazione Fattura XML
      If strMsgErrore = "" And blnret And ChiamaFecons() And "AENS".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) And NTSCInt(dttET.Rows(0).Item("et_numdoc")) > 0 Then

        If oApp.bGPVDisconnesso = False Then

          If CreaFecons() Then
            If strState <> "D" Then
              ' The method is found by reflection and invoked only when present. LogError is
              ' checked in either case.
              Dim mtd As MethodInfo = oCleFecons.GetType.GetMethod("ElaboraSingoloDoc")
              If mtd IsNot Nothing Then
                mtd.Invoke(oCleFecons, New Object() {strDittaCorrente _
                                                      , NTSCStr(dttET.Rows(0).Item("et_tipork")) _
                                                      , NTSCInt(dttET.Rows(0).Item("et_anno")) _
                                                      , NTSCStr(dttET.Rows(0).Item("et_serie")) _
                                                      , NTSCInt(dttET.Rows(0).Item("et_numdoc"))})
              End If
              If oCleFecons.LogError Then
                Dim evt_log As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131680903582473521, "Esistono dei messaggi nel file di log del programma di generazione fattura elettronica. Visualizzare il file?"))
                ThrowRemoteEvent(evt_log)
                If evt_log.RetValue = "YES" Then
                  ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", oCleFecons.LogFileName))
                End If
              End If
            Else
              Dim mtd1 As MethodInfo = oCleFecons.GetType.GetMethod("DeleteSingoloDoc")
              If mtd1 IsNot Nothing Then
                mtd1.Invoke(oCleFecons, New Object() {strDittaCorrente _
                                                       , NTSCStr(dttET.Rows(0).Item("et_tipork")) _
                                                       , NTSCInt(dttET.Rows(0).Item("et_anno")) _
                                                       , NTSCStr(dttET.Rows(0).Item("et_serie")) _
                                                       , NTSCInt(dttET.Rows(0).Item("et_numdoc"))})
              End If
              If oCleFecons.LogError Then
                Dim evt_log As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 131916936643871425, "Esistono dei messaggi nel file di log del programma di generazione fattura elettronica. Visualizzare il file?"))
                ThrowRemoteEvent(evt_log)
                If evt_log.RetValue = "YES" Then
                  ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", oCleFecons.LogFileName))
                End If
              End If
            End If
          End If
        End If
      End If
      'Fine
      AlertConfrontoPrezzi(strState)

      If blnret Then
        '---       Generazione Documento di Articoli Deteriorabili
        GeneraDocumentoArticoliDeteriorabili()
        '---       FINE: Generazione Documento di Articoli Deteriorabili
      End If


      ' Signals the client that the document was saved; with bGeneraAllole it also creates the
      ' document PDF.
      If blnret And strState <> "D" Then

        ThrowRemoteEvent(New NTSEventArgs("DocSalvato", ""))

        If bGeneraAllole Then
          With dttET.Rows(0)
            CType(oCleComm, CLELBMENU).CreazionePDFDocumento(strDittaCorrente, NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 0, False)
          End With
        End If

      End If

    Catch ex As Exception
      ' SalvaDocumento is still False unless the result was already set to True, so the rollback
      ' of the pro-forma swap and of the header stamp applies only to unsaved documents.
      If Not SalvaDocumento Then
        If bProForma = True Then
          bProForma = False
          For ll As Integer = 0 To dttEC.Rows.Count - 1
            dttEC.Rows(ll).Item("ec_ornum") = dttEC.Rows(ll).Item("ec_commen")
            dttEC.Rows(ll).Item("ec_commen") = 0
          Next
          dttEC.AcceptChanges()
        End If
        dttET.Rows(0).Item("et_ultagg") = UltAgg
        dttET.Rows(0).Item("et_opnome") = OpNome
      End If
      GestErr(ex, Me, "")
    Finally
      '---
      If Not dsShared Is Nothing AndAlso dsShared.Tables.Contains("PRINOTSTANZ") Then dsShared.Tables.Remove("PRINOTSTANZ")
      '+ Liberare GC della tabella fittizia
      dtSaldature.Clear()
      outT = Nothing
      bInNuovoDocSilent = False
      bInApriDocSilent = False
      bRicalcolaCLAVM = False
    End Try
  End Function

#End Region '"SalvaDocumento"

#End Region 'Methods

End Class
