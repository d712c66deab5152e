' Reads and removes a bank code's conditions (condban) and rate rows (tassi) for one company, and
' checks beforehand whether that bank code is still referenced by accounts, documents, orders, due
' dates, journal entries, fee notes, F24 forms or GPV orders. Every method builds its SQL text
' directly, quoting company strings with CStrSQL and dates with CDataSQL and inlining bank and
' causale codes as numbers, then runs it through the inherited OpenRecordset or Execute against
' the DBAZI database. CancellaTassiCondbanc does no reference check of its own, so a caller that
' wants the guard must run TestPreCancella first and delete only when it returns True. Every
' failure is passed through GestError together with the SQL being run and rethrown as
' NTSException, so no method ever reports an error by returning False.
Imports SytaVan.CLN__STD
Imports System.Data.Common


''' <summary>
''' Relies on CLD__BASE for OpenRecordset, Execute, GestError and oApp, which every method here
''' uses.
''' </summary>
Public Class CLDVEBANC
  Inherits CLD__BASE

  '/// <summary>
  '/// Carica Condizioni di Bancabile
  '/// </summary>
  '/// <param name="ds">Condban da aprire</param>
  Public Overridable Function GetCondBan(ByVal strDitta As String, ByVal lCodBanc As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      ' The LEFT JOINs keep each condition row even when no bank or causale description row
      ' matches; xx_desbanc or xx_descauc then comes back null. The bank join matches on both
      ' company and code, while the causale join matches on the code alone.
      strSQL = "SELECT condban.*, tb_descauc as xx_descauc, tb_desbanc as xx_desbanc" & _
                " FROM (condban LEFT JOIN tabbanc ON condban.codditt = tabbanc.codditt AND condban.cb_codbanc = tabbanc.tb_codbanc) LEFT JOIN tabcauc ON condban.cb_causale = tabcauc.tb_codcauc" & _
                " WHERE condban.codditt = " + CStrSQL(strDitta) + " AND cb_codbanc = " + CStr(lCodBanc) + " ORDER BY cb_codbanc, cb_causale"

      ' The resulting DataSet replaces whatever the caller passed in ds, and its table is named
      ' CONDBAN.
      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "CONDBAN")

      ' True comes back even when no row matched, so callers must test the row count of ds rather
      ' than the return value.
      Return True

    Catch EX As Exception
      ' GestError receives the exception, this object and the SQL being run, so the rethrown
      ' NTSException carries the failing statement.
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  '/// <summary>
  '/// Carica i record condbanc in base alla Ditta, Codice Banca Interno e Causale
  '/// </summary>
  '/// <param name="ds">Condban da aprire</param>
  Public Overridable Function GetCheckCondBan(ByVal strDitta As String, ByVal lCodBanc As Integer, ByVal lCodCauc As Integer, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      ' Only the key columns are read for an exact company, bank and causale triple, so a
      ' non-empty result means that pair of bank and causale already has conditions.
      strSQL = "SELECT cb_codbanc, cb_causale" & _
                " FROM condban" & _
                " WHERE codditt = " + CStrSQL(strDitta) + " AND cb_codbanc = " + CStr(lCodBanc) + " AND cb_causale = " + CStr(lCodCauc) + " ORDER BY cb_codbanc, cb_causale"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "CONDBAN")

      Return True

    Catch EX As Exception
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  '/// <summary>
  '/// Carica i tassi in base alla data di validita
  '/// </summary>
  '/// <param name="ds">Tassi da aprire</param>
  Public Overridable Function GetDataValidita(ByVal lCodbanc As Integer, ByVal strDtvalid As String, _
                                              ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      ' The match on tx_dtvalid is by equality, so only rows whose validity date is exactly
      ' strDtvalid come back. This serves as an existence check for one bank and date pair.
      strSQL = "SELECT tx_codbanc, tx_dtvalid" & _
                " FROM tassi" & _
                " WHERE codditt = " + CStrSQL(strDitta) + " AND tx_codbanc = " + CStr(lCodbanc) + " AND tx_dtvalid = " + CDataSQL(strDtvalid) + " ORDER BY tx_codbanc, tx_dtvalid"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "TASSI")
      Return True

    Catch EX As Exception
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  '/// <summary>
  '/// Carica tutti i tassi
  '/// </summary>
  '/// <param name="ds">Tassi da aprire</param>
  Public Overridable Function GetTassi(ByVal lCodbanc As Integer, ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try

      ' All rate columns for the bank are returned, ordered by ascending validity date, so the
      ' earliest rate comes first.
      strSQL = "SELECT *" & _
                " FROM tassi" & _
                " WHERE codditt = " + CStrSQL(strDitta) + " AND tx_codbanc = " + CStr(lCodbanc) + " ORDER BY tx_codbanc, tx_dtvalid"

      ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "TASSI")
      Return True

    Catch EX As Exception
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  '/// <summary>
  '/// serve per Cancellare tassi/condbanc
  '/// </summary>
  '/// <param name="lCodBanc">Codice Banca da cancellare</param> 
  Public Overridable Function CancellaTassiCondbanc(ByVal lCodBanc As Integer, ByVal strDitta As String) As Boolean

    Dim strSQL As String = ""

    Try

      ' The rates are deleted before the conditions, each by a separate Execute. strSQL is
      ' overwritten between the two, so the error handler reports whichever DELETE failed.
      strSQL = "DELETE FROM tassi WHERE codditt = " + CStrSQL(strDitta) + " AND tx_codbanc = " + CStr(lCodBanc)
      Me.Execute(strSQL)
      
      strSQL = "DELETE FROM condban WHERE codditt = " + CStrSQL(strDitta) + " AND cb_codbanc = " + CStr(lCodBanc)
      Me.Execute(strSQL)
     
      ' True is returned even when neither DELETE matched any row.
      Return True

    Catch EX As Exception
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  ''' <summary>
  ''' Returns True when no table references the bank code. Otherwise it returns False with strMsg
  ''' describing the first reference found. The tables are checked in a fixed order: anagra,
  ''' testmag, testord, scaden, scadenec, imppn, testpar, testf24, testcom. The first table with a
  ''' hit ends the search, so the message names exactly one reference.
  ''' </summary>
  Public Overridable Function TestPreCancella(ByVal strDitta As String, ByVal nCodBanc As Integer, ByRef strMsg As String) As Boolean
    ' Starting with a new table lets the Finally block clear and dispose dt even if the first
    ' query throws.
    Dim dt As New DataTable
    Dim strSQL As String = ""

    Try

      ' The header is set before any query runs, so strMsg is non-empty even when True is
      ' returned. Its text is meaningful only on a False result.
      strMsg = oApp.Tr(Me, 130649321264458964, "Attenzione!" & vbCrLf & _
                                               "Cancellazione Codice Banca '|" + nCodBanc.ToString + "|' NON possibile," & vbCrLf & _
                                               "perché presente in" & vbCrLf)

      ' TOP 1 is enough because a single example blocks the deletion. Only client and supplier
      ' accounts are considered here.
      strSQL = "SELECT TOP 1 an_conto, an_descr1, an_tipo" & _
               " FROM anagra" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND an_codbanc = " & CStr(nCodBanc) & _
               " AND an_tipo IN ('C', 'F')"

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        ' Given the IN ('C', 'F') filter, one of the two labels below is appended.
        Dim strTipoAnagra As String = NTSCStr(dr.Item("an_tipo")).ToUpper
        If strTipoAnagra = "C" Then
          strMsg += oApp.Tr(Me, 130649322165431879, " . 'Anagrafica Clienti'" & vbCrLf)
        ElseIf strTipoAnagra = "F" Then
          strMsg += oApp.Tr(Me, 130649323395284042, " . 'Anagrafica Fornitori'" & vbCrLf)
        End If

        ' The description is appended only when it is non-blank after trimming. For example,
        ' an_conto 1001 with an_descr1 " Alfa " gives "   conto '|1001|' - |Alfa|", while a blank
        ' description leaves just "   conto '|1001|'".
        strMsg += oApp.Tr(Me, 130649323631980624, "   conto '|" + NTSCStr(dr.Item("an_conto")) + "|'" + CStr(IIf(NTSCStr(dr.Item("an_descr1")).Trim <> "", " - |" + NTSCStr(dr.Item("an_descr1")).Trim + "|", "")))


        ' Returning here skips the Clear and Dispose calls below; the Finally block releases the
        ' table instead.
        Return False
      End If
      ' The previous result is released before dt is reassigned to the next query's table.
      dt.Clear()
      dt.Dispose()


      strSQL = "SELECT TOP 1 tm_tipork, tm_anno, tm_serie, tm_numdoc" & _
               " FROM testmag" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND tm_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        ' The document type is compared in upper case. A code not listed below adds no label line,
        ' but the number line is still appended directly after the header.
        Dim strTipoDoc As String = NTSCStr(dr.Item("tm_tipork")).ToUpper
        If strTipoDoc = "(" Then
          strMsg += oApp.Tr(Me, 130649368411560596, " . 'Nota di Accredito Differita Ricevuta'" & vbCrLf)
        ElseIf strTipoDoc = "£" Then
          strMsg += oApp.Tr(Me, 130649368341715208, " . 'Nota di Accredito Differita Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "A" Then
          strMsg += oApp.Tr(Me, 130649368357577740, " . 'Fattura Immediata Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "B" Then
          strMsg += oApp.Tr(Me, 130649368387660528, " . 'D.D.T. Emesso'" & vbCrLf)

        ElseIf strTipoDoc = "C" Then
          strMsg += oApp.Tr(Me, 130649368434301408, " . 'Corrispettivo Emesso'" & vbCrLf)

        ElseIf strTipoDoc = "D" Then
          strMsg += oApp.Tr(Me, 130649368449391100, " . 'Fatture Differita Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "E" Then
          strMsg += oApp.Tr(Me, 130649368464017088, " . 'Note di Addebito Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "F" Then
          strMsg += oApp.Tr(Me, 130649368478488508, " . 'Ricevuta Fiscale Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "I" Then
          strMsg += oApp.Tr(Me, 130649368492959928, " . 'Riemissione Ricevuta Fiscale'" & vbCrLf)

        ElseIf strTipoDoc = "J" Then
          strMsg += oApp.Tr(Me, 130649368507354060, " . 'Nota di Accredito Ricevuta'" & vbCrLf)

        ElseIf strTipoDoc = "K" Then
          strMsg += oApp.Tr(Me, 130649368521516344, " . 'Fattura Differita Ricevuta'" & vbCrLf)

        ElseIf strTipoDoc = "L" Then
          strMsg += oApp.Tr(Me, 130649368539233692, " . 'Fattura Immediata Ricevuta'" & vbCrLf)

        ElseIf strTipoDoc = "M" Then
          strMsg += oApp.Tr(Me, 130649368556178200, " . 'D.D.T. Ricevuto'" & vbCrLf)

        ElseIf strTipoDoc = "N" Then
          strMsg += oApp.Tr(Me, 130649368584174320, " . 'Nota di Accredito Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "P" Then
          strMsg += oApp.Tr(Me, 130649368600345988, " . 'Fattura/Ricevuta Fiscale Differita'" & vbCrLf)

        ElseIf strTipoDoc = "S" Then
          strMsg += oApp.Tr(Me, 130649368616053952, " . 'Fattura/Ricevuta Fiscale Emessa'" & vbCrLf)

        ElseIf strTipoDoc = "T" Then
          strMsg += oApp.Tr(Me, 130649368630834508, " . 'Carico da Produzione'" & vbCrLf)

        ElseIf strTipoDoc = "U" Then
          strMsg += oApp.Tr(Me, 130649368645924200, " . 'Scarico a Produzione'" & vbCrLf)

        ElseIf strTipoDoc = "Z" Then
          strMsg += oApp.Tr(Me, 130649368660936612, " . 'Bolla di Movimentazione Interna'" & vbCrLf)

        End If

        ' The series is shown as "/|serie|" only when it is non-blank. For example, tm_numdoc 15
        ' with a blank tm_serie gives "   N° |15| del |" followed by the year.
        strMsg += oApp.Tr(Me, 130649368745813756, "   N° |" & NTSCStr(dr.Item("tm_numdoc")) & "|" & CStr(IIf(NTSCStr(dr.Item("tm_serie")).Trim <> "", "/|" + NTSCStr(dr.Item("tm_serie")).Trim + "|", "")) & " del |" & NTSCStr(dr.Item("tm_anno")) & "|")

        Return False

      End If
      dt.Clear()
      dt.Dispose()


      ' Order headers are checked the same way as warehouse documents, using the td_ columns and
      ' td_numord as the number.
      strSQL = "SELECT TOP 1 td_tipork, td_anno, td_serie, td_numord" & _
               " FROM testord" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND td_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)


        ' An order type code not listed below adds no label, only the number line that follows.
        Dim strTipoDoc As String = NTSCStr(dr.Item("td_tipork")).ToUpper
        If strTipoDoc = "#" Then
          strMsg += oApp.Tr(Me, 130649373768111021, " . 'Impegno di Commessa'" & vbCrLf)

        ElseIf strTipoDoc = "$" Then
          strMsg += oApp.Tr(Me, 130649373783627121, " . 'Ordine Fornitore Aperto'" & vbCrLf)

        ElseIf strTipoDoc = "H" Then
          strMsg += oApp.Tr(Me, 130649373800389181, " . 'Ordine di Produzione'" & vbCrLf)

        ElseIf strTipoDoc = "O" Then
          strMsg += oApp.Tr(Me, 130649373814970810, " . 'Ordine Fornitore'" & vbCrLf)

        ElseIf strTipoDoc = "Q" Then
          strMsg += oApp.Tr(Me, 130649373830253291, " . 'Preventivo'" & vbCrLf)

        ElseIf strTipoDoc = "R" Then
          strMsg += oApp.Tr(Me, 130649373845224283, " . 'Impegno Cliente'" & vbCrLf)

        ElseIf strTipoDoc = "V" Then
          strMsg += oApp.Tr(Me, 130649373860273146, " . 'Impegno cliente Aperto'" & vbCrLf)

        ElseIf strTipoDoc = "X" Then
          strMsg += oApp.Tr(Me, 130649373876723715, " . 'Impegno di Trasferimento'" & vbCrLf)

        ElseIf strTipoDoc = "Y" Then
          strMsg += oApp.Tr(Me, 130649373892006198, " . 'Impegno di Produzione'" & vbCrLf)

        End If

        ' Formatting matches the document case: the series is appended only when non-blank.
        strMsg += oApp.Tr(Me, 130649373920001369, "   N° |" & NTSCStr(dr.Item("td_numord")) & "|" & CStr(IIf(NTSCStr(dr.Item("td_serie")).Trim <> "", "/|" + NTSCStr(dr.Item("td_serie")).Trim + "|", "")) & " del |" & NTSCStr(dr.Item("td_anno")) & "|")


        Return False
      End If
      dt.Clear()
      dt.Dispose()


      ' Accounting due dates come next. Unlike the extra-accounting case below, here the label and
      ' the details share one line.
      strSQL = "SELECT TOP 1 sc_conto, sc_annpar, sc_alfpar, sc_numpar" & _
               " FROM scaden" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND sc_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        ' The example strings are built from sc_numpar, an optional sc_alfpar and sc_annpar, plus
        ' the account.
        strMsg += oApp.Tr(Me, 130649375640837257, " . 'Scadenza' N° |" & NTSCStr(dr.Item("sc_numpar")) & "|" & CStr(IIf(NTSCStr(dr.Item("sc_alfpar")).Trim <> "", "/|" + NTSCStr(dr.Item("sc_alfpar")).Trim + "|", "")) & " del |" & NTSCStr(dr.Item("sc_annpar")) & "|, conto |" & NTSCStr(dr.Item("sc_conto")) & "|")

        Return False
      End If
      dt.Clear()
      dt.Dispose()


      ' The extra-accounting due dates have the same column names as scaden, so the same message
      ' layout is reused.
      strSQL = "SELECT TOP 1 sc_conto, sc_annpar, sc_alfpar, sc_numpar" & _
               " FROM scadenec" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND sc_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        strMsg += oApp.Tr(Me, 130649377565854649, " . 'Scadenza Extra contabile'" & vbCrLf & _
                                                  "   N° |" & NTSCStr(dr.Item("sc_numpar")) & "|" & CStr(IIf(NTSCStr(dr.Item("sc_alfpar")).Trim <> "", "/|" + NTSCStr(dr.Item("sc_alfpar")).Trim + "|", "")) & " del |" & NTSCStr(dr.Item("sc_annpar")) & "|, conto |" & NTSCStr(dr.Item("sc_conto")) & "|")

        Return False
      End If
      dt.Clear()
      dt.Dispose()

      'prime note
      strSQL = "SELECT TOP 1 pn_datreg, pn_numreg" & _
               " FROM imppn" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND pn_codbanc = " & CStr(nCodBanc)

      ' pn_datreg is converted with NTSCStr, so the date appears in the message as that conversion
      ' formats it.
      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        strMsg += oApp.Tr(Me, 130649378151779048, " . 'Registrazione di Prima Nota'" & vbCrLf & _
                                                  "   N° |" & NTSCStr(dr.Item("pn_numreg")) & "| del |" & NTSCStr(dr.Item("pn_datreg")) & "|")

        Return False
      End If
      dt.Clear()
      dt.Dispose()


      ' The fee-note headers reuse the tm_ column names of testmag, so the number, series and year
      ' are read the same way.
      strSQL = "SELECT TOP 1 tm_anno, tm_serie, tm_numdoc" & _
               " FROM testpar" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND tm_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        strMsg += oApp.Tr(Me, 130649380201688668, " . 'Parcella'" & vbCrLf & _
                                                  "   N° |" & NTSCStr(dr.Item("tm_numdoc")) & "|" & CStr(IIf(NTSCStr(dr.Item("tm_serie")).Trim <> "", "/|" + NTSCStr(dr.Item("tm_serie")).Trim + "|", "")) & " del |" & NTSCStr(dr.Item("tm_anno")) & "|")

        Return False
      End If
      dt.Clear()
      dt.Dispose()

      strSQL = "SELECT TOP 1 tf_anno, tf_mese, tf_num" & _
               " FROM testf24" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND tf_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        ' The text ends with "mese di ", and the month name is appended by the Select below.
        strMsg += oApp.Tr(Me, 130649383316769597, " . 'F24'" & vbCrLf & _
                                                 "   N° |" & NTSCStr(dr.Item("tf_num")) & "| del |" & NTSCStr(dr.Item("tf_anno")) & "| mese di ")
        ' The stored month is shifted to a zero-based case. For example, tf_mese 3 becomes 2 and
        ' appends "Marzo". A value outside 1 to 12 matches no case, so the message ends at "mese
        ' di ".
        Select Case NTSCInt(dr.Item("tf_mese")) - 1
          Case 0 : strMsg += oApp.Tr(Me, 130649384444984844, "Gennaio" & vbCrLf)
          Case 1 : strMsg += oApp.Tr(Me, 130649384461752591, "Febbraio" & vbCrLf)
          Case 2 : strMsg += oApp.Tr(Me, 130649384476754293, "Marzo" & vbCrLf)
          Case 3 : strMsg += oApp.Tr(Me, 130649384490669196, "Aprile" & vbCrLf)
          Case 4 : strMsg += oApp.Tr(Me, 130649384505049870, "Maggio" & vbCrLf)
          Case 5 : strMsg += oApp.Tr(Me, 130649384519585801, "Giugno" & vbCrLf)
          Case 6 : strMsg += oApp.Tr(Me, 130649384539400470, "Luglio" & vbCrLf)
          Case 7 : strMsg += oApp.Tr(Me, 130649384553703520, "Agosto" & vbCrLf)
          Case 8 : strMsg += oApp.Tr(Me, 130649384571887992, "Settembre" & vbCrLf)
          Case 9 : strMsg += oApp.Tr(Me, 130649384591178663, "Ottobre" & vbCrLf)
          Case 10 : strMsg += oApp.Tr(Me, 130649384610139420, "Novembre" & vbCrLf)
          Case 11 : strMsg += oApp.Tr(Me, 130649384626305550, "Dicembre" & vbCrLf)
        End Select

        Return False
      End If
      dt.Clear()
      dt.Dispose()


      ' The GPV order headers are the last table checked.
      strSQL = "SELECT TOP 1 tc_anno, tc_numcom" & _
               " FROM testcom" & _
               " WHERE codditt = " & CStrSQL(strDitta) & " AND tc_codbanc = " & CStr(nCodBanc)

      dt = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
      If dt.Rows.Count > 0 Then
        Dim dr As DataRow = dt.Rows(0)

        strMsg += oApp.Tr(Me, 130649386977680223, " . 'Comanda GPV'" & vbCrLf & _
                                                 "   N° |" & NTSCStr(dr.Item("tc_numcom")) & "| del |" & NTSCStr(dr.Item("tc_anno")) & "|")

        Return False
      End If
      dt.Clear()
      dt.Dispose()


      ' Reached only after all nine queries returned no rows.
      Return True


    Catch EX As Exception
      ' Because strSQL is reassigned before each query, the exception carries the statement of
      ' whichever check failed.
      Throw New NTSException(GestError(EX, Me, strSQL, oApp.InfoError))
    Finally
      ' This runs on every exit, including each early Return False, and releases whichever table
      ' dt holds at that point.
      dt.Clear()
      dt.Dispose()
    End Try

  End Function

End Class
