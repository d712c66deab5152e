' Exports a company's chart of accounts to a fixed-width text file, and sets up per-company
' options for that export, working on top of a CLDTXIEDF data object. Init must run first: it
' selects the BDTXIEDF data layer and binds oCldIedf, which the other methods all call. InitExt
' reads company flags into public fields. EsportaPDC loads the account rows into the "PDC" table
' of the caller's DataSet, hands them to EsportaPDCCreaFile, and then records the export date.
' Each account becomes one 484-character line of padded fields, with free text first passed
' through ConvStrFile.
Partial Public Class CLETXIEDF
    Inherits CLE__BASE
    Public oCldIedf As CLDTXIEDF
    Public nRating1 As Integer = 0
    Public nRating2 As Integer = 0
    Public nRating3 As Integer = 0
    Public nRating4 As Integer = 0
    Public nCausaleIvaEsigibilitàDifferita As Integer = 0
    Public nContoStornoIvaEsigibilitaDifferita As Integer = 0
    Public nContoAutonomi As Integer = 0
    Public nContoProvvigioni As Integer = 0
    Public strContoEffetti As String = "No"
    Public strContoEffettiNote As String = ""
    Public bTestAutorizzato As Boolean = False
    Public bGestRID As Boolean = False
    Public bGestRIDSEPA As Boolean = False

    Public bRiportaDescrScadenSuNote As Boolean = False
    Public bEsportaNumCommessa As Boolean = False
    ''' <summary>
    ''' Path of the export file; EsportaPDCCreaFile replaces it with the full path of the stream it
    ''' actually opened, so callers can read back where the data was written.
    ''' </summary>
    Public strFileName As String = ""
    Public strFileNameInso As String = ""
    Public bCa As Boolean = False
    Public bCa2 As Boolean = False
    Public bRitenuteIntegrate As Boolean = False
    ''' <summary>
    ''' After InitExt it holds -1 when the company record has ac_gesived = "S" and 2 otherwise, so 0
    ''' only means InitExt has not run.
    ''' </summary>
    Public nIvaDiff As Integer
    '#############################################################################################
    'Gestione IVA differita
    '#############################################################################################

    Public strSellIvaDiffMan As String = ""

    Public bContoTransitoRitenute As Boolean = False

    Public nContoTransitoRitenuteAutonomi As Integer = 0
    Public nContoTransitoRitenuteProvvigioni As Integer = 0
    Public nContoBancaInso As Integer = 0
    Public nCommessaAutoCA As Integer = 0
    ''' <summary>
    ''' Backing fields for the read-only Moduli properties below, so callers can read these values
    ''' but cannot assign them.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 2048
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public strLogIedf As String = ""
    Public bMessggioBeforeColUpdate_pn_controp As Boolean = True
    ''' <summary>
    ''' Assigning Nothing to a Decimal yields 0, so each of these totals starts at zero.
    ''' </summary>
    Public dTotRitenuta770 As Decimal = Nothing
    Public dTotEnasarco As Decimal = Nothing
    Public dTotContrpercip As Decimal = Nothing
    Public dTotRitenutaProf As Decimal = Nothing
    Public bRitenutIsFattura As Boolean = False
    Public bNonValidare As Boolean = False
    '########################################################
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    Public bPrinHasChanges As Boolean
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The data-layer name has to be switched before MyBase.Init runs, because the cast below
        ' expects ocldBase to be a CLDTXIEDF and would fail on any other type.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDTXIEDF"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Me.oCldIedf = CType(Me.ocldBase, CLDTXIEDF)
        Me.oCldIedf.Init(Me.oApp)

        ' Returns True whatever MyBase.Init reports, so a failure there only surfaces later when
        ' oCldIedf is used.
        Return True
    End Function
    Public Overridable Function InitExt(ByVal strDitta As String) As Boolean
        Dim oDTEnte As New DataTable
        Try
            ' Bitwise test of flag 128: for example, 130 And 128 = 128 sets the flag, while 2 And
            ' 128 = 0 leaves it False. bCa uses the current company while bCa2 uses the strDitta
            ' argument.
            If (ModuliDittaDitt(strDittaCorrente) And 128) = 128 Then
                bCa = True
            End If
            If (ModuliSupDittaDitt(strDitta) And 128) = 128 Then
                bCa2 = True
            End If
            ' Loads the ANADITAC row for the company into oDTEnte; Rows(0) below needs at least
            ' one row, otherwise the exception lands in the Catch.
            Call oCldIedf.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", oDTEnte)
            ' Any value of ac_percint other than "N", including an empty one, enables integrated
            ' withholdings.
            bRitenuteIntegrate = IIf(oDTEnte.Rows(0)("ac_percint").ToString = "N", False, True)

            '#############################################################################################
            'Gestione IVA differita
            '#############################################################################################
            nIvaDiff = CLN__STD.NTSCInt(IIf(oDTEnte.Rows(0)("ac_gesived").ToString = "S", -1, 0))
            ' When deferred VAT is not managed, nIvaDiff becomes 2 and a translated message is
            ' stored for callers that must make the user pick the invoice by hand.
            If nIvaDiff = 0 Then
                Me.strSellIvaDiffMan = oApp.Tr(Me, 128230022698272995, "errore - procedere selezionando manualmente la fattura IVA Esig. Diff.")
                nIvaDiff = 2
            End If
            '#############################################################################################

            Return True
        Catch Err As Exception
            ' Shared error pattern: either rethrow as NTSException, or raise the message as a
            ' remote event and fall out of the Try, so the function returns the Boolean default
            ' False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function EsportaPDC(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, ByVal bAllPDC As Boolean, ByVal bNonAggDataPDC As Boolean, ByRef dateDataAgg As Date) As Boolean
        Try
            ' dateDataAgg is passed through to the read together with bAllPDC; a False from the
            ' data layer ends the export before any file is touched.
            If oCldIedf.LeggiContiPDC(dsIedf, strDittaCorrente, bAllPDC, dateDataAgg) = False Then
                Return False
            End If
            ' An empty PDC table is reported to the user and stops the export, so no empty file
            ' replaces an existing one.
            If dsIedf.Tables("PDC").Rows.Count <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128595749233917773, _
                "Esportazione annullata, non è stato rilevato alcun conto valido per l'esportazione.")))
                Return False
            End If
            If EsportaPDCCreaFile(dsIedf, strDittaCorrente, bAllPDC, dateDataAgg) = False Then
                Return False
            End If
            ' The date is saved only after the file was fully written. Because dateDataAgg is
            ' ByRef, the caller also receives the new timestamp. A failed settings save returns
            ' False even though the file already exists.
            If bNonAggDataPDC = False Then
                dateDataAgg = Now
                If ocldBase.SaveSettingBus("BSTXIEDF", "RECENT", ".", "DataPDC", CLN__STD.NTSCStr(CLN__STD.NTSCDate(dateDataAgg))) = False Then
                    Return False
                End If
            End If
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function EsportaPDCCreaFile(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, _
        ByVal bAllPDC As Boolean, ByVal dateDataAgg As Date) As Boolean
        Dim f As System.IO.FileInfo
        Dim rowTmp As DataRow
        Dim strRec1 As String
        Dim strBic As String
        Dim i As Integer

        Dim w As System.IO.StreamWriter = Nothing
        Dim strValDitta As String = ""

        Try
            ' The company code written in each record can be overridden by an OPZIONI setting
            ' keyed by the current company; a blank or whitespace-only value falls back to the
            ' real code.
            strValDitta = oCldIedf.GetSettingBus("BSTXIEDF", "OPZIONI", ".", strDittaCorrente, "", " ", "")
            If strValDitta.Trim = "" Then
                strValDitta = strDittaCorrente
            End If
            Try
                'APRO IL FILE DI ESPORTAZIONE'
                f = New System.IO.FileInfo(Me.strFileName)

                'cancello il vecchio file se esiste
                If f.Exists Then
                    ' The old file is deleted and then opened again with append = False, using the
                    ' system default ANSI encoding. Any failure to create it returns False before
                    ' a single row is read.
                    f.Delete()
                End If

                'lo ricreo
                w = New System.IO.StreamWriter(Me.strFileName, False, System.Text.Encoding.Default)

                'se il file non c'è o il percorso non è corretto
                'genera automaticamente un errore --> gestito dal try
                Me.strFileName = CType(w.BaseStream, IO.FileStream).Name

            Catch exErrGenFile As System.Exception
                'se c'è un qualunque problema segnalo all'utente
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128595749233917477, _
                "Esportazione annullata, errore durante la creazione del file, verificare che il percorso\" & _
                "nome file indicato sia corretto disponibile e di avere gli accessi di scrittura.")))
                ' The user sees only the translated message here; the exception details are not
                ' passed on.
                Return False
            End Try

            ' scrivo tutti i record nel file
            Me.ThrowRemoteEvent(New NTSEventArgs("PROGRESS_START", dsIedf.Tables("PDC").Rows.Count.ToString))
            ' PROGRESS_START carries the row count, so listeners can size a progress bar before
            ' the PROGRESS_STEP events arrive.
            For i = 0 To dsIedf.Tables("PDC").Rows.Count - 1

                rowTmp = dsIedf.Tables("PDC").Rows(i)

                ' Every field uses Left(value & Space(n), n), which pads short values and
                ' truncates long ones. This keeps each line at 484 characters even when
                ' ConvStrFile lengthens text, for example "à" becoming "a'".
                strRec1 = Left(ConvStrFile(strValDitta) & Space(10), 10) ' Fisso sui primi 10 caratteri col codice della ditta
                ' The account number is zero-padded to 9 digits, for example 123 becomes
                ' "000000123"; seven filler spaces follow.
                strRec1 = strRec1 & Right(New String("0", 9) & _
                CLN__STD.NTSCStr(rowTmp("an_conto")), 9) & Space(7)
                ' A single type character: "C" or "F" are kept, and any other an_tipo value
                ' becomes "-".
                strRec1 = strRec1 & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowTmp("an_tipo")) = "C", "C", CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowTmp("an_tipo")) = "F", "F", "-"))))
                ' The two description parts are joined before conversion and truncated to 80
                ' characters; the next 6-character field is taken again from an_descr1 alone.
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_descr1")) & _
                                CLN__STD.NTSCStr(rowTmp("an_descr2"))) & Space(80), 80)

                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_descr1"))) & Space(6), 6)
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_indir"))) & Space(40), 40)
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_cap")) & Space(9), 9)
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_citta"))) & Space(40), 40)
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_prov"))) & Space(2), 2)
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("tb_siglaiso"))) & Space(4), 4)

                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("tb_codbdoc")) & Space(8), 8)
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("tb_tiporapdf")) & Space(4), 4)

                ' ############
                ' rating 1-4
                If CLN__STD.NTSCStr(rowTmp("an_trating")) = "1" Or _
                    CLN__STD.NTSCStr(rowTmp("an_trating")) = "2" Or _
                         CLN__STD.NTSCStr(rowTmp("an_trating")) = "3" Or _
                         CLN__STD.NTSCStr(rowTmp("an_trating")) = "4" Then
                    ' Ratings 1 to 4 are written as two digits, "01" to "04"; any other value,
                    ' including an empty one, writes "N " so the field stays 2 characters wide.
                    strRec1 = strRec1 & Right("0" & CLN__STD.NTSCStr(rowTmp("an_trating")), 2)
                Else
                    strRec1 = strRec1 & "N "
                End If
                strRec1 = strRec1 & Space(3)
                strRec1 = strRec1 & "  " 'STUDIO AGGREGATO .... per ora metto fisso 01
                ' The 3 filler spaces, two blanks and the fixed "01" add 7 characters before the
                ' 12-character RIBA reference.
                strRec1 = strRec1 & "01"

                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_rifriba")) & Space(12), 12)

                '###############
                ' Abi + Cab
                strRec1 = strRec1 & Right(New String("0", 5) & _
                                                            CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(rowTmp("an_abi")) = 0, "", CLN__STD.NTSCStr(rowTmp("an_abi")))), 5) _
                                                            .Replace("00000", "     ") 'cosi se è 0 non scrive nulla

                ' As with the ABI just above, a zero CAB becomes "" and is padded to "00000",
                ' which the Replace turns into five spaces. A non-zero code such as 3069 is
                ' written as "03069".
                strRec1 = strRec1 & Right(New String("0", 5) & _
                                                             CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(rowTmp("an_cab")) = 0, "", CLN__STD.NTSCStr(rowTmp("an_cab")))), 5) _
                                                             .Replace("00000", "     ") 'cosi se è 0 non scrive nulla

                ' i caratteri speciali li rimpiazzo col carattere di apostrofo '
                ' Li metto sempre STRINGA non ho cambiato il tipo

                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_codfis")) & Space(16), 16)
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_pariva")) & Space(11), 11)
                strRec1 = strRec1 & Left(ConvStrFile(CLN__STD.NTSCStr(rowTmp("an_email"))) & Space(80), 80)
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_cin")) & Space(1), 1)
                ' Only a 4-character IBAN prefix is split into two 2-character parts, for example
                ' "IT60" into "IT" and "60"; any other length writes four spaces.
                strRec1 = strRec1 & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowTmp("an_prefiban")).Length = 4, _
                                                        Left(CLN__STD.NTSCStr(rowTmp("an_prefiban")), 2), "  "))
                strRec1 = strRec1 & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowTmp("an_prefiban")).Length = 4, _
                                                        Right(CLN__STD.NTSCStr(rowTmp("an_prefiban")), 2), "  "))

                ' The 11-character BIC uses an_swift when it is not blank. Otherwise, for a
                ' non-zero ABI, the data layer looks it up from the ABI; if neither applies, it
                ' stays as eleven spaces.
                strBic = New String(" ", 11)
                If strBic.Trim = "" Then
                    If CLN__STD.NTSCStr(rowTmp("an_swift")).Trim <> "" Then
                        strBic = Left(CLN__STD.NTSCStr(rowTmp("an_swift")).Trim & Space(11), 11)
                    ElseIf CLN__STD.NTSCInt(rowTmp("an_abi")) <> 0 Then
                        strBic = Left(oCldIedf.TrovaBicDaAbi(CLN__STD.NTSCStr(rowTmp("an_abi"))) & Space(11), 11)
                    End If
                End If

                strRec1 = strRec1 & strBic

                ' IBAN and the following code field are neither converted nor validated, only
                ' padded or cut to 34 and 6 characters.
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_iban")) & Space(34), 34)
                strRec1 = strRec1 & Left(CLN__STD.NTSCStr(rowTmp("an_codvfde")) & Space(6), 6)
                ' Two 35-character blank blocks close the record, bringing the line to 484
                ' characters.
                strRec1 = strRec1 & Space(35)
                strRec1 = strRec1 & Space(35)

                rowTmp = Nothing

                w.WriteLine(strRec1)
                ' Progress is reported at rows 0, 10, 20 and so on; the final step after the loop
                ' sends the full count, so the bar always ends at 100%.
                If i Mod 10 = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", i.ToString))
                End If
            Next i
            Me.ThrowRemoteEvent(New NTSEventArgs("PROGRESS_STEP", dsIedf.Tables("PDC").Rows.Count.ToString))

            'fine ciclo for
            w.Flush()
            w.Close()

            Return True
        Catch Err As Exception
            Try
                ' Closing here is wrapped in its own Try because w is still Nothing if the failure
                ' came before the writer was created.
                w.Close()
            Catch ExErrcloseFileGen As Exception
            End Try
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps text to the character set accepted by the file: acute or grave lowercase vowels become
    ''' the plain vowel plus an apostrophe, and the listed letters, digits and punctuation pass
    ''' through unchanged.
    ''' </summary>
    Public Overridable Function ConvStrFile(ByVal strIn As String) As String
        Dim i As Integer = 0
        Dim strOut As String = ""

        ' Len of Nothing is 0, so a null input simply returns "".
        For i = 1 To Len(strIn)
            Select Case Mid$(strIn, i, 1)
                Case "à", "á"
                    strOut = strOut & "a'"
                Case "è", "é"
                    strOut = strOut & "e'"
                Case "ì", "í"
                    strOut = strOut & "i'"
                Case "ò", "ó"
                    strOut = strOut & "o'"
                Case "ù", "ú"
                    strOut = strOut & "u'"

                    ' Qui inizia elenco caratteri gestito per OCR
                Case "@", " ", """", "$", "%", "&", "'", "(", ")", "*", "+", ",", "-", ".", "/", ":", ";", "<", "=", ">", "?", "_", "0" To "9", "A" To "Z", "a" To "z"
                    strOut = strOut & Mid$(strIn, i, 1)

                    ' qui è difficile arrivare
                Case Else
                    ' Any other character becomes a single space, so the output is never shorter
                    ' than the input, and only accented vowels make it longer; for example "città"
                    ' becomes "citta'".
                    strOut = strOut & " " ' Metto uno spazio al posto del carattenre non gestito
            End Select
        Next
        Return strOut
    End Function
End Class
