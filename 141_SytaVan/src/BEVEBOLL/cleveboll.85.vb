' These methods check and fill the shared dataset dsSharedNufe, where electronic-invoice rows
' (FEMOVMAG) are linked to warehouse-movement rows (MOVMAG) through semicolon-separated row-number
' lists in xx_feidcoll and xx_idcoll. Nufe_InserisciRigheOrdine appends order rows to MOVMAG, and
' Nufe_VerificaPrezzoTotale compares the amounts of each linked group and colours the MOVMAG rows
' that disagree. Nufe_CalcolaIvaCorpo rebuilds the DATIIVA totals from MOVMAG, grouped by VAT
' code. Nufe_TestPreImportazioneRighe runs the blocking checks and user confirmations that must
' pass before import. Every method passes an exception to CLN__STD.GestErr and then ends without
' Return, so it yields the Boolean default False.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing
Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region "Classi figlie"

#End Region

#Region "DataSet & DataRow"

#End Region

#Region "Common Var"
#End Region

#Region "NUFE - Verifica consistenza e collegamento alla fattura elettronica"
  ''' <summary>
  ''' For each linked FE row, the MOVMAG rows it lists form a group. Prectot_FE adds up their
  ''' mm_prztot, and Prectot_ERP adds up the FE amounts: this row plus every other FE row linked to
  ''' those same MOVMAG rows. When the two sums differ, the group's MOVMAG rows are painted
  ''' LightSalmon in backcolor_mm_prztot. Otherwise their colour is reset to -1, which marks "no
  ''' colour" here and in Nufe_InserisciRigheOrdine.
  ''' </summary>
  Public Overridable Function Nufe_VerificaPrezzoTotale() As Boolean
    Try
      '
      ' Verifica prezzo totale (righe impegnate da più righe FE)
      '
      Dim rowsMovMag() As DataRow = Nothing
      '
      Dim Prectot_FE As Decimal = 0
      Dim Prectot_ERP As Decimal = 0
      '
      Dim ListRigheOrd As List(Of String) = Nothing
      '
      ' Reset colore "salmone" righe MOVMAG
      '   
      rowsMovMag = dsSharedNufe.Tables("MOVMAG").Select("xx_idcoll = '' " &
                                                        "" &
                                                        "and backcolor_mm_prztot = " & CType(Color.LightSalmon.ToArgb, String))
      ' MOVMAG rows that are no longer linked (empty xx_idcoll) can belong to no group checked
      ' below, so any salmon left from an earlier run is cleared here.
      For Each RowMOVMAG As DataRow In rowsMovMag
        RowMOVMAG("backcolor_mm_prztot") = -1
      Next
      '
      For Each RowFEMOVMAG As DataRow In dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll <> ''")
        ' Both sums restart for every FE row, so each linked group is compared on its own.
        Prectot_FE = 0
        Prectot_ERP = 0
        '
        ' Verifica Prezzo totale FE: stesso numero di righe di MOVMAG collegate dalle
        '   righe Fattura Elettronica e considerando tutte le righe di FEMOVMAG collegate
        '   a queste ultime
        '
        ' lista righe (su move mag) da colorare se condizione non verificata
        '
        ListRigheOrd = New List(Of String)
        '
        ' Importo riga fattura elettronica
        Prectot_ERP += CLN__STD.NTSCDec(RowFEMOVMAG(If(bNufeFt_IsSemplificata, "xx_feimponib", "xx_feprztot")))
        ' The semicolon list becomes a DataTable IN filter; for example, xx_feidcoll "3;5" gives
        ' "mm_riga IN (3,5)".
        For Each RowMovMagColl As DataRow In dsSharedNufe.Tables("MOVMAG").Select("mm_riga IN (" & CLN__STD.NTSCStr(RowFEMOVMAG("xx_feidcoll")).Replace(";", ",") & ")")
          ' 
          ' Importo righe FE collegate a riga Ordine -> Cerco collegamenti                
          '
          For Each RowFEMovMagColl As DataRow In dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga IN (" & CLN__STD.NTSCStr(RowMovMagColl("xx_idcoll")).Replace(";", ",") & ")")
            '
            If CLN__STD.NTSCInt(RowFEMovMagColl("xx_feriga")) = CLN__STD.NTSCInt(RowFEMOVMAG("xx_feriga")) Then
              ' escludo importo riga FE che sto elaborando
            Else
              ' importo riga FE collegata a riga erp che sto elaborando
              If bNufeFt_IsSemplificata = False Then
                Prectot_ERP += CLN__STD.NTSCDec(RowFEMovMagColl("xx_feprztot"))
              Else
                Prectot_ERP += CLN__STD.NTSCDec(RowFEMovMagColl("xx_feimponib"))
              End If
            End If
          Next
          ' The MOVMAG side of the group; each row's mm_riga is also kept so the row can be
          ' coloured afterwards.
          Prectot_FE += CLN__STD.NTSCDec(RowMovMagColl("mm_prztot"))
          '
          ListRigheOrd.Add(CLN__STD.NTSCStr(RowMovMagColl("mm_riga")))
          '
        Next
        ' There is a 0.01 tolerance. For example, MOVMAG rows 100.00 + 50.00 = 150.00 against FE
        ' rows 120.00 + 30.004 = 150.004 give a difference of 0.004, so the colour is reset. FE
        ' rows totalling 149.98 give a difference of 0.02, so the rows turn salmon.
        If Math.Abs(Prectot_FE - Prectot_ERP) > 0.01 Then
          ' 
          ' colora lista
          '
          For Each riga As String In ListRigheOrd
            ' Each mm_riga in ListRigheOrd was read from MOVMAG in this same pass, so the lookup
            ' finds the row.
            dsSharedNufe.Tables("MOVMAG").Select("mm_riga = " & riga)(0)("backcolor_mm_prztot") = Color.LightSalmon.ToArgb
          Next
        Else
          ' 
          ' reset colorazione lista
          '
          For Each riga As String In ListRigheOrd
            dsSharedNufe.Tables("MOVMAG").Select("mm_riga = " & riga)(0)("backcolor_mm_prztot") = -1
          Next

        End If
      Next
      '
      Call dsSharedNufe.AcceptChanges()
      '
      Return True
      '
    Catch ex As Exception
      ' After the error is reported, the function falls through and returns False.
      Call CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' strTipo "R" means dttSelord already holds order-row fields (mo_*, xx_quadaeva, xx_flevasdaeva,
  ''' xx_conto, xx_tipobf), and they are copied as they are. "T" means dttSelord holds order headers
  ''' (td_*), whose rows are read with oCldBoll.GetMovord. With any other value dttRisMovmag stays
  ''' empty, nothing is added and the function returns True.
  ''' </summary>
  Public Overridable Function Nufe_InserisciRigheOrdine(ByVal strTipo As String,
                                                        ByVal dttSelord As DataTable) As Boolean
    ' This is the mm_riga given to each appended row; it is recomputed before every insert.
    Dim iRiga As Integer = 0
    '
    Dim dttRisMovmag As New DataTable
    ' GetMovord refills these tables for every header; they are cleared and disposed in Finally,
    ' whatever the outcome.
    Dim dttRisMovmt As New DataTable
    Dim dttRisDocmt As New DataTable
    '
    Try
      '
      Select Case strTipo
        '
        Case "R"
          ' Riferimenti ordine collegata ad una riga FE spezzata
          dttRisMovmag = dttSelord.Copy
          '
        Case "T"
          ' Riferimenti ordine collegati ad un documento FE
          For Each dtrSel As DataRow In dttSelord.Rows
            '
            If Not oCldBoll.GetMovord(strDittaCorrente,
                                      dtrSel("td_tipork").ToString,
                                      CLN__STD.NTSCInt(dtrSel("td_anno")),
                                      dtrSel("td_serie").ToString,
                                      CLN__STD.NTSCInt(dtrSel("td_numord")),
                                      0,
                                      dttRisMovmt,
                                      dttRisDocmt,
                                      IIf(bModMES Or bModMES_WMS, True, False)) Then
              ' Errore in lettura movimenti ordine
              Continue For
              '
            End If
            '
            If dttRisMovmag.Rows.Count = 0 Then
              ' Creo la struttura del data table movimenti mittente
              dttRisMovmag = dttRisMovmt.Clone
              '
            End If
            ' The two extra columns are added after the clone. They carry each header's td_conto
            ' and td_tipobf onto its rows, so that later all rows can be copied uniformly into
            ' xx_conto and xx_tipobf.
            If Not dttRisMovmag.Columns.Contains("xx_conto") Then
              Call dttRisMovmag.Columns.Add("xx_conto", GetType(Integer))
            End If
            If Not dttRisMovmag.Columns.Contains("xx_tipobf") Then
              Call dttRisMovmag.Columns.Add("xx_tipobf", GetType(Integer))
            End If
            ' ImportRow appends at the end, so the last row is always the one just imported, and
            ' the header fields are written onto it.
            For Each dtrSelPart As DataRow In dttRisMovmt.Rows
              Call dttRisMovmag.ImportRow(dtrSelPart)
              dttRisMovmag.Rows(dttRisMovmag.Rows.Count - 1)("xx_conto") = CLN__STD.NTSCInt(dtrSel("td_conto"))
              dttRisMovmag.Rows(dttRisMovmag.Rows.Count - 1)("xx_tipobf") = CLN__STD.NTSCInt(dtrSel("td_tipobf"))
            Next
          Next
          '
      End Select
      '
      ' Definizione righe di ordine
      '
      For Each dtrSelOrd As DataRow In dttRisMovmag.Rows
        '
        ' Controllo che la riga dell'ordine non sia piu' presente in griglia
        ' In caso di presenza ignoro l'inserimento in griglia
        '
        If Not bConsMultiEvasRigheOrdNote Then
          ' Unless bConsMultiEvasRigheOrdNote is set, an order row already in MOVMAG (matched on
          ' type, year, series, number and row) is announced to the user and skipped instead of
          ' being added twice.
          If dsSharedNufe.Tables("MOVMAG").Select("mm_ortipo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrSelOrd("mo_tipork"))) & " And " &
                                                  "mm_oranno = " & CLN__STD.NTSCInt(dtrSelOrd("mo_anno")) & " And " &
                                                  "mm_orserie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrSelOrd("mo_serie"))) & " And " &
                                                  "mm_ornum = " & CLN__STD.NTSCInt(dtrSelOrd("mo_numord")) & " And " &
                                                  "mm_orriga = " & CLN__STD.NTSCInt(dtrSelOrd("mo_riga"))).Length > 0 Then
            Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132162090110123870, "Impossibile inserire la riga |" & CLN__STD.NTSCInt(dtrSelOrd("mo_riga")) & "| dell'ordine |" & CLN__STD.NTSCInt(dtrSelOrd("mo_anno")) & "/" & CLN__STD.NTSCStr(dtrSelOrd("mo_serie")) & "/" & CLN__STD.NTSCInt(dtrSelOrd("mo_numord")) & "| in quanto già presente in griglia. Verrà scartata.")))
            Continue For
          End If
        End If
        '
        Dim rowsubjects() As DataRow = dsSharedNufe.Tables("MOVMAG").Select("", "mm_riga DESC")
        If rowsubjects.Length > 0 Then
          iRiga = CLN__STD.NTSCInt(rowsubjects(0)("mm_riga")) + 1
        Else
          iRiga = 1
        End If
        '
        With dsSharedNufe.Tables("MOVMAG").Rows.Add
          '
          ' Informazioni base
          '
          ' Riga selezionata
          .Item("xx_selriga") = "N"
          '
          .Item("mm_riga") = iRiga
          '
          ' Articolo & Fase
          '
          .Item("mm_codart") = dtrSelOrd("mo_codart")
          .Item("mm_fase") = dtrSelOrd("mo_fase")
          .Item("mm_desart") = dtrSelOrd("mo_descr")
          '
          ' Unità di misurae quantità
          .Item("mm_ump") = dtrSelOrd("mo_ump")
          ' Type "R" takes the quantity still to be fulfilled from xx_quadaeva; type "T" takes the
          ' full ordered quantity.
          .Item("mm_quant") = If(strTipo = "R", dtrSelOrd("xx_quadaeva"), dtrSelOrd("mo_quant"))
          ' The residual quantity is ordered minus already fulfilled; for example, mo_quant 10 and
          ' mo_quaeva 4 give 6.
          .Item("mm_quadaeva") = CLN__STD.NTSCDec(dtrSelOrd("mo_quant")) - CLN__STD.NTSCDec(dtrSelOrd("mo_quaeva"))
          .Item("mm_unmis") = dtrSelOrd("mo_unmis")
          .Item("mm_colli") = dtrSelOrd("mo_colli")
          '
          ' Prezzo & Sconti
          '
          .Item("mm_prezzo") = dtrSelOrd("mo_prezzo")
          ' mm_prztot and xx_valoreriga both start from mo_valoremm. xx_qtaord and xx_przord keep
          ' the original order quantity and price, and xx_valoreres takes mo_valore.
          .Item("mm_prztot") = dtrSelOrd("mo_valoremm")
          .Item("xx_valoreriga") = dtrSelOrd("mo_valoremm")
          .Item("xx_valoreres") = dtrSelOrd("mo_valore")
          .Item("xx_qtaord") = dtrSelOrd("mo_quant")
          .Item("xx_przord") = dtrSelOrd("mo_prezzo")
          '
          .Item("mm_codiva") = dtrSelOrd("mo_codiva")
          '
          .Item("mm_scont1") = dtrSelOrd("mo_scont1")
          .Item("mm_scont2") = dtrSelOrd("mo_scont2")
          .Item("mm_scont3") = dtrSelOrd("mo_scont3")
          .Item("mm_scont4") = dtrSelOrd("mo_scont4")
          .Item("mm_scont5") = dtrSelOrd("mo_scont5")
          .Item("mm_scont6") = dtrSelOrd("mo_scont6")
          '
          ' Stato saldo, Dati relativi all'ordine di provenienza
          '
          .Item("mm_stasino") = dtrSelOrd("mo_stasino")
          .Item("mm_ortipo") = dtrSelOrd("mo_tipork")
          .Item("mm_oranno") = dtrSelOrd("mo_anno")
          .Item("mm_orserie") = dtrSelOrd("mo_serie")
          .Item("mm_ornum") = dtrSelOrd("mo_numord")
          .Item("mm_orriga") = dtrSelOrd("mo_riga")
          .Item("mm_lotto") = dtrSelOrd("mo_lotto")
          .Item("mm_commeca") = dtrSelOrd("mo_commeca")
          .Item("mm_ubicaz") = dtrSelOrd("mo_ubicaz")
          ' A type "T" row always gets "S"; a type "R" row takes the flag passed in
          ' xx_flevasdaeva.
          .Item("mm_salcon") = If(strTipo = "R", dtrSelOrd("xx_flevasdaeva"), "S")

          '
          ' Var. accessorie
          '
          .Item("backcolor_xx_idcoll") = -1
          ' Row colours start at -1 and xx_idcoll empty, so a new row counts as unlinked for
          ' Nufe_VerificaPrezzoTotale.
          .Item("backcolor_mm_riga") = -1
          .Item("backcolor_mm_prztot") = -1
          .Item("xx_idcoll") = ""
          '
          .Item("xx_conto") = dtrSelOrd("xx_conto")
          .Item("xx_tipobf") = dtrSelOrd("xx_tipobf")
          '
        End With
      Next
      '
      Return True
      '
    Catch ex As Exception
      Call CLN__STD.GestErr(ex, Me, "")
    Finally
      ' Finally runs on both success and error, so the temporary tables are always released.
      dttRisMovmt.Clear()
      dttRisMovmt.Dispose()
      dttRisDocmt.Clear()
      dttRisDocmt.Dispose()
    End Try
  End Function
  '
#End Region
  '
#Region "Calcolo IVA corpo & TOT documento"
  ''' <summary>
  ''' DATIIVA is rebuilt from scratch: MOVMAG is grouped by mm_codiva with mm_prztot summed, and
  ''' each group gives one row with its taxable amount and its VAT at xx_aliq percent.
  ''' </summary>
  Public Overridable Function Nufe_CalcolaIvaCorpo() As Boolean

    Dim rowIVA As DataRow
    '
    Dim clGroupBy As New CLEGROUPBY
    Dim tblDatiIva As New DataTable
    '
    Try
      '
      ' pulizia vecchio conteggio
      Call dsSharedNufe.Tables("DATIIVA").Clear()
      ' AcceptChanges after Clear leaves the table empty with no pending deletions before the new
      ' rows are added.
      Call dsSharedNufe.Tables("DATIIVA").AcceptChanges()
      '
      Call clGroupBy.NTSGroupBy(dsSharedNufe.Tables("MOVMAG"),
                                tblDatiIva,
                                "SUM(mm_prztot) as xx_imponib, mm_codiva, xx_aliq",
                                "",
                                "mm_codiva")
      '
      For Each dtrIva As DataRow In tblDatiIva.Rows
        rowIVA = dsSharedNufe.Tables("DATIIVA").Rows.Add
        rowIVA("tm_codiva") = CLN__STD.NTSCInt(dtrIva("mm_codiva"))
        ' Both amounts are rounded to the number of decimals given by oCldBoll.TrovaNdec(0).
        rowIVA("tm_imponib") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(dtrIva("xx_imponib")), oCldBoll.TrovaNdec(0))
        ' For example, a taxable amount of 200 with xx_aliq 22 gives 200 * 22 / 100 = 44, which is
        ' then rounded.
        rowIVA("tm_iva") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(dtrIva("xx_imponib")) * CLN__STD.NTSCDec(dtrIva("xx_aliq")) / 100, oCldBoll.TrovaNdec(0))
      Next
      '
      Return True
      '
    Catch ex As Exception
      Call CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function
#End Region

  ''' <summary>
  ''' The checks run in a fixed order. First come the blocking checks on FE rows not linked to an
  ''' order row; each failure shows MSG_INFO and returns False. Then come the cost-centre warning,
  ''' the general confirmation and, unless bConsMultiEvasRigheOrdNote is set, the check for order
  ''' rows repeated in MOVMAG. True is returned only when every test passes and every question is
  ''' answered affirmatively.
  ''' </summary>
  Public Overridable Function Nufe_TestPreImportazioneRighe() As Boolean
    Dim rows() As DataRow = Nothing
    '
    Dim MsgEv As NTSEventArgs = Nothing
    Dim clGroupBy As New CLEGROUPBY
    Dim dtb As New DataTable
    '
    Try
      '
      ' articolo non specificato per la collegata
      '
      rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and (xx_fecodart = '' or xx_fecodart is null or xx_fecodiva = 0 or xx_fecontrop = 0)")
      ' An FE row without a link is imported as a new row, so it must carry its own article, VAT
      ' code and counter-account.
      If rows.Length > 0 Then
        Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132162926242473347, "Attenzione! Sulle righe della fattura elettronica non collegate" & vbCrLf &
                                                                                             "a una riga d'ordine devono essere specificati codice articolo," & vbCrLf &
                                                                                             "codice IVA e contropartita. Impossibile proseguire.")))
        Return False
      End If
      '
      ' Consistenza Fase Articolo
      '
      rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and xx_fecodart <> '' and xx_fegesfasi <> 'N' and xx_fefase = 0")
      ' Only the first offending row's article is named in the message, even when several rows
      ' fail.
      If rows.Length > 0 Then
        '
        Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132163066747750597, "Per l'articolo |" & CLN__STD.NTSCStr(rows(0)("xx_fecodart")) & "| occorre indicare la fase. Impossibile proseguire.")))
        '
        Return False
        '
      End If
      '
      ' Consistenza Lotto Articolo
      '
      rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and xx_fecodart <> '' and xx_fegeslotti <> 'N' and xx_felotto = 0")
      ' Lot, job and location follow the same pattern as the phase: each is required only when the
      ' article's matching management flag is not 'N'.
      If rows.Length > 0 Then
        '
        Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132163065994989067, "Per l'articolo |" & CLN__STD.NTSCStr(rows(0)("xx_fecodart")) & "| occorre indicare il lotto. Impossibile proseguire.")))
        '
        Return False
        '
      End If
      '
      ' Consistenza Commessa Articolo
      '
      rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and xx_fecodart <> '' and xx_fegescomm <> 'N' and xx_fecomm = 0")
      If rows.Length > 0 Then
        '
        Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132173329269607804, "Per l'articolo |" & CLN__STD.NTSCStr(rows(0)("xx_fecodart")) & "| occorre indicare la commessa. Impossibile proseguire.")))
        '
        Return False
        '
      End If
      '
      ' Consistenza Commessa Ubicazione
      '
      rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and xx_fecodart <> '' and xx_fegesubic <> 'N' and (xx_feubic = '' or xx_feubic is null)")
      If rows.Length > 0 Then
        '
        Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132173329283145112, "Per l'articolo |" & CLN__STD.NTSCStr(rows(0)("xx_fecodart")) & "| occorre indicare l'ubicazione. Impossibile proseguire.")))
        '
        Return False
        '
      End If
      '
      ' Consistenza articolo di riferimento dei ddt in associazione all'ordine (se FE differita e associazione a più ddt)
      '
      If CLN__STD.NTSCStr(dtrNufeFt("xx_differito")) = "S" AndAlso dsSharedNufe.Tables.Contains("FEDATIDDT") Then
        '
        If strCodartRiferimDdt_FE.Trim = "" Then
          '
          Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132405916752320641, "Non è stato specificato l'articolo con cui riportare i riferimenti dei ddt della fattura elettronica selezionata. Impossibile proseguire.")))
          '
          Return False
          '
        End If
        '
        If Not oCldBoll.ValCodiceDb(strCodartRiferimDdt_FE,
                                    strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
          '
          Call Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132405916231753476, "L'articolo |" & strCodartRiferimDdt_FE & "| (da usare per riportare i riferimenti dei ddt della fattura elettronica selezionata) non esiste in anagrafica. Impossibile proseguire.")))
          '
          Return False
          '
        End If
        '
      End If
      '
      ' Consistenza CENTRI CA (in base alla causale associata alla fattura elettronica impostata)
      '
      Call oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0)("et_causale")),
                                strDittaCorrente, "TABCAUM", "N", "", dtb, "", "", "")
      ' The movement reason from dttET is looked up in TABCAUM. A tb_testci other than a single
      ' space means the reason requires cost-centre testing; missing centres on unlinked rows only
      ' raise a question, and answering NO stops the import.
      If dtb.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(dtb.Rows(0)("tb_testci")) <> " " Then
        '
        rows = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feidcoll = '' and xx_fecodcena = 0")
        If rows.Length > 0 Then
          '
          MsgEv = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132515454197971491, "Attenzione! La causale di magazzino impostata (|" & CLN__STD.NTSCInt(dttET.Rows(0)("et_causale")) & "|) prevede il test di CA." & vbCrLf &
                                                                               "Su alcune righe della fattura elettronica non collegate a una riga d'ordine non è impostato il centro di CA." & vbCrLf &
                                                                               "Proseguire ugualmente?"))
          Call Me.ThrowRemoteEvent(MsgEv)
          '
          If MsgEv.RetValue = "NO" Then
            Return False
          End If
        End If
      End If
      '
      MsgEv = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132162936013959264, "Attenzione! Confermando, verranno riportate nel corpo del nuovo" & vbCrLf &
                                                                           "documento da creare TUTTE le righe presenti nella griglia destra" & vbCrLf &
                                                                           "(anche se non collegate a una riga di fattura elettronica!!) e tutte " & vbCrLf &
                                                                           "le righe di fattura elettronica SCOLLEGATE da una riga d'ordine." & vbCrLf &
                                                                           vbCrLf &
                                                                           "Inoltre eventuali modifiche apportate a " & If(Not bDocEmesso, "codice articolo, fase, " & vbCrLf & "codice IVA, contropartita", "codice IVA e contropartita") & " della griglia fattura elettronica " & vbCrLf & "verranno memorizzate negli archivi della FE." &
                                                                           If(bDocEmesso, vbCrLf & "Inoltre, i riferimenti interni della FE (tipo, anno, serie, numero) verranno impostati pari a quelli" & vbCrLf & "del documento di magazzino che si sta creando.", "") & vbCrLf &
                                                                           "Proseguire?"))
      ' This confirmation lists everything the import will write, including which FE fields get
      ' stored back, which depends on bDocEmesso; answering NO stops the import.
      Call Me.ThrowRemoteEvent(MsgEv)
      If MsgEv.RetValue = "NO" Then
        Return False
      End If
      '
      If Not bConsMultiEvasRigheOrdNote Then
        'Nuova test per messaggiare più righe con prezzo diverso senza note
        Call clGroupBy.NTSGroupBy(dsSharedNufe.Tables("MOVMAG"),
                                  dtb,
                                  "count(mm_riga) as xx_count, min(mm_prezzo) as xx_prz1, max(mm_prezzo) as xx_prz2",
                                  "",
                                  "mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga")
        ' MOVMAG is grouped on the five order-reference fields. Two rows of the same order row
        ' priced 10.00 and 10.00 can be merged after confirmation. If they are priced 10.00 and
        ' 12.00, min and max differ and the import is blocked.
        If dtb.Select("xx_count > 1").Length > 0 Then
          If dtb.Select("xx_count > 1 and xx_prz1 <> xx_prz2").Length > 0 Then
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133570558663006259, "Non è possibile evadere la stessa riga d'ordine più volte nello stesso documento," & vbCrLf &
                                                                                       "ma non è possibile raggrupparle in quanto, a parità di riga d'ordine, sono" & vbCrLf &
                                                                                       "stati indicati prezzi differenti." & vbCrLf &
                                                                                       "Impossibile proseguire.")))
            Return False
          End If
          MsgEv = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132164736868012869, "Non è possibile evadere la stessa riga d'ordine più volte nello stesso documento." & vbCrLf &
                                                                               "Le righe d'ordine presenti più volte verranno raggruppate in un'unica riga." & vbCrLf &
                                                                               "Proseguire?"))
          Call Me.ThrowRemoteEvent(MsgEv)
          If MsgEv.RetValue = "NO" Then
            Return False
          End If
        End If
      End If
      ' This point is reached only after every check has passed and every question has been
      ' answered yes.
      Return True
      '
    Catch ex As Exception
      Call CLN__STD.GestErr(ex, Me, "")
    Finally
      ' dtb held both the TABCAUM lookup and the grouping result; it is released here on every
      ' path.
      dtb.Clear()
      dtb.Dispose()
    End Try
  End Function

End Class
