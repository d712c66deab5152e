' Copies counterparty identity data from the anagra account into the sprighe rows of one company
' and one elaboration run. For each row, sp_quadro decides which identifier, VAT number, tax code,
' personal or company data and state codes apply. For each row the method looks up the account,
' resets a set of local holding variables, and fills them through a chain of quadro-specific
' branches in which later branches may overwrite earlier ones. It then writes them back with one
' UPDATE per row. When both the ANG module flag and the ANASTO flag are set, ANASTO data can
' replace the VAT number, identifier and tax code for some quadri.
Imports SytaVan.CLN__STD


Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when there are no rows and after all rows are processed. A failure never
    ''' returns False; it surfaces as an NTSException.
    ''' </summary>
    Public Function AggiornaAnagrafiche(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean) As Boolean
        '------------------------------------------------------
        'Prevedere la possibilità di gestire nelle Anagrafiche
        'i valori di Partita Iva o Codici Fiscali nulli

        Dim nStateNascFis As Integer = 0
        ' Takes tb_cod770 of the account's state for TU persons and for legal entities, while
        ' nStateNascFis takes it for BL, FN and SE persons. Both are concatenated as numbers, so 0
        ' is written when no state is found.
        Dim nTStat770 As Integer = 0

        'Lettura in ANAGRA
        'Archi temporanei in caso di aggiornamenti da previsti da ANAGRA a SPRIGHE
        Dim a_codidtFis As String = ""
        ' a_codidtFis goes to sp_idencf, a_codidtIva to sp_pariva, a_codCFPIANAGRA to sp_codfis
        ' and a_flgPF to sp_picfok. Anything not found reaches CStrSQL as an empty string.
        Dim a_codCFPIANAGRA As String = ""
        Dim a_flgPF As String = ""
        Dim a_codidtIva As String = ""
        Dim a_cognome As String = ""
        Dim a_nome As String = ""
        Dim a_ragsoc As String = ""
        Dim a_dataNascita As String = ""
        Dim a_comuneNascita As String = ""
        Dim a_provNascita As String = ""
        Dim a_Citta As String = ""
        Dim a_Indirizzo As String = ""
        Dim a_idIva As String = ""

        Dim bChkNullPerTipoImposta As Boolean

        ' Option ConsentiPIeCFNulli is read under BSEFSPES/OPZIONI with "-1" as fallback. When
        ' True, an account with neither VAT number nor tax code uses its description as identifier
        ' instead of staying blank.
        bChkNullPerTipoImposta = GetSettingBusDitt(strDitta, "BSEFSPES", "OPZIONI", ".", "ConsentiPIeCFNulli", "-1", " ", "-1")

        Dim RsPideSPRIGHE As New DataTable
        Dim RsAnagra As New DataTable
        Dim TabStat As New DataTable
        Dim StrSQL As String = ""
        Try

            ' The company code goes through CStrSQL, while lIdelab is concatenated as a number.
            StrSQL = "SELECT * FROM sprighe WHERE codditt = " & CStrSQL(strDitta)
            StrSQL = StrSQL & " AND sp_idelab = " & lIdelab
            RsPideSPRIGHE = OpenRecordset(StrSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' With nothing to update, an empty run counts as success.
            If RsPideSPRIGHE.Rows.Count = 0 Then
                Return True
            End If

            Dim i As Integer
            For i = 0 To RsPideSPRIGHE.Rows.Count - 1

                ' Rows of quadro SA or DF with sp_revcharge = "S" are skipped and keep their
                ' current identity data.
                If Not ((NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "SA" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "DF") AndAlso NTSCStr(RsPideSPRIGHE.Rows(i)("sp_revcharge")) = "S") Then

                    ' The account is matched on sp_conto converted with NTSCInt. Only the first
                    ' row returned is used below.
                    StrSQL = "SELECT * FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & CStr(NTSCInt(RsPideSPRIGHE.Rows(i)("sp_conto")))
                    RsAnagra = OpenRecordset(StrSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                    ' When no account is found, the sprighe row is not updated at all.
                    If RsAnagra.Rows.Count = 0 Then

                    Else
                        'S = posizione corretta
                        a_flgPF = "S"
                        ' The variables live outside the loop and many branches assign only some
                        ' of them, so without this reset the previous account's values would leak
                        ' into this row's UPDATE. The flag starts at "S" and changes only when a
                        ' check gives "N".
                        a_codidtFis = ""
                        a_codidtIva = ""
                        a_codCFPIANAGRA = ""
                        a_cognome = ""
                        a_nome = ""
                        a_dataNascita = ""
                        a_comuneNascita = ""
                        a_provNascita = ""
                        nStateNascFis = 0
                        nTStat770 = 0
                        a_ragsoc = ""
                        a_Citta = ""
                        a_idIva = ""
                        a_Indirizzo = ""
                        With RsAnagra.Rows(0)

                            'MODIFICA CONTROLLO SU CODICE FISCALE NEI CONTI
                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FA" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "SA" Then
                                'Partita IVA o Codice Fiscale
                                If NTSCStr(.Item("an_pariva")).Trim <> "" And NTSCStr(.Item("an_pariva")).Trim <> "0" Then
                                    ' A VAT number that is blank or exactly "0" counts as missing.
                                    ' CheckCfpi is called with 2 for VAT numbers and 3 for tax
                                    ' codes, and a False result sets the flag to "N".
                                    a_codidtFis = NTSCStr(.Item("an_pariva"))
                                    If oApp.CheckCfpi(2, NTSCStr(.Item("an_pariva"))) = False Then a_flgPF = "N" Else a_flgPF = "S"
                                Else

                                    If NTSCStr(.Item("an_codfis")).Trim <> "" Then
                                        a_codidtFis = NTSCStr(.Item("an_codfis"))
                                        If oApp.CheckCfpi(3, NTSCStr(.Item("an_codfis"))) = False Then a_flgPF = "N" Else a_flgPF = "S"
                                    Else
                                        'Consente di gestire le Anagrafiche nelle Scritture di Prima Nota con
                                        'Partita IVA e Codice Fiscale VUOTI
                                        If bChkNullPerTipoImposta = True Then
                                            ' The description stands in as identifier, and the
                                            ' flag follows an_tpsogiva: "N" gives "N", anything
                                            ' else gives "S". With the option off, the identifier
                                            ' stays empty and the flag stays "S".
                                            a_codidtFis = NTSCStr(.Item("an_descr1")).Trim
                                            If NTSCStr(.Item("an_tpsogiva")) = "N" Then
                                                a_flgPF = "N"
                                            Else
                                                a_flgPF = "S"
                                            End If
                                        End If
                                    End If

                                End If

                            Else
                                'OVE
                                If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "BL" Then

                                    ' BL tries, in order, the VAT number, the tax code,
                                    ' an_estpariva, an_codfisest and finally the description if
                                    ' the option allows it.
                                    If NTSCStr(.Item("an_pariva")).Trim <> "" And NTSCStr(.Item("an_pariva")).Trim <> "0" Then
                                        a_codidtFis = NTSCStr(.Item("an_pariva"))
                                        If oApp.CheckCfpi(2, NTSCStr(.Item("an_pariva"))) = False Then a_flgPF = "N" Else a_flgPF = "S"
                                    Else
                                        If NTSCStr(.Item("an_codfis")).Trim <> "" Then
                                            a_codidtFis = NTSCStr(.Item("an_codfis"))
                                            ' The tax code is checked only when an_tpsogiva is
                                            ' "N"; otherwise the flag keeps "S". The foreign
                                            ' fallbacks below set no flag.
                                            If NTSCStr(.Item("an_tpsogiva")) = "N" Then
                                                If oApp.CheckCfpi(3, NTSCStr(.Item("an_codfis"))) = False Then a_flgPF = "N" Else a_flgPF = "S"
                                            End If
                                        Else
                                            If NTSCStr(.Item("an_estpariva")).Trim <> "" And NTSCStr(.Item("an_estpariva")).Trim <> "0" Then
                                                a_codidtFis = NTSCStr(.Item("an_estpariva"))
                                            Else
                                                If NTSCStr(.Item("an_codfisest")).Trim <> "" Then
                                                    a_codidtFis = NTSCStr(.Item("an_codfisest"))
                                                Else
                                                    'Inserimento del Controllo Inverso proveniente dal Quadro FATTURA, riprodotto
                                                    'anche per il Quadro OVE
                                                    If bChkNullPerTipoImposta = True Then
                                                        a_codidtFis = NTSCStr(.Item("an_descr1")).Trim
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                Else
                                    ' Every quadro other than FA, SA and BL uses the account
                                    ' number itself as identifier.
                                    a_codidtFis = NTSCStr(.Item("an_conto"))
                                End If

                            End If

                            ' The Select further down assigns the tax code again for all quadri
                            ' except BL, FN, SE, FR and NR. So for FN and SE it stays empty, and
                            ' for FR and NR only ANASTO can fill it.
                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FA" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "SA" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "BL" OrElse
                               NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "NE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "DF" Then
                                'Codice Fiscale- PerFisica
                                a_codCFPIANAGRA = NTSCStr(.Item("an_codfis"))
                            End If

                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "NE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "DF" Then
                                ' FE, NE and DF keep the account number as identifier, and their
                                ' flag depends on the tax code alone. It is recomputed after the
                                ' ANASTO step.
                                If oApp.CheckCfpi(3, a_codCFPIANAGRA) = False Then a_flgPF = "N" Else a_flgPF = "S"
                            End If

                            'Codice Fiscale Estero
                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "BL" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FN" OrElse
                               NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "SE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "TU" Then

                                ' Only "F" and "G" are handled; any other an_persfg leaves names,
                                ' city, address and states at their reset values. Quadri outside
                                ' BL, FN, SE and TU take an_pariva into sp_pariva instead.
                                Select Case NTSCStr(.Item("an_persfg"))
                                    Case "F"

                                        'Persona fisica
                                        'Inserimento dei Campi Cognome + Nome + Data di Nascita
                                        a_cognome = NTSCStr(.Item("an_cognome"))
                                        a_nome = NTSCStr(.Item("an_nome"))
                                        a_dataNascita = NTSCStr(.Item("an_datnasc"))
                                        a_comuneNascita = NTSCStr(.Item("an_citnasc"))
                                        a_provNascita = NTSCStr(.Item("an_pronasc"))

                                        If NTSCStr(.Item("an_stato")).Trim <> "" Then
                                            ' When ValCodiceDb returns True, the first row it put
                                            ' in TabStat supplies tb_cod770.
                                            If ValCodiceDb(NTSCStr(.Item("an_stato")), strDitta, "TABSTAT", "S", "", TabStat, "", "", "") = True Then
                                                If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "TU" Then
                                                    ' A TU person's state goes to sp_statest, while for
                                                    ' BL, FN and SE it goes to sp_statestnasc.
                                                    nTStat770 = NTSCInt(TabStat.Rows(0)("tb_cod770"))
                                                Else
                                                    nStateNascFis = NTSCInt(TabStat.Rows(0)("tb_cod770"))
                                                End If
                                            End If
                                            ' TabStat is emptied because the same table is reused
                                            ' by later lookups and by the ANASTO call.
                                            TabStat.Clear()
                                            TabStat.Dispose()
                                        End If

                                        If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "TU" Then
                                            a_Citta = NTSCStr(.Item("an_citta"))
                                            a_Indirizzo = NTSCStr(.Item("an_indir"))
                                        End If

                                    Case "G"

                                        ' For legal entities, company name, city, address and
                                        ' state (into sp_statest) are set for all four quadri. For
                                        ' persons, city and address are set only for TU.
                                        a_ragsoc = NTSCStr(.Item("an_descr1"))
                                        a_Citta = NTSCStr(.Item("an_citta"))

                                        If NTSCStr(.Item("an_stato")).Trim <> "" Then
                                            If ValCodiceDb(NTSCStr(.Item("an_stato")), strDitta, "TABSTAT", "S", "", TabStat, "", "", "") = True Then
                                                nTStat770 = NTSCInt(TabStat.Rows(0)("tb_cod770"))
                                            End If
                                            TabStat.Clear()
                                            TabStat.Dispose()
                                        End If

                                        a_Indirizzo = ""
                                        ' On a release whose first two characters are below 21,
                                        ' the address is cut to 50 characters. For example, 11003
                                        ' gives "11", 11 < 21, so a 60-character address keeps its
                                        ' first 50. A release of 21001 gives 21 and keeps the full
                                        ' address.
                                        If NTSCStr(.Item("an_indir")).Trim <> "" Then a_Indirizzo = NTSCStr(.Item("an_indir"))
                                        'Controllo sulla Versione del Database
                                        If NTSCInt(Left(CStr(CType(oApp.Db, CLA__DBAS).Release.ToString), 2)) < 21 Then
                                            'se 11003 allora indirizzo a 50
                                            If a_Indirizzo.Trim <> "" Then a_Indirizzo = Left(a_Indirizzo, 50)
                                        End If

                                End Select

                            Else
                                'Partita IVA
                                a_codidtIva = NTSCStr(.Item("an_pariva"))
                            End If

                            'Partita IVA e Codice Fiscale nel campo volo
                            Select Case NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro"))
                                ' These quadri keep whatever sp_codfis value was set above, or
                                ' none.
                                Case "BL", "FN", "SE", "FR", "NR"
                                Case Else
                                    a_codCFPIANAGRA = NTSCStr(.Item("an_codfis"))
                            End Select

                            Select Case NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro"))
                                ' BL and SE take the first non-blank of foreign VAT number,
                                ' foreign tax code and tax code. Here "0" counts as a value. Every
                                ' other quadro leaves sp_idiva empty.
                                Case "BL", "SE"
                                    If NTSCStr(.Item("an_estpariva")).Trim <> "" Then
                                        a_idIva = NTSCStr(.Item("an_estpariva"))
                                    Else
                                        If NTSCStr(.Item("an_codfisest")).Trim <> "" Then
                                            a_idIva = NTSCStr(.Item("an_codfisest"))
                                        Else
                                            If NTSCStr(.Item("an_codfis")).Trim <> "" Then
                                                a_idIva = NTSCStr(.Item("an_codfis"))
                                            End If
                                        End If
                                    End If

                            End Select

                            'AGGIUNTA CONTROLLO SU DATI PRIMANOTA
                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FA" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "SA" OrElse
                               NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FR" OrElse
                               NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "NE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "NR" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "DF" Then
                                ' The override reads the ANASTO data for the account's an_codanag
                                ' at the row's sp_datreg. It runs only for these seven quadri and
                                ' only when both flags are True.
                                If bModuloANG And bAggiornaDaANASTO Then

                                    'Se BSOS valorizzo l'array di appoggio con i dati da ANASTO
                                    If RitornaDatiDaANASTO(strDitta, NTSCInt(.Item("an_codanag")), NTSCStr(RsPideSPRIGHE.Rows(i)("sp_datreg")), TabStat) = True Then
                                        ' ANASTO replaces the VAT number even when its own is
                                        ' blank. The flag is first set from the VAT check, and the
                                        ' chain below may set it again from the tax code.
                                        a_codidtIva = NTSCStr(TabStat.Rows(0)("as_pariva"))
                                        If oApp.CheckCfpi(2, NTSCStr(TabStat.Rows(0)("as_pariva"))) = False Then a_flgPF = "N" Else a_flgPF = "S"

                                        If NTSCStr(TabStat.Rows(0)("as_pariva")).Trim <> "" And NTSCStr(TabStat.Rows(0)("as_pariva")) <> "0" Then
                                            a_codidtFis = NTSCStr(TabStat.Rows(0)("as_pariva"))
                                        Else
                                            If NTSCStr(TabStat.Rows(0)("as_codfis")).Trim <> "" Then
                                                a_codidtFis = NTSCStr(TabStat.Rows(0)("as_codfis"))
                                                If oApp.CheckCfpi(3, NTSCStr(TabStat.Rows(0)("as_codfis"))) = False Then a_flgPF = "N" Else a_flgPF = "S"
                                            Else

                                                'Gestione a livello di TABDITTA
                                                'dell'inserimento dei Codici PIVA e CF vuoti
                                                If bChkNullPerTipoImposta = True Then
                                                    ' With both ANASTO codes blank and the option off,
                                                    ' the identifier keeps its anagra value, and the
                                                    ' flag is whatever the VAT check on the blank number
                                                    ' returned.
                                                    a_codidtFis = NTSCStr(TabStat.Rows(0)("as_descr1")).Trim
                                                    If NTSCStr(TabStat.Rows(0)("as_tpsogiva")) = "N" Then
                                                        a_flgPF = "N"
                                                    Else
                                                        a_flgPF = "S"
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' A blank ANASTO tax code keeps the anagra value.
                                        If NTSCStr(TabStat.Rows(0)("as_codfis")).Trim <> "" Then
                                            a_codCFPIANAGRA = NTSCStr(TabStat.Rows(0)("as_codfis"))
                                        End If

                                    End If
                                    ' Emptied even when the call returns False, so TabStat starts
                                    ' clean for the next row.
                                    TabStat.Clear()
                                    TabStat.Dispose()
                                End If
                            End If

                            'Se nazionale verifico il Codice Fiscale
                            If NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "FE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "NE" OrElse NTSCStr(RsPideSPRIGHE.Rows(i)("sp_quadro")) = "DF" Then
                                ' Last decision on the flag for FE, NE and DF, possibly using the
                                ' ANASTO tax code.
                                If oApp.CheckCfpi(3, a_codCFPIANAGRA) = False Then a_flgPF = "N" Else a_flgPF = "S"
                            End If

                        End With

                        ' Every identity column is rewritten, so columns the quadro did not fill
                        ' receive the reset empty or zero values. The birth date goes through
                        ' CDataSQL, and the two state codes are written as integers.
                        StrSQL = "UPDATE sprighe SET sp_idencf = " & CStrSQL(a_codidtFis) & ", sp_pariva = " & CStrSQL(a_codidtIva) & ", sp_codfis = " & CStrSQL(a_codCFPIANAGRA) & ", sp_cognome = " & CStrSQL(a_cognome) & ", sp_nome = " & CStrSQL(a_nome) & ", sp_ragsoc = " & CStrSQL(a_ragsoc) & ", sp_datanasc = " & CDataSQL(a_dataNascita) & ", sp_comuest = " & CStrSQL(a_comuneNascita) & ", sp_provest = " & CStrSQL(a_provNascita) & ", sp_statestnasc = " & nStateNascFis & ", sp_cittest = " & CStrSQL(a_Citta) & ", sp_statest = " & nTStat770 & ", sp_indirest = " & CStrSQL(a_Indirizzo) & ", sp_idiva = " & CStrSQL(a_idIva) & ", sp_picfok = " & CStrSQL(a_flgPF)
                        StrSQL = StrSQL & " WHERE codditt = " & CStrSQL(strDitta)
                        ' If sp_progr is not unique within the run, every matching row receives
                        ' this account's data.
                        StrSQL = StrSQL & " AND sp_progr = " & CStr(NTSCInt(RsPideSPRIGHE.Rows(i)("sp_progr")))
                        StrSQL = StrSQL & " AND sp_idelab = " & lIdelab
                        Execute(StrSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                    End If

                End If

                ' RsAnagra is reassigned at the next lookup. For a skipped row, this acts on the
                ' table left from an earlier row.
                RsAnagra.Clear()
                RsAnagra.Dispose()

            Next i

            ' Released here on success and again in Finally.
            RsPideSPRIGHE.Clear()
            RsPideSPRIGHE.Dispose()

            Return True
        Catch ex As Exception

            ' StrSQL holds the last statement built, so the error report shows the query or UPDATE
            ' that was in progress.
            Throw New NTSException(GestError(ex, Me, StrSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on both paths and releases all three tables, including ones already disposed in
            ' the loop.
            RsPideSPRIGHE.Clear()
            RsPideSPRIGHE.Dispose()

            RsAnagra.Clear()
            RsAnagra.Dispose()

            TabStat.Clear()
            TabStat.Dispose()
        End Try

    End Function

End Class
