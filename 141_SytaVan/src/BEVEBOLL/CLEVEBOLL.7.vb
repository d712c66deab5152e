' Prepares the rows of a document being opened from another one. It strips references that a
' copied document must not carry, and keeps only one balancing row per referenced line. It also
' installs column defaults on the dataset tables and checks whether a duplicated source was
' pro-forma. The methods share the instance tables dttET, dttETC, dttEC, dttECIMP and dttLAVCENT,
' the data-access object oCldBoll and strDittaCorrente. Errors go to GestErr, after which Boolean
' functions fall through to False. The SetDefaultValue methods only affect rows created after they
' run, because DataColumn.DefaultValue is applied when a new row is made.
Imports SytaVan.CLN__STD
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' Clears links to orders, pro-formas, deliveries, advances, contracts and project tasks on every
  ''' CORPO row, and resets the header's invoicing, accounting and settlement fields. With
  ''' bProformaTmp the pro-forma link is kept and only rebased, otherwise it is erased too. Returns
  ''' True on success; if any column or row is missing, the exception goes to GestErr and the
  ''' function returns False.
  ''' </summary>
  Public Overridable Function ApriDocumentoSvuotaRiferimenti(ByRef ds As DataSet, ByVal strTipoDoc As String, ByVal bProformaTmp As Boolean) As Boolean
    Dim i, j As Integer
    Dim Row As DataRow
    Dim Row1 As DataRow
    Dim bRiportaPianificatoEvasoInEvaso As Boolean

    ' A nonzero value of the company option Riporta_NPEvasa_In_OREvasa under BSVEBOLL/OPZIONI
    ' makes the pro-forma path copy the pro-forma balance flag into ec_salcon instead of resetting
    ' it.
    bRiportaPianificatoEvasoInEvaso = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Riporta_NPEvasa_In_OREvasa", "-1", "".PadLeft(1), "-1")) <> 0)
    Try
      For Each Row In ds.Tables("CORPO").Rows
        ' Non-pro-forma path: every order and pro-forma key is blanked or zeroed, all residual and
        ' evaded amounts go to 0, and the balance flags go to "C".
        If Not bProformaTmp Then
          Row("ec_ortipo") = " "
          Row("ec_oranno") = 0
          Row("ec_orserie") = " "
          Row("ec_ornum") = 0
          Row("ec_orriga") = 0
          Row("ec_salcon") = "C"
          Row("ec_qtadisimp") = 0
          Row("ec_coldisimp") = 0
          Row("ec_valdisimp") = 0
          Row("ec_nptipo") = DBNull.Value
          Row("ec_npanno") = 0
          Row("ec_npserie") = DBNull.Value
          Row("ec_npnum") = 0
          Row("ec_npriga") = 0
          Row("ec_npqtadis") = 0
          Row("ec_npcoldis") = 0
          Row("ec_npvaldis") = 0
          Row("ec_npsalcon") = "C"
          Row("ec_nprcoleva") = 0
          Row("ec_nprquaeva") = 0
          Row("ec_nprflevas") = "C"
          Row("ec_nprvalore") = 0
          Row("ec_valdisimpv") = 0
          Row("ec_npvaldisv") = 0
          Row("ec_nprvalorev") = 0
          Row("ec_aliqoss") = 0
          Row("ec_imponiboss") = 0
          Row("ec_iosspaeorig") = ""
          Row("ec_inarqtadis") = 0
          Row("ec_inarcoldis") = 0
          Row("ec_inarvaldis") = 0
          Row("ec_inarvaldisv") = 0
          Row("ec_inarqtapdis") = 0
          Row("ec_inarcoleva") = 0
          Row("ec_inarquaeva") = 0
          Row("ec_inarflevas") = "C"
          Row("ec_inarvalore") = 0
          Row("ec_inarvalorev") = 0
          Row("ec_inarqtapeva") = 0
        Else
          ' Pro-forma path: the ec_np* key is kept, but the row number moves from ec_nppfriga into
          ' ec_npriga, so a row with ec_nppfriga 7 ends with ec_npriga 7 and ec_nppfriga 0.
          If bRiportaPianificatoEvasoInEvaso Then
            Row("ec_salcon") = NTSCStr(Row("ec_npsalcon"))
          Else
            Row("ec_npsalcon") = "C"
          End If
          Row("ec_npriga") = NTSCInt(Row("ec_nppfriga"))
          Row("ec_nppfriga") = 0
        End If
        ' Resets run on both paths. Several of them, such as ec_npqtadis and the ec_inar* fields,
        ' repeat the non-pro-forma block so that those values end at zero whichever branch ran.
        Row("ec_cltipo") = DBNull.Value
        Row("ec_clanno") = 0
        Row("ec_clserie") = DBNull.Value
        Row("ec_clnum") = 0
        Row("ec_clriga") = 0
        Row("ec_npqtadis") = 0
        Row("ec_npcoldis") = 0
        Row("ec_npvaldis") = 0
        Row("ec_nprcoleva") = 0
        Row("ec_nprquaeva") = 0
        Row("ec_nprflevas") = "C"
        Row("ec_nprvalore") = 0
        Row("ec_valdisimpv") = 0
        Row("ec_npvaldisv") = 0
        Row("ec_nprvalorev") = 0
        Row("ec_actipo") = DBNull.Value
        Row("ec_acanno") = 0
        Row("ec_acserie") = DBNull.Value
        Row("ec_acnum") = 0
        Row("ec_accodiva") = 0
        Row("ec_cctipo") = DBNull.Value
        Row("ec_ccanno") = 0
        Row("ec_ccserie") = DBNull.Value
        Row("ec_ccnum") = 0
        Row("ec_ccriga") = 0
        Row("ec_pmtaskid") = 0
        Row("ec_pmsalcon") = "C"
        Row("ec_pmqtadis") = 0
        Row("ec_pmvaldis") = 0
        Row("xxo_pmqtadisda") = 0
        Row("xxo_pmvaldisda") = 0
        Row("xxo_pmqtares") = 0
        Row("xxo_pmvalres") = 0
        Row("xxo_pmqtarim") = 0
        Row("xxo_pmvalrim") = 0
        Row("xxo_darave") = ""
        Row("xxo_prevgrup") = "N"
        Row("xxo_gestcost") = "1"
        Row("ec_cvtipo") = DBNull.Value
        Row("ec_cvanno") = 0
        Row("ec_cvserie") = DBNull.Value
        Row("ec_cvnum") = 0
        Row("ec_cvriga") = 0
        Row("ec_ipcltipo") = " "
        Row("ec_ipclanno") = 0
        Row("ec_ipclserie") = " "
        Row("ec_ipclnum") = 0
        Row("ec_ipclriga") = 0
        Row("ec_aliqoss") = 0
        Row("ec_imponiboss") = 0
        Row("ec_iosspaeorig") = ""
        Row("ec_statusmes") = " "
        Row("ec_qtaorig") = 0
        Row("ec_trattato") = "N"
        Row("ec_inarqtadis") = 0
        Row("ec_inarcoldis") = 0
        Row("ec_inarvaldis") = 0
        Row("ec_inarvaldisv") = 0
        Row("ec_inarqtapdis") = 0
        Row("ec_inarcoleva") = 0
        Row("ec_inarquaeva") = 0
        Row("ec_inarflevas") = "C"
        Row("ec_inarvalore") = 0
        Row("ec_inarvalorev") = 0
        Row("ec_inarqtapeva") = 0
      Next Row

      ' With bModTCO each CORPOTC row has 24 per-size columns of every kind. The suffix comes from
      ' ToString("00"), so j = 3 writes ec_qtadis03, and j = 24 writes ec_qtadis24.
      If bModTCO Then
        For Each Row In ds.Tables("CORPOTC").Rows
          For j = 1 To 24
            Row("ec_qtadis" & j.ToString("00")) = 0
            Row("ec_npqtadis" & j.ToString("00")) = 0
            Row("ec_nprquae" & j.ToString("00")) = 0
            Row("ec_inarqtadis" & j.ToString("00")) = 0
            Row("ec_inarquae" & j.ToString("00")) = 0
          Next
        Next Row
      End If

      ' The header is taken from Me.dttET, not from ds. An empty table throws here, and the catch
      ' turns that into a False result.
      Row1 = Me.dttET.Rows(0)
      Row1("et_flfatt") = "N"
      Row1("et_alffat") = " "
      Row1("et_numfat") = 0
      Row1("et_datfat") = DBNull.Value
      Row1("et_annfat") = 0
      Row1("et_tiporkfat") = " "
      Row1("et_flcont") = "N"
      Row1("et_datregef") = DBNull.Value
      Row1("et_numregef") = 0
      Row1("et_numprot") = 0
      Row1("et_nregiva") = 0
      Row1("et_flprov") = "N"
      Row1("et_impprov") = 0
      Row1("et_totprov") = 0
      Row1("et_totprov2") = 0
      Row1("et_datregin") = DBNull.Value
      Row1("et_numrgin") = 0
      Row1("et_datregom") = DBNull.Value
      Row1("et_numregom") = 0
      Row1("et_vistato") = "N"
      Row1("et_idpick") = 0
      Row1("et_codviag") = 0
      Row1("et_flevas") = "N"
      Row1("et_ccambiati") = 0
      Row1("et_accodiva") = 0
      Row1("et_salacceva") = "N"
      Row1("et_totacceva") = 0
      Row1("et_totaccevav") = 0
      Row1("et_accodiva2") = 0
      Row1("et_salacceva2") = "N"
      Row1("et_totacceva2") = 0
      Row1("et_totaccevav2") = 0
      Row1("et_accodiva3") = 0
      Row1("et_salacceva3") = "N"
      Row1("et_totacceva3") = 0
      Row1("et_totaccevav3") = 0
      Row1("et_accodiva4") = 0
      Row1("et_salacceva4") = "N"
      Row1("et_totacceva4") = 0
      Row1("et_totaccevav4") = 0
      Row1("et_salriemrf") = "N"
      Row1("et_totriemrf") = 0
      Row1("et_totriemrfv") = 0
      ' The pro-forma flag is cleared only when the duplicate is evading a pro-forma; otherwise
      ' et_proforma keeps the source value.
      If Me.bDuplicaEvadiProforma Then Row1("et_proforma") = "N"
      ' CUP, CIG and the public-administration order reference and date survive only when
      ' bMantieniRiferimentiCigCup is set.
      If Not Me.bMantieniRiferimentiCigCup Then
        Row1("et_cup") = ""
        Row1("et_cig") = ""
        Row1("et_riferimpa") = ""
        Row1("et_datordpa") = DBNull.Value
      End If
      Row1("et_protipo") = DBNull.Value
      Row1("et_proanno") = 0
      Row1("et_proserie") = DBNull.Value
      Row1("et_pronum") = 0

      ' The tm_di* fields of the TESTMAGC row are written as the string "0", not as a number.
      Row1 = Me.dttETC.Rows(0)
      Row1("tm_dianno") = "0"
      Row1("tm_dinumero") = "0"
      Row1("tm_diimporto") = "0"
      Row1("tm_di2anno") = "0"
      Row1("tm_di2numero") = "0"
      Row1("tm_di2importo") = "0"

      Return True

    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Function

  ''' <summary>
  ''' Repairs balance flags after a document is opened, so that for each referenced order line only
  ''' the newest row keeps "S". The same is done for pro-forma lines and, for type "T", for order
  ''' phases in LAVCENT. Returns True when there is nothing to do or the pass completes, and False
  ''' if the lookup fails or an exception occurs.
  ''' </summary>
  Public Overridable Function ApriDocumentoAggUnicaEvasioneSaldo(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Dim dtOr As New DataTable
    Dim dtPf As New DataTable
    Dim dtCC As New DataTable
    Dim OrRows() As DataRow = Nothing
    Dim PfRows() As DataRow = Nothing
    Dim i As Integer = 0
    Dim j As Integer = 0
    Dim dttBoll As DataTable = Nothing

    Try
      ' Type "U" works on dttECIMP; every other type works on dttEC.
      If strTipoDoc = "U" Then
        dttBoll = Me.dttECIMP
      Else
        dttBoll = Me.dttEC
      End If
      ' The early exit looks for order references in dttBoll but for pro-forma references in
      ' dttEC.
      If dttBoll.Select("ec_ornum <> 0").Length = 0 And dttEC.Select("ec_npnum <> 0").Length = 0 Then Return True

      ' The lookup fills dtOr, dtPf and dtCC for this document. On failure the method leaves
      ' before the in-progress flag is raised.
      If Not oCldBoll.ApriDocumentoGetOrdSalcon(strDittaCorrente, strTipoDoc, nAnno, strSerie, lNumdoc, dtOr, dtPf, dtCC) Then
        Return False
      End If

      ' From here the Finally block clears the flag on every exit, including exceptions.
      bInApriDocumentoAggUnicaEvasioneSaldo = True

      ' Example: rows with ec_riga 1, 3 and 5 all point at the same order line with "S". Sorted
      ' descending they come back as 5, 3, 1, so 3 and 1 become "C". Later outer iterations for
      ' rows 1 and 3 select only row 5 and change nothing, so the repeated pass is harmless.
      PfRows = dttBoll.Select("ec_ornum <> 0 AND ec_salcon = 'S'")
      For i = 0 To PfRows.Length - 1
        OrRows = dttBoll.Select("ec_ortipo = " & CStrSQL(PfRows(i)("ec_ortipo")) & _
                                 " AND ec_oranno = " & PfRows(i)("ec_oranno").ToString & _
                                 " AND ec_orserie = " & CStrSQL(PfRows(i)("ec_orserie")) & _
                                 " AND ec_ornum = " & PfRows(i)("ec_ornum").ToString & _
                                 " AND ec_orriga = " & PfRows(i)("ec_orriga").ToString & _
                                 " AND ec_salcon = 'S'", "ec_riga DESC")
        For j = 1 To OrRows.Length - 1 'setta a 'saldato' tutte le righe originate tranne quella piu' recente
          OrRows(j)("ec_salcon") = "C"
        Next
      Next

      ' Types "W" and ")" skip the pro-forma reduction entirely.
      If strTipoDoc <> "W" AndAlso strTipoDoc <> ")" Then
        PfRows = dttBoll.Select("ec_npnum <> 0 AND ec_npsalcon = 'S'")
        For i = 0 To PfRows.Length - 1
          ' The header's et_proforma chooses the row key: ec_npriga when it is "N", ec_nppfriga
          ' otherwise, matching how ApriDocumentoSvuotaRiferimenti rebases those fields.
          If NTSCStr(dttET.Rows(0)("et_proforma")) = "N" Then
            OrRows = dttBoll.Select("ec_nptipo = " & CStrSQL(PfRows(i)("ec_nptipo")) & _
                                 " AND ec_npanno = " & PfRows(i)("ec_npanno").ToString & _
                                 " AND ec_npserie = " & CStrSQL(PfRows(i)("ec_npserie")) & _
                                 " AND ec_npnum = " & PfRows(i)("ec_npnum").ToString & _
                                 " AND ec_npriga = " & PfRows(i)("ec_npriga").ToString & _
                                 " AND ec_npsalcon = 'S'" _
                                 , "ec_riga DESC")
          Else
            OrRows = dttBoll.Select("ec_nptipo = " & CStrSQL(PfRows(i)("ec_nptipo")) & _
                                 " AND ec_npanno = " & PfRows(i)("ec_npanno").ToString & _
                                 " AND ec_npserie = " & CStrSQL(PfRows(i)("ec_npserie")) & _
                                 " AND ec_npnum = " & PfRows(i)("ec_npnum").ToString & _
                                 " AND ec_nppfriga = " & PfRows(i)("ec_nppfriga").ToString & _
                                 " AND ec_npsalcon = 'S'" _
                                 , "ec_riga DESC")
          End If
          For j = 1 To OrRows.Length - 1 'setta a 'saldato' tutte le righe originate tranne quella piu' recente
            OrRows(j)("ec_npsalcon") = "C"
          Next
        Next
      End If

      '-------------------------------------------------------------------------

      If strTipoDoc = "T" Then

        ' Each dtCC row copies its at_flevas onto the LAVCENT row with the same lce_riga and
        ' lce_rigaa. A dtCC row with no match is skipped, and only the first match is updated.
        For i = 0 To dtCC.Rows.Count - 1
          OrRows = Me.dttLAVCENT.Select("lce_riga = " & NTSCInt(dtCC.Rows(i)("lce_riga")).ToString & " AND " & _
                                        "lce_rigaa = " & NTSCInt(dtCC.Rows(i)("lce_rigaa")).ToString)
          If OrRows.Length > 0 Then OrRows(0)("lce_flevas") = NTSCStr(dtCC.Rows(i)("at_flevas"))
        Next

        ' Same newest-keeps-"S" rule per order phase, where lce_orfase is part of the key.
        ' Ordering by lce_riga then lce_rigaa, both descending, picks the last sub-row of the last
        ' row as the survivor.
        PfRows = dttLAVCENT.Select("lce_ornum <> 0 AND lce_flevas = 'S'")
        For i = 0 To PfRows.Length - 1
          OrRows = dttLAVCENT.Select("lce_ortipo = " & CStrSQL(PfRows(i)("lce_ortipo")) & _
                                 " AND lce_oranno = " & PfRows(i)("lce_oranno").ToString & _
                                 " AND lce_orserie = " & CStrSQL(PfRows(i)("lce_orserie")) & _
                                 " AND lce_ornum = " & PfRows(i)("lce_ornum").ToString & _
                                 " AND lce_orriga = " & PfRows(i)("lce_orriga").ToString & _
                                 " AND lce_orfase = " & PfRows(i)("lce_orfase").ToString & _
                                 " AND lce_flevas = 'S'", "lce_riga DESC, lce_rigaa DESC")
          For j = 1 To OrRows.Length - 1 'setta a 'saldato' tutte le righe originate tranne quella piu' recente
            OrRows(j)("lce_flevas") = "C"
          Next
        Next

      End If

      Return True
    Catch Err As Exception
      GestErr(Err, Me)
    Finally
      bInApriDocumentoAggUnicaEvasioneSaldo = False
    End Try
  End Function
  
  ''' <summary>
  ''' Loads TESTMAG column defaults from the database, then overrides company, blank codes, dates
  ''' and operator. It then does the same for TESTMAGC with company and series only.
  ''' </summary>
  Public Overridable Sub SetDefaultValueTestmag(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("TESTMAG", ds)
      dt = ds.Tables("TESTMAG")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt.Columns("tm_serie").DefaultValue = " "
      ' Date.Now is read once, when this method runs, so every header row created later gets that
      ' moment as a string, not its own creation time.
      dt.Columns("tm_datdoc").DefaultValue = Date.Now.ToString
      dt.Columns("tm_datapag").DefaultValue = Date.Now.ToString
      dt.Columns("tm_acuradi").DefaultValue = " "
      dt.Columns("tm_alfpar").DefaultValue = " "
      dt.Columns("tm_subcommeca").DefaultValue = " "
      ' The last-update default is the fixed date produced by IntSetDate for 01/01/1900.
      dt.Columns("tm_ultagg").DefaultValue = IntSetDate("01/01/1900")
      dt.Columns("tm_opnome").DefaultValue = oApp.User.Nome
      dt.Columns("tm_codcfam").DefaultValue = " "
      dt.Columns("tm_flscdb").DefaultValue = "N"
      ' Neither pro-forma nor with VAT included: a new document starts with the flags off, as their boxes keep them.
      dt.Columns("tm_proforma").DefaultValue = "N"
      dt.Columns("tm_scorpo").DefaultValue = "N"
      dt.Columns("tm_codport").DefaultValue = " "
      dt = Nothing
      oCldBoll.SetTableDefaultValueFromDB("TESTMAGC", ds)
      dt = ds.Tables("TESTMAGC")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt.Columns("tm_serie").DefaultValue = " "
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Takes the MOVMAG schema defaults and applies them to MOVMAG, or to MOVMAGIMP when bMovmagIMP
  ''' is set, then overrides specific columns in whichever table was chosen.
  ''' </summary>
  Public Overridable Sub SetDefaultValueMovmag(ByRef ds As DataSet, ByVal bMovmagIMP As Boolean)
    Dim dt As DataTable
    Try
      ' The first argument names the database table that supplies the defaults; the second names
      ' the dataset table receiving them.
      oCldBoll.SetTableDefaultValueFromDB("MOVMAG", IIf(Not bMovmagIMP, "MOVMAG", "MOVMAGIMP").ToString, ds)
      dt = ds.Tables(IIf(Not bMovmagIMP, "MOVMAG", "MOVMAGIMP").ToString)
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      ' New movement rows default to type "R", with "S" in mm_stasino and blank codes, so text
      ' keys are never empty.
      dt.Columns("mm_tipork").DefaultValue = "R"
      dt.Columns("mm_serie").DefaultValue = " "
      dt.Columns("mm_codart").DefaultValue = " "
      dt.Columns("mm_stasino").DefaultValue = "S"
      dt.Columns("mm_codcfam").DefaultValue = " "
      dt.Columns("mm_subcommeca").DefaultValue = " "
      dt.Columns("mm_subcommeca2").DefaultValue = " "
      dt.Columns("mm_ultagg").DefaultValue = IntSetDate("01/01/1900")
      ' A unit multiplier of 1 keeps quantities unchanged when no other factor is set.
      dt.Columns("mm_perqta").DefaultValue = 1
      dt.Columns("mm_flkit").DefaultValue = " "
      dt.Columns("mm_matric").DefaultValue = " "
      dt.Columns("mm_umprz").DefaultValue = " "
      dt.Columns("mm_ubicaz").DefaultValue = " "
      dt.Columns("mm_ubicaz2").DefaultValue = " "
      ' Start and end dates default to the short date at the time of this call, not at row
      ' creation.
      dt.Columns("mm_datini").DefaultValue = Date.Now.ToShortDateString
      dt.Columns("mm_datfin").DefaultValue = Date.Now.ToShortDateString
      dt.Columns("mm_ortipo").DefaultValue = " "
      dt.Columns("mm_orserie").DefaultValue = " "
      dt.Columns("xxo_pmqtadisda").DefaultValue = 0
      dt.Columns("xxo_pmvaldisda").DefaultValue = 0
      dt.Columns("xxo_pmqtares").DefaultValue = 0
      dt.Columns("xxo_pmvalres").DefaultValue = 0
      dt.Columns("xxo_pmqtarim").DefaultValue = 0
      dt.Columns("xxo_pmvalrim").DefaultValue = 0
      ' The xxo_* project fields default to zero amounts and empty or blank strings, matching what
      ' ApriDocumentoSvuotaRiferimenti writes on CORPO rows.
      dt.Columns("xxo_pmtaskid").DefaultValue = ""
      dt.Columns("xxo_darave").DefaultValue = " "
      dt.Columns("xxo_prevgrup").DefaultValue = ""
      dt.Columns("xxo_gestcost").DefaultValue = ""

      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Besides the company, zeroes the eight xx_* time columns, so new LAVCENT rows start with no
  ''' waiting or execution time.
  ''' </summary>
  Public Overridable Sub SetDefaultValueLavcent(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("LAVCENT", ds)
      dt = ds.Tables("LAVCENT")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt.Columns("xx_tempatteu").DefaultValue = 0
      dt.Columns("xx_tempatte").DefaultValue = 0
      dt.Columns("xx_tempeseu").DefaultValue = 0
      dt.Columns("xx_tempese").DefaultValue = 0
      dt.Columns("xx_tempatteum").DefaultValue = 0
      dt.Columns("xx_tempattem").DefaultValue = 0
      dt.Columns("xx_tempeseum").DefaultValue = 0
      dt.Columns("xx_tempesem").DefaultValue = 0
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Only the company code is overridden after loading the database defaults.
  ''' </summary>
  Public Overridable Sub SetDefaultValueMovcla(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("MOVCLA", ds)
      dt = ds.Tables("MOVCLA")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Only the company code is overridden for MOVMAGTC.
  ''' </summary>
  Public Overridable Sub SetDefaultValueMovmagTC(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("MOVMAGTC", ds)
      dt = ds.Tables("MOVMAGTC")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' The MOVMAGTC schema supplies the defaults for the dataset table MOVMAGIMPTC.
  ''' </summary>
  Public Overridable Sub SetDefaultValueMovmagIMPTC(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("MOVMAGTC", "MOVMAGIMPTC", ds)
      dt = ds.Tables("MOVMAGIMPTC")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Only the company code is overridden for PROESEC.
  ''' </summary>
  Public Overridable Sub SetDefaultValueProesec(ByRef ds As DataSet)
    Dim dt As DataTable
    Try
      oCldBoll.SetTableDefaultValueFromDB("PROESEC", ds)
      dt = ds.Tables("PROESEC")
      dt.Columns("codditt").DefaultValue = strDittaCorrente
      dt = Nothing
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the header of the source document and returns True only when it exists and tm_proforma
  ''' is "S". A failed lookup, an empty result or an exception all return False, so False does not
  ''' tell "not pro-forma" apart from "could not check".
  ''' </summary>
  Public Overridable Function DuplicaDoc_IsProformaOrig(ByVal strTiporkOrig As String, ByVal nAnnoOrig As Integer, ByVal strSerieOrig As String, ByVal lNumOrig As Integer) As Boolean
    Try
      Dim bIsProf As Boolean = False
      Dim dttTestOrig As DataTable = Nothing

      If Not Me.oCldBoll.GetTestmag(strDittaCorrente, strTiporkOrig, nAnnoOrig, strSerieOrig, lNumOrig, dttTestOrig, Nothing) Then
        Return False
      End If
      If Not dttTestOrig Is Nothing AndAlso dttTestOrig.Rows.Count > 0 AndAlso NTSCStr(dttTestOrig.Rows(0)("tm_proforma")) = "S" Then
        bIsProf = True
      End If
      Return bIsProf
    Catch Err As Exception
      GestErr(Err, Me)
    End Try
  End Function


End Class
