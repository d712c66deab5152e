' Exports the current company's accounting registrations to a fixed-width text file. Each
' registration gets one main record and, when Intrastat detail exists, a second record; with
' nominal block sizes and four-digit years both come to 6999 characters. Init must run first: it
' binds oCldExts, loads the stored options through LeggiRegistro and fixes the output and support
' paths. PreparaFiltri builds the one-row PRINOT filter that FileEsporta reads. FileEsporta runs
' each registration through the skip checks, assembles its record from the client/supplier, IVA,
' account and movement blocks and FileEsportaIntrastat, and gathers problems in a message string
' that goes to a log. Output goes to a support file that replaces the export file only after the
' loop, when the last registration reached is saved as the next start and CopiaFile offers a copy
' to drive A.
Imports SytaVan.CLN__STD
Public Class CLECGEXTS
 Inherits CLE__BASE
    Private Moduli_P As Integer = 16384
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    ''' <summary>
    ''' Data layer typed as CLDCGEXTS, taken from ocldBase in Init; every query in this class goes
    ''' through it, so none of the other methods can run before Init.
    ''' </summary>
    Public oCldExts As CLDCGEXTS
    ''' <summary>
    ''' Export file name: LeggiRegistro loads it, Init falls back to TRAF2000 when it is blank, and
    ''' CopiaFile reuses it as the file name on drive A.
    ''' </summary>
    Public strNomeFile As String = ""
    ''' <summary>
    ''' Name of the intermediate file that FileEsporta writes record by record; set in Init.
    ''' </summary>
    Public strNomeFileAppoggio As String = ""
    ''' <summary>
    ''' Final export path oApp.Dir\Asc\ plus strNomeFile; it receives a copy of the support file
    ''' only after a complete run.
    ''' </summary>
    Public strExport_FilePath As String = ""
    ''' <summary>
    ''' Support file in the same Asc folder; it is copied over strExport_FilePath and then deleted,
    ''' so a run that stops midway leaves the previous export untouched.
    ''' </summary>
    Public strExport_SuportFilePath As String = ""
    ''' <summary>
    ''' IVA register number treated as none: when a registration's pn_nregiva equals it, the
    ''' two-character sezionale field is written as 00 in both the client/supplier record and the
    ''' Intrastat record.
    ''' </summary>
    Public nRegivaZero As Integer = 0
    ''' <summary>
    ''' Cash account written in the counter-entry slot of the two-slot movement block that
    ''' FileEsporta builds in the Testmag incassi/pagamenti mode.
    ''' </summary>
    Public lContoCassaTSIncPagDaTestmag As Integer = 0
    ''' <summary>
    ''' Causal code written, right-justified to 3 digits, at the end of the account block in the
    ''' Testmag mode when an amount was found.
    ''' </summary>
    Public nCausTSIncPagDaTestmag As Integer = 0
    ''' <summary>
    ''' Causal description written in 15 characters next to nCausTSIncPagDaTestmag; LeggiRegistro
    ''' defaults it to Inc./pag.
    ''' </summary>
    Public strDesCausTSIncPagDaTestmag As String = ""
    ''' <summary>
    ''' When True, client/supplier codes give way to fixed values: 00000 in the header and 9999999
    ''' for clients or 9999998 for other accounts in the movement slots. FileEsporta then also skips
    ''' the ContoSenzaCodnscol check.
    ''' </summary>
    Public bNonUsareCodiciCliente As Boolean = False
    ''' <summary>
    ''' Set by LeggiRegistro only when cause, description and cash account are all non-empty. It
    ''' forces xx_exp to 0 in PreparaFiltri, makes FileEsporta ask CercaIncassato for an amount, and
    ''' stops PrelevaDatiClienteFornitore from reading document data from the partite.
    ''' </summary>
    Public bIncPagDaTestmag As Boolean = False
    ''' <summary>
    ''' In the code, values 1 and 2 differ only in the TABSTAT column that supplies the prefix
    ''' (tb_siglacee or tb_siglaiso); in both cases the remainder of an_codfis is trimmed.
    ''' </summary>
    Public lEliminaSiglaDaCF As Integer = 0 '0: NO, 1: SI e lascia lo spazio, 2: SI e toglie lo spazio
    ''' <summary>
    ''' Initialises the base, then this class. The order matters: LeggiRegistro reads through
    ''' oCldExts, and the paths depend on strNomeFile, which LeggiRegistro loads. Returns True
    ''' whatever MyBase.Init returns.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Only the default data-layer name is replaced, so a caller that set its own name before
        ' Init keeps it; the switch comes before MyBase.Init, which runs with it in effect.
        If (strNomeDal = "BD__BASE") Then strNomeDal = "BDCGEXTS"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' ocldBase is read back as the CLDCGEXTS instance used by every later call, then
        ' initialised with the application object.
        oCldExts = ocldBase

        oCldExts.Init(oApp)
        LeggiRegistro()
        ' Guards against a stored file name made only of blanks.
        If (Me.strNomeFile.Trim() = "") Then Me.strNomeFile = "TRAF2000"
        ' Both the export and the support file live in oApp.Dir\Asc; the support name is always
        ' FILEAPPOGGIO.
        strExport_FilePath = oApp.Dir & "\Asc\" & strNomeFile
        strNomeFileAppoggio = "FILEAPPOGGIO"
        strExport_SuportFilePath = oApp.Dir & "\Asc\" & strNomeFileAppoggio

        Return True
    End Function
    ''' <summary>
    ''' Fills ds with a one-row PRINOT table whose xx_ columns hold the filters FileEsporta reads.
    ''' Defaults come from the RECENT settings that SalvaImpostazioni writes after each run, so a
    ''' new run starts where the last one stopped. ds must not already hold a PRINOT table:
    ''' Tables.Add with an existing name raises, and the method then reports the error.
    ''' </summary>
    Public Overridable Function PreparaFiltri(ByRef ds As System.Data.DataSet) As Boolean
        Dim strDatregini As String = ""
        Dim dDatregini As New DateTime
        Dim dDatregfin As New DateTime
        Dim lNumregfin As Integer = 0
        Dim lCoddittTs As Integer = 0
        Dim strDittaConSezionali As String = "N"
        Dim lTipoExport As Integer = 0
        Dim strSoloCausaliMappate As String = "N"
        Dim drFiltro As System.Data.DataRow = Nothing
        Try
            ' 01/01/1900 is used when no start date has been saved yet.
            strDatregini = oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "Datregini", "01/01/1900", " ", "01/01/1900")
            dDatregini = NTSCDate(strDatregini)
            ' The end date is the last day of the start date's month, built as day/month/year text
            ' with the day from DaysInMonth; a start in February of a leap year therefore ends on
            ' the 29th.
            dDatregfin = NTSCDate(DateTime.DaysInMonth(dDatregini.Year, dDatregini.Month) & "/" & dDatregini.Month & "/" & dDatregini.Year)
            ' The three flag settings default to N when nothing is stored.
            strDittaConSezionali = NTSCStr(oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "DittaConSezionali", " ", " ", "N"))
            lTipoExport = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "TipoExport", "0", " ", "0"))
            strSoloCausaliMappate = NTSCStr(oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "SoloCausaliMappate", " ", " ", "N"))
            ' The saved Numreg is the last registration reached by the previous run, so 1 is
            ' added; a saved 152 becomes 153.
            lNumregfin = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "Numreg", "0", " ", "0")) + 1
            lCoddittTs = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "RECENT", ".", "CoddittTs", "0", " ", "0"))

            ' One table, one row: FileEsporta receives that single row as drFiltri.
            ds.Tables.Add("PRINOT")
            ds.Tables("PRINOT").Columns.Add("xx_datregini", GetType(DateTime))
            ds.Tables("PRINOT").Columns.Add("xx_datregfin", GetType(DateTime))
            ds.Tables("PRINOT").Columns.Add("xx_numreg", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_coddittts", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_exp", GetType(Integer))
            ds.Tables("PRINOT").Columns.Add("xx_usasezionali", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_usacodcliforn", GetType(String))
            ds.Tables("PRINOT").Columns.Add("xx_usacausmapp", GetType(String))

            drFiltro = ds.Tables("PRINOT").NewRow

            drFiltro("xx_datregini") = dDatregini
            drFiltro("xx_datregfin") = dDatregfin
            drFiltro("xx_numreg") = lNumregfin
            drFiltro("xx_coddittts") = lCoddittTs
            ' xx_usacodcliforn is always N when this method builds the row, so the branches on S
            ' in FileEsporta and its helpers run only when a caller changes the row afterwards.
            drFiltro("xx_usacodcliforn") = "N"
            drFiltro("xx_usasezionali") = strDittaConSezionali
            drFiltro("xx_usacausmapp") = strSoloCausaliMappate
            drFiltro("xx_exp") = lTipoExport
            ' With an export type of 0, FileEsporta also leaves out the ContoSenzaCodnscol check,
            ' which runs only for xx_exp above 0.
            If (bIncPagDaTestmag = True) Then
                drFiltro("xx_exp") = 0 'non solo sottoconto clifor
            End If
            ds.Tables("PRINOT").Rows.Add(drFiltro)
            Return True
        Catch ex As Exception
            ' GestErrorCallThrow decides whether an error is rethrown as NTSException or only
            ' raised as a remote event; in the second case this method returns False.
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try

    End Function
    ''' <summary>
    ''' Runs the whole export for the filters in drFiltri. Returns False when the date check fails,
    ''' nothing matches, the user declines or an error is reported without rethrowing; otherwise
    ''' True, even if every registration was skipped. bLogEsiste turns True once any message reaches
    ''' the log. Skipped registrations still advance nNumReg and dDatreg, which are saved as the
    ''' next start.
    ''' </summary>
    Public Overridable Function FileEsporta(ByVal drFiltri As System.Data.DataRow, ByRef bLogEsiste As Boolean) As Boolean
        Dim dttRighe As DataTable = Nothing
        Dim dttBnRecord As DataTable = Nothing
        Dim oSTrm As System.IO.StreamWriter = Nothing
        Dim oLogSTrm As System.IO.StreamWriter = Nothing
        Dim oNtsResult As NTSEventArgs = Nothing
        Dim strMessaggioLog As String = ""
        Dim dImportoLordo As Decimal = 0
        Dim strTotFattura As String = ""
        Dim strSClifor As String = ""
        Dim strRighe As String = ""
        Dim strRigaConsumatoIntra As String = ""
        Dim strRigaPartiteIntra As String = ""
        Dim strRigaTot As String = ""
        Dim dTotFattura As Decimal = 0
        Dim nNumeroBuoneRigheIva As Integer = 0
        Dim nNumeroBuoneRigheConto As Integer = 0
        Dim nNumeroRigheTot As Integer = 0
        Dim strDareAvere As String = ""
        Dim bRicercaConto As Boolean = False
        Dim fDareAvere As Decimal = 0
        Dim dImportoImponibile As Decimal = 0
        Dim strCodSottoConto As String = ""
        Dim lConto1 As Integer = 0
        Dim lConto2 As Integer = 0
        Dim fImposta As Decimal = 0
        Dim fImpostaIndet As Decimal = 0
        Dim fImpAcqIvaInd As Decimal = 0
        Dim nNumReg As Integer = 0
        Dim dDatreg As New DateTime
        Dim drWork As DataRow
        Dim drPrimaRiga As DataRow
        Dim i As Integer

        Try
            ' Reset first so that every early return reports an empty log.
            bLogEsiste = False
            If (TestPreElabora(drFiltri) = False) Then
                Return False
            End If

            ' Each row drives one pass; only pn_numreg, pn_datreg and pn_causale are read from it,
            ' and the full registration is reloaded with ApriRegistrazioneCorrente.
            dttRighe = oCldExts.GetDatiContabili(strDittaCorrente, drFiltri)
            If (dttRighe Is Nothing OrElse dttRighe.Rows.Count = 0) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129640887949051940, "Non esistono registrazioni contabili da esportare con queste caratteristiche.")))
                Return False
            End If

            ' Any answer other than YES stops the run before any file is touched.
            oNtsResult = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129640889601604820, "Procedere con l'esportazione delle fatture incassi/pagamenti verso TS?" & vbCrLf & "N.B.: Saranno esportate solo le registrazioni di tipo NON integrativo."))
            ThrowRemoteEvent(oNtsResult)
            If oNtsResult.RetValue <> "YES" Then Return False

            ' Removes a support file left by a run that stopped before the final copy.
            If System.IO.File.Exists(Me.strExport_SuportFilePath) Then System.IO.File.Delete(Me.strExport_SuportFilePath)

            ' The log file is recreated on every run.
            oLogSTrm = StartScritturaLog()

            ' Opened with append False, so the support file always starts empty.
            oSTrm = New System.IO.StreamWriter(Me.strExport_SuportFilePath, False)

            For Each drWork In dttRighe.Rows

                ' Messages gathered for the previous registration are written at the start of the
                ' next pass, and once more after the loop for the last one.
                If (strMessaggioLog.Length <> 0) Then
                    oLogSTrm.WriteLine(strMessaggioLog)
                    bLogEsiste = True
                    strMessaggioLog = ""
                    oLogSTrm.Flush()
                End If

                'RECUPERO ESTREMI DELLA REGISTRAZIONE CONTABILE
                nNumReg = NTSCInt(drWork("pn_numreg"))
                ' Read before any skip test, so a skipped registration still becomes the one
                ' SalvaImpostazioni stores if it is the last row.
                dDatreg = NTSCDate(drWork("pn_datreg"))

                'STEP 1 - SE IL FLAG 'CAUSALI MAPPATE' E' SPUNTATO PROSEGUO SOLO SE LA CAUSALE E' MAPPATA
                If (NTSCStr(drFiltri("xx_usacausmapp")).Equals("S")) Then
                    ' With xx_usacausmapp set to S, a registration whose causal has no CAUS
                    ' mapping is dropped without a log line.
                    If oCldExts.CausaleMappata(strDittaCorrente, NTSCInt(drWork("pn_causale"))).Rows.Count = 0 Then
                        Continue For
                    End If
                End If

                'STEP 2 - VERIFICARE SE LA REGISTRAZIONE POSSIEDE CONTI NON VALIDI PER TS
                If (RegistrazioneConContiNonValidi(dDatreg, nNumReg, strMessaggioLog)) Then
                Else
                    'STEP 3 - OCCORRE CHECCARE SE LA REGISTRAZIONE POSSIEDE PIU' DI 8 SOTTOCONTI
                    If (RegistrazioneConPiuOttoSottoconti(dDatreg, nNumReg, strMessaggioLog)) Then
                        ' RegistrazioneConContiNonValidi returning True leaves the registration
                        ' out through the empty Then above. RegistrazioneConPiuOttoSottoconti
                        ' returns True when the count passes 8 and also after a reported error.
                        Continue For
                    End If

                    'STEP 4 - (solo nel caso 'conti per sottoconto clifor') OCCORRE VERIFICARE SE LA REGISTRAZIONE POSSIEDE UN SOTTOCONTO SENZA CODICE ORDINANTE
                    If (NTSCInt(drFiltri("xx_exp")) > 0) And (bNonUsareCodiciCliente = False) Then
                        If (ContoSenzaCodnscol(dDatreg, nNumReg, NTSCStr(drFiltri("xx_usacodcliforn")), NTSCInt(drFiltri("xx_exp")), strMessaggioLog) = False) Then
                            Continue For
                        End If
                    End If

                    'STEP 5 - VERIFICARE SE LA REGISTRAZIONE POSSIEDE UNA CAUSALE NON PIU' VALIDA
                    If (RegistrazioneConCausaleInsoluto(dDatreg, nNumReg, strMessaggioLog)) Then
                        ' Skips registrations whose causal is no longer found or is of the
                        ' Insoluto kind.
                        Continue For
                    End If

                    'Prelevo i dati della registrazione contabile corrente
                    dttBnRecord = oCldExts.ApriRegistrazioneCorrente(strDittaCorrente, dDatreg, nNumReg)
                    ' dImportoLordo is refreshed only in this mode; otherwise it keeps its initial
                    ' 0, so the two-slot movement block below never triggers.
                    If (bIncPagDaTestmag) Then
                        dImportoLordo = oCldExts.CercaIncassato(strDittaCorrente, dDatreg, nNumReg)
                    End If
                    ' Every block is rebuilt from empty for each registration; dTotFattura is
                    ' instead overwritten by the next call through its ByRef parameter.
                    strTotFattura = ""
                    strSClifor = ""
                    strRighe = ""
                    strRigaConsumatoIntra = ""
                    strRigaPartiteIntra = ""
                    strRigaTot = ""
                    'Ritorna la riga relativa ai dati clifor
                    strSClifor = PrelevaDatiClienteFornitore(dttBnRecord, NTSCStr(drFiltri("xx_usacodcliforn")), NTSCStr(drFiltri("xx_usasezionali")), NTSCInt(drFiltri("xx_coddittts")), dTotFattura, strMessaggioLog)

                    ' Per-registration slot counters and the two IVA accounts that the account
                    ' block compares against.
                    nNumeroBuoneRigheIva = 0
                    nNumeroBuoneRigheConto = 0
                    nNumeroRigheTot = 0
                    lConto1 = 0
                    lConto2 = 0
                    ' A blank tb_tipreg marks a registration outside the IVA registers. Its IVA
                    ' block (8 slots of 31 characters), 12-character total field and account block
                    ' (8 slots of 19 plus 86 characters of causal and filler) are prefilled empty,
                    ' and the loop fills the 80-slot movement block. IVA registrations do the
                    ' reverse: the movement block is prefilled with 80 empty 64-character slots,
                    ' and the loop fills the IVA and account blocks.
                    If (NTSCStr(dttBnRecord.Rows(0).Item("tb_tipreg")).Equals(" ")) Then
                        For i = 1 To 8
                            strRighe = strRighe & New String("0", 11) & " " & New String("0", 3) & New String(" ", 5) & New String("0", 10) & " "
                        Next
                        'Riga conto spese anticipate
                        strRigaConsumatoIntra = strRigaConsumatoIntra & New String("0", 11) & " "

                        For i = 1 To 8
                            strRigaPartiteIntra = strRigaPartiteIntra & New String("0", 7) & New String("0", 11) & " "
                        Next
                        ' The mapped causal follows the empty account slots, padded to 3 digits (a
                        ' mapped 7 becomes 007), then 83 blanks, for 86 characters of tail.
                        strRigaPartiteIntra = strRigaPartiteIntra & Right("000" & PrelevaCodiceCausale(NTSCDate(dttBnRecord.Rows(0).Item("pn_datreg")), NTSCInt(dttBnRecord.Rows(0).Item("pn_numreg")), NTSCInt(dttBnRecord.Rows(0).Item("pn_causale")), strMessaggioLog), 3) & New String(" ", 15) & New String(" ", 68)
                        nNumeroBuoneRigheIva = 8
                        nNumeroBuoneRigheConto = 8
                    Else
                        For i = 1 To 80
                            strRigaTot = strRigaTot & New String("0", 7) & " " & New String("0", 11) & " " & New String(" ", 18) & New String(" ", 26)
                        Next
                        nNumeroRigheTot = 80
                    End If
                    strDareAvere = ""
                    bRicercaConto = False
                    ' Each row adds to at most one block: the clifor branch for IVA registrations,
                    ' the movement block for blank registers, the IVA block for rows with
                    ' pn_nregiva, or the account block.
                    For Each drTmp As DataRow In dttBnRecord.Rows
                        strDareAvere = NTSCStr(drTmp("pn_darave"))
                        ' True only for client/supplier rows of an IVA registration; S accounts
                        ' and every row of a blank-register registration take the Else branch.
                        If Not (NTSCStr(drTmp("an_tipo")).Equals("S") OrElse NTSCStr(drTmp("tb_tipreg")).Equals(" ")) Then

                            'Righe del sottoconto cliente/fornitore
                            If ((strDareAvere.Equals("A")) AndAlso (NTSCStr(drTmp("tb_tipreg")).Equals("V"))) Then
                                ' Marks a clifor row in avere in a V register, or in dare in an A
                                ' register. The sign flips in the account block use it, but only
                                ' for rows that come after this clifor row in dttBnRecord.
                                bRicercaConto = True
                            End If
                            If ((strDareAvere.Equals("D")) AndAlso (NTSCStr(drTmp("tb_tipreg")).Equals("A"))) Then
                                bRicercaConto = True
                            End If
                            ' Replaces the prefilled movement block with two slots: first the
                            ' fixed clifor code with the opposite D/A letter, then the cash
                            ' account with the row's own letter, followed by 78 zero-filled slots.
                            ' For a client row in dare with 150.00 collected, the first slot
                            ' starts 9999999A00000015000+ and the second carries the cash account,
                            ' D and the same amount.
                            If (bIncPagDaTestmag) And (dImportoLordo <> 0) Then
                                If (NTSCStr(drTmp("an_tipo")).Equals("C")) Then
                                    strRigaTot = "9999999"
                                Else
                                    strRigaTot = "9999998"
                                End If
                                If (strDareAvere.Equals("D")) Then
                                    strRigaTot = strRigaTot & "A"
                                Else
                                    strRigaTot = strRigaTot & "D"
                                End If
                                ' Both lines carry the absolute amount, signed as dImportoLordo.
                                strRigaTot = strRigaTot & Right(New String("0", 11) & RitornaImporto(NTSCDec(dImportoLordo)), 11)

                                ' The sign is taken from dImportoLordo itself, which the
                                ' RitornaImporto call cannot change because it receives the
                                ' NTSCDec result.
                                If (dImportoLordo >= 0) Then
                                    strRigaTot = strRigaTot & "+"
                                Else
                                    strRigaTot = strRigaTot & "-"
                                End If
                                strRigaTot = strRigaTot & New String(" ", 18) & New String(" ", 26)

                                ' Second slot: cash account right-justified to 7 with zeros, the
                                ' row's own D/A letter and the same absolute amount.
                                strRigaTot = strRigaTot & Right(New String("0", 7) & lContoCassaTSIncPagDaTestmag, 7) & strDareAvere & Right(New String("0", 11) & RitornaImporto(NTSCDec(dImportoLordo)), 11)

                                If (dImportoLordo >= 0) Then
                                    strRigaTot = strRigaTot & "+"
                                Else
                                    strRigaTot = strRigaTot & "-"
                                End If
                                strRigaTot = strRigaTot & New String(" ", 18) & New String(" ", 26)

                                ' The 78 remaining slots use zeros rather than blanks in their two
                                ' text fields.
                                For i = 3 To 80   'su 80 le prime due posizioni sono gia' occupate
                                    strRigaTot = strRigaTot & New String("0", 7) & " " & New String("0", 11) & " " & New String("0", 18) & New String("0", 26)
                                Next
                                nNumeroRigheTot = 80
                            End If
                        Else
                            'fDareAvere diventa negativo per le righe in avere
                            fDareAvere = 1
                            ' fDareAvere is +1 for dare and -1 for avere before the
                            ' register-specific flips below.
                            If (strDareAvere.Equals("A")) Then
                                fDareAvere = -1
                            End If
                            ' Movement slot for blank-register rows whose causal is not 9999:
                            ' account code (7), D/A letter, absolute amount in cents (11), sign,
                            ' description (18) and 26 blanks, 64 characters in all.
                            If ((NTSCStr(drTmp("tb_tipreg")).Equals(" ")) AndAlso (NTSCInt(drTmp("pn_causale")) <> 9999)) Then
                                ' CDec requires pn_importo to be non-null here.
                                dImportoImponibile = CDec(drTmp("pn_importo")) * fDareAvere
                                If Not NTSCStr(drTmp("an_tipo")).Equals("S") Then
                                    ' Non-S rows use an_codnscol, trimmed, cut to 7 and
                                    ' left-padded with zeros; 4512 becomes 0004512.
                                    strCodSottoConto = Right(New String("0", 7) & Left(Trim(NTSCStr(drTmp("an_codnscol"))), 7), 7)
                                    If NTSCStr(drFiltri("xx_usacodcliforn")).Equals("S") Then
                                        ' Alternative 7-character code: an_tipo, the last 4
                                        ' characters of pn_conto and two blanks.
                                        strCodSottoConto = NTSCStr(drTmp("an_tipo")) & Right(NTSCStr(drTmp("pn_conto")), 4) & "  "
                                    End If
                                    ' Takes precedence over both forms above.
                                    If bNonUsareCodiciCliente Then
                                        If NTSCStr(drTmp("an_tipo")).Equals("C") Then
                                            strCodSottoConto = "9999999"
                                        Else
                                            strCodSottoConto = "9999998"
                                        End If
                                    End If
                                    strRigaTot = strRigaTot & strCodSottoConto
                                Else
                                    ' Ledger accounts use the code from an_note2 returned by
                                    ' RitornaDescrizioneSottoconto; an empty note becomes 0000000.
                                    strRigaTot = strRigaTot & Right(New String("0", 7) & RitornaDescrizioneSottoconto(NTSCInt(drTmp("pn_conto")), NTSCStr(drFiltri("xx_usacodcliforn")), NTSCDate(drTmp("pn_datreg")), NTSCInt(drTmp("pn_numreg")), strMessaggioLog), 7)
                                End If
                                ' RitornaImporto takes its argument ByRef and makes it
                                ' non-negative, so dImportoImponibile loses its sign in this call;
                                ' the sign is recomputed from pn_importo below.
                                strRigaTot = strRigaTot & strDareAvere & Right(New String("0", 11) & RitornaImporto(dImportoImponibile), 11)

                                If (NTSCDec(drTmp("pn_importo")) * fDareAvere >= 0) Then
                                    strRigaTot = strRigaTot & "+"
                                Else
                                    strRigaTot = strRigaTot & "-"
                                End If

                                ' The description is trimmed and cut or blank-padded to 18, then
                                ' 26 blanks close the slot.
                                strRigaTot = strRigaTot & Left(Trim(NTSCStr(drTmp("pn_descr"))) & New String(" ", 18), 18) & New String(" ", 26)
                                nNumeroRigheTot += 1
                            Else
                                ' IVA rows. When the register has a second numbering (tb_numregi2
                                ' not 0), only rows whose pn_tregiva is A are kept.
                                If (NTSCInt(drTmp("pn_nregiva")) <> 0) Then
                                    If ((NTSCInt(drTmp("tb_numregi2")) <> 0) And (Not (NTSCStr(drTmp("pn_tregiva")).Equals("A")))) Then
                                        Continue For
                                    End If

                                    ' lConto1 and lConto2 hold the first two distinct accounts met
                                    ' on IVA rows, and a later third distinct account replaces
                                    ' lConto2. The account block uses them to leave out
                                    ' causal-9999 rows on those accounts.
                                    If (lConto1 = 0) Then
                                        lConto1 = NTSCInt(drTmp("pn_conto"))
                                    Else
                                        If (NTSCInt(drTmp("pn_conto")) <> lConto1) Then
                                            lConto2 = NTSCInt(drTmp("pn_conto"))
                                        End If
                                    End If

                                    ' Taxable amount from pn_imponib and tax from pn_importo, both
                                    ' signed by the row's side.
                                    dImportoImponibile = NTSCDec(drTmp("pn_imponib")) * fDareAvere
                                    fImposta = NTSCDec(drTmp("pn_importo")) * fDareAvere

                                    'STEP 10 - OCCORRE CALCOLARE L'EVENTUALE INDETRAIBILITA'
                                    If Not (NTSCStr(drTmp("pn_tregiva")).Equals("C") AndAlso NTSCStr(drTmp("pn_tregiva")).Equals("V")) Then
                                        fImpostaIndet = 0
                                        fImpAcqIvaInd = 0
                                        ' Partial indeductibility splits the row into two IVA
                                        ' slots; 0 and 100 leave it whole. For example, taxable
                                        ' 1000 and tax 220 at pn_indetr 40 give an indeductible
                                        ' part of 400 and 88 and a deductible part of 600 and 132,
                                        ' apart from what ArrDblEcc and ArrDbl do with
                                        ' TrovaNdec(0) decimals.
                                        If (NTSCInt(drTmp("pn_indetr")) <> 0) AndAlso (NTSCInt(drTmp("pn_indetr")) <> 100) Then
                                            fImpostaIndet = ArrDblEcc((dImportoImponibile * CDec(drTmp("pn_indetr")) / 100), oCldExts.TrovaNdec(0))
                                            dImportoImponibile = ArrDbl(dImportoImponibile - fImpostaIndet, oCldExts.TrovaNdec(0))
                                            fImpAcqIvaInd = ArrDblEcc((fImposta * CDec(drTmp("pn_indetr")) / 100), oCldExts.TrovaNdec(0))
                                            fImposta = ArrDbl(fImposta - fImpAcqIvaInd, oCldExts.TrovaNdec(0))
                                        End If
                                    End If

                                    ' IVA slot: taxable in cents (11), sign, IVA code from
                                    ' tb_estrdat1 (3), 5 blanks, tax in cents (10), sign, 31
                                    ' characters in all.
                                    strRighe = strRighe & Right(New String("0", 11) & RitornaImporto(dImportoImponibile), 11)

                                    ' Signs come from the row values, because the ByRef call to
                                    ' RitornaImporto has already made dImportoImponibile positive.
                                    If (NTSCDec(drTmp("pn_imponib")) * fDareAvere >= 0) Then
                                        strRighe = strRighe & "+"
                                    Else
                                        strRighe = strRighe & "-"
                                    End If

                                    ' An IVA code that RitornaCodiceIva cannot map comes back
                                    ' empty and is written as 000.
                                    strRighe = strRighe & Right(New String("0", 3) & RitornaCodiceIva(NTSCInt(drTmp("pn_codiva")), False, NTSCDate(drTmp("pn_datreg")), NTSCInt(drTmp("pn_numreg")), strMessaggioLog), 3) & New String(" ", 5) & Right(New String("0", 10) & RitornaImporto(fImposta), 10)

                                    If (NTSCDec(drTmp("pn_importo")) * fDareAvere >= 0) Then
                                        strRighe = strRighe & "+"
                                    Else
                                        strRighe = strRighe & "-"
                                    End If

                                    nNumeroBuoneRigheIva = nNumeroBuoneRigheIva + 1

                                    If (fImpostaIndet <> 0) Then
                                        'la Ts non ha voluto implementare la V89 con l'indicazione dell'indetraibilità
                                        strRighe = strRighe & Right(New String("0", 11) & RitornaImporto(fImpostaIndet), 11)
                                        ' The extra slot carries the indeductible taxable and tax
                                        ' amounts, with the IVA code taken from tb_estrdat2.
                                        If (NTSCDec(drTmp("pn_imponib")) * fDareAvere >= 0) Then
                                            strRighe = strRighe & "+"
                                        Else
                                            strRighe = strRighe & "-"
                                        End If
                                        strRighe = strRighe & Right(New String("0", 3) & RitornaCodiceIva(NTSCInt(drTmp("pn_codiva")), True, NTSCDate(drTmp("pn_datreg")), NTSCInt(drTmp("pn_numreg")), strMessaggioLog), 3) & New String(" ", 5) & Right(New String("0", 10) & RitornaImporto(fImpAcqIvaInd), 10)

                                        If (NTSCDec(drTmp("pn_importo")) * fDareAvere >= 0) Then
                                            strRighe = strRighe & "+"
                                        Else
                                            strRighe = strRighe & "-"
                                        End If
                                        nNumeroBuoneRigheIva = nNumeroBuoneRigheIva + 1
                                    End If
                                Else
                                    ' The empty Then skips rows with causal 9999 whose account is
                                    ' lConto1 or lConto2; every other non-IVA row here becomes an
                                    ' account slot.
                                    If Not ((NTSCInt(drTmp("pn_causale")) <> 9999) OrElse (lConto1 <> NTSCInt(drTmp("pn_conto")) AndAlso lConto2 <> NTSCInt(drTmp("pn_conto")))) Then
                                    Else
                                        ' The flips depend on the row's side, the register type
                                        ' and bRicercaConto. With bRicercaConto set, dare rows in
                                        ' A and avere rows in V or C are multiplied by -1; without
                                        ' it, avere rows in A and dare rows in V or C are. An
                                        ' avere row in an A register with bRicercaConto unset
                                        ' starts at -1 and ends at +1.
                                        If (bRicercaConto = True) Then
                                            If (strDareAvere.Equals("D")) AndAlso (NTSCStr(drTmp("tb_tipreg")).Equals("A")) Then
                                                fDareAvere = fDareAvere * -1
                                            End If
                                            If (strDareAvere.Equals("A")) AndAlso ((NTSCStr(drTmp("tb_tipreg")).Equals("V")) OrElse (NTSCStr(drTmp("tb_tipreg")).Equals("C"))) Then
                                                fDareAvere = fDareAvere * -1
                                            End If
                                        Else
                                            If (strDareAvere.Equals("A")) AndAlso (NTSCStr(drTmp("tb_tipreg")).Equals("A")) Then
                                                fDareAvere = fDareAvere * -1
                                            End If
                                            If (strDareAvere.Equals("D")) AndAlso ((NTSCStr(drTmp("tb_tipreg")).Equals("V")) OrElse (NTSCStr(drTmp("tb_tipreg")).Equals("C"))) Then
                                                fDareAvere = fDareAvere * -1
                                            End If
                                        End If

                                        ' Account slot: code from an_note2 right-justified to 7,
                                        ' absolute amount in cents (11) and sign, 19 characters.
                                        dImportoImponibile = NTSCDec(drTmp("pn_importo")) * fDareAvere

                                        'Costruisco la riga
                                        strRigaPartiteIntra = strRigaPartiteIntra & Right(New String("0", 7) & RitornaDescrizioneSottoconto(NTSCInt(drTmp("pn_conto")), NTSCStr(drFiltri("xx_usacodcliforn")), NTSCDate(drTmp("pn_datreg")), NTSCInt(drTmp("pn_numreg")), strMessaggioLog), 7) & Right(New String("0", 11) & RitornaImporto(dImportoImponibile), 11)

                                        ' The sign uses the flipped fDareAvere, so it can differ
                                        ' from the row's own D/A.
                                        If (NTSCDec(drTmp("pn_importo")) * fDareAvere >= 0) Then
                                            strRigaPartiteIntra = strRigaPartiteIntra & "+"
                                        Else
                                            strRigaPartiteIntra = strRigaPartiteIntra & "-"
                                        End If

                                        nNumeroBuoneRigheConto = nNumeroBuoneRigheConto + 1
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' The padding below depends on the register type of the first row.
                    drPrimaRiga = dttBnRecord.Rows(0)
                    If (NTSCStr(drPrimaRiga("tb_tipreg")).Equals(" ")) Then
                        ' Pads the movement block to 80 slots; 3 filled slots get 77 empty ones.
                        If (nNumeroRigheTot < 80) Then
                            For w As Integer = (nNumeroRigheTot + 1) To 80
                                strRigaTot = strRigaTot & New String("0", 7) & " " & New String("0", 11) & " " & New String(" ", 18) & New String(" ", 26)
                            Next
                        End If
                    Else
                        'Completo le righe IVA fino a 8
                        If (nNumeroBuoneRigheIva < 8) Then
                            ' Pads the IVA block to 8 slots of 31 characters.
                            For w As Integer = (nNumeroBuoneRigheIva + 1) To 8
                                strRighe = strRighe & New String("0", 11) & " " & New String("0", 3) & New String(" ", 5) & New String("0", 10) & " "
                            Next
                        End If

                        'Completo le righe dei conti fino a 8
                        If (nNumeroBuoneRigheConto < 8) Then
                            ' Pads the account block to 8 slots of 19 characters before its
                            ' 86-character tail.
                            For w As Integer = (nNumeroBuoneRigheConto + 1) To 8
                                strRigaPartiteIntra = strRigaPartiteIntra & New String("0", 7) & New String("0", 11) & " "
                            Next
                        End If
                        ' Both tails are 86 characters: 3-digit causal, 15-character description
                        ' and 68 blanks, with the Testmag causal only when an amount was
                        ' collected.
                        If ((bIncPagDaTestmag = True) And (dImportoLordo <> 0)) Then
                            strRigaPartiteIntra = strRigaPartiteIntra & Right("000" & nCausTSIncPagDaTestmag, 3) & Left(strDesCausTSIncPagDaTestmag & New String(" ", 15), 15) & New String(" ", 68)
                        Else
                            strRigaPartiteIntra = strRigaPartiteIntra & New String("0", 3) & New String(" ", 15) & New String(" ", 68)
                        End If
                        ' For A registers, RitornaImportoIntrastat adds the other same-side IVA
                        ' rows to the clifor amount; the absolute value in cents plus a sign fills
                        ' the 12-character total field.
                        dTotFattura = RitornaImportoIntrastat(NTSCDec(dTotFattura), dttBnRecord)

                        strRigaConsumatoIntra = Right(New String("0", 11) & RitornaImporto(NTSCDec(dTotFattura)), 11)

                        If (dTotFattura >= 0) Then
                            strRigaConsumatoIntra = strRigaConsumatoIntra & "+"
                        Else
                            strRigaConsumatoIntra = strRigaConsumatoIntra & "-"
                        End If
                    End If

                    ' The block order is fixed: client/supplier (474), IVA (248), total (12),
                    ' accounts (238), movements (5120) and 907 blanks, 6999 characters when every
                    ' block has its nominal size. With no non-S row the first block is empty and
                    ' the line is shorter.
                    strTotFattura = strSClifor & strRighe & strRigaConsumatoIntra & strRigaPartiteIntra & strRigaTot & New String(" ", 907)
                    oSTrm.WriteLine(strTotFattura)
                    oSTrm.Flush()
                    ' An empty string means the registration has no Intrastat detail, and no
                    ' second line is written.
                    strTotFattura = FileEsportaIntrastat(dttBnRecord, drFiltri)
                    If (strTotFattura.Length > 0) Then
                        oSTrm.WriteLine(strTotFattura)
                        oSTrm.Flush()
                    End If
                End If
            Next 'fine lettura registrazione contabile
            ' Writes the messages of the last registration, which the top of the loop never
            ' reaches.
            If (strMessaggioLog.Length <> 0) Then
                oLogSTrm.WriteLine(strMessaggioLog)
                bLogEsiste = True
                strMessaggioLog = ""
                oLogSTrm.Flush()
            End If
            ' Streams are closed and set to Nothing, so the Finally block does not close them a
            ' second time.
            oSTrm.Close()
            oSTrm = Nothing
            oLogSTrm.Close()
            oLogSTrm = Nothing
            ' Only at this point does the support file replace the export. An exception earlier
            ' leaves the previous export as it was, and the support file stays until the next run
            ' removes it.
            System.IO.File.Copy(Me.strExport_SuportFilePath, Me.strExport_FilePath, True)
            System.IO.File.Delete(Me.strExport_SuportFilePath)

            ' Stores the last registration reached and the chosen options as the next defaults for
            ' PreparaFiltri.
            SalvaImpostazioni(nNumReg, dDatreg, NTSCInt(drFiltri("xx_coddittts")), NTSCStr(drFiltri("xx_usasezionali")), NTSCInt(drFiltri("xx_exp")), NTSCStr(drFiltri("xx_usacausmapp")))

            ' The result of CopiaFile does not change the True returned below.
            Me.CopiaFile()
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        Finally
            ' Closes whatever is still open when an exception left the loop.
            If Not (oLogSTrm Is Nothing) Then
                oLogSTrm.Close()
            End If
            If Not (oSTrm Is Nothing) Then
                oSTrm.Close()
            End If
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Offers to copy the export file to A:\ under strNomeFile and asks before overwriting a file
    ''' already there. Returns False when the user declines either question. On an error it asks
    ''' whether to retry and, on YES, calls itself again.
    ''' </summary>
    Public Overridable Function CopiaFile() As Boolean
        Dim oNtsResult As NTSEventArgs = Nothing
        Try
            oNtsResult = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129639371545984893, "Copiare il file " & Chr(13) & Chr(10) & "|" & UCase(Me.strExport_FilePath) & "| sul disco 'A'?"))
            ThrowRemoteEvent(oNtsResult)
            If oNtsResult.RetValue = "YES" Then
                ' The overwrite question appears only when a file of that name already exists.
                If System.IO.File.Exists("A:\" & Me.strNomeFile) Then
                    oNtsResult = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129639379974217773, "Esiste già un file chiamato '|" & Me.strNomeFile & "|' sul disco 'A'." & Chr(13) & Chr(10) & "Sovrascriverlo?"))
                    ThrowRemoteEvent(oNtsResult)
                    If (oNtsResult.RetValue = "NO") Then
                        Return False
                    End If
                End If
            Else
                Return False
            End If
            ' Overwrite is allowed because the user has already confirmed it or no file was there.
            System.IO.File.Copy(Me.strExport_FilePath, "A:\" & Me.strNomeFile, True)
            Return True
        Catch ex As Exception
            ' Any failure in the copy, including a missing drive, leads here.
            oNtsResult = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129639394776912549, "Errore durante la copia del file '|" & Me.strExport_FilePath & "|'" & Chr(13) & Chr(10) & " sul disco 'A'." & Chr(13) & Chr(10) & " Riprovare?"))
            ThrowRemoteEvent(oNtsResult)
            If (oNtsResult.RetValue = "YES") Then
                CopiaFile()
            Else
                Return False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Checks only the date range; equal start and end dates pass.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal drFiltri As DataRow) As Boolean
        Try
            ' Both dates come from the PRINOT row that PreparaFiltri builds.
            If NTSCDate(drFiltri("xx_datregini")) > NTSCDate(drFiltri("xx_datregfin")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129633999328159118, "La data di registrazione iniziale non può essere superiore a quella finale.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Creates oApp.Dir\BSCGEXTS.log, replacing any earlier log, and writes a header with the start
    ''' time and the operator. The writer is returned open for FileEsporta to use. In non-throwing
    ''' error mode it returns whatever writer was created, Nothing if creation failed.
    ''' </summary>
    Public Overridable Function StartScritturaLog() As System.IO.StreamWriter
        Dim oTrmLog As System.IO.StreamWriter = Nothing
        Try

            ' Append False discards the previous run's log.
            oTrmLog = New System.IO.StreamWriter(oApp.Dir & "\BSCGEXTS.log", False)
            oTrmLog.WriteLine("--------------------------------------------------------------------")
            oTrmLog.WriteLine("BNCGEXTS")
            oTrmLog.WriteLine(oApp.Tr(Me, 129642872616645054, "Esportazione fatture incassi/pagamenti verso TS"))
            oTrmLog.WriteLine(oApp.Tr(Me, 129642872731488804, "Operazione avviata il ") & Now())
            oTrmLog.WriteLine(oApp.Tr(Me, 129642873421332554, "Dall'operatore ") & oApp.User.Nome)
            oTrmLog.WriteLine("--------------------------------------------------------------------")
            oTrmLog.Flush()
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return oTrmLog
    End Function

    ''' <summary>
    ''' Returns True when the registration must not be exported. Each count row is read by
    ''' xx_records: 0 marks it not exportable with no message, 1 accepts it, and more than one
    ''' client/supplier account is accepted only with a tb_tipmov of X or Q. In any other case a
    ''' message is added and scanning stops. An empty result, or a reported error, also returns
    ''' True.
    ''' </summary>
    Public Overridable Function RegistrazioneConContiNonValidi(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByRef strMessage As String) As Boolean
        Dim dttBnRecord As DataTable = Nothing
        Dim r As Boolean = False
        Dim bRet As Boolean
        Dim drRow As DataRow
        Try

            ' The count rows come from the data-layer query of the same name.
            dttBnRecord = oCldExts.RegistrazioneConContiNonValidi(strDittaCorrente, dDatreg, lNumreg)
            If (dttBnRecord.Rows.Count = 0) Then
                r = True
            Else
                For Each drRow In dttBnRecord.Rows
                    ' A Case 0 row sets r but does not stop the loop, and no later row resets it.
                    Select Case (NTSCInt(drRow("xx_records")))
                        Case 0
                            r = True
                        Case 1
                            Exit Select
                        Case Else
                            ' Incasso/pagamento causals, tb_tipmov X or Q, may involve several
                            ' client/supplier accounts.
                            If Not (NTSCStr(drRow("tb_tipmov")).Equals("X") OrElse NTSCStr(drRow("tb_tipmov")).Equals("Q")) Then
                                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806928714353, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede più di un conto di tipo Cliente/Fornitore e non utilizza una causale di incasso/pagamento. Esportazione registrazione non effettuata.")
                                r = True
                                Exit For
                            End If
                            Exit Select
                    End Select
                Next

            End If
            Return r
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ' After a reported error the caller skips the registration.
                bRet = True
            End If
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Returns True when the registration has more than 8 sottoconti, matching the 8 slots of the
    ''' IVA and account blocks. The data layer is expected to return one count row. After a reported
    ''' error it also returns True, so the registration is skipped.
    ''' </summary>
    Public Overridable Function RegistrazioneConPiuOttoSottoconti(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByRef strMessage As String) As Boolean
        Dim dttBnRecord As DataTable = Nothing
        Dim r As Boolean = False
        Dim bRet As Boolean
        Try
            dttBnRecord = oCldExts.RegistrazioneConPiuOttoSottoconti(strDittaCorrente, dDatreg, lNumreg)
            ' Only the first row's xx_records is read; exactly 8 still passes.
            If NTSCInt(dttBnRecord.Rows(0).Item("xx_records")) > 8 Then
                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806857775037, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "|  possiede più di otto sottoconti. Esportazione registrazione non effettuata.")
                r = True
            End If
            Return r
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                ' Errors make the caller skip the registration.
                bRet = True
            End If
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns False when the registration must be skipped. Only the first row is examined: its
    ''' an_codnscol is invalid when null, non-numeric, zero, or longer than 7 characters on a
    ''' registration with a protocol number. An invalid code is reported only when strUsacodcliforn
    ''' is N, and the registration is skipped only for a non-zero iTipoExp with pn_numpro 0.
    ''' Otherwise it is exported and logged as a new client or supplier.
    ''' </summary>
    Public Overridable Function ContoSenzaCodnscol(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByVal strUsacodcliforn As String, ByVal iTipoExp As Integer, ByRef strMessage As String) As Boolean
        Dim dttBnRecord As DataTable = Nothing
        Dim b As Boolean = True
        Dim bOk As Boolean = True
        Dim strCodNostroPrLoro As String = ""
        Dim strBufCodNscolPrimoCar As String = ""
        Dim strTipoConto As String

        Try
            dttBnRecord = oCldExts.ContoSenzaCodnscol(strDittaCorrente, dDatreg, lNumreg)

            ' With no rows bOk stays True, so the check below never reads Rows(0) of an empty
            ' table.
            If dttBnRecord.Rows.Count > 0 Then
                strCodNostroPrLoro = NTSCStr(dttBnRecord.Rows(0).Item("an_codnscol"))
                If dttBnRecord.Rows(0).Item("an_codnscol").Equals(DBNull.Value) Then
                    bOk = False
                Else
                    If Not (IsNumeric(strCodNostroPrLoro)) Then
                        bOk = False
                    Else
                        If (strCodNostroPrLoro.Length > 7) AndAlso (NTSCInt(dttBnRecord.Rows(0).Item("pn_numpro")) <> 0) Then
                            bOk = False
                        End If
                        If NTSCInt(strCodNostroPrLoro) = 0 Then
                            bOk = False
                        End If
                    End If
                End If
            End If

            ' Under these rules 0012 passes, AB12 fails as non-numeric and 00000000 fails as zero.
            If Not (bOk) AndAlso (strUsacodcliforn.Equals("N")) Then
                strTipoConto = ""
                If NTSCStr(dttBnRecord.Rows(0).Item("an_tipo")).Equals("C") Then
                    strTipoConto = oApp.Tr(Me, 129642806787929499, "Cliente")
                Else
                    strTipoConto = oApp.Tr(Me, 129642806772772861, "Fornitore")
                End If
                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806733709361, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & " esportata, possiede almeno un |" & strTipoConto & "| (|" & NTSCInt(dttBnRecord.Rows(0).Item("pn_conto")) & "|) con 'Codice nostro presso loro' non valido. Considerato nuovo |" & strTipoConto & "|")
                ' Only in this case does the appended sentence say the registration will not be
                ' exported, and b becomes False.
                If iTipoExp <> 0 AndAlso NTSCInt(dttBnRecord.Rows(0).Item("pn_numpro")) = 0 Then
                    strMessage = strMessage & oApp.Tr(Me, 129642806753553619, " La registrazione non verrà esportata")
                    b = False
                End If
            End If
            Return b
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    Public Overridable Function RegistrazioneConCausaleInsoluto(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByRef strMessage As String) As Boolean
        Dim dttBnRecord As DataTable = Nothing
        Dim r As Boolean = False
        Dim bRet As Boolean
        Try
            dttBnRecord = oCldExts.RegistrazioneConCausaleInsoluto(strDittaCorrente, dDatreg, lNumreg)
            ' No row means the causal is no longer valid for the registration.
            If NTSCInt(dttBnRecord.Rows.Count) = 0 Then
                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806678707953, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede una causale NON più valida. Esportazione registrazione non effettuata.")
                r = True
            Else
                ' ToUpper makes the Insoluto test accept i as well as I.
                If NTSCStr(dttBnRecord.Rows(0).Item("tb_tipmov")).ToUpper.Equals("I") Then
                    strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806661207505, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede una causale di tipo 'Insoluto'. Esportazione registrazione non effettuata.")
                    r = True
                End If
            End If
            Return r
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                bRet = True
            End If
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Builds the client/supplier header of the main record from the first row whose an_tipo is not
    ''' S, and returns an empty string when there is no such row. dTotaleFattura receives that row's
    ''' pn_importo. Fields have fixed widths: TS company (5), record type 30, code (5), name,
    ''' address, postcode, city, province, tax identifiers, person flag, foreign block, phone, fax,
    ''' causal, descriptions, dates, document numbers and sezionale, 474 characters with four-digit
    ''' years.
    ''' </summary>
    Public Overridable Function PrelevaDatiClienteFornitore(ByVal dttRighe As DataTable, ByVal strUsacodcliforn As String, ByVal strUsaSezionali As String, ByVal lCoddittTs As Integer, ByRef dTotaleFattura As Decimal, ByRef strMessage As String) As String
        Dim strRigaAnagrafica As String = ""
        Dim drRighe() As DataRow = Nothing
        Dim dRowRigaAnagra As DataRow = Nothing
        Dim strTipoConto As String = ""
        Dim strCodiceNostroPresso As String = ""
        Dim strCodFis As String = ""
        Dim dttTabstat As New DataTable
        Dim strSiglaCee As String = ""
        Dim dDatDoc As DateTime
        Dim lNumDoc As Integer
        Dim lNumPro As Integer
        Dim lPosCarattere As Integer
        Dim strTelefono As String
        Dim strTelefono1 As String
        Dim strTelefono2 As String
        Dim strTelefonoFax As String
        Dim strTelefonoFax1 As String
        Dim strTelefonoFax2 As String
        Dim strEstremiReg As String
        Dim strAlfaDoc As String
        Dim dReTabIva2 As DataTable

        Try

            ' S rows are ledger accounts, so the first remaining row is the client or supplier.
            drRighe = dttRighe.Select("an_tipo <> 'S'")
            If Not (drRighe.Length = 0) Then

                dRowRigaAnagra = drRighe(0)

                strTipoConto = NTSCStr(dRowRigaAnagra("an_tipo"))
                ' This is the base total that FileEsporta passes to RitornaImportoIntrastat.
                dTotaleFattura = NTSCDec(dRowRigaAnagra("pn_importo"))

                If (bNonUsareCodiciCliente) Then
                    strCodiceNostroPresso = New String("0", 5)
                ElseIf strUsacodcliforn.Equals("S") Then
                    ' an_tipo followed by the last 4 characters of an_conto.
                    strCodiceNostroPresso = NTSCStr(dRowRigaAnagra("an_tipo")) & Right(NTSCStr(dRowRigaAnagra("an_conto")), 4)
                Else
                    ' Default: the trimmed an_codnscol without its first two characters,
                    ' right-justified to 5 with zeros; 0012345 gives 12345 and 0099 gives 00099.
                    strCodiceNostroPresso = Right(New String("0", 5) & Mid(Trim(NTSCStr(dRowRigaAnagra("an_codnscol"))), 3), 5)
                End If

                ' The first 106 characters: company 5, record type 2, code 5, name 32, address 30,
                ' postcode 5 zero-padded, city 25, province 2.
                strRigaAnagrafica = Right(New String("0", 5) & lCoddittTs, 5) & "30" & strCodiceNostroPresso & Left(Trim(NTSCStr(dRowRigaAnagra("an_descr1"))) & New String(" ", 32), 32) & Left(Trim(NTSCStr(dRowRigaAnagra("an_indir"))) & New String(" ", 30), 30) & Right(New String("0", 5) & Left(Trim(NTSCStr(dRowRigaAnagra("an_cap"))), 5), 5) & Left(Trim(NTSCStr(dRowRigaAnagra("an_citta"))) & New String(" ", 25), 25) & Left(Trim(NTSCStr(dRowRigaAnagra("an_prov"))) & New String(" ", 2), 2)

                'OCCORRE CONTROLLARE SE SI TRATTA DI UNA DITTA O DI UN PRIVATO
                If (NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("I") Or NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("E") Or NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("R")) Then
                    ' For an_tpsogiva I, E or R the fiscal code and VAT fields are left empty (16
                    ' blanks, 11 zeros), and an_codfis goes into the foreign block instead.
                    strRigaAnagrafica = strRigaAnagrafica & New String(" ", 16) & New String("0", 11)
                Else
                    ' Fiscal code left-justified to 16; VAT number right-justified to 11 with
                    ' zeros.
                    strRigaAnagrafica = strRigaAnagrafica & Left(Trim(NTSCStr(dRowRigaAnagra("an_codfis"))) & New String(" ", 16), 16) & Right(New String("0", 11) & Trim(NTSCStr(dRowRigaAnagra("an_pariva"))), 11)
                End If


                'PERSONA FISICA
                If NTSCStr(dRowRigaAnagra("an_persfg")).Equals("F") Then
                    ' S when an_persfg is F, N for any other value.
                    strRigaAnagrafica = strRigaAnagrafica & "S"
                Else
                    strRigaAnagrafica = strRigaAnagrafica & "N"
                End If


                'STATI
                If (NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("I") Or NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("E") Or NTSCStr(dRowRigaAnagra("an_tpsogiva")).Equals("R")) Then
                    ' The foreign block is 74 characters either way: 00, the 4-character mapped
                    ' state, the 12-character identifier and 56 blanks, or 00 and 72 blanks.
                    strRigaAnagrafica = strRigaAnagrafica & New String("0", 2)
                    strRigaAnagrafica = strRigaAnagrafica & PrelevaCodiceStato(NTSCDate(dRowRigaAnagra("pn_datreg")), NTSCInt(dRowRigaAnagra("pn_numreg")), NTSCStr(dRowRigaAnagra("an_stato")), strMessage)
                    strCodFis = Left(NTSCStr(dRowRigaAnagra("an_codfis")) & New String(" ", 12), 12)

                    ' Strips the state prefix from an_codfis when the code starts with it;
                    ' DE123456789 with prefix DE becomes 123456789, padded to 12. A state missing
                    ' from TABSTAT, or an empty prefix, leaves the code as it is.
                    If lEliminaSiglaDaCF = 1 Or lEliminaSiglaDaCF = 2 Then
                        oCldExts.ValCodiceDb(NTSCStr(dRowRigaAnagra("an_stato")), strDittaCorrente, "TABSTAT", "S", "", dttTabstat, "", "", "")
                        If dttTabstat.Rows.Count > 0 Then
                            Select Case lEliminaSiglaDaCF
                                Case 1
                                    strSiglaCee = NTSCStr(dttTabstat.Rows(0).Item("tb_siglacee"))
                                Case 2
                                    strSiglaCee = NTSCStr(dttTabstat.Rows(0).Item("tb_siglaiso"))
                                Case Else
                                    strSiglaCee = ""
                            End Select
                            If Not (NTSCStr(strSiglaCee) = "") Then
                                If (Left(NTSCStr(dRowRigaAnagra("an_codfis")), NTSCStr(strSiglaCee).Length) = NTSCStr(strSiglaCee)) Then
                                    ' Both options trim the remainder before padding it back to
                                    ' 12.
                                    strCodFis = Mid(NTSCStr(dRowRigaAnagra("an_codfis")), NTSCStr(strSiglaCee).Length + 1).Trim
                                    strCodFis = Left(strCodFis + New String(" ", 12), 12)
                                End If
                            End If
                        End If

                    End If
                    ' strCodFis is already exactly 12 characters here.
                    strRigaAnagrafica = strRigaAnagrafica & strCodFis & New String(" ", 56)
                Else
                    strRigaAnagrafica = strRigaAnagrafica & New String("0", 2) & New String(" ", 72)
                End If


                '***CERCO I TELEFONI, FAX, TELEX PRESENTI NEL CAMPO AN_TELEF***
                strTelefono = Trim(NTSCStr(dRowRigaAnagra("an_telef")))
                ' Phone split: the first / is used, else the first \, else the first -. The text
                ' before it is the 4-character prefix and the rest the 20-character number, so
                ' 02/1234567 gives 02 and 1234567. With no separator the prefix is empty and the
                ' whole text is the number.
                lPosCarattere = InStr(1, strTelefono, "/")
                strTelefono1 = "" : strTelefono2 = ""
                If lPosCarattere = 0 Then
                    lPosCarattere = InStr(1, strTelefono, "\")
                    If lPosCarattere = 0 Then
                        lPosCarattere = InStr(1, strTelefono, "-")
                        If (lPosCarattere = 0) Then
                            strTelefono1 = ""
                            strTelefono2 = strTelefono
                        Else
                            strTelefono1 = Mid(strTelefono, 1, lPosCarattere - 1)
                            strTelefono2 = Mid(strTelefono, lPosCarattere + 1)
                        End If
                    Else
                        strTelefono1 = Mid(strTelefono, 1, lPosCarattere - 1)
                        strTelefono2 = Mid(strTelefono, lPosCarattere + 1)
                    End If
                Else
                    strTelefono1 = Mid(strTelefono, 1, lPosCarattere - 1)
                    strTelefono2 = Mid(strTelefono, lPosCarattere + 1)
                End If
                strRigaAnagrafica = strRigaAnagrafica & Left(strTelefono1 & New String(" ", 4), 4) & Left(strTelefono2 & New String(" ", 20), 20)
                ' Same split for an_faxtlx, written as a 4-character prefix and a 9-character
                ' number followed by 22 blanks.
                strTelefonoFax = Trim(NTSCStr(dRowRigaAnagra("an_faxtlx")))
                lPosCarattere = InStr(1, strTelefonoFax, "/")
                If lPosCarattere = 0 Then
                    lPosCarattere = InStr(1, strTelefonoFax, "\")
                    If lPosCarattere = 0 Then
                        lPosCarattere = InStr(1, strTelefonoFax, "-")
                        If (lPosCarattere = 0) Then
                            strTelefonoFax1 = ""
                            strTelefonoFax2 = strTelefonoFax
                        Else
                            strTelefonoFax1 = Mid(strTelefonoFax, 1, lPosCarattere - 1)
                            strTelefonoFax2 = Mid(strTelefonoFax, lPosCarattere + 1)
                        End If
                    Else
                        strTelefonoFax1 = Mid(strTelefonoFax, 1, lPosCarattere - 1)
                        strTelefonoFax2 = Mid(strTelefonoFax, lPosCarattere + 1)
                    End If
                Else
                    strTelefonoFax1 = Mid(strTelefonoFax, 1, lPosCarattere - 1)
                    strTelefonoFax2 = Mid(strTelefonoFax, lPosCarattere + 1)
                End If
                ' Longer fax numbers are cut to 9 characters.
                strRigaAnagrafica = strRigaAnagrafica & Left(strTelefonoFax1 & New String(" ", 4), 4) & Left(strTelefonoFax2 & New String(" ", 9), 9) & New String(" ", 22)


                '***CERCO CAUSALE, PROTOCOLLO E NOTA
                strEstremiReg = PrelevaCodiceCausale(NTSCDate(dRowRigaAnagra("pn_datreg")), NTSCInt(dRowRigaAnagra("pn_numreg")), NTSCInt(dRowRigaAnagra("pn_causale")), strMessage)
                ' A non-numeric mapped causal becomes 000; it is then padded to 3 and followed by
                ' the 15-character pn_descauc.
                If Not IsNumeric(strEstremiReg) Then strEstremiReg = New String("0", 3)
                strRigaAnagrafica = strRigaAnagrafica & Right(New String("0", 3) & strEstremiReg, 3) & Left(Trim(NTSCStr(dRowRigaAnagra("pn_descauc"))) & New String(" ", 15), 15)

                strRigaAnagrafica = strRigaAnagrafica & Left(Trim(NTSCStr(dRowRigaAnagra("pn_descr"))) & New String(" ", 18), 18)

                ' 68 blanks, then the registration date as ddmmyyyy.
                strRigaAnagrafica = strRigaAnagrafica & New String(" ", 68) & Right(New String("0", 2) & CStr(Day(NTSCDate(dRowRigaAnagra("pn_datreg")))), 2) & Right(New String("0", 2) & CStr(Month(NTSCDate(dRowRigaAnagra("pn_datreg")))), 2) & CStr(Year(NTSCDate(dRowRigaAnagra("pn_datreg"))))

                'Estremi del documento: se la registrazione non li possiede li cerco nelle partite
                lNumDoc = 0
                ' The document data come from the registration unless the partite lookup below
                ' replaces them.
                lNumPro = 0
                strAlfaDoc = ""
                dDatDoc = NTSCDate(dRowRigaAnagra("pn_datdoc"))
                lNumDoc = NTSCInt(dRowRigaAnagra("pn_numdoc"))
                lNumPro = NTSCInt(dRowRigaAnagra("pn_numpro"))
                strAlfaDoc = NTSCStr(dRowRigaAnagra("pn_alfdoc"))


                ' Outside the Testmag mode, an incasso/pagamento with no protocol takes document
                ' date, number and alfa from the first matching partita, and its protocol too when
                ' positive; otherwise lNumPro stays 0. dttTabstat is reused for this lookup.
                If (Not (bIncPagDaTestmag)) And (NTSCInt(dRowRigaAnagra("pn_numpro")) = 0) And (NTSCInt(dRowRigaAnagra("pn_movincp")) > 0) Then
                    dttTabstat = oCldExts.GetEstremiDocumento(strDittaCorrente, NTSCInt(dRowRigaAnagra("pn_conto")), NTSCInt(dRowRigaAnagra("pn_annpar")), NTSCStr(dRowRigaAnagra("pn_alfpar")), NTSCInt(dRowRigaAnagra("pn_numpar")))
                    If (dttTabstat.Rows.Count > 0) Then
                        dDatDoc = NTSCDate(dttTabstat.Rows(0).Item("pn_datdoc"))
                        lNumDoc = NTSCInt(dttTabstat.Rows(0).Item("pn_numdoc"))
                        If (NTSCInt(dttTabstat.Rows(0).Item("pn_numpro")) > 0) Then
                            lNumPro = NTSCInt(dttTabstat.Rows(0).Item("pn_numpro"))
                        Else
                            NTSCInt(dttTabstat.Rows(0).Item("pn_numdoc"))
                        End If
                        strAlfaDoc = NTSCStr(dttTabstat.Rows(0).Item("pn_alfdoc"))
                    End If
                End If
                ' The 1900 value used for an empty date is written as 8 zeros.
                If (Not dDatDoc.Equals(DBNull.Value)) And (Not (dDatDoc = NTSCDate("01/01/1900"))) Then
                    strRigaAnagrafica = strRigaAnagrafica & Right(New String("0", 2) & CStr(Day(NTSCDate(dDatDoc))), 2) & Right(New String("0", 2) & CStr(Month(NTSCDate(dDatDoc))), 2) & CStr(Year(NTSCDate(dDatDoc)))
                Else
                    strRigaAnagrafica = strRigaAnagrafica & New String("0", 8)
                End If
                ' Document number (6), a fixed 00, protocol number (5).
                strRigaAnagrafica = strRigaAnagrafica & Right(New String("0", 6) & NTSCStr(lNumDoc), 6) & "00" & Right(New String("0", 5) & NTSCStr(lNumPro), 5)

                'SEZIONALE
                If (strUsaSezionali.Equals("N")) Then
                    ' Without sezionali a numeric alfa is padded to 2, so 3 gives 03; anything
                    ' else gives 00.
                    If IsNumeric(strAlfaDoc) Then
                        strRigaAnagrafica = strRigaAnagrafica & Right("00" & NTSCStr(strAlfaDoc), 2)
                    Else
                        strRigaAnagrafica = strRigaAnagrafica & "00"
                    End If
                Else
                    ' With sezionali the IVA register number is used instead; no row, or the
                    ' number held in nRegivaZero, gives 00.
                    dReTabIva2 = oCldExts.GetRegistroIva(strDittaCorrente, NTSCDate(dRowRigaAnagra("pn_datreg")), NTSCInt(dRowRigaAnagra("pn_numreg")))
                    If dReTabIva2.Rows.Count = 0 Then
                        strRigaAnagrafica = strRigaAnagrafica & "00"
                    Else
                        If NTSCInt(dReTabIva2.Rows(0).Item("pn_nregiva")) = nRegivaZero Then
                            strRigaAnagrafica = strRigaAnagrafica & "00"
                        Else
                            strRigaAnagrafica = strRigaAnagrafica & Right("00" & CStr(NTSCInt(dReTabIva2.Rows(0).Item("pn_nregiva"))), 2)
                        End If
                    End If
                End If
                ' 72 blanks close the 474-character block.
                strRigaAnagrafica = strRigaAnagrafica & New String(" ", 72)
            End If

        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strRigaAnagrafica
    End Function


    ''' <summary>
    ''' Maps a Bus causal to the importer's code through the CAUS variant values: the first 3
    ''' characters of the trimmed vv_desvvar. An unmapped causal gives 000 and adds a message.
    ''' Callers pad the result to 3 themselves.
    ''' </summary>
    Public Overridable Function PrelevaCodiceCausale(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByVal lCausale As Integer, ByRef strMessage As String) As String
        Dim dttBnRecord As System.Data.DataTable = Nothing
        Dim strMansfleCaus As String = ""
        Try
            'Pescare dalla Codver
            dttBnRecord = oCldExts.CausaleMappata(strDittaCorrente, lCausale)
            ' The same lookup serves the xx_usacausmapp filter in FileEsporta.
            If dttBnRecord.Rows.Count = 0 Then
                strMessage = strMessage & CStr(vbCrLf) & oApp.Tr(Me, 129642806479015341, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede una Causale contabile (|" & lCausale & "|) non rimappata. Impostare correttamente la tabella dei 'Valori varianti' relativa al tipo variante 'CAUS'! con codice variante = causale di Bus e descrizione variante = codice variante da utilizzare nel programma che dovrà importare i dati")
                strMansfleCaus = New String("0", 3)
            Else
                ' A mapping longer than 3 characters is cut, and a shorter one is returned
                ' unpadded.
                strMansfleCaus = Left(Trim(NTSCStr(dttBnRecord.Rows(0).Item("vv_desvvar"))), 3)
            End If

        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strMansfleCaus
    End Function

    ''' <summary>
    ''' Turns an amount into unsigned cents text with no separator. The text of the fraction loses
    ''' its first two characters (leading zero and separator) and is padded or cut to 2 digits. So
    ''' 123.45 gives 12345, 12.5 gives 1250, 7 gives 700 and 0.456 gives 045: extra decimals are
    ''' cut, not rounded. Callers add the sign and the zero padding.
    ''' </summary>
    Public Overridable Function RitornaImporto(ByRef dValore As Decimal) As String
        Dim strImportoTotFat As String = ""
        Dim nAliquota As Integer = 0
        Dim strDecimali As String = ""
        Try
            ' dValore is ByRef, so a negative variable passed in becomes positive in the caller as
            ' well.
            If dValore < 0 Then dValore = dValore * -1
            strDecimali = NTSCStr((Math.Abs(dValore) - Math.Abs(Math.Truncate(dValore))))
            ' A zero fraction yields the one-character text 0, which is kept and padded to 00.
            If strDecimali.Length >= 2 Then strDecimali = strDecimali.Remove(0, 2)
            strDecimali = Left(strDecimali & New String("0", 2), 2)
            strImportoTotFat = Math.Truncate(dValore) & strDecimali
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strImportoTotFat
    End Function


    ''' <summary>
    ''' Returns the first 7 characters of the trimmed an_note2 of account lConto. The result is
    ''' empty when the account is missing or the note is blank, which adds a message only when
    ''' strUsacodcliforn is N. The value becomes the account code in the 7-character slots of
    ''' FileEsporta.
    ''' </summary>
    Public Overridable Function RitornaDescrizioneSottoconto(ByVal lConto As Integer, ByVal strUsacodcliforn As String, ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByRef strMessage As String) As String
        Dim strNote2 As String = ""
        Dim dttTabstat As New DataTable
        Try
            ' ValCodiceDb fills dttTabstat; its row is read only when the call returns True.
            If oCldExts.ValCodiceDb(CStr(lConto), strDittaCorrente, "ANAGRA", "N", "", dttTabstat, "", "", "") Then
                strNote2 = Left(Trim(NTSCStr(dttTabstat.Rows(0).Item("an_note2"))), 7)
            End If
            ' With strUsacodcliforn S no message is added even for an empty code.
            If strNote2.Length = 0 AndAlso strUsacodcliforn.Equals("N") Then
                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806412294883, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & " possiede un sottoconto non valido. Impostare nell'anagrafica del sottoconto numero |" & lConto & "|, nel campo 'Note', il codice da utilizzare nel programma che dovrà importare i dati")
            End If

        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strNote2
    End Function

    ''' <summary>
    ''' Picks the export IVA code from the TABCIVA row: tb_estrdat2 for the indeductible part,
    ''' tb_estrdat1 otherwise. A value is accepted only if it is non-empty, at most 3 characters
    ''' long and numeric; otherwise the result is empty and a message explains how to fill the
    ''' table. Callers zero-pad the result to 3, so an empty one becomes 000.
    ''' </summary>
    Public Overridable Function RitornaCodiceIva(ByVal nCodiceIva As Integer, ByVal bCodivaInded As Boolean, ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByRef strMessage As String) As String
        Dim dttBnRecord As New DataTable
        Dim Temp As String = ""

        Try
            'Pescare nella Tabiva
            If oCldExts.ValCodiceDb(Str(nCodiceIva), strDittaCorrente, "TABCIVA", "N", "", dttBnRecord, "", "", "") Then
                If (bCodivaInded) Then
                    If NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat2")) <> "" Then
                        If (Len(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat2"))) <= 3) Then
                            If (IsNumeric(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat2")))) Then
                                Temp = Left(Trim(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat2"))), 3)
                            End If
                        End If
                    End If
                Else
                    If NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat1")) <> "" Then
                        If (Len(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat1"))) <= 3) Then
                            If (IsNumeric(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat1")))) Then
                                Temp = Left(Trim(NTSCStr(dttBnRecord.Rows(0).Item("tb_estrdat1"))), 3)
                            End If
                        End If
                    End If

                End If
            End If
            '
            If Temp = "" Then
                ' The message refers to the estrdat2 column even when only estrdat1 was checked.
                strMessage = strMessage & vbCrLf & oApp.Tr(Me, 129642806361356079, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede un codice Iva non valido. Impostare correttamente la tabella dei codici IVA inserendo nella colona 'Sigla per estrazione dati (1)' il codice IVA corrispondente al codice IVA numero |" & nCodiceIva & "| da utilizzare nel programma che dovrà importare i dati. Se necessario Nella colonna  'Sigla per estrazione dati (2)' indicare il codice IVA per la parte di IVA indeducibile")
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return Temp
    End Function
    ''' <summary>
    ''' Writes the RECENT settings that PreparaFiltri reads. The date passed in becomes the next
    ''' Datregini and the number the next Numreg, which is read back with 1 added. xx_usacodcliforn
    ''' is not stored.
    ''' </summary>
    Public Overridable Sub SalvaImpostazioni(ByVal lNumregfin As Integer, ByVal dDatregfin As DateTime, ByVal lCodditTS As Integer, ByVal strDittaConSezionali As String, ByVal lTipoExport As Integer, ByVal strSoloCausaliMappate As String)
        Dim dttBnRecord As New DataTable
        Dim strDatregfin As String = ""
        Try
            ' The date is saved in the short date format ("d").
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "Datregini", dDatregfin.ToString("d"), " ", "NS.", "...", "...")
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "Numreg", NTSCStr(lNumregfin), " ", "NS.", "...", "...")
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "CoddittTs", NTSCStr(lCodditTS), " ", "NS.", "...", "...")
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "DittaConSezionali", NTSCStr(strDittaConSezionali), " ", "NS.", "...", "...")
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "TipoExport", NTSCStr(lTipoExport), " ", "NS.", "...", "...")
            oCldExts.SaveSettingBus("BSCGEXTS", "RECENT", ".", "SoloCausaliMappate", NTSCStr(strSoloCausaliMappate), " ", "NS.", "...", "...")

        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the OPZIONI settings into the public fields. Init calls it before building the paths,
    ''' because strNomeFile comes from here.
    ''' </summary>
    Public Overridable Sub LeggiRegistro()
        Dim k As Integer = 0, j As Integer = 0
        Try
            'Impostazioni da registro
            nRegivaZero = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "NumeroRegIvaZeroTS", "0", " ", "0"))
            ' k and j hold the stored flags for the Testmag mode and for the fixed client codes.
            k = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "IncassiPagamentiDaTestmag", "0", " ", "0"))
            nCausTSIncPagDaTestmag = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "CausTSIncPagDaTestmag", "0", " ", "0"))
            strDesCausTSIncPagDaTestmag = NTSCStr(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "DesCausTSIncPagDaTestmag", "Inc./pag.", " ", "Inc./pag."))
            lContoCassaTSIncPagDaTestmag = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "ContoCassaTSIncPagDaTestmag", "0", " ", "0"))
            j = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "NonUsareCodiciCliente", "0", " ", "0"))
            strNomeFile = NTSCStr(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "NomeFile", "TRAF2000", " ", "TRAF2000"))
            lEliminaSiglaDaCF = NTSCInt(oCldExts.GetSettingBus("BSCGEXTS", "OPZIONI", ".", "EliminaSiglaDaCF", "0", " ", "0"))
            ' The Testmag mode stays off unless cause, description and cash account are all set;
            ' only then does the stored flag k decide.
            If nCausTSIncPagDaTestmag = 0 OrElse strDesCausTSIncPagDaTestmag.Length = 0 OrElse lContoCassaTSIncPagDaTestmag = 0 Then
                bIncPagDaTestmag = False
            ElseIf k = True Then
                bIncPagDaTestmag = True
            End If
            ' bNonUsareCodiciCliente is only ever set to True in this method.
            If j = True Then
                bNonUsareCodiciCliente = True
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the mapped state code right-aligned in 4 characters. When the state has no mapping,
    ''' it returns 0000 and logs a message.
    ''' </summary>
    Public Overridable Function PrelevaCodiceStato(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByVal strStato As String, ByRef strMessage As String) As String
        Dim dttBnRecord As System.Data.DataTable = Nothing
        Dim strMansStato As String = ""
        Try
            'Pescare dalla Codver
            dttBnRecord = oCldExts.StatoMappato(strDittaCorrente, strStato)
            ' INTRST variant values map a Bus state code to the importer's code.
            If dttBnRecord.Rows.Count = 0 Then
                strMessage = strMessage & CStr(vbCrLf) & oApp.Tr(Me, 130690058087151640, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede il Codice Stato Estero (|" & strStato & "|) non rimappato. Impostare correttamente la tabella dei 'Valori varianti' relativa al tipo variante 'INTRST' con codice variante = codice stato di Bus e descrizione variante = codice stato da utilizzare nel programma che dovrà importare i dati")
                strMansStato = New String("0", 4)
            Else
                ' Longer mapped values keep their last 4 characters, and 12 gives 0012;
                ' FileEsportaIntrastat then keeps only the last 3 of these 4.
                strMansStato = Right(New String("0", 4) & Trim(NTSCStr(dttBnRecord.Rows(0).Item("vv_desvvar"))), 4)
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strMansStato
    End Function


    ''' <summary>
    ''' Maps a nature-of-transaction code through the INTRNT variant values to one character: the
    ''' last character of the trimmed vv_desvvar, or a blank when that is empty. An unmapped code
    ''' gives 0 and adds a message.
    ''' </summary>
    Public Overridable Function PrelevaNaturaTransazione(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByVal strNT As String, ByRef strMessage As String) As String
        Dim dttBnRecord As System.Data.DataTable = Nothing
        Dim strMansStato As String = ""
        Try
            'Pescare dalla Codver
            dttBnRecord = oCldExts.NTMappata(strDittaCorrente, strNT)
            If dttBnRecord.Rows.Count = 0 Then
                strMessage = strMessage & CStr(vbCrLf) & oApp.Tr(Me, 130692396052960000, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede la Natura della Transazione (|" & strNT & "|) non rimappata. Impostare correttamente la tabella dei 'Valori varianti' relativa al tipo variante 'INTRNT' con codice variante = codice stato di Bus e descrizione variante = codice natura transazione da utilizzare nel programma che dovrà importare i dati")
                strMansStato = New String("0", 1)
            Else
                ' Only the last character of a longer mapping survives.
                strMansStato = Right(New String(" ", 1) & Trim(NTSCStr(dttBnRecord.Rows(0).Item("vv_desvvar"))), 1)
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strMansStato
    End Function


    ''' <summary>
    ''' Maps a currency code through the INTRVL variant values to 3 left-justified characters: the
    ''' first 3 of the trimmed vv_desvvar, padded with blanks. An unmapped code gives 3 blanks and
    ''' adds a message. With bCercaInPrinot False the message carries no registration number or
    ''' date.
    ''' </summary>
    Public Overridable Function PrelevaValuta(ByVal dDatreg As DateTime, ByVal lNumreg As Integer, ByVal strValuta As String, ByRef strMessage As String, Optional ByVal bCercaInPrinot As Boolean = True) As String
        Dim dttBnRecord As System.Data.DataTable = Nothing
        Dim strMansStato As String = ""
        Try
            'Pescare dalla Codver
            dttBnRecord = oCldExts.ValutaMappata(strDittaCorrente, strValuta)
            If dttBnRecord.Rows.Count = 0 Then
                If bCercaInPrinot Then
                    strMessage = strMessage & CStr(vbCrLf) & oApp.Tr(Me, 130694116778077578, "La registrazione N. |" & lNumreg & "| del |" & dDatreg.ToString("d") & "| possiede il Codice Valuta (|" & strValuta & "|) non rimappata. Impostare correttamente la tabella dei 'Valori varianti' relativa al tipo variante 'INTRVL' con codice variante = codice Valuta di Bus e descrizione variante = sigla valuta da utilizzare nel programma che dovrà importare i dati")
                Else
                    strMessage = strMessage & CStr(vbCrLf) & oApp.Tr(Me, 130694184590255313, "La Valuta (|" & strValuta & "|) non è stata rimappata. Impostare correttamente la tabella dei 'Valori varianti' relativa al tipo variante 'INTRVL' con codice variante = codice Valuta di Bus e descrizione variante = sigla valuta da utilizzare nel programma che dovrà importare i dati")
                End If
                ' strValuta is ByVal and is reused as the result.
                strValuta = New String(" ", 3)
            Else
                strValuta = Left(Trim(NTSCStr(dttBnRecord.Rows(0).Item("vv_desvvar"))) & New String(" ", 3), 3)
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strValuta
    End Function


    ''' <summary>
    ''' Builds a registration's second record from its Intrastat detail rows, or returns an empty
    ''' string when there are none. It holds a 31-character header; a goods block when the first
    ''' row's ik_codntra is below 998, or 1880 blanks; 1627 blanks; a 380-character currency block;
    ''' a services block for 998 or more, or 1967 blanks; and 1114 closing blanks, 6999 characters
    ''' in all. Every block has 20 slots, so rows past the 20th are left out.
    ''' </summary>
    Public Overridable Function FileEsportaIntrastat(ByVal dttDettagliPrinot As DataTable, ByVal drFiltri As System.Data.DataRow) As String
        Dim strRigaConsumatoIntra As String = ""
        Dim strTipoOperazione As String = ""
        Dim dttBnRecord As New DataTable
        Dim dReTabIva2 As New DataTable
        Dim strValutaEuro As String = ""
        Dim dImporto As Decimal = 0
        Dim lDecimali As Integer = 0
        Dim strMessaggio As String = ""
        Dim strTipoRettifica As String = ""
        Dim strKyCodice As String = ""
        Dim nInRet As Integer = 0

        Try
            'DATI INTRASTAT
            dttBnRecord = oCldExts.GetDatiIntrastat(strDittaCorrente, NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")))
            ' Only the first detail row decides between goods and services.
            If (dttBnRecord.Rows.Count > 0) Then
                ' Header: TS company (5), record type 31, then the document number for A registers
                ' or 00000 (5).
                strRigaConsumatoIntra = Right(New String("0", 5) & CStr(NTSCInt(drFiltri("xx_coddittts"))), 5) & "31"
                If NTSCStr(dttDettagliPrinot.Rows(0).Item("tb_tipreg")) = "A" Then
                    strRigaConsumatoIntra = strRigaConsumatoIntra & Right(New String("0", 5) & CStr(NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numdoc"))), 5)
                Else
                    strRigaConsumatoIntra = strRigaConsumatoIntra & New String("0", 5)
                End If

                'USA SEZIONALI
                If NTSCStr(drFiltri("xx_usasezionali")).Equals("N") Then
                    ' Same sezionale rule as in the client/supplier header.
                    If (IsNumeric(dttDettagliPrinot.Rows(0).Item("pn_alfdoc"))) Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & Right("00" & NTSCStr(dttDettagliPrinot.Rows(0).Item("pn_alfdoc")), 2)
                    Else
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "00"
                    End If
                Else
                    dReTabIva2 = oCldExts.GetRegistroIva(strDittaCorrente, NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")))
                    If dReTabIva2.Rows.Count = 0 Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "00"
                    Else
                        If NTSCInt(dReTabIva2.Rows(0).Item("pn_nregiva")) = nRegivaZero Then
                            strRigaConsumatoIntra = strRigaConsumatoIntra & "00"
                        Else
                            strRigaConsumatoIntra = strRigaConsumatoIntra & Right("00" & CStr(NTSCInt(dReTabIva2.Rows(0).Item("pn_nregiva"))), 2)
                        End If
                    End If
                End If

                'VALUTA ESTERO
                strValutaEuro = PrelevaValuta(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttDettagliPrinot.Rows(0).Item("pn_codvalu")), strMessaggio)
                ' Three characters from PrelevaValuta, blanks when unmapped.
                strRigaConsumatoIntra = strRigaConsumatoIntra & strValutaEuro

                'IMPORTO IN EURO DELLA FATTURA
                If NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_codvalu")) = 0 Then
                    ' The invoice amount of the first detail row uses the euro columns when
                    ' pn_codvalu is 0 and the currency columns otherwise, on the side given by
                    ' pn_darave.
                    If dttDettagliPrinot.Rows(0).Item("pn_darave").Equals("D") Then
                        dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_dare"))
                    Else
                        dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_avere"))
                    End If
                Else
                    If dttDettagliPrinot.Rows(0).Item("pn_darave").Equals("D") Then
                        dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_dareval"))
                    Else
                        dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_avereval"))
                    End If
                End If
                ' Four decimals in 14 characters: 1220.5 gives 0000012205000+.
                strRigaConsumatoIntra = strRigaConsumatoIntra & RitornaImportoConSegno(NTSCDec(dImporto), 4, 14)

                ' Goods slot of 85 characters: 8-character nomenclature without dots; amount,
                ' currency amount, mass, supplementary unit and statistical value, each 12
                ' characters with 2 decimals and sign; nature; delivery and transport codes; three
                ' 3-character state codes; destination and origin provinces; and a sign that is -
                ' for rettif X or S.
                If NTSCInt(dttBnRecord.Rows(0).Item("ik_codntra")) < 998 Then
                    For nInRet = 0 To 19
                        If (nInRet <= dttBnRecord.Rows.Count - 1) Then
                            ' strValutaEuro is reused as a scratch value for every mapped field in
                            ' the slot.
                            strValutaEuro = Replace(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codnomc")), ".", "")
                            strTipoOperazione = Left(NTSCStr(strValutaEuro) & New String(" ", 8), 8)
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_importo")), 2, 12) 'importoh
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_impval")), 2, 12) 'importovh
                            strValutaEuro = PrelevaNaturaTransazione(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codntra")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(strValutaEuro) & New String(" ", 1), 1) 'Codntrah
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_massakg")), 2, 12) 'massakgh
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_massaum2")), 2, 12) 'massaum2h
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_valstat")), 2, 12) 'valstath
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("tb_ccond")) & New String(" ", 1), 1) 'Ccondh
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codmpor")) & New String(" ", 1), 1) 'Codmpor
                            strValutaEuro = PrelevaCodiceStato(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_paeprov")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Right(New String(" ", 3) & strValutaEuro, 3) 'Paeprov
                            strValutaEuro = PrelevaCodiceStato(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_paeorig")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Right(New String(" ", 3) & strValutaEuro, 3) 'Paeorig
                            strValutaEuro = PrelevaCodiceStato(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_paedest")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Right(New String(" ", 3) & strValutaEuro, 3) 'Paedest
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_prodest")) & New String(" ", 2), 2) 'Prodest
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_proorig")) & New String(" ", 2), 2) 'Proorig
                            ' X or S in ik_rettif writes -, any other value +.
                            If dttBnRecord.Rows(nInRet).Item("ik_rettif").Equals("X") Or dttBnRecord.Rows(nInRet).Item("ik_rettif").Equals("S") Then 'Rettif
                                strTipoOperazione = strTipoOperazione & "-"
                            Else
                                strTipoOperazione = strTipoOperazione & "+"
                            End If
                        Else
                            ' Slots past the last detail row are 85 blanks.
                            strTipoOperazione = New String(" ", 85)
                        End If
                        strRigaConsumatoIntra = strRigaConsumatoIntra & strTipoOperazione
                    Next
                    ' One closing code from the first row: 1 or 2 for tipork C, 3 or 4 for A, the
                    ' second of each pair when ik_rettif is not N. Any other tipork gives a blank.
                    strTipoRettifica = NTSCStr(dttBnRecord.Rows(0).Item("ik_tipork"))
                    strKyCodice = NTSCStr(dttBnRecord.Rows(0).Item("ik_rettif"))
                    If strTipoRettifica = "C" And strKyCodice = "N" Then 'Kycodice
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "1"
                    ElseIf strTipoRettifica = "C" And strKyCodice <> "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "2"
                    ElseIf strTipoRettifica = "A" And strKyCodice = "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "3"
                    ElseIf strTipoRettifica = "A" And strKyCodice <> "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "4"
                    Else
                        strRigaConsumatoIntra = strRigaConsumatoIntra & " "
                    End If

                    ' Reference month (2) and year (4), zero-padded, then 173 blanks finish the
                    ' 1880-character goods block.
                    strRigaConsumatoIntra = strRigaConsumatoIntra & Right(New String("0", 2) & NTSCStr(dttBnRecord.Rows(0).Item("ik_meserif")), 2) & Right(New String("0", 4) & NTSCStr(dttBnRecord.Rows(0).Item("ik_annorif")), 4) 'meserifh, annorifh
                    strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 173)
                Else
                    ' Keeps the record length the same when the goods block is absent.
                    strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 1880)
                End If

                ' Filler between the goods block and the currency block.
                strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 1627)

                'PARTITE INTRASTAT
                For nInRet = 0 To 19
                    ' Always 20 slots of currency (3) and amount (16 characters with 2 decimals).
                    ' Euro rows (ik_codvalu 0) use ik_importo and the others ik_impval; missing
                    ' rows are 3 blanks and 16 zeros.
                    If nInRet <= dttBnRecord.Rows.Count - 1 Then
                        ' Called with bCercaInPrinot False, so an unmapped currency is reported
                        ' without registration number and date.
                        strValutaEuro = PrelevaValuta(NTSCDate("01/01/1900"), NTSCInt(0), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codvalu")), strMessaggio, False)
                        strRigaConsumatoIntra = strRigaConsumatoIntra & Left(NTSCStr(strValutaEuro) & New String(" ", 3), 3) 'valutah
                        If NTSCInt(dttBnRecord.Rows(nInRet).Item("ik_codvalu")) = 0 Then
                            strRigaConsumatoIntra = strRigaConsumatoIntra & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_importo")), 2, 16) 'importovh
                        Else
                            strRigaConsumatoIntra = strRigaConsumatoIntra & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_impval")), 2, 16) 'importovh
                        End If
                    Else
                        strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 3)
                        strRigaConsumatoIntra = strRigaConsumatoIntra & New String("0", 16)
                    End If
                Next

                'SERVIZI INTRASTAT
                If NTSCInt(dttBnRecord.Rows(0).Item("ik_codntra")) >= 998 Then
                    ' Services slot of 98 characters: nomenclature from its third character
                    ' without dots (6), payment state (3), amount and currency amount (12 each),
                    ' invoice date as ddmmyyyy, two one-character codes, 20 zeros, invoice number
                    ' with alfa (15), sign, the registration currency (3), and the invoice amount
                    ' in 16 characters, which is the same in every slot.
                    For nInRet = 0 To 19
                        If (nInRet <= dttBnRecord.Rows.Count - 1) Then
                            ' The first two characters of ik_codnomc are dropped before the dots
                            ' are removed.
                            strValutaEuro = Mid(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codnomc")), 3)
                            strValutaEuro = Replace(NTSCStr(strValutaEuro), ".", "")
                            strTipoOperazione = Left(NTSCStr(strValutaEuro) & New String(" ", 6), 6)
                            strValutaEuro = PrelevaCodiceStato(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_paepag")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Right(New String(" ", 3) & strValutaEuro, 3) 'Paepag
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_importo")), 2, 12) 'importo
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dttBnRecord.Rows(nInRet).Item("ik_impval")), 2, 12) 'importo valuta
                            strTipoOperazione = strTipoOperazione & Right(New String("0", 2) & CStr(Day(NTSCDate(dttBnRecord.Rows(nInRet).Item("ik_datfat")))), 2) & Right(New String("0", 2) & CStr(Month(NTSCDate(dttBnRecord.Rows(nInRet).Item("ik_datfat")))), 2) & CStr(Year(NTSCDate(dttBnRecord.Rows(nInRet).Item("ik_datfat")))) 'Datfat
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_coderog")) & New String(" ", 1), 1) 'Coderog
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_codmodi")) & New String(" ", 1), 1) 'Codmodi
                            strTipoOperazione = strTipoOperazione & New String("0", 6)
                            strTipoOperazione = strTipoOperazione & New String("0", 6)
                            strTipoOperazione = strTipoOperazione & New String("0", 6)
                            strTipoOperazione = strTipoOperazione & New String("0", 2)
                            ' Number and alfa of the partita are trimmed and joined, then padded
                            ' or cut to 15.
                            strTipoOperazione = strTipoOperazione & Left(NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_numpar")).Trim() & NTSCStr(dttBnRecord.Rows(nInRet).Item("ik_alfpar")).Trim() & New String(" ", 15), 15) 'Numero fattura
                            If dttBnRecord.Rows(nInRet).Item("ik_rettif").Equals("X") Or dttBnRecord.Rows(nInRet).Item("ik_rettif").Equals("S") Then 'Rettif
                                strTipoOperazione = strTipoOperazione & "-"
                            Else
                                strTipoOperazione = strTipoOperazione & "+"
                            End If
                            ' The currency and amount come from the first registration row, not
                            ' from the detail row.
                            strValutaEuro = PrelevaValuta(NTSCDate(dttDettagliPrinot.Rows(0).Item("pn_datreg")), NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_numreg")), NTSCStr(dttDettagliPrinot.Rows(0).Item("pn_codvalu")), strMessaggio)
                            strTipoOperazione = strTipoOperazione & Left(strValutaEuro & New String(" ", 3), 3) 'Valuta
                            If NTSCInt(dttDettagliPrinot.Rows(0).Item("pn_codvalu")) = 0 Then
                                If dttDettagliPrinot.Rows(0).Item("pn_darave").Equals("D") Then
                                    dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_dare"))
                                Else
                                    dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_avere"))
                                End If
                            Else
                                If dttDettagliPrinot.Rows(0).Item("pn_darave").Equals("D") Then
                                    dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_dareval"))
                                Else
                                    dImporto = NTSCDec(dttDettagliPrinot.Rows(0).Item("pn_avereval"))
                                End If
                            End If
                            strTipoOperazione = strTipoOperazione & RitornaImportoConSegno(NTSCDec(dImporto), 2, 16)
                        Else
                            strTipoOperazione = New String(" ", 98)
                        End If
                        strRigaConsumatoIntra = strRigaConsumatoIntra & strTipoOperazione
                    Next
                    ' Codes 5 to 8 follow the rules of goods codes 1 to 4: the same tipork and
                    ' rettif tests, shifted by 4.
                    strTipoRettifica = NTSCStr(dttBnRecord.Rows(0).Item("ik_tipork"))
                    strKyCodice = NTSCStr(dttBnRecord.Rows(0).Item("ik_rettif"))
                    If strTipoRettifica = "C" And strKyCodice = "N" Then 'Kycodice
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "5"
                    ElseIf strTipoRettifica = "C" And strKyCodice <> "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "6"
                    ElseIf strTipoRettifica = "A" And strKyCodice = "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "7"
                    ElseIf strTipoRettifica = "A" And strKyCodice <> "N" Then
                        strRigaConsumatoIntra = strRigaConsumatoIntra & "8"
                    Else
                        strRigaConsumatoIntra = strRigaConsumatoIntra & " "
                    End If

                    strRigaConsumatoIntra = strRigaConsumatoIntra & Right(New String("0", 2) & NTSCStr(dttBnRecord.Rows(0).Item("ik_meserif")), 2) & Right(New String("0", 4) & NTSCStr(dttBnRecord.Rows(0).Item("ik_annorif")), 4) 'meserifh, annorifh
                Else
                    ' Blanks of the full services block length, 20 slots of 98 plus 7.
                    strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 1967)
                End If

                ' Closing filler that brings the record to 6999 characters.
                strRigaConsumatoIntra = strRigaConsumatoIntra & New String(" ", 1114)
            End If

        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strRigaConsumatoIntra
    End Function
    ''' <summary>
    ''' For A registers, adds to dImporto the pn_importo of every other row on the same side as row
    ''' 0 whose pn_tregiva is not blank; other register types get dImporto back unchanged. A clifor
    ''' amount of 1220 with one same-side IVA row of 100 gives 1320.
    ''' </summary>
    Public Overridable Function RitornaImportoIntrastat(ByVal dImporto As Decimal, ByVal dttRegistrazione As DataTable) As Decimal
        Dim dImportoIntrastat As Decimal = 0
        Dim r As Integer = 0
        Try
            dImportoIntrastat = NTSCDec(dImporto)
            ' The test compares the column value as an object with the string A.
            If (dttRegistrazione.Rows(0).Item("tb_tipreg").Equals("A")) Then
                For r = 1 To dttRegistrazione.Rows.Count - 1
                    ' The loop starts at 1, so row 0 itself is never added.
                    If (NTSCStr(dttRegistrazione.Rows(0).Item("pn_darave")) = NTSCStr(dttRegistrazione.Rows(r).Item("pn_darave"))) _
                    And (Not dttRegistrazione.Rows(r).Item("pn_tregiva").Equals(" ")) Then
                        dImportoIntrastat = dImportoIntrastat + NTSCDec(dttRegistrazione.Rows(r).Item("pn_importo"))
                    End If
                Next
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return NTSCDec(dImportoIntrastat)
    End Function

    ''' <summary>
    ''' Returns lCaratteri characters: the absolute value scaled by 10 to the power lDecimali,
    ''' zero-padded on the left to lCaratteri - 1 digits, then + or -. With 2 decimals in 12
    ''' characters, -12.34 gives 00000001234-.
    ''' </summary>
    Public Overridable Function RitornaImportoConSegno(ByVal dValoreRicevuto As Decimal, ByVal lDecimali As Integer, ByVal lCaratteri As Integer) As String
        Dim lImporto As New Decimal(0)
        Dim strImportoTotFat As String = ""
        Try

            ' With lDecimali 0 there is no scaling, and the value goes through NTSCInt.
            If Math.Abs(lDecimali) > 0 Then
                lImporto = NTSCLng(CDbl(Math.Abs(dValoreRicevuto)) * 10 ^ lDecimali)
            Else
                lImporto = NTSCInt(Math.Abs(dValoreRicevuto))
            End If
            ' Digits beyond lCaratteri - 1 are cut from the left by Right.
            strImportoTotFat = Right(New String("0", lCaratteri - 1) & NTSCStr(lImporto), lCaratteri - 1) 'importoh e importoa
            If dValoreRicevuto < 0 Then
                strImportoTotFat = strImportoTotFat & "-"
            Else
                strImportoTotFat = strImportoTotFat & "+"
            End If
        Catch ex As Exception
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strImportoTotFat
    End Function
End Class
