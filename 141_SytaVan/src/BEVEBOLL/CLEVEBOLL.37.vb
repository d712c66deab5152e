' Runs two pre-save checks on a document held in the shared tables dttET, dttETC and dttEC, and
' either lets the save continue (True) or stops it (False) after showing a message with
' ThrowRemoteEvent. The first check rejects a document whose highest-numbered body row is a "D"
' row with no text and all values zero. The second validates the declaration-of-intent fields on
' dttETC row 0. When the document kind and account type allow a link, it checks that the linked
' declarations exist, checks the VAT codes, reads plafond data, may delete two kinds of generated
' description rows and recompute totals, and then hands over to the _CalcolaImportiDich or _NoDich
' helpers. When a link is not allowed, the fields are zeroed through
' TestPreSalvaTestmag_CheckDichint_AzzeraDich. Any exception goes to GestErr, so each function
' then returns its default False and the save stops.
Option Strict Off
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Math

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " Move con / da Doc to Mag"

  ''' <summary>
  ''' Looks only at the body row with the highest ec_riga, not the last one inserted. The save is
  ''' rejected when that row has code "D", a blank description, a blank internal description and
  ''' note, and every quantity, price, value and discount equal to zero.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckUltimaRigaDescrittiva() As Boolean
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Funzione Gestore
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Tipi di Errore Utilizzati: 
    '    ***           EC = Errore Critico - EA = Errore riscontrato dall'Analizzatore
    '    ***************************************************************************************************************************************************************
    '    Codice di Errore: Utilizzato Su Funzione/Sub: CLEVEBOLL.TestPreSalvaTestmag_CheckUltimaRigaDescrittiva 
    '    Elenco delle Librerie Utilizzate dal Metodo:
    '    Elenco degli Array/Dictionary Utilizzati dal Metodo:
    '    Elenco delle Query Utilizzate dal Metodo:
    '    ***************************************************************************************************************************************************************
    Try
      ' With no body rows there is nothing to check, and this also keeps rowsEC(rowsEC.Length - 1)
      ' from indexing -1.
      If dttEC.Rows.Count = 0 Then Return True
      ' An empty filter with the sort "ec_riga" returns all current rows ordered by ascending
      ' ec_riga. DataTable.Select leaves out rows already marked Deleted, so the element taken
      ' next is the highest-numbered remaining row.
      Dim rowsEC() As DataRow = dttEC.Select("", "ec_riga")
      Dim dr As DataRow = rowsEC(rowsEC.Length - 1)
      ' ec_codart and ec_descr must be non-null for the rule to fire, so a null description passes
      ' and only a blank or whitespace one is caught. The code is trimmed and upper-cased, so " d
      ' " also counts as "D".
      If Not dr("ec_codart").Equals(DBNull.Value) AndAlso NTSCStr(dr("ec_codart")).Trim.ToUpper = "D" AndAlso Not dr("ec_descr").Equals(DBNull.Value) AndAlso NTSCStr(dr("ec_descr")).Trim = "" _
      AndAlso NTSCStr(dr("ec_desint")).Trim = "" _
      AndAlso NTSCStr(dr("ec_note")).Trim = "" _
      AndAlso NTSCDec(dr("ec_quant")) = 0 _
      AndAlso NTSCDec(dr("ec_prezzo")) = 0 _
      AndAlso NTSCDec(dr("ec_prezvalc")) = 0 _
      AndAlso NTSCDec(dr("ec_preziva")) = 0 _
      AndAlso NTSCDec(dr("ec_valore")) = 0 _
      AndAlso NTSCDec(dr("ec_scont1")) = 0 _
      AndAlso NTSCDec(dr("ec_scont2")) = 0 _
      AndAlso NTSCDec(dr("ec_scont3")) = 0 _
      AndAlso NTSCDec(dr("ec_scont4")) = 0 _
      AndAlso NTSCDec(dr("ec_scont5")) = 0 _
      AndAlso NTSCDec(dr("ec_scont6")) = 0 Then
        ' The message goes to the caller side through ThrowRemoteEvent, and returning False blocks
        ' the save.
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132519769834363465, "Attenzione!" & vbCrLf & "Se l'ultima riga del corpo del documento è descrittiva e" & vbCrLf & "non possiede valori (quantità/prezzo/sconti/note di riga)," & vbCrLf & "la descrizione è obbligatoria.")))
        Return False
      End If
      dr = Nothing
      Return True
    Catch excp As Exception
      GestErr(excp, Me)
    End Try
  End Function

  ''' <summary>
  ''' Validates and aligns the declaration-of-intent link before saving. strTipo is returned ByRef
  ''' with the an_tipo of the account chosen by DeterminaContoDic, and bDichint ends True only for
  ''' documents that reach the eligible branch.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckDichint(ByRef strTipo As String) As Boolean
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Funzione Gestore
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Tipi di Errore Utilizzati: 
    '    ***           EC = Errore Critico - EA = Errore riscontrato dall'Analizzatore
    '    ***************************************************************************************************************************************************************
    '    Codice di Errore: Utilizzato Su Funzione/Sub: CLEVEBOLL.TestPreSalvaTestmag_CheckDichint
    '    Elenco delle Librerie Utilizzate dal Metodo:
    '    Elenco degli Array/Dictionary Utilizzati dal Metodo:
    '    Elenco delle Query Utilizzate dal Metodo:
    '    ***************************************************************************************************************************************************************
    Dim bMantieniPlafond As Boolean
    ' dttReg is reused for the ANAGRA and TABTPBF lookups. It and the two plafond datasets are
    ' released in Finally on every exit path.
    Dim dttReg As New DataTable
    Dim bPlafoneFinito As Boolean = False
    Dim dtsPlafonD1 As DataSet = Nothing
    Dim strDescrRR As String = ""
    Dim bPlafoneFinito2 As Boolean = False
    Dim dtsPlafonD2 As DataSet = Nothing

    Try
      ' Reset first, so every early return below leaves bDichint False.
      bDichint = False
      ' When the 2097152 bit of lModuliSupDittaDitt is clear, the whole check passes without
      ' touching the document.
      If (lModuliSupDittaDitt And 2097152) = 0 Then Return True

      Dim intContoDic As Integer = DeterminaContoDic(NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCInt(dttET.Rows(0).Item("et_contfatt")), dttET.Rows(0).Item("et_tipork").ToString)

      ' dttReg.Rows(0) needs the lookup to have filled a row; an empty result throws, which
      ' GestErr handles, and the save stops.
      oCldBoll.ValCodiceDb(intContoDic.ToString, strDittaCorrente, "ANAGRA", "N", , dttReg)
      strTipo = NTSCStr(dttReg.Rows(0).Item("an_tipo"))
      dttReg.Clear()

      ' These consistency checks on the two declaration slots run only when the second-declaration
      ' option is "S". They run in this order: an amount needs year and number, the second needs
      ' the first, the two must differ, and no amount may be negative.
      If strAnaditacDi2Dich = "S" Then
        Dim drwET As DataRow = dttETC.Rows(0)
        ' Fires only when year and number are both 0. For example, amount 500 with year 0 and
        ' number 0 is rejected, but amount 500 with year 1 and number 0 passes this test.
        If NTSCDec(drwET("tm_diimporto")) <> 0 AndAlso NTSCInt(drwET("tm_dianno")) = 0 AndAlso NTSCInt(drwET("tm_dinumero")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132724796271222445, "Se si indica l'importo della dichiarazione di intento, occorre indicare anche l'anno ed il numero.")))
          Return False
        End If

        If NTSCDec(drwET("tm_di2importo")) <> 0 AndAlso NTSCInt(drwET("tm_di2anno")) = 0 AndAlso NTSCInt(drwET("tm_di2numero")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132724796651697693, "Se si indica l'importo della seconda dichiarazione di intento, occorre indicare anche l'anno ed il numero.")))
          Return False
        End If

        ' Either field of the second slot counts as "set", while either missing field of the first
        ' slot counts as "missing".
        If (NTSCInt(drwET("tm_di2anno")) <> 0 OrElse NTSCInt(drwET("tm_di2numero")) <> 0) AndAlso (NTSCInt(drwET("tm_dianno")) = 0 OrElse NTSCInt(drwET("tm_dinumero")) = 0) Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132726446053580449, "Se si indicano i dati della seconda dichiarazione di intento, occorre indicare anche quelli della prima.")))
          Return False
        End If

        ' The slots count as equal only when both year and number match; the same year with a
        ' different number is allowed.
        If NTSCInt(drwET("tm_di2anno")) <> 0 AndAlso NTSCInt(drwET("tm_di2numero")) <> 0 AndAlso (NTSCInt(drwET("tm_di2anno")) = NTSCInt(drwET("tm_dianno"))) AndAlso (NTSCInt(drwET("tm_di2numero")) = NTSCInt(drwET("tm_dinumero"))) Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132725581912732946, "La seconda dichiarazione di intento non può coincidere con la prima." & vbCrLf & "Impossibile salvare il documento.")))
          Return False
        End If

        ' For an existing document with only the first declaration linked, the first amount is
        ' recomputed before the negative-amount test, so that test sees the recomputed value.
        If strAnaditacDi2Dich = "S" AndAlso Not bNew Then
          If NTSCInt(drwET("tm_dianno")) <> 0 AndAlso NTSCInt(drwET("tm_dinumero")) <> 0 AndAlso NTSCInt(drwET("tm_di2anno")) = 0 AndAlso NTSCInt(drwET("tm_di2numero")) = 0 Then
            drwET("tm_diimporto") = Dichint_CalcolaImportoEsenteDoc_New(intContoDic)
          End If
        End If

        If (NTSCInt(drwET("tm_dianno")) <> 0 OrElse NTSCInt(drwET("tm_dinumero")) <> 0) AndAlso NTSCDec(drwET("tm_diimporto")) < 0 Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132727152227010695, "L'importo della dichiarazione di intento non può essere un numero negativo." & vbCrLf & "Impossibile salvare il documento.")))
          Return False
        End If

        If (NTSCInt(drwET("tm_di2anno")) <> 0 OrElse NTSCInt(drwET("tm_di2numero")) <> 0) AndAlso NTSCDec(drwET("tm_di2importo")) < 0 Then
          ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132727152535326693, "L'importo della seconda dichiarazione di intento non può essere un numero negativo." & vbCrLf & "Impossibile salvare il documento.")))
          Return False
        End If
        drwET = Nothing
      End If        'strAnaditacDi2Dich="S"

      ' Link type "C" needs an account of type "C", "F" needs "F", and "S" accepts any account.
      ' Any other combination skips everything below and returns True without changing the link.
      If (strTipoCollegamento_MG_DI = "C" AndAlso strTipo = "C") OrElse (strTipoCollegamento_MG_DI = "F" AndAlso strTipo = "F") OrElse strTipoCollegamento_MG_DI = "S" Then
        ' Document kinds "Z", "W" and ")" and proforma documents go to the Else branch further
        ' down, where an existing link is removed.
        If dttET.Rows(0).Item("et_tipork").ToString <> "Z" AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "W" AndAlso dttET.Rows(0).Item("et_tipork").ToString <> ")" AndAlso dttET.Rows(0).Item("et_proforma").ToString <> "S" Then

          bDichint = True

          ' bMantieniPlafond is passed here and later handed to the _NoDich helper when nothing is
          ' linked.
          If Not TestPreSalvaTestmag_CheckDichint_DichAgganciabili(intContoDic, bMantieniPlafond) Then Return False

          ' Applies only to "B" or "M" documents with et_flfatt "N". Because String.Contains
          ' returns True for an empty string, an empty et_tipork also satisfies the test.
          If ("BM".Contains(NTSCStr(dttET.Rows(0)("et_tipork"))) AndAlso NTSCStr(dttET.Rows(0)("et_flfatt")) = "N") Then

            ' AndAlso short-circuits, so the TABTPBF lookup runs only when a declaration is
            ' linked. When tb_flresocl is "N", the link is cleared and the method returns True at
            ' once, skipping every check below.
            If (NTSCInt(dttETC.Rows(0).Item("tm_dianno")) <> 0 OrElse NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) <> 0) AndAlso
             oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_tipobf")), strDittaCorrente, "TABTPBF", "N", , dttReg) AndAlso NTSCStr(dttReg.Rows(0).Item("tb_flresocl")) = "N" Then

              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133976628450238948, "ATTENZIONE" & vbCrLf & "E' stata agganciata una Dichiarazione di intento," & vbCrLf & "per un soggetto/tipo documento per il quale non è possibile farlo." & vbCrLf & "L'aggancio alla Dichiarazione di intento verrà rimosso.")))
              If Not TestPreSalvaTestmag_CheckDichint_AzzeraDich() Then Return False
              Return True

            End If        'tm_dianno

          End If      'BM

          ' A slot counts as linked when either its year or its number is non-zero.
          If NTSCInt(dttETC.Rows(0).Item("tm_dianno")) <> 0 OrElse NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) <> 0 Then     'ho agganciato almeno una dichiarazione

            ' Existence is checked against the company, the account type, the year and number, and
            ' the declaration account.
            If Not oCldBoll.TestDichintNew(strDittaCorrente, strTipo, NTSCInt(dttETC.Rows(0).Item("tm_dianno")), NTSCInt(dttETC.Rows(0).Item("tm_dinumero")), intContoDic) Then
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129636574972998147, "ATTENZIONE" & vbCrLf & "Dichiarazione di intento inesistente." & vbCrLf & "Impossibile salvare il documento.")))
              Return False
            End If

            If strAnaditacDi2Dich = "S" Then
              If NTSCInt(dttETC.Rows(0).Item("tm_di2anno")) <> 0 OrElse NTSCInt(dttETC.Rows(0).Item("tm_di2numero")) <> 0 Then
                If Not oCldBoll.TestDichintNew(strDittaCorrente, strTipo, NTSCInt(dttETC.Rows(0).Item("tm_di2anno")), NTSCInt(dttETC.Rows(0).Item("tm_di2numero")), intContoDic) Then
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132724799210916611, "ATTENZIONE" & vbCrLf & "Seconda dichiarazione di intento inesistente." & vbCrLf & "Impossibile salvare il documento.")))
                  Return False
                End If
              End If        '<tm_di2anno
            End If      'strAnaditacDi2Dich=S

            ' bNoiva stays True only if none of the eight codes et_codiva_1..8 counts as exempt.
            ' The first exempt code found ends the loop.
            Dim bNoiva As Boolean = True
            ' When strTestArt8c is "1", a code counts for kinds A, B, D and N, or for M with
            ' xx_tipo "C", and only when GetTipIva returns "2" or "3". Otherwise only GetTipIva
            ' "3" counts. For example, a "B" document with a type "2" code is exempt in the first
            ' mode but not in the second.
            If strTestArt8c = "1" Then
              For i As Integer = 1 To 8
                ' An empty Then branch skips a code when the account has an_clirevc "S" and the
                ' code's nature starts with "N6", so that code never counts as exempt.
                If dttEt_conto IsNot Nothing AndAlso dttEt_conto.Rows.Count > 0 AndAlso NTSCStr(dttEt_conto.Rows(0)("an_clirevc")) = "S" AndAlso GetNaturaIva(NTSCInt(dttET.Rows(0)("et_codiva_" & i.ToString))).StartsWith("N6") Then
                Else
                  Dim bEsenzA_B_M_M As Boolean = ("ABDN".Contains(NTSCStr(dttET.Rows(0).Item("et_tipork"))) OrElse (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" AndAlso NTSCStr(dttET.Rows(0).Item("xx_tipo")) = "C")) AndAlso "23".Contains(GetTipIva(NTSCInt(dttET.Rows(0)("et_codiva_" & i.ToString))))
                  If bEsenzA_B_M_M Then
                    bNoiva = False
                    Exit For
                  End If
                End If
              Next
            Else
              For i As Integer = 1 To 8
                If dttEt_conto IsNot Nothing AndAlso dttEt_conto.Rows.Count > 0 AndAlso NTSCStr(dttEt_conto.Rows(0)("an_clirevc")) = "S" AndAlso GetNaturaIva(NTSCInt(dttET.Rows(0)("et_codiva_" & i.ToString))).StartsWith("N6") Then
                ElseIf GetTipIva(NTSCInt(dttET.Rows(0)("et_codiva_" & i.ToString))) = "3" Then
                  bNoiva = False
                  Exit For
                End If
              Next
            End If
            ' Three-way prompt: "NO" stops the save, "CANCEL" clears both slots and goes on (the
            ' return value of AzzeraDich is ignored), and any other answer keeps the link.
            If bNoiva Then

              Dim evntAllarme As New NTSEventArgs("MSG_NOYESCANC", oApp.Tr(Me, 130433199329532524, "ATTENZIONE" & vbCrLf & "Il documento NON risulta in ESENZIONE nonostante abbia agganciata una Dichiarazione di intento." & vbCrLf & "Procedere al salvataggio del documento?" & vbCrLf & vbCrLf & "Per confermare il salvataggio del documento, mantenendo la dichiarazione di intento, selezionare SI." & vbCrLf & "Per confermare il salvataggio del documento, sganciando la dichiarazione di intento, selezionare ANNULLA." & vbCrLf & "Per interrompere il salvataggio del documento, selezionare NO."))
              ThrowRemoteEvent(evntAllarme)
              If evntAllarme.RetValue = "NO" Then Return False
              If evntAllarme.RetValue = "CANCEL" Then TestPreSalvaTestmag_CheckDichint_AzzeraDich()

            End If      'bNoIVa

            'Non aggiorno più il plafond perchè vengono usati i totali delle documentazioni di origine (totali_originali) x riprodurre le iva!!!!
            If Not oCldBoll.LeggiDatiPlafondDich(strDittaCorrente, strTipo, NTSCInt(dttETC.Rows(0).Item("tm_dianno")), NTSCInt(dttETC.Rows(0).Item("tm_dinumero")), bDichint, bPlafoneFinito, dtsPlafonD1, bMantieniPlafondMG, strAnaditacDi2Dich = "S") Then Return False

            ' The second plafond read runs only in two-declaration mode and only when the second
            ' slot is set.
            If strAnaditacDi2Dich = "S" AndAlso (NTSCInt(dttETC.Rows(0).Item("tm_di2anno")) <> 0 OrElse NTSCInt(dttETC.Rows(0).Item("tm_di2numero")) <> 0) Then
              If Not oCldBoll.LeggiDatiPlafondDich(strDittaCorrente, strTipo, NTSCInt(dttETC.Rows(0).Item("tm_di2anno")), NTSCInt(dttETC.Rows(0).Item("tm_di2numero")), bDichint, bPlafoneFinito2, dtsPlafonD2, bMantieniPlafondMG, True) Then Return False
            End If        '<>

            If bAllineaDocDich Then

              ' Generated rows are removed only while the plafond is not exhausted, the document
              ' is not marked et_flfatt "S", and it is either not et_flcont "S" or
              ' bMantieniPlafondMG is set.
              If Not bPlafoneFinito AndAlso NTSCStr(dttET.Rows(0)("et_flfatt")) <> "S" AndAlso (NTSCStr(dttET.Rows(0)("et_flcont")) <> "S" OrElse (NTSCStr(dttET.Rows(0)("et_flcont")) = "S" AndAlso bMantieniPlafondMG)) Then

                strDescrRR = "Storno per splafonamento dich. d'intento"
                ' Select returns an array, so deleting inside the loop does not disturb the
                ' iteration. Only "D" rows whose description matches this exact text are removed.
                For Each dr As DataRow In dttEC.Select("ec_codart = 'D' And ec_descr = " & CStrSQL(strDescrRR))
                  dr.Delete()
                Next dr
                ' After AcceptChanges the deleted rows are gone from dttEC, not left in the
                ' Deleted state.
                dttEC.AcceptChanges()

                strDescrRR = "Recupero iva"
                For Each dr As DataRow In dttEC.Select("ec_codart = 'D' And ec_descr = " & CStrSQL(strDescrRR))
                  dr.Delete()
                Next dr
                dttEC.AcceptChanges()

                ' Totals are recomputed without the removed rows before the first declaration
                ' amount is recomputed for an existing single-declaration document.
                CalcolaTotali()

                If strAnaditacDi2Dich = "S" Then
                  If Not bNew AndAlso NTSCInt(dttETC.Rows(0).Item("tm_dianno")) <> 0 AndAlso NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) <> 0 AndAlso
                 NTSCInt(dttETC.Rows(0).Item("tm_di2anno")) = 0 AndAlso NTSCInt(dttETC.Rows(0).Item("tm_di2numero")) = 0 Then
                    dttETC.Rows(0)("tm_diimporto") = Dichint_CalcolaImportoEsenteDoc_New(intContoDic)
                  End If
                End If
              End If        'Not bPlafoneFinito...

            End If      'bAllineaDocDich

            ' Final declaration amounts are worked out from the plafond state and both plafond
            ' datasets read above.
            If Not TestPreSalvaTestmag_CheckDichint_CalcolaImportiDich(bPlafoneFinito, strTipo, dtsPlafonD1, dtsPlafonD2) Then Return False

          Else    'NON ho agganciato almeno una dichiarazione

            ' Called when nothing is linked, with the declaration account and the bMantieniPlafond
            ' value from the _DichAgganciabili helper.
            If Not TestPreSalvaTestmag_CheckDichint_NoDich(intContoDic, bMantieniPlafond) Then Return False

          End If    'NON ho agganciato almeno una dichiarazione

        Else    'escludo documento proforma e anche tipi riga non legati ai magazzini

          'Se documento fittizio non archivio nessuna dichiarazione di intento
          If NTSCInt(dttETC.Rows(0).Item("tm_dianno")) <> 0 OrElse NTSCInt(dttETC.Rows(0).Item("tm_dinumero")) <> 0 Then     'ho agganciato almeno una dichiarazione

            ' Kinds excluded at the line above cannot keep a link, so the user is warned and both
            ' slots are zeroed. The save still continues unless the zeroing fails.
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129636574972998148, "ATTENZIONE" & vbCrLf & "E' stata agganciata una Dichiarazione di intento," & vbCrLf & "per un soggetto/tipo documento per il quale non è possibile farlo." & vbCrLf & "L'aggancio alla Dichiarazione di intento verrà rimosso.")))
            If Not TestPreSalvaTestmag_CheckDichint_AzzeraDich() Then Return False

          ElseIf NTSCStr(dttET.Rows(0)("et_proforma")) = "S" AndAlso NTSCInt(dttET.Rows(0)("et_codese")) <> 0 AndAlso GetTipIva(NTSCInt(dttET.Rows(0)("et_codese"))) = "3" Then
            ' A proforma document with an exempt code in et_codese and no link only gets an
            ' information message; the save is not blocked.
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 134027675792817705, "ATTENZIONE" & vbCrLf & "          Documento in esenzione" & vbCrLf & "          senza avere una Dichiarazione di intento agganciata.")))
          End If

        End If

      End If

      ' Also reached when the link type does not match the account type, leaving the document
      ' unchanged.
      Return True

    Catch excp As Exception
      GestErr(excp, Me)
    Finally
      ' Finally runs after every Return as well. dttReg is always created, while the datasets are
      ' released only when a plafond read assigned them.
      dttReg.Clear()
      dttReg.Dispose()
      If Not dtsPlafonD1 Is Nothing Then
        dtsPlafonD1.Clear()
        dtsPlafonD1.Dispose()
      End If
      If Not dtsPlafonD2 Is Nothing Then
        dtsPlafonD2.Clear()
        dtsPlafonD2.Dispose()
      End If
    End Try
  End Function

  ''' <summary>
  ''' Zeroes year, number and amount in both declaration slots of dttETC row 0. Every later "linked"
  ''' test, which is year or number non-zero, then sees no declaration. Returns False only if an
  ''' assignment throws.
  ''' </summary>
  Public Overridable Function TestPreSalvaTestmag_CheckDichint_AzzeraDich() As Boolean
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Funzione Gestore
    '    ***************************************************************************************************************************************************************
    '    ***************************************************************************************************************************************************************
    '    *** Tipi di Errore Utilizzati: 
    '    ***           EC = Errore Critico - EA = Errore riscontrato dall'Analizzatore
    '    ***************************************************************************************************************************************************************
    '    Codice di Errore: Utilizzato Su Funzione/Sub: CLEVEBOLL.TestPreSalvaTestmag_CheckDichint_AzzeraDich
    '    Elenco delle Librerie Utilizzate dal Metodo:
    '    Elenco degli Array/Dictionary Utilizzati dal Metodo:
    '    Elenco delle Query Utilizzate dal Metodo:
    '    ***************************************************************************************************************************************************************
    Try
      dttETC.Rows(0)("tm_dinumero") = 0
      dttETC.Rows(0)("tm_dianno") = 0
      dttETC.Rows(0)("tm_diimporto") = 0
      dttETC.Rows(0)("tm_di2numero") = 0
      dttETC.Rows(0)("tm_di2anno") = 0
      dttETC.Rows(0)("tm_di2importo") = 0
      Return True
    Catch excp As Exception
      GestErr(excp, Me)
    End Try
  End Function

#End Region

End Class
