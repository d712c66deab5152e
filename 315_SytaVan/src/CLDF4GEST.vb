Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the F24 payment forms (CLEF4GEST): the head of a form in testf24 (company, year,
''' month, number) and its lines in movf24, one section each: E (treasury), I (INPS), R (regions),
''' L (local taxes), N (INAIL), P (other bodies). An amount is written as debit minus credit, so a
''' credit line holds a negative mf_importo. It also reads the company's registry (tabanaz, its
''' units in anazul, comuni) and the bank tables (tababi, tabcab, tabbanc, anagra) the forms name.
''' </summary>
Public Class CLDF4GEST
  Inherits CLD__BASE

  Private Const WHERE_FORM As String = " WHERE codditt = @p0 AND tf_anno = @p1 AND tf_mese = @p2 AND tf_num = @p3"
  Private Const WHERE_MOV As String = " WHERE codditt = @p0 AND mf_anno = @p1 AND mf_mese = @p2 AND mf_num = @p3"

#Region " Company "
  ''' <summary>The company's registry row, with co_codcomu of its town of birth (NULL when that town is unknown).</summary>
  Private Function LeggiAzienda(ByVal strDitta As String) As DataTable
    Return OpenRecordsetPar("SELECT tabanaz.*, comuni.co_codcomu FROM tabanaz" &
                            " LEFT JOIN comuni ON tabanaz.tb_azcodcomn = comuni.co_codcomu" &
                            " WHERE tabanaz.codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>The company's unit lDestsedel (anazul).</summary>
  Private Function LeggiUnitaLocale(ByVal strDitta As String, ByVal lDestsedel As Integer) As DataTable
    Return OpenRecordsetPar("SELECT * FROM anazul WHERE codditt = @p0 AND ul_coddest = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lDestsedel)
  End Function

  ''' <summary>The unit of the company that is its fiscal domicile: the program option DestDomicilioResidenza (0: none, the registry's address holds).</summary>
  Public Overridable Function RitornaDomicilioResidenza() As Integer
    Return NTSCInt(GetSettingBus("BSF4GEST", "OPZIONI", ".", "DestDomicilioResidenza", "0", " ", "0"))
  End Function

  ''' <summary>tbAzi: the company's registry row; tbDest: its unit lDestsedel (none when 0). False when the company has no registry row.</summary>
  Public Overridable Function RitornaDatiDitta(ByVal strDitta As String, ByVal lDestsedel As Integer, ByRef bPersGiur As Boolean, ByRef tbAzi As DataTable, ByRef tbDest As DataTable) As Boolean
    tbAzi = LeggiAzienda(strDitta)
    tbDest = If(lDestsedel <> 0, LeggiUnitaLocale(strDitta, lDestsedel), New DataTable)
    If tbAzi.Rows.Count = 0 Then Return False
    bPersGiur = NTSCStr(tbAzi.Rows(0)!tb_azpersfg) = "G"
    Return True
  End Function

  Public Overridable Sub ApriTabanaz(ByVal strDitta As String, ByRef dtt As DataTable)
    dtt = LeggiAzienda(strDitta)
  End Sub

  ''' <summary>The unit lDestsedel of the company; False when there is none.</summary>
  Public Overridable Function ApriAnazul(ByVal strDitta As String, ByVal lDestsedel As Integer, ByRef dtt As DataTable) As Boolean
    dtt = LeggiUnitaLocale(strDitta, lDestsedel)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>Whether the company is a legal person (tb_azpersfg "G") and its SIA code; False when it has no registry row.</summary>
  Public Overridable Function LeggiDatiDitta(ByVal strDitta As String, ByRef bPersonaGiuridica As Boolean, ByRef strSia As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_azpersfg, tb_azcodsia FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    If dtt.Rows.Count = 0 Then Return False
    bPersonaGiuridica = NTSCStr(dtt.Rows(0)!tb_azpersfg) = "G"
    strSia = NTSCStr(dtt.Rows(0)!tb_azcodsia).Trim
    Return True
  End Function

  ''' <summary>The company heading: its code and name.</summary>
  Public Overridable Function IntestazioneDitta(ByVal strDitta As String) As String
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_azrags1 FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    If dtt.Rows.Count = 0 Then Return strDitta
    Return strDitta & " - " & NTSCStr(dtt.Rows(0)!tb_azrags1).Trim
  End Function

  ''' <summary>
  ''' The company's bank (ABI, CAB and account of its registry, with the bank and branch names)
  ''' and the bank table row (tabbanc) that has the same ABI and CAB, 0 when none.
  ''' </summary>
  Public Overridable Sub ImpostaBancaDitta(ByVal strDitta As String, ByRef lAbi As Integer, ByRef lCab As Integer, ByRef strBanc1 As String, ByRef strBanc2 As String,
                                           ByRef lAbibon As Integer, ByRef lCabbon As Integer, ByRef strCcbon As String, ByRef nCodbanc As Integer)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_azcodabi, tb_azcodcab, tb_azcodcc FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    If dtt.Rows.Count = 0 Then Return
    lAbi = NTSCInt(dtt.Rows(0)!tb_azcodabi)
    lCab = NTSCInt(dtt.Rows(0)!tb_azcodcab)
    lAbibon = lAbi
    lCabbon = lCab
    strCcbon = NTSCStr(dtt.Rows(0)!tb_azcodcc).Trim
    strBanc1 = ""
    strBanc2 = ""
    If lAbi <> 0 Then CheckAbi(lAbi, strBanc1)
    If lCab <> 0 Then CheckCab(lAbi, lCab, strBanc2)
    nCodbanc = 0
    dtt = OpenRecordsetPar("SELECT tb_codbanc FROM tabbanc WHERE codditt = @p0 AND tb_abi = @p1 AND tb_cab = @p2 ORDER BY tb_codbanc", CLE__APP.DBTIPO.DBAZI, strDitta, lAbi, lCab)
    If dtt.Rows.Count > 0 Then nCodbanc = NTSCInt(dtt.Rows(0)!tb_codbanc)
  End Sub

  ''' <summary>
  ''' The data the PDF form prints for the payer: the company, or the account lConto when given;
  ''' lCount is 1 when the payer was found. strRagSoc gets the branch lAbi/lCab ("town (province)").
  ''' Persons get surname, name, sex, birth date (DDMMYYYY), town and province of birth.
  ''' </summary>
  Public Overridable Sub PrelevaDatiPerGenerazioneFilePDF(ByVal strDitta As String, ByVal lConto As Integer, ByVal lAbi As Integer, ByVal lCab As Integer, ByRef lCount As Integer,
                                                          ByRef strRagSoc As String, ByRef strCodfis As String, ByRef strRagsoc2 As String, ByRef strCognome As String,
                                                          ByRef strNome As String, ByRef strIndir As String, ByRef strCitta As String, ByRef strProv As String,
                                                          ByRef strDtnasc As String, ByRef strSesso As String, ByRef strLocnasc As String, ByRef strPronasc As String)
    Dim dtt As DataTable
    strRagSoc = ""
    dtt = OpenRecordsetPar("SELECT tb_loccab, tb_procab FROM tabcab WHERE tb_codabi = @p0 AND tb_codcab = @p1", CLE__APP.DBTIPO.DBPRC, lAbi, lCab)
    If dtt.Rows.Count > 0 Then strRagSoc = NTSCStr(dtt.Rows(0)!tb_loccab).Trim & If(NTSCStr(dtt.Rows(0)!tb_procab).Trim <> "", " (" & NTSCStr(dtt.Rows(0)!tb_procab).Trim & ")", "")

    If lConto <> 0 Then
      dtt = OpenRecordsetPar("SELECT an_codfis AS codfis, an_persfg AS persfg, an_descr1 AS ragsoc, an_cognome AS cognome, an_nome AS nome, an_indir AS indir," &
                             " an_citta AS citta, an_prov AS prov, an_datnasc AS datnasc, an_sesso AS sesso, an_citnasc AS locnasc, an_pronasc AS pronasc" &
                             " FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
    Else
      dtt = OpenRecordsetPar("SELECT tb_azcodf AS codfis, tb_azpersfg AS persfg, tb_azrags1 AS ragsoc, tb_azcognome AS cognome, tb_aznome AS nome, tb_azindir AS indir," &
                             " tb_azcitta AS citta, tb_azprov AS prov, tb_datnasc AS datnasc, tb_sesso AS sesso, tb_locnasc AS locnasc, tb_pronasc AS pronasc" &
                             " FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    End If
    lCount = dtt.Rows.Count
    If lCount = 0 Then Return
    With dtt.Rows(0)
      strCodfis = NTSCStr(!codfis).Trim.ToUpper
      strRagsoc2 = NTSCStr(!ragsoc).Trim
      strIndir = NTSCStr(!indir).Trim
      strCitta = NTSCStr(!citta).Trim
      strProv = NTSCStr(!prov).Trim
      If NTSCStr(!persfg) = "G" Then
        ' A legal person prints its name only (an empty sex marks it).
        strCognome = "" : strNome = "" : strSesso = "" : strDtnasc = "" : strLocnasc = "" : strPronasc = ""
      Else
        strCognome = NTSCStr(!cognome).Trim
        strNome = NTSCStr(!nome).Trim
        strSesso = NTSCStr(!sesso).Trim.ToUpper
        strDtnasc = If(IsDBNull(!datnasc), "", NTSCDate(!datnasc).ToString("ddMMyyyy"))
        strLocnasc = NTSCStr(!locnasc).Trim
        strPronasc = NTSCStr(!pronasc).Trim
      End If
    End With
  End Sub
#End Region

#Region " Checks "
  ''' <summary>True when the ABI code exists (tababi); strBanc gets the bank's name.</summary>
  Public Overridable Function CheckAbi(ByVal lAbi As Integer, ByRef strBanc As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_desabi FROM tababi WHERE tb_codabi = @p0", CLE__APP.DBTIPO.DBPRC, lAbi)
    If dtt.Rows.Count = 0 Then Return False
    strBanc = NTSCStr(dtt.Rows(0)!tb_desabi).Trim
    Return True
  End Function

  ''' <summary>True when the branch lCab of bank lAbi exists (tabcab); strBanc gets the branch's name.</summary>
  Public Overridable Function CheckCab(ByVal lAbi As Integer, ByVal lCab As Integer, ByRef strBanc As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_descab FROM tabcab WHERE tb_codabi = @p0 AND tb_codcab = @p1", CLE__APP.DBTIPO.DBPRC, lAbi, lCab)
    If dtt.Rows.Count = 0 Then Return False
    strBanc = NTSCStr(dtt.Rows(0)!tb_descab).Trim
    Return True
  End Function

  ''' <summary>True when strProv is the province of some town (comuni).</summary>
  Public Overridable Function CheckComune(ByVal strProv As String) As Boolean
    Return OpenRecordsetPar("SELECT co_codcomu FROM comuni WHERE co_prov = @p0", CLE__APP.DBTIPO.DBAZI, strProv).Rows.Count > 0
  End Function

  ''' <summary>True when the account exists; it gives its name and the bank it pays through (ABI, CAB and their names).</summary>
  Public Overridable Function CheckConto(ByVal strDitta As String, ByVal lConto As Integer, ByRef strDescr As String, ByRef lAbi As Integer, ByRef lCab As Integer,
                                         ByRef strBanc1 As String, ByRef strBanc2 As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT an_descr1, an_abi, an_cab FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
    If dtt.Rows.Count = 0 Then Return False
    strDescr = NTSCStr(dtt.Rows(0)!an_descr1).Trim
    lAbi = NTSCInt(dtt.Rows(0)!an_abi)
    lCab = NTSCInt(dtt.Rows(0)!an_cab)
    strBanc1 = ""
    strBanc2 = ""
    If lAbi <> 0 Then CheckAbi(lAbi, strBanc1)
    If lCab <> 0 Then CheckCab(lAbi, lCab, strBanc2)
    Return True
  End Function

  ''' <summary>The town strCodcomu: name, province and postcode; False when unknown.</summary>
  Public Overridable Function RitornaDatiComune(ByVal strCodcomu As String, ByRef strDenom As String, ByRef strProv As String, ByRef strCap As String) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT co_denom, co_prov, co_cap FROM comuni WHERE co_codcomu = @p0", CLE__APP.DBTIPO.DBAZI, strCodcomu)
    If dtt.Rows.Count = 0 Then Return False
    strDenom = NTSCStr(dtt.Rows(0)!co_denom).Trim
    strProv = NTSCStr(dtt.Rows(0)!co_prov).Trim
    strCap = NTSCStr(dtt.Rows(0)!co_cap).Trim
    Return True
  End Function
#End Region

#Region " Forms "
  ''' <summary>The forms of year nAnno and month nMese (every month when 0), in table TESTF24 of dsHlf4.</summary>
  Public Overridable Sub ApriZoom(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByRef dsHlf4 As DataSet)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM testf24 WHERE codditt = @p0 AND tf_anno = @p1 AND (tf_mese = @p2 OR @p2 = 0) ORDER BY tf_mese, tf_num",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese)
    dtt.TableName = "TESTF24"
    If dsHlf4 Is Nothing Then dsHlf4 = New DataSet
    If dsHlf4.Tables.Contains("TESTF24") Then dsHlf4.Tables.Remove("TESTF24")
    dsHlf4.Tables.Add(dtt)
  End Sub

  Public Overridable Sub ApriTestf24(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByRef dtt As DataTable)
    dtt = OpenRecordsetPar("SELECT * FROM testf24" & WHERE_FORM, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum)
  End Sub

  ''' <summary>The lines of section strSezione of the form, in order; False when there are none.</summary>
  Public Overridable Function ApriMovf24(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strSezione As String, ByRef dtt As DataTable) As Boolean
    dtt = OpenRecordsetPar("SELECT * FROM movf24" & WHERE_MOV & " AND mf_sezione = @p4 ORDER BY mf_riga", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum, strSezione)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The head and the lines (every section, in order) of the form.</summary>
  Public Overridable Sub FileApri(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByRef dttTestf24 As DataTable, ByRef dttMovf24 As DataTable)
    ApriTestf24(strDitta, nAnno, nMese, lNum, dttTestf24)
    dttMovf24 = OpenRecordsetPar("SELECT * FROM movf24" & WHERE_MOV & " ORDER BY mf_sezione, mf_riga", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum)
  End Sub

  ''' <summary>The balance of the form: debits less credits of all its lines.</summary>
  Public Overridable Function SaldoMovf24(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer) As Decimal
    Return NTSCDec(OpenRecordsetPar("SELECT SUM(mf_importo) FROM movf24" & WHERE_MOV, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum).Rows(0)(0))
  End Function

  ''' <summary>The next free number of the forms of year nAnno, month nMese.</summary>
  Public Overridable Function TrovaProgr(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT MAX(tf_num) FROM testf24 WHERE codditt = @p0 AND tf_anno = @p1 AND tf_mese = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese).Rows(0)(0)) + 1
  End Function

  Public Overridable Function ProgressivoGiaEsistente(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tf_num FROM testf24" & WHERE_FORM, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum).Rows.Count > 0
  End Function

  ''' <summary>A form can be saved: a new one when its number is free, an existing one when it is still there.</summary>
  Public Overridable Function RegistrazioneOk(ByVal strDitta As String, ByVal bNew As Boolean, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer) As Boolean
    Return ProgressivoGiaEsistente(strDitta, nAnno, nMese, lNum) <> bNew
  End Function

  ''' <summary>True when year nAnno has forms of a month before nMese not yet printed as final (tf_definitiva "S").</summary>
  Public Overridable Function DeleghePrecedentiDefinitive(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tf_num FROM testf24 WHERE codditt = @p0 AND tf_anno = @p1 AND tf_mese < @p2 AND COALESCE(tf_definitiva, 'N') <> 'S'",
                            CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese).Rows.Count > 0
  End Function

  ''' <summary>
  ''' Checks the form counter (tabnuma "F4") against the highest number saved: when the counter is
  ''' behind, lProgrProposto becomes the number after the highest and the result is False.
  ''' </summary>
  Public Overridable Function ControllaNumerazioni(ByVal strDitta As String, ByRef lProgrProposto As Integer) As Boolean
    Dim lMax As Integer = NTSCInt(OpenRecordsetPar("SELECT MAX(tf_num) FROM testf24 WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0))
    If LegNuma(strDitta, "F4", " ", 0, False) >= lMax Then Return True
    lProgrProposto = lMax + 1
    Return False
  End Function

  ''' <summary>The reference number (mf_progr) of the line with tribute strCodtrib in the form, "" when none.</summary>
  Public Overridable Sub RitornaProgressivo(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strCodtrib As String, ByRef strProgrOld As String)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT mf_progr FROM movf24" & WHERE_MOV & " AND mf_codtrib = @p4 ORDER BY mf_sezione, mf_riga", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum, strCodtrib)
    strProgrOld = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!mf_progr), "")
  End Sub

  ''' <summary>The form (year, month, number) whose line carries the reference number lProgr; False when no line does.</summary>
  Public Overridable Function DatiTributo(ByVal strDitta As String, ByVal lProgr As Integer, ByRef nAnnoTributo As Integer, ByRef nMeseTributo As Integer, ByRef lProgrTributo As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT mf_anno, mf_mese, mf_num FROM movf24 WHERE codditt = @p0 AND mf_progr = @p1 ORDER BY mf_anno, mf_mese, mf_num", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
    If dtt.Rows.Count = 0 Then Return False
    nAnnoTributo = NTSCInt(dtt.Rows(0)!mf_anno)
    nMeseTributo = NTSCInt(dtt.Rows(0)!mf_mese)
    lProgrTributo = NTSCInt(dtt.Rows(0)!mf_num)
    Return True
  End Function

  ''' <summary>The credit lines with tribute strCodtrib compensated in the forms of year nAnno before month nMese.</summary>
  Public Overridable Function DatiPagcomp(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strCodtrib As String, ByRef dtt As DataTable) As Boolean
    dtt = OpenRecordsetPar("SELECT mf_anno, mf_mese, mf_num, mf_sezione, mf_riga, mf_annorif, -mf_importo AS xx_credito FROM movf24" &
                           " WHERE codditt = @p0 AND mf_anno = @p1 AND mf_mese < @p2 AND mf_codtrib = @p3 AND mf_importo < 0 ORDER BY mf_mese, mf_num, mf_riga",
                           CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, strCodtrib)
    Return dtt.Rows.Count > 0
  End Function

  ''' <summary>The periodic VAT settlement of the month (tablipe) of kind strMentri ("M" monthly, "T" quarterly).</summary>
  Public Overridable Sub LeggiTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByRef dtt As DataTable)
    dtt = OpenRecordsetPar("SELECT * FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1 AND tb_lipemese = @p2 AND tb_lpmentri = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, strMentri)
  End Sub

  ''' <summary>
  ''' The VAT credit of the year before that can be compensated (tb_crivacomp of the company), what
  ''' the VAT settlements of year nAnno used of it (tb_crepreccomp), what the other F24 forms of the
  ''' year compensated with tribute 6099 (dUsf24), the credit left (dCrivanew) and the part set
  ''' aside (tb_credestromis).
  ''' </summary>
  Public Overridable Sub RitornaCreditoCompensabile(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nNum As Integer, ByRef dCrivacomp As Decimal,
                                                    ByRef dCrivanew As Decimal, ByRef dUsiva As Decimal, ByRef dUsf24 As Decimal, ByRef dCredEstromis As Decimal)
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_crivacomp, tb_credestromis FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    dCrivacomp = 0 : dCredEstromis = 0
    If dtt.Rows.Count > 0 Then
      dCrivacomp = NTSCDec(dtt.Rows(0)!tb_crivacomp)
      dCredEstromis = NTSCDec(dtt.Rows(0)!tb_credestromis)
    End If
    dUsiva = NTSCDec(OpenRecordsetPar("SELECT SUM(tb_crepreccomp) FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno).Rows(0)(0))
    dUsf24 = -NTSCDec(OpenRecordsetPar("SELECT SUM(mf_importo) FROM movf24 WHERE codditt = @p0 AND mf_anno = @p1 AND mf_codtrib = '6099' AND mf_importo < 0" &
                                       " AND NOT (mf_mese = @p2 AND mf_num = @p3)", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, nNum).Rows(0)(0))
    dCrivanew = dCrivacomp - dCredEstromis - dUsiva - dUsf24
  End Sub

  ''' <summary>
  ''' What the electronic F24 file needs beyond the lines: the company row (ndtSoc) and its unit
  ''' (ndtUniloc), the due and payment dates and the heir data of the form, the number of local
  ''' bodies (section L), of lines of other bodies (sections N and P) and of all lines. False when
  ''' the form or the company's registry row is missing.
  ''' </summary>
  Public Overridable Function RitornaDatiPerF24(ByVal strDitta As String, ByVal lDestsedel As Integer, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer,
                                                ByRef nEntiLoc As Integer, ByRef nTotAltri As Integer, ByRef nNumRighe As Integer, ByRef strDataScadenza As String,
                                                ByRef srtData As String, ByRef strCFSosttributo As String, ByRef strFOP As String, ByRef ndtSoc As DataTable, ByRef ndtUniloc As DataTable) As Boolean
    Dim dttTest As DataTable = Nothing
    ApriTestf24(strDitta, nAnno, nMese, lNum, dttTest)
    If dttTest.Rows.Count = 0 Then Return False
    If Not RitornaDatiDitta(strDitta, lDestsedel, False, ndtSoc, ndtUniloc) Then Return False
    strDataScadenza = NTSCStr(dttTest.Rows(0)!tf_datscad).Trim
    srtData = NTSCStr(dttTest.Rows(0)!tf_datpag).Trim
    strCFSosttributo = NTSCStr(dttTest.Rows(0)!tf_cferede).Trim
    strFOP = NTSCStr(dttTest.Rows(0)!tf_iderede).Trim
    Dim dtt As DataTable = OpenRecordsetPar("SELECT COUNT(DISTINCT CASE WHEN mf_sezione = 'L' THEN mf_ente END) AS xx_enti," &
                                            " SUM(CASE WHEN mf_sezione IN ('N', 'P') THEN 1 ELSE 0 END) AS xx_altri, COUNT(*) AS xx_righe FROM movf24" & WHERE_MOV,
                                            CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lNum)
    nEntiLoc = NTSCInt(dtt.Rows(0)!xx_enti)
    nTotAltri = NTSCInt(dtt.Rows(0)!xx_altri)
    nNumRighe = NTSCInt(dtt.Rows(0)!xx_righe)
    Return True
  End Function

  ''' <summary>
  ''' Deletes the form: with bPerSalva only its lines, before FileAggiorna writes them again (only
  ''' the sections whose letters strIdDeleted lists, when it lists any); otherwise head and lines.
  ''' </summary>
  Public Overridable Sub FileCancella(ByVal strDitta As String, ByVal bPerSalva As Boolean, ByVal strIdDeleted As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer)
    If bPerSalva AndAlso NTSCStr(strIdDeleted).Trim <> "" Then
      For Each c As Char In strIdDeleted.ToUpper
        If "EIRLNP".IndexOf(c) >= 0 Then ExecutePar("DELETE FROM movf24" & WHERE_MOV & " AND mf_sezione = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lProgr, c.ToString)
      Next
      Return
    End If
    ExecutePar("DELETE FROM movf24" & WHERE_MOV, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lProgr)
    If Not bPerSalva Then ExecutePar("DELETE FROM testf24" & WHERE_FORM, CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nMese, lProgr)
  End Sub

  Private Shared Function Elem(Of T)(ByVal arr() As T, ByVal i As Integer) As Object
    If arr Is Nothing OrElse i > arr.GetUpperBound(0) Then Return Nothing
    Return arr(i)
  End Function

  Private Shared Function Righe(ParamArray arr() As Array) As Integer
    Dim n As Integer = 0
    For Each a As Array In arr
      If a IsNot Nothing AndAlso a.Length > n Then n = a.Length
    Next
    Return n
  End Function

  ''' <summary>One line of the form; a line with no tribute code and no amount is not written.</summary>
  Private Sub ScriviRiga(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strSez As String, ByRef nRiga As Integer,
                         ByVal strCodtrib As Object, ByVal dDeb As Object, ByVal dCred As Object, ByVal oProgr As Object, ByVal oNote As Object, ByVal campi As Dictionary(Of String, Object))
    If NTSCStr(strCodtrib).Trim = "" AndAlso NTSCDec(dDeb) = 0 AndAlso NTSCDec(dCred) = 0 Then Exit Sub
    nRiga += 1
    Dim strCol As String = "codditt, mf_anno, mf_mese, mf_num, mf_sezione, mf_riga, mf_codtrib, mf_importo, mf_progr, mf_note"
    Dim strVal As String = "@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9"
    Dim valori As New List(Of Object)(New Object() {strDitta, nAnno, nMese, lNum, strSez, nRiga, NTSCStr(strCodtrib).Trim, NTSCDec(dDeb) - NTSCDec(dCred), NTSCInt(oProgr), NTSCStr(oNote)})
    For Each kv As KeyValuePair(Of String, Object) In campi
      strCol &= ", " & kv.Key
      strVal &= ", @p" & valori.Count
      valori.Add(If(kv.Value Is Nothing, "", kv.Value))
    Next
    ExecutePar("INSERT INTO movf24 (" & strCol & ") VALUES (" & strVal & ")", CLE__APP.DBTIPO.DBAZI, valori.ToArray)
  End Sub

  Private Shared Function Campi(ParamArray kv() As Object) As Dictionary(Of String, Object)
    Dim d As New Dictionary(Of String, Object)
    For i As Integer = 0 To kv.Length - 2 Step 2
      d(CStr(kv(i))) = kv(i + 1)
    Next
    Return d
  End Function

  ''' <summary>
  ''' Saves the form: its head in testf24 (written again) and its lines in movf24, section by
  ''' section from the parallel arrays the form holds (one element per line). The operator
  ''' strIOperatore (the logged one when empty) is recorded on the head.
  ''' </summary>
  Public Overridable Function FileAggiorna(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer,
                                    ByVal strDatscad As String, ByVal strDatpag As String, ByVal dTotale As Decimal,
                                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strBanc1 As String, ByVal strBanc2 As String,
                                    ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String,
                                    ByVal strFirma As String, ByVal strImpnonsol As String, ByVal strErede As String,
                                    ByVal strDefinitiva As String, ByVal lConto As Integer,
                                    ByVal strCferede As String, ByVal strIderede As String, ByVal strEuff As String,
                                    ByVal strEatto As String, ByVal strEtrib() As String, ByVal strErate() As String,
                                    ByVal nEanno() As Integer, ByVal dEdeb() As Decimal, ByVal dEcred() As Decimal, ByVal lEProgr() As Integer,
                                    ByVal strEnote() As String, ByVal strIsede() As String, ByVal strItrib() As String, ByVal strImatr() As String,
                                    ByVal nIannoDA() As Integer, ByVal strIannoA() As String, ByVal dIdeb() As Decimal, ByVal dIcred() As Decimal,
                                    ByVal lIProgr() As Integer, ByVal strInote() As String,
                                    ByVal strRreg() As String, ByVal strRtrib() As String, ByVal strRrate() As String, ByVal nRanno() As Integer,
                                    ByVal dRdeb() As Decimal, ByVal dRcred() As Decimal, ByVal lRProgr() As Integer, ByVal strRnote() As String,
                                    ByVal strLente() As String, ByVal strLrav() As String, ByVal strLvar() As String, ByVal strLacc() As String,
                                    ByVal strLsaldo() As String, ByVal nLimm() As Integer, ByVal strLtrib() As String, ByVal strLrate() As String,
                                    ByVal nLanno() As Integer, ByVal dLdeb() As Decimal, ByVal dLcred() As Decimal, ByVal lLProgr() As Integer,
                                    ByVal strLnote() As String, ByVal dLdetr As Decimal,
                                    ByVal strNtrib() As String, ByVal strNsede() As String, ByVal strNnumpos() As String, ByVal strNcc() As String,
                                    ByVal strNnum() As String, ByVal strNcaus() As String, ByVal dNdeb() As Decimal, ByVal dNcred() As Decimal,
                                    ByVal lNProgr() As Integer, ByVal strNnote() As String,
                                    ByVal strPente As String, ByVal strPsede() As String, ByVal strPtrib() As String, ByVal strPpos() As String,
                                    ByVal nPannoDA() As Integer, ByVal nPannoA() As Integer, ByVal dPdeb() As Decimal, ByVal dPcred() As Decimal,
                                    ByVal lPProgr() As Integer, ByVal strPnote() As String, ByVal strEwhere() As String, ByVal nCodbanca As Integer, ByVal strIOperatore As String) As Boolean
    Dim i As Integer, nRiga As Integer
    If NTSCStr(strIOperatore).Trim = "" Then strIOperatore = oApp.User.Nome

    FileCancella(strDitta, False, "", nAnno, nMese, lProgr)
    ExecutePar("INSERT INTO testf24 (codditt, tf_anno, tf_mese, tf_num, tf_datscad, tf_datpag, tf_totale, tf_abi, tf_cab, tf_banc1, tf_banc2," &
               " tf_abibon, tf_cabbon, tf_ccbon, tf_firma, tf_nonsol, tf_erede, tf_definitiva, tf_conto, tf_cferede, tf_iderede, tf_euff, tf_eatto," &
               " tf_ldetr, tf_pente, tf_codbanc, tf_opnome, tf_ultagg) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13," &
               " @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27)", CLE__APP.DBTIPO.DBAZI,
               strDitta, nAnno, nMese, lProgr, NTSCStr(strDatscad), NTSCStr(strDatpag), dTotale, lAbi, lCab, NTSCStr(strBanc1), NTSCStr(strBanc2),
               lAbibon, lCabbon, NTSCStr(strCcbon), NTSCStr(strFirma), NTSCStr(strImpnonsol), NTSCStr(strErede), NTSCStr(strDefinitiva), lConto,
               NTSCStr(strCferede), NTSCStr(strIderede), NTSCStr(strEuff), NTSCStr(strEatto), dLdetr, NTSCStr(strPente), nCodbanca, strIOperatore, Now)

    nRiga = 0
    For i = 0 To Righe(strEtrib, dEdeb, dEcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "E", nRiga, Elem(strEtrib, i), Elem(dEdeb, i), Elem(dEcred, i), Elem(lEProgr, i), Elem(strEnote, i),
                 Campi("mf_rate", NTSCStr(Elem(strErate, i)), "mf_annorif", NTSCInt(Elem(nEanno, i)), "mf_ufficio", NTSCStr(strEuff), "mf_matr", NTSCStr(strEatto),
                       "mf_where", NTSCStr(Elem(strEwhere, i))))
    Next
    nRiga = 0
    For i = 0 To Righe(strItrib, dIdeb, dIcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "I", nRiga, Elem(strItrib, i), Elem(dIdeb, i), Elem(dIcred, i), Elem(lIProgr, i), Elem(strInote, i),
                 Campi("mf_sede", NTSCStr(Elem(strIsede, i)), "mf_matr", NTSCStr(Elem(strImatr, i)), "mf_periododa", NTSCStr(Elem(nIannoDA, i)), "mf_periodoa", NTSCStr(Elem(strIannoA, i))))
    Next
    nRiga = 0
    For i = 0 To Righe(strRtrib, dRdeb, dRcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "R", nRiga, Elem(strRtrib, i), Elem(dRdeb, i), Elem(dRcred, i), Elem(lRProgr, i), Elem(strRnote, i),
                 Campi("mf_ente", NTSCStr(Elem(strRreg, i)), "mf_rate", NTSCStr(Elem(strRrate, i)), "mf_annorif", NTSCInt(Elem(nRanno, i))))
    Next
    nRiga = 0
    For i = 0 To Righe(strLtrib, dLdeb, dLcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "L", nRiga, Elem(strLtrib, i), Elem(dLdeb, i), Elem(dLcred, i), Elem(lLProgr, i), Elem(strLnote, i),
                 Campi("mf_ente", NTSCStr(Elem(strLente, i)), "mf_icirav", NTSCStr(Elem(strLrav, i)), "mf_icivar", NTSCStr(Elem(strLvar, i)),
                       "mf_iciacc", NTSCStr(Elem(strLacc, i)), "mf_icisald", NTSCStr(Elem(strLsaldo, i)), "mf_iciimm", NTSCInt(Elem(nLimm, i)),
                       "mf_rate", NTSCStr(Elem(strLrate, i)), "mf_annorif", NTSCInt(Elem(nLanno, i)), "mf_detrici", dLdetr))
    Next
    nRiga = 0
    For i = 0 To Righe(strNtrib, strNsede, dNdeb, dNcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "N", nRiga, Elem(strNtrib, i), Elem(dNdeb, i), Elem(dNcred, i), Elem(lNProgr, i), Elem(strNnote, i),
                 Campi("mf_sede", NTSCStr(Elem(strNsede, i)), "mf_matr", NTSCStr(Elem(strNnumpos, i)), "mf_inailcc", NTSCStr(Elem(strNcc, i)),
                       "mf_inailnum", NTSCStr(Elem(strNnum, i)), "mf_inailcaus", NTSCStr(Elem(strNcaus, i))))
    Next
    nRiga = 0
    For i = 0 To Righe(strPtrib, dPdeb, dPcred) - 1
      ScriviRiga(strDitta, nAnno, nMese, lProgr, "P", nRiga, Elem(strPtrib, i), Elem(dPdeb, i), Elem(dPcred, i), Elem(lPProgr, i), Elem(strPnote, i),
                 Campi("mf_ente", NTSCStr(strPente), "mf_sede", NTSCStr(Elem(strPsede, i)), "mf_matr", NTSCStr(Elem(strPpos, i)),
                       "mf_periododa", NTSCStr(Elem(nPannoDA, i)), "mf_periodoa", NTSCStr(Elem(nPannoA, i))))
    Next
    AggNuma(strDitta, "F4", " ", 0, lProgr, True, True)
    Return True
  End Function
#End Region
End Class
