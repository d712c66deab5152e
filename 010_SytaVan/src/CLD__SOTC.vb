' Reads and writes account registry rows of type 'S' (anagra) and the chart-of-accounts entries
' (anagpc) they can be bound to through an_pcconto, together with linked rows in analink, anacent,
' anacent2, anatric, anptric, tabcovp and tabcovg. Read methods build SQL text, run it through
' OpenRecordset and hand back a DataSet or DataTable. Write methods open a connection with ApriDB,
' start a transaction with ApriTrans, run every statement on that connection with Execute, then
' commit with ChiudiTrans and close. On any exception they roll back through AnnullaTrans when
' IsInTrans is set, close the connection, and rethrow an NTSException built by GestError with the
' last SQL text. SaveDataPDC pushes a chart entry to every company's anagra row bound to it, and
' DeleteDataPDC unbinds or removes those rows company by company.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports System.Reflection

''' <summary>
''' All database work goes through members inherited from CLD__BASE: OpenRecordset, Execute, ApriDB,
''' the transaction helpers and the SQL literal helpers such as CStrSQL.
''' </summary>
Public Class CLD__SOTC
  Inherits CLD__BASE

  ''' <summary>
  ''' Loads every type-S registry row of one company into a table named "ANAGRA", ordered by account
  ''' number, after first purging that company's rows with account 0.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
    Dim ssql As String = ""

    Try
      ' Rows with an_conto = 0 are deleted before the select, so the returned set never contains
      ' an account numbered zero.
      ssql = "DELETE FROM anagra WHERE codditt = " & CStrSQL(strDitta) _
           & " AND an_tipo = 'S'" _
           & " AND an_conto = 0"
      Execute(ssql)

      ' The xx_ columns are constant literals, so their types come from the literals: the ''
      ' columns are strings and xx_codcovp is numeric. SaveDataPDC later writes an integer
      ' counterpart code into xx_codcovp and reads it back with NTSCInt.
      ssql = "SELECT anagra.*, '' as xx_codmast, '' as xx_voceirap, '' as xx_controp," _
          & " '' as xx_funzion,  '' as xx_pcconto, '' as xx_valuta, '' as xx_codvfde, 0 as xx_codcovp, '' as xx_codcovpdescr FROM anagra" _
           & " WHERE an_tipo = 'S'" _
           & " AND codditt = " & CStrSQL(strDitta) _
           & " ORDER BY an_conto"
      dsOut = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, "ANAGRA")

      ' Marks every loaded row unchanged. SaveData and SaveDataPDC insert a row whose RowState is
      ' Added, so loaded rows must not carry that state or they would be inserted a second time.
      dsOut.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns True when at least one journal row in prinot for this company uses the account, False
  ''' when none does.
  ''' </summary>
  Public Overridable Function ContoMovimentato(ByVal strDitta As String, ByVal lConto As Int32) As Boolean
    Dim ssql As String = ""
    Dim dtTmp As New DataTable

    Try
      ' TOP 1 is enough because only the existence of a row matters, not how many there are.
      ssql = "SELECT top 1 * FROM prinot" _
            & " WHERE codditt = " & CStrSQL(strDitta) _
            & " AND pn_conto = " & lConto.ToString
      dtTmp = OpenRecordset(ssql)

      If dtTmp.Rows.Count = 0 Then
        Return False
      End If

      dtTmp.Clear()
      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns True when account lConto is still free in chart strPdc. There is no company filter, so
  ''' an account used by any company sharing the chart counts as taken.
  ''' </summary>
  Public Overridable Function ValidaNuovoContoAnagra(ByVal strPdc As String, ByVal lConto As Int32) As Boolean
    Dim ssql As String = ""
    Dim dtTmp As New DataTable

    Try
      ssql = "SELECT top 1 an_conto FROM anagra" _
           & " WHERE an_conto = " & lConto.ToString _
           & " AND an_tipo = 'S'" _
           & " AND an_codpcon = " & CStrSQL(strPdc)
      dtTmp = OpenRecordset(ssql)

      If dtTmp.Rows.Count > 0 Then
        dtTmp.Clear()
        Return False
      End If

      dtTmp.Clear()
      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Saves one registry row in a single transaction: INSERT or UPDATE on anagra, then removal of
  ''' linked analink and anacent rows when an_flci is blank.
  ''' </summary>
  Public Overridable Function SaveData(ByRef dtrIn As DataRow, ByVal bNuovoContoProposto As Boolean, ByVal strOpz_2 As String) As Boolean
    Dim ssql As String = ""
    Dim dbConn As DbConnection = Nothing

    Try
      'apro la connessione
      dbConn = ApriDB()
      'apro la transazione
      ApriTrans(dbConn)

      'Anagrafica
      If (NTSCInt(dtrIn("an_pcconto")) = 0) Then
        ' The operator name and timestamp are stamped only on rows not bound to a chart account
        ' (an_pcconto = 0). SaveDataPDC stamps bound rows itself and copies the values from
        ' anagpc.
        dtrIn("an_opnome") = oApp.User.Nome
        dtrIn("an_ultagg") = Date.Now
      End If

      'Insert
      If dtrIn.RowState = DataRowState.Added And NTSCInt(dtrIn("an_pcconto")) = 0 Then
        ' An insert needs both the Added state and an_pcconto = 0. An Added row bound to a chart
        ' account takes the UPDATE branch, keyed on codditt and an_conto. If no matching anagra
        ' row exists, that UPDATE changes nothing.
        ssql = "INSERT INTO anagra " & GetQueryInsertField(dtrIn.Table, "an_") & " VALUES " _
             & GetQueryInsertValue(dtrIn.Table, dtrIn, "an_")
        Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
        'Update
      Else
        ' Updates by company and account number, the key also used by DeleteData.
        ssql = "UPDATE anagra SET " _
             & GetQueryUpdate(dtrIn.Table, dtrIn, "an_") _
             & " WHERE codditt = " & CStrSQL(dtrIn("codditt").ToString) _
             & " AND an_conto = " & NTSCInt(dtrIn("an_conto")).ToString
        Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
      End If

      'CLIENTI/FORNITORI/BANCHE/ALTRO
      If NTSCStr(dtrIn("an_flci")).Trim = "" Then
        'Elimino aziende associate
        ssql = "DELETE FROM analink WHERE codditt = " & CStrSQL(dtrIn("codditt").ToString)
        ssql = ssql & " AND anl_anconto = " & NTSCInt(dtrIn("an_conto")).ToString
        ' This block runs only when an_flci is empty or whitespace. The account's analink rows
        ' here and its anacent rows next are deleted in the same transaction as the anagra write,
        ' so a later failure rolls all of them back together.
        Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

        'Elimino centri collegati
        ssql = "DELETE FROM anacent WHERE codditt = " & CStrSQL(dtrIn("codditt").ToString)
        ssql = ssql & " AND anc_conto = " & NTSCInt(dtrIn("an_conto")).ToString
        Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
      End If

      'Chiudo la transazione
      ChiudiTrans()

      'Chiudo la connessione
      dbConn.Close()

      ' Called only after commit and close. If either step throws, the row keeps its pending state
      ' and a retry takes the same insert or update branch.
      dtrIn.AcceptChanges()

      Return True
    Catch ex As Exception
      ' IsInTrans is false when ApriDB or ApriTrans itself failed, so rollback is attempted only
      ' for a transaction that actually began.
      If IsInTrans Then AnnullaTrans()
      If dbConn IsNot Nothing Then dbConn.Close()
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Saves a chart entry (anagpc), keeps its counterpart code in tabcovg and tabcovp in step, and
  ''' propagates the entry to the bound anagra rows of every company using the chart. strErr returns
  ''' a warning while the save still succeeds.
  ''' </summary>
  Public Overridable Function SaveDataPDC(ByRef dtrIn As DataRow, ByVal lCovpOld As Int32, ByVal bCreaCovp As Boolean, ByVal bNuovoContoProposto As Boolean, ByRef strErr As String) As Boolean
    Dim ssql As String = ""
    Dim dbConn As DbConnection = Nothing
    Dim nRecord As Integer = 0
    Dim nControllo As Integer = 0

    Dim cssort As String = ""
    Dim nCodcovg As Integer = 0
    Dim dtTMP As New DataTable

    Dim nCodcovp As Int32 = 0
    Dim dt As New DataTable

    Try
      strErr = ""
      dbConn = ApriDB()
      'apro la transazione
      ApriTrans(dbConn)
      'Elimino la vecchia contropartita
      If lCovpOld <> 0 Then
        ' Removes the counterpart row the account pointed to before the edit. It is matched by
        ' code, chart and the account stored in tb_concove, so the same code pointing at another
        ' account is left alone.
        ssql = "DELETE FROM tabcovp" _
             & " WHERE tb_codcovp = " & lCovpOld _
             & " AND tb_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
             & " AND tb_concove = " & dtrIn("an_pcconto").ToString
        nControllo = Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
      End If

      If NTSCInt(dtrIn("xx_codcovp").ToString) <> 0 Then
        ' Also removes the row for the code now on the record when it points at this account. The
        ' UPDATE below then finds only a same-code row of this chart that points at a different
        ' account, or nothing, in which case the INSERT recreates it.
        ssql = "DELETE FROM tabcovp" _
             & " WHERE tb_codcovp = " & NTSCInt(dtrIn("xx_codcovp").ToString).ToString _
             & " AND tb_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
             & " AND tb_concove = " & dtrIn("an_pcconto").ToString
        nControllo = Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
      End If

      If bCreaCovp Then

        If NTSCInt(dtrIn("xx_codcovp").ToString) = 0 Then
          nCodcovp = 5001
          ' A new counterpart code is the highest tabcovg code plus one, raised to at least 5001.
          ' For example, a max of 4200 gives 4201, which becomes 5001, and a max of 6000 gives
          ' 6001.
          ssql = "SELECT max(tb_codcovg) as PROG FROM tabcovg"
          dtTMP = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
          ' MAX over an empty table still returns one row, so this branch is rarely taken.
          ' Whatever NTSCInt makes of the null value, the clamp below lifts any result under 5001
          ' to 5001.
          If dtTMP.Rows.Count = 0 Then
            nCodcovp = 5001
          Else
            nCodcovp = NTSCInt(dtTMP.Rows(0).Item("PROG")) + 1
            If nCodcovp < 5001 Then
              nCodcovp = 5001
            End If
          End If
          dtTMP.Clear()
          dtTMP.Dispose()

          ' Codes stop at 9999. A max of 9999 yields 10000, so no tabcovg row is written and the
          ' code falls back to 0.
          If nCodcovp <= 9999 Then
            'Aggiorno la tabella tabcovg
            ssql = "INSERT INTO tabcovg (tb_codcovg, tb_descovg)" _
                 & " VALUES (" & nCodcovp & "," _
                 & " " & CStrSQL(dtrIn("an_descr1").ToString) & ")"
            Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
          Else
            'se non ho reperito il progressivo alla chiusura della connesione l'annullo. 
            nCodcovp = 0
            ' The method carries on and returns True. The chart entry is still saved, only without
            ' a counterpart, and the caller has to check strErr to find out.
            strErr = oApp.Tr(Me, 128544694433623894, "Attenzione: non è stato possibile creare la contropartita: è già stato raggiunto il numero più alto di contropartita utilizzabile (9999)")
          End If
        Else
          nCodcovp = NTSCInt(dtrIn("xx_codcovp").ToString)
        End If
      Else
        nCodcovp = NTSCInt(dtrIn("xx_codcovp").ToString)
      End If


      ' Reached with a non-zero code when one was just created or xx_codcovp already held one. In
      ' that case the group description follows an_descr1.
      If nCodcovp <> 0 Then
        'Aggiorno la tabella tabcovg
        ssql = "UPDATE tabcovg SET tb_descovg = " & CStrSQL(dtrIn("an_descr1").ToString) _
             & " WHERE tb_codcovg = " & nCodcovp.ToString
        nControllo = Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

        'Aggiorno la tabella tabcovp
        ssql = "UPDATE tabcovp SET tb_descovp = " & CStrSQL(dtrIn("an_descr1").ToString) _
             & ", tb_concove = " & dtrIn("an_pcconto").ToString _
             & " WHERE tb_codcovp = " & nCodcovp.ToString _
             & " AND tb_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString)
        nControllo = Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

        ' nControllo holds the row count from the UPDATE. Zero means no tabcovp row with this code
        ' exists in the chart, so one is inserted with tb_concova = 0.
        If nControllo = 0 Then
          'inserisco il record di tabcovp
          ssql = "INSERT INTO tabcovp (tb_codpcon, tb_codcovp, tb_descovp, tb_concove, tb_concova) VALUES (" _
               & CStrSQL(dtrIn("an_codpcon").ToString) & ", " & nCodcovp.ToString & ", " & CStrSQL(dtrIn("an_descr1").ToString) & ", " & NTSCInt(dtrIn("an_pcconto")).ToString & ", 0)"
          nControllo = Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
        End If
      End If

      dtrIn("an_opnome") = oApp.User.Nome
      dtrIn("an_ultagg") = Date.Now

      ' Builds a one-row table shaped like ANAGPC. The row starts from the database defaults and
      ' then takes each value from the an_ column of the same name, with pc_ replaced by an_.
      GetTableStructure("ANAGPC", False, dt)
      SetTableDefaultValueFromDB("ANAGPC", dt.DataSet)
      dt.Rows.Add(dt.NewRow)
      For nRecord = 0 To dt.Columns.Count - 1
        If dt.Columns(nRecord).ColumnName <> "ts" Then
          ' dtrIn must carry an an_ column for every anagpc column except ts, which keeps its
          ' default. A missing column makes the DataRow indexer throw, and the whole transaction
          ' rolls back.
          dt.Rows(0)(dt.Columns(nRecord).ColumnName) = dtrIn(dt.Columns(nRecord).ColumnName.Replace("pc_", "an_"))
        End If
      Next

        'Pdc
        If dtrIn.RowState = DataRowState.Added Then

          'INSERT 
          ssql = "INSERT INTO anagpc " & GetQueryInsertField(dt, "pc_") & " VALUES " _
          & GetQueryInsertValue(dt, dt.Rows(0), "pc_")
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

          'Insert dell'anagrafica

          'faccio la select per controllare il valore di bis_bis dafault quando faccio la insert,
          'nel caso che questo sia 1  inizializzo il loro valore a null altrimenti lo lascio cosi come e'
          cssort = "2"
          ' Reads the DefaultRating option and falls back to "2". The value goes into an_trating
          ' of the anagra rows created below.
          cssort = GetSettingBus("BSTXIEDF", "OPZIONI", ".", "DefaultRating", "2", " ", "2")
          ' Normalisation: "1", " ", "3" and "4" pass unchanged, and anything else becomes "2".
          ' For example "7" or an empty string both end up as "2".
          Select Case cssort
            Case "1"
            Case " ", "3", "4"
            Case Else
              cssort = "2"
          End Select

          ' Creates an anagra row for every company whose tabanaz chart is this one, with an_conto
          ' and an_pcconto both set to pc_conto. The LEFT JOIN with "an_conto is null" skips
          ' companies that already have a row bound to this account, so running it again adds
          ' nothing.
          ssql = "INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_descr2, an_indir, an_cap, an_citta, an_prov, an_codfis, an_pariva," _
          & " an_controp, an_alleg, an_persf, an_partite, an_telef, an_faxtlx, an_contatt, an_ultagg, an_zona, an_categ, an_codese, an_codpag," _
          & " an_scont1, an_scont2, an_agente, an_banc1, an_banc2, an_abi, an_cab, an_rifriba, an_spinc, an_bolli, an_numdic, an_datdic," _
          & " an_listino, an_vuoti, an_valuta, an_claprov, an_clascon, an_note, an_porto, an_vett, an_fatt, an_fido, an_destin, an_scaden," _
          & " an_dtaper, an_dummy, an_stato, an_agente2, an_kpccee2, an_kpccee, an_flci, an_unmis, an_accperi, an_codmast, an_note2," _
          & " an_blocco, an_gcons, an_email, an_website, an_rifricd, an_rifrica, an_usaem, an_codling, an_rating, an_codbanc, an_agcontrop," _
          & " an_privacy, an_codntra, an_status, an_codcana, an_codtpbf, an_perfatt, an_contfatt, an_codnscol, an_mesees1, an_mesees2," _
          & " an_giofiss, an_destpag, an_vett2, an_numdicp, an_datdicp, an_scaddic, an_maxdic, an_opnome, an_gescon, an_perescon, an_webuid," _
          & " an_webpwd, an_codanag, an_codpcon, an_pcconto, an_persfg, an_profes, an_condom, an_tpsogiva, an_codcomu, an_destcorr, an_destsedel," _
          & " an_destdomf, an_destresan, an_siglaric, an_cognome, an_nome, an_codcomn, an_nazion1, an_nazion2, an_cell, an_titolo, an_statofed," _
          & " an_funzion, an_sesso, an_datnasc, an_citnasc, an_pronasc, an_stanasc, an_codfisest, an_codrtac, an_tipacq, an_cksegno, an_conprof," _
          & " an_totcron, an_contrsemp, an_manrip, an_percman, an_colbil, an_voceirap, an_varirap, an_pervari, an_cosvend, an_indiidd, an_azcom," _
          & " an_ricmimp, an_ricmpro, an_stseimp, an_stsepro, an_soggresi, an_omocodice, an_estcodiso, an_estpariva, an_sosppr, an_intragr," _
          & " an_indirap, an_indiiddsit, an_datini, an_datfin, an_opzgest, an_libstr1, an_libint1, an_trating)" _
          & " SELECT tabanaz.codditt, pc_conto, pc_tipo, pc_descr1, pc_descr2, NULL, NULL, NULL, NULL, NULL, NULL," _
          & " pc_controp, 'N', 'N', pc_partite, NULL, NULL, NULL, pc_ultagg, 0, 0, 0, 0, 0, 0," _
          & " 0, NULL, NULL, 0, 0, NULL, 'N', 'N', NULL, NULL, 0, 'N', 0, 0, 0, pc_note, " _
          & " NULL, 0, 'R', 0, 0, pc_scaden, pc_dtaper, NULL, NULL, 0, pc_kpccee2, pc_kpccee," _
          & " pc_flci, NULL, pc_accperi, pc_codmast, pc_note2, 'N', 8, NULL, NULL, pc_rifricd, pc_rifrica," _
          & " 'N', 0, NULL, 0, 0, ' ', 0, 'A', 0, 0, ' ', 0, NULL, 0, 0, 0, 0, 0, NULL, NULL, NULL, 0, pc_opnome," _
          & " 'N', 0, NULL, NULL, 0, pc_codpcon, pc_conto, 'F', 'N', 'N', 'N', NULL, 0, 0, 0, 0, NULL, NULL, NULL," _
          & " NULL, NULL, NULL, NULL, NULL, NULL, pc_funzion, 'M', NULL, NULL, NULL, NULL, NULL, 0," _
          & " pc_tipacq, pc_cksegno, pc_conprof, pc_totcron, pc_contrsemp," _
          & " pc_manrip, pc_percman, pc_colbil, pc_voceirap, pc_varirap, pc_pervari, pc_cosvend, pc_indiidd, pc_azcom, pc_ricmimp," _
          & " pc_ricmpro, pc_stseimp, pc_stsepro, 'S', 'N', NULL, NULL, pc_sosppr, pc_intragr, pc_indirap, pc_indiiddsit," _
          & " pc_datini, pc_datfin, pc_opzgest, NULL, 0, " & CStrSQL(cssort) & _
          " FROM (anagpc INNER JOIN tabanaz ON anagpc.pc_codpcon = tabanaz.tb_azcodpcon)" _
          & " LEFT JOIN anagra ON anagra.an_codpcon = anagpc.pc_codpcon" _
          & " AND anagra.an_pcconto = anagpc.pc_conto" _
          & " AND anagra.codditt = tabanaz.codditt" _
          & " WHERE pc_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
          & " AND pc_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString _
          & " AND an_conto is null"
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

        Else 'if added

          ' Unless an_fldespdc is "S", the two description columns are dropped from the table, so
          ' GetQueryUpdate leaves pc_descr1 and pc_descr2 in anagpc as they are.
          Dim strCancellaFieldModificati As String = NTSCStr(dtrIn("an_fldespdc")).ToUpper
          If strCancellaFieldModificati <> "S" Then
            dt.Columns.Remove("pc_descr1")
            dt.Columns.Remove("pc_descr2")
          End If
          ' The anagpc row is keyed on chart code and account number, both taken from the an_ side
          ' of the input row.
          ssql = "UPDATE anagpc SET " & GetQueryUpdate(dt, dt.Rows(0), "pc_") _
          & " WHERE pc_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
          & " AND pc_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

          'Update dell'anagrafica

          'contropartita completa, senza descrizioni 1 e 2
          ssql = "UPDATE anagra SET an_controp = pc_controp, an_partite = pc_partite, an_scaden = pc_scaden" _
               & ", an_opnome = pc_opnome, an_ultagg = pc_ultagg, an_flci = pc_flci, an_accperi = pc_accperi" _
               & ", an_note = pc_note, an_note2 = pc_note2, an_kpccee = pc_kpccee, an_kpccee2 = pc_kpccee2" _
               & ", an_rifricd = pc_rifricd, an_rifrica = pc_rifrica, an_funzion = pc_funzion, an_tipacq = pc_tipacq" _
               & ", an_cksegno = pc_cksegno, an_conprof = pc_conprof, an_totcron = pc_totcron" _
               & ", an_contrsemp = pc_contrsemp, an_manrip = pc_manrip, an_percman = pc_percman, an_colbil = pc_colbil" _
               & ", an_voceirap = pc_voceirap, an_varirap = pc_varirap, an_pervari = pc_pervari, an_cosvend = pc_cosvend" _
               & ", an_indiidd = pc_indiidd, an_azcom = 0, an_ricmimp = pc_ricmimp" _
               & ", an_ricmpro = pc_ricmpro, an_stseimp = pc_stseimp, an_stsepro = pc_stsepro" _
               & ", an_sosppr = pc_sosppr, an_intragr = pc_intragr, an_indirap = pc_indirap, an_indiiddsit = pc_indiiddsit" _
               & ", an_datini = pc_datini, an_datfin = pc_datfin, an_opzgest = pc_opzgest, an_libstr1 = NULL, an_libint1 = 0" _
               & " FROM anagra INNER JOIN anagpc ON anagra.an_codpcon = anagpc.pc_codpcon" _
               & " AND anagra.an_pcconto = anagpc.pc_conto" _
               & " WHERE pc_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
               & " AND pc_conto <> 0 AND pc_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString
          ' Copies the saved chart fields onto every anagra row bound to this account, in all
          ' companies, since there is no codditt filter. pc_conto <> 0 keeps unbound rows
          ' (an_pcconto = 0) out. UPDATE ... FROM with a join is SQL Server syntax.
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

          'descrizioni 1 e 2
          ssql = "UPDATE anagra SET an_descr1 = pc_descr1, an_descr2 = pc_descr2" _
               & " FROM anagra INNER JOIN anagpc ON anagra.an_codpcon = anagpc.pc_codpcon" _
               & " AND anagra.an_pcconto = anagpc.pc_conto" _
               & " WHERE pc_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
               & " AND pc_conto <> 0 AND pc_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString _
               & " AND an_fldespdc = 'S'"
          ' Descriptions are copied only into anagra rows whose own an_fldespdc is 'S'. Other
          ' companies keep their local descriptions.
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

        End If

      'Chiudo la transazione
      ChiudiTrans()

      'Chiudo la connessione
      dbConn.Close()

      'se il pdc è stato creato con la contropartita
      If nCodcovp <> 0 Then
        ' Reflects the committed code back into the input row, so the next save finds it in
        ' xx_codcovp and deletes or updates that code.
        dtrIn("xx_codcovp") = nCodcovp
        dtrIn("xx_codcovpdescr") = dtrIn("an_descr1").ToString
      Else
        ' Every path that leaves nCodcovp at 0 started from a zero xx_codcovp, so only the
        ' description needs clearing here.
        dtrIn("xx_codcovpdescr") = ""
      End If
      ' Accepting changes turns an Added row into an unchanged one, so a second save of the same
      ' row takes the update branch instead of inserting anagpc again.
      dtrIn.AcceptChanges()

      'se ho creato una nuova contropartita devo fare questo giro per sbiancare le righe dell'altra pdc che erano presenti
      'con la nuova contropartita creata nella stessa form di un'altra pdc.
      If nCodcovp <> 0 Then
        ' The counterpart row now points at this account only. Other rows in the same table that
        ' show the same code are reset, for example a row for account 205 showing code 5001 after
        ' 5001 was given to account 101. AcceptChanges keeps those resets from being saved as
        ' edits.
        For Each rrDef As DataRow In dtrIn.Table.Select("xx_codcovp = " & nCodcovp.ToString & " AND an_pcconto <> " & dtrIn("an_pcconto").ToString)
          rrDef("xx_codcovp") = 0
          rrDef("xx_codcovpdescr") = ""
          rrDef.AcceptChanges()
        Next
      End If


      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      If dbConn IsNot Nothing Then dbConn.Close()
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    Finally
      ' dtTMP may already have been disposed inside the creation branch. Clearing and disposing it
      ' again here covers the paths that never reached that point.
      dt.Clear()
      dtTMP.Clear()
      dtTMP.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Deletes one company's registry row and everything attached to it in one transaction. The
  ''' analink, anacent and anatric rows go first and the anagra row goes last.
  ''' </summary>
  Public Overridable Function DeleteData(ByVal strDitta As String, ByRef dtrIn As DataRow) As Boolean
    Dim ssql As String = ""
    Dim dbConn As DbConnection = Nothing
    Dim bHasChilds As Boolean = False

    Try
      dbConn = ApriDB()
      'apro la transazione
      ApriTrans(dbConn)

      'elimino l'anagrafica collegata
      'aziende associate
      ssql = "DELETE FROM analink WHERE codditt = " & CStrSQL(strDitta)
      ssql = ssql & " AND anl_anconto = " & NTSCInt(dtrIn("an_conto")).ToString
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'centri di costo collegati
      ssql = "DELETE FROM anacent WHERE codditt = " & CStrSQL(strDitta)
      ssql = ssql & " AND anc_conto = " & NTSCInt(dtrIn("an_conto")).ToString
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      ' anatric rows are keyed on company and ant_conto, the registry account number.
      ssql = "DELETE FROM anatric WHERE codditt = " & CStrSQL(strDitta)
      ssql = ssql & " AND ant_conto = " & NTSCInt(dtrIn("an_conto")).ToString
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'elimino l'anagrafica
      ssql = "DELETE FROM anagra WHERE codditt = " & CStrSQL(strDitta)
      ssql = ssql & " AND an_conto = " & NTSCInt(dtrIn("an_conto")).ToString
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'chiudo la transazione
      ChiudiTrans()

      'chiudo la connessione
      dbConn.Close()

      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      If dbConn IsNot Nothing Then dbConn.Close()
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Deletes a chart entry. For each company using the chart, the bound anagra rows are either
  ''' removed or unbound, and then the counterpart, cost-centre links and the anagpc row itself are
  ''' deleted, all in one transaction.
  ''' </summary>
  Public Overridable Function DeleteDataPDC(ByRef dtrIn As DataRow, ByVal lCovpOld As Int32) As Boolean
    Dim ssql As String = ""
    Dim dbConn As DbConnection = Nothing
    Dim bHasChilds As Boolean = False
    Dim dt As New DataTable

    Dim rr As DataRow

    Try
      'verifico se su qualche anagrafica è contenuto il conto
      ssql = "SELECT codditt FROM tabanaz WHERE tb_azcodpcon = " & CStrSQL(dtrIn("an_codpcon").ToString)
      ' The companies are read before the transaction opens, on the default connection. The list
      ' holds every tabanaz company whose chart matches.
      dt = OpenRecordset(ssql)

      dbConn = ApriDB()
      'apro la transazione
      ApriTrans(dbConn)

      For Each rr In dt.Rows
        ' When IsAnagDeletable returns True, the company's anagra rows bound to this account are
        ' deleted. Otherwise they are kept with an_pcconto set to 0, so they stop following the
        ' chart.
        bHasChilds = IsAnagDeletable(rr("codditt").ToString, NTSCInt(dtrIn("an_pcconto")), "")
        If bHasChilds Then
          ' anatric is cleared first through a join on anagra, because that join needs the anagra
          ' rows that the next statement deletes.
          ssql = "DELETE anatric FROM anatric INNER JOIN anagra ON anatric.codditt = anagra.codditt AND anatric.ant_conto = anagra.an_conto WHERE anagra.codditt = " & CStrSQL(rr("codditt").ToString) & " AND an_pcconto = " & NTSCInt(dtrIn("an_pcconto")).ToString
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

          ssql = "DELETE FROM anagra WHERE codditt = " & CStrSQL(rr("codditt").ToString) & " AND an_pcconto = " & NTSCInt(dtrIn("an_pcconto")).ToString
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
        Else
          ' GETDATE() stamps the database server time, not the client clock that Date.Now uses
          ' elsewhere in this class.
          ssql = "UPDATE anagra SET an_pcconto = 0, an_ultagg = GETDATE() WHERE codditt = " & CStrSQL(rr("codditt").ToString) & " AND an_pcconto = " & NTSCInt(dtrIn("an_pcconto")).ToString
          Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)
        End If

      Next
      dt.Clear()
      dt.Dispose()

      ' Counterpart rows are matched on tb_codcovp against lCovpOld, within this chart only.
      ssql = "DELETE FROM tabcovp" _
               & " WHERE tb_codcovp = " & lCovpOld.ToString _
               & " AND tb_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString)
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'centri di ricavo e costo collegati
      ssql = "DELETE FROM anptric WHERE pct_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
          & " AND pct_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString
      ' Cost and revenue centre rows of the chart account are removed before the anagpc row they
      ' refer to.
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'elimino l'anagpc
      ssql = "DELETE FROM anagpc WHERE pc_codpcon = " & CStrSQL(dtrIn("an_codpcon").ToString) _
          & " AND pc_conto = " & NTSCInt(dtrIn("an_pcconto")).ToString
      Execute(ssql, CLE__APP.DBTIPO.DBAZI, dbConn)

      'chiudo la transazione
      ChiudiTrans()

      'chiudo la connessione
      dbConn.Close()

      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      If dbConn IsNot Nothing Then dbConn.Close()
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    Finally
      dt.Clear()
      dt.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Loads the company links of one registry account into "ANALINK", with the linked analytic
  ''' account's description as xxx_acconto. The LEFT JOIN keeps links whose anagca row is missing,
  ''' and their description is then null.
  ''' </summary>
  Public Overridable Function GetAnalink(ByVal strDitta As String, ByVal lConto As Int32, ByRef dsOut As DataSet) As Boolean
    Dim ssql As String = ""

    Try
      ssql = "SELECT analink.*, ac_descr1 as xxx_acconto " _
           & " FROM analink LEFT JOIN anagca ON analink.codditt = anagca.codditt" _
           & " AND analink.anl_acconto = anagca.ac_conto " _
           & " WHERE analink.codditt = " & CStrSQL(strDitta) _
           & " AND anl_anconto = " & lConto.ToString
      dsOut = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, "ANALINK")

      dsOut.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns a one-row table "ANAGCA" whose Records column counts the company's anagca rows. The
  ''' method returns True whether the count is zero or not.
  ''' </summary>
  Public Overridable Function GetAnagCA(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim ssql As String = ""

    Try
      ssql = "SELECT Count(*) As Records FROM anagca WHERE codditt = " & CStrSQL(strDitta)
      ds = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, "ANAGCA")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Loads the cost-centre rows of one company account into "ANACENT", adding descriptions for
  ''' analytic account, centre and family. The LEFT JOINs keep rows whose lookup entries are
  ''' missing.
  ''' </summary>
  Public Overridable Function GetAnacent(ByVal strDitta As String, ByVal lConto As Int32, ByRef dsOut As DataSet) As Boolean
    Dim ssql As String = ""

    Try
      ssql = "SELECT anacent.*, anagca.ac_descr1 as xx_contoca" _
           & ", tabcena.tb_descena as xx_codcena, tabcfam.tb_descfam as xx_codcfam" _
           & " FROM anacent LEFT JOIN anagca ON anacent.codditt = anagca.codditt AND anacent.anc_contoca = anagca.ac_conto" _
           & " LEFT JOIN tabcena ON anacent.codditt = tabcena.codditt AND anacent.anc_codcena = tabcena.tb_codcena" _
           & " LEFT JOIN tabcfam ON anacent.codditt = tabcfam.codditt AND anacent.anc_codcfam = tabcfam.tb_codcfam" _
           & " WHERE anacent.codditt = " & CStrSQL(strDitta) _
           & " AND anc_conto = " & lConto _
           & " ORDER BY anacent.codditt, anc_conto, anc_contoca, anc_codcena, anc_codcfam"
      dsOut = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, "ANACENT")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns True only when tabanaz holds more than one company. COUNT always yields one row, and
  ''' the row check just guards the read.
  ''' </summary>
  Public Overridable Function IsMultiDitta() As Boolean
    Dim ssql As String = ""
    Dim dt As New DataTable

    Try
      ssql = "SELECT Count(*) As Records FROM tabanaz"
      dt = OpenRecordset(ssql)
      If dt.Rows.Count > 0 Then
        If NTSCInt(dt.Rows(0)("Records")) > 1 Then Return True
      End If
      Return False
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    Finally
      dt.Clear()
      dt.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Copies one anacent2 row to every other company that shares both the source company's chart
  ''' (tb_azcodpcon) and analytic chart (tb_azcodpcca). A target company is skipped when the row
  ''' already exists there or when one of its referenced codes is missing. Returns True only if at
  ''' least one row was inserted.
  ''' </summary>
  Public Overridable Function DuplicaDitta(ByVal dtrIn As DataRow) As Boolean
    Dim i As Integer = 0
    Dim n As Integer = 0
    Dim ssql As String = ""
    Dim dt As New DataTable
    Dim dtt As New DataTable

    Try
      'Ditta selezionate
      ssql = "SELECT codditt FROM tabanaz" & _
       " WHERE codditt <> " & CStrSQL(dtrIn("codditt")) & _
       " AND tb_azcodpcon = " & CStrSQL(dtrIn("anc2_codpcon")) & _
       " AND tb_azcodpcca = " & CStrSQL(dtrIn("anc2_codpcca")) & _
       " ORDER BY codditt"
      dtt = OpenRecordset(ssql)

      ' No other company shares both charts, so there is nothing to copy.
      If dtt.Rows.Count = 0 Then Return False

      For i = 0 To dtt.Rows.Count - 1
        'Controllo se è già presente il parametro del flusso in ditte esistenti
        ssql = "SELECT anc2_codpcon FROM anacent2 WHERE codditt = " & CStrSQL(dtt.Rows(i)("codditt")) & _
               " AND anc2_codpcon = " & CStrSQL(dtrIn("anc2_codpcon")) & _
               " AND anc2_conto = " & NTSCInt(dtrIn("anc2_conto")) & _
               " AND anc2_codpcca = " & CStrSQL(dtrIn("anc2_codpcca")) & _
               " AND anc2_contoca = " & NTSCInt(dtrIn("anc2_contoca")) & _
               " AND anc2_codcena = " & NTSCInt(dtrIn("anc2_codcena")) & _
               " AND anc2_codcfam = " & CStrSQL(dtrIn("anc2_codcfam")) & _
               " AND anc2_coddivi = " & NTSCInt(dtrIn("anc2_coddivi")) & _
               " AND anc2_codstab = " & NTSCInt(dtrIn("anc2_codstab"))
        dt = OpenRecordset(ssql)

        ' An identical row, matched on every key including company, already exists, so this target
        ' company is left as it is.
        If dt.Rows.Count > 0 Then
          dt.Clear()
          dt.Dispose()
          Continue For
        End If

        dt.Clear()
        dt.Dispose()

        'Controllo la contropartita analitica
        ssql = "SELECT ac_conto FROM anagca2" & _
               " WHERE ac_codpcca = " & CStrSQL(dtrIn("anc2_codpcca")) & _
               " AND ac_conto = " & NTSCInt(dtrIn("anc2_contoca"))
        ' The analytic account is checked in anagca2 by chart and account only, with no company
        ' filter, so it gives the same answer for every target.
        dt = OpenRecordset(ssql)
        If dt.Rows.Count = 0 Then
          dt.Clear()
          dt.Dispose()
          Continue For
        End If

        dt.Clear()
        dt.Dispose()

        'Controllo eventuali altre chiavi
        'Centro di ricavo e costo
        If NTSCInt(dtrIn("anc2_codcena")) Then
          ssql = "SELECT tb_codcena FROM tabcena" & _
                 " WHERE codditt = " & CStrSQL(dtt.Rows(i)("codditt")) & _
                 " AND tb_codcena = " & NTSCInt(dtrIn("anc2_codcena"))
          dt = OpenRecordset(ssql)
          If dt.Rows.Count = 0 Then
            dt.Clear()
            dt.Dispose()
            Continue For
          End If

          dt.Clear()
          dt.Dispose()
        End If

        'Conto di mastro analitico
        If NTSCStr(dtrIn("anc2_codcfam")).Trim <> "" Then
          ssql = "SELECT tb_codcfam FROM tabcfam" & _
                 " WHERE codditt = " & CStrSQL(dtt.Rows(i)("codditt")) & _
                 " AND tb_codcfam = " & CStrSQL(dtrIn("anc2_codcfam"))
          dt = OpenRecordset(ssql)
          If dt.Rows.Count = 0 Then
            dt.Clear()
            dt.Dispose()
            Continue For
          End If

          dt.Clear()
          dt.Dispose()
        End If

        'Divisione
        If NTSCInt(dtrIn("anc2_coddivi")) Then
          ssql = "SELECT tb_coddivi FROM tabdivi" & _
                 " WHERE codditt = " & CStrSQL(dtt.Rows(i)("codditt")) & _
                 " AND tb_coddivi = " & NTSCInt(dtrIn("anc2_coddivi"))
          dt = OpenRecordset(ssql)
          If dt.Rows.Count = 0 Then
            dt.Clear()
            dt.Dispose()
            Continue For
          End If

          dt.Clear()
          dt.Dispose()
        End If

        'Stabilimento
        If NTSCInt(dtrIn("anc2_codstab")) Then
          ssql = "SELECT tb_codstab FROM tabstab" & _
                 " WHERE codditt = " & CStrSQL(dtt.Rows(i)("codditt")) & _
                 " AND tb_codstab = " & NTSCInt(dtrIn("anc2_codstab"))
          dt = OpenRecordset(ssql)
          If dt.Rows.Count = 0 Then
            dt.Clear()
            dt.Dispose()
            Continue For
          End If

          dt.Clear()
          dt.Dispose()
        End If

        With dtrIn
          ssql = "INSERT INTO anacent2 (codditt, anc2_codpcon, anc2_conto, anc2_codpcca, anc2_contoca," & _
                 " anc2_codcena, anc2_codcfam, anc2_perc, anc2_coddivi, anc2_codstab)" & _
                 " VALUES (" & CStrSQL(dtt.Rows(i)("codditt")) & "," & _
                 " " & CStrSQL(.Item("anc2_codpcon")) & "," & _
                 " " & NTSCInt(.Item("anc2_conto")) & "," & _
                 " " & CStrSQL(.Item("anc2_codpcca")) & "," & _
                 " " & NTSCInt(.Item("anc2_contoca")) & "," & _
                 " " & NTSCInt(.Item("anc2_codcena")) & "," & _
                 " " & CStrSQL(.Item("anc2_codcfam")) & "," & _
                 " " & CDblSQL(NTSCDec(.Item("anc2_perc"))) & "," & _
                 " " & NTSCInt(.Item("anc2_coddivi")) & "," & _
                 " " & NTSCInt(.Item("anc2_codstab")) & ")"
          ' The statement runs through Execute without a connection argument, outside any
          ' transaction of this class.
          Execute(ssql)
          ' Assigning the function name records success. With targets B and C, where B already has
          ' the row and C lacks the division code, nothing is inserted and the result stays False.
          DuplicaDitta = True
        End With

        dt.Clear()
        dt.Dispose()
      Next i

      Return DuplicaDitta
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    Finally
      dt.Clear()
      dt.Dispose()
      dtt.Clear()
      dtt.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Loads the anacent2 rows of one chart account for every company into "ANACENT2", ordered by
  ''' company, with lookup descriptions. The LEFT JOINs keep rows whose lookups are missing.
  ''' </summary>
  Public Overridable Function GetAnacent2(ByVal strCodpcon As String, ByVal lConto As Int32, ByRef dsOut As DataSet) As Boolean
    Dim ssql As String = ""

    Try
      ssql = "SELECT anacent2.*, anagca2.ac_descr1 as xx_contoca" & _
             ", tabcena.tb_descena as xx_codcena, tabcfam.tb_descfam as xx_codcfam" & _
             ", tabdivi.tb_desdivi as xx_coddivi, tabstab.tb_desstab as xx_codstab" & _
             " FROM anacent2" & _
             " LEFT JOIN anagca2 ON anacent2.anc2_codpcca = anagca2.ac_codpcca" & _
             " AND anacent2.anc2_contoca = anagca2.ac_conto" & _
             " LEFT JOIN tabcena ON anacent2.codditt = tabcena.codditt" & _
             " AND anacent2.anc2_codcena = tabcena.tb_codcena" & _
             " LEFT JOIN tabcfam ON anacent2.codditt = tabcfam.codditt" & _
             " AND anacent2.anc2_codcfam = tabcfam.tb_codcfam" & _
             " LEFT JOIN tabdivi ON anacent2.codditt = tabdivi.codditt" & _
             " AND anacent2.anc2_coddivi = tabdivi.tb_coddivi" & _
             " LEFT JOIN tabstab ON anacent2.codditt = tabstab.codditt" & _
             " AND anacent2.anc2_codstab = tabstab.tb_codstab" & _
             " WHERE anacent2.anc2_codpcon = " & CStrSQL(strCodpcon) & _
             " AND anacent2.anc2_conto = " & lConto & _
             " ORDER BY anacent2.codditt, anacent2.anc2_codpcon, anacent2.anc2_conto" & _
             ", anacent2.anc2_codcena, anacent2.anc2_codcfam, anacent2.anc2_coddivi, anacent2.anc2_codstab"
      dsOut = OpenRecordset(ssql, CLE__APP.DBTIPO.DBAZI, "ANACENT2")
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Fills dttTmp with the anagca2 row of the given chart and account. Returns False when there is
  ''' none, and dttTmp is still replaced with the empty result.
  ''' </summary>
  Public Overridable Function GetAnagca2(ByVal strCodpcca As String, ByVal lConto As Int32, ByRef dttTmp As DataTable) As Boolean
    Dim ssql As String = ""

    Try
      ssql = "SELECT * FROM anagca2" & _
             " WHERE ac_codpcca = " & CStrSQL(strCodpcca) & _
             " AND ac_conto = " & lConto & _
             " ORDER BY ac_codpcca, ac_conto"
      dttTmp = OpenRecordset(ssql)

      If dttTmp.Rows.Count = 0 Then Return False
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    End Try
  End Function

  Public Overridable Function RitornaProgressivo(ByVal strDitta As String, ByVal nCodmast As Int32, ByVal bGenerico As Boolean) As Integer
    Try
      ' Delegates with an empty chart code, which leaves out the an_codpcon filter.
      Return RitornaProgressivo(strDitta, nCodmast, bGenerico, "")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns the next sequence number under mastro nCodmast: the part of the highest type-S account
  ''' after the mastro digits, plus one. bGenerico drops the company filter and strPdc, when set,
  ''' restricts to one chart.
  ''' </summary>
  Public Overridable Function RitornaProgressivo(ByVal strDitta As String, ByVal nCodmast As Int32, ByVal bGenerico As Boolean, ByVal strPdc As String) As Integer
    Dim ssql As String = ""
    Dim dtTmp As New DataTable
    Dim nLen As Integer = 0

    Try
      'begin SUGGESTED FOR USERS
      Dim oRet As Object = Nothing
      Dim CustomValues As ArrayList = New ArrayList(New Object() {strDitta, nCodmast, bGenerico, strPdc})

      ' When CheckInvokeCustomFunction returns True, its result in oRet replaces the whole
      ' calculation below.
      If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), CustomValues, oRet) Then
        Return NTSCInt(oRet)
      End If
      'end SUGGESTED FOR USERS

      ssql = "SELECT MAX(an_conto) AS CONTO FROM " _
          & " anagra WHERE an_tipo = 'S' AND an_codmast = " _
          & nCodmast & IIf(bGenerico = False, " AND codditt = " _
          & CStrSQL(strDitta), "").ToString
      If strPdc <> "" Then
        ssql = ssql & " AND an_codpcon = " & CStrSQL(strPdc)
      End If
      dtTmp = OpenRecordset(ssql)

      ' With no rows, or a maximum that is not positive, numbering starts at 1.
      If If(dtTmp.Rows.Count > 0, NTSCInt(dtTmp.Rows(0)("CONTO")), 0) > 0 Then
        nLen = NTSCStr(dtTmp.Rows(0)("CONTO")).Length - NTSCStr(nCodmast).Length
        ' The suffix is the maximum with the mastro's digits cut off. For example, with mastro 12
        ' and a maximum of 12999, the suffix "999" is all nines, so the count wraps to 1.
        If NTSCStr(dtTmp.Rows(0)("CONTO")).Substring(NTSCStr(nCodmast).Length) = "".PadLeft(nLen, "9"c) Then
          Return 1
        Else
          ' For example, with mastro 12 and a maximum of 12045, the suffix "045" gives 45, so 46
          ' is returned. Only the suffix comes back, not the full account number.
          Return NTSCInt(NTSCStr(dtTmp.Rows(0)("CONTO")).Substring(NTSCStr(nCodmast).Length)) + 1
        End If
      Else
        Return 1
      End If

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, ssql, oApp.InfoError))
    Finally
      dtTmp.Clear()
      dtTmp.Dispose()
    End Try
  End Function

End Class
