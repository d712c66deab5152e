' Turns the registrations returned by a caller-supplied extraction query into FR rows of the
' SPRIGHE table in ds. The query gets a fixed filter plus one chosen by nUsa, and for database
' releases from 21 up the filters are inserted into both halves of the UNION. Source rows that
' share registration date, registration number and xx_ftfig are merged into one row by summing
' their amounts; any other row starts a new row numbered from the shared counter lProgr. When the
' caller's flags ask for it, the VAT number is taken from the ANASTO registry data.
Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' Appends one SPRIGHE row per registration of the period to ds and returns True. Any failure
    ''' is rethrown as NTSException carrying the SQL text.
    ''' </summary>
    Public Overridable Function EstraiDatiFR(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                      ByVal strQueryEstrazione As String, _
                                      ByVal bConsentiPIeCFNulli As Boolean, _
                                      ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal nUsa As Integer, _
                                      ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, _
                                      ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        ' Declared before the Try so the Catch can report the exact SQL that was run.
        Dim strCommand As String = ""
        Dim dtb1, dtbAnag As DataTable

        ' Both tables are created before the Try so the Finally block can always clear and dispose
        ' them, even when the query fails.
        dtb1 = New DataTable
        dtbAnag = New DataTable
        Dim strFilter As String = ""

        Try
            ' Estraggo i dati dell'archivio Anagrafiche (ANAGRAF) per il Foglio Riepilogativo
            ' (tipo movimenti A)
            strFilter = " AND an_tpsogiva IN ('N', 'L') AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S')" & _
            " AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')" & _
            " AND mi_tregiva = 'A' AND tabcauc.tb_tdociva = '1'"

            ' With nUsa 0, VAT codes of type 4 and 8 are dropped; with nUsa 1, codes with estrdat2
            ' '6' are dropped. Any other value adds no extra filter.
            Select Case nUsa
                ' Quadro FR del Mod. 770 i importi dovuti sono quelli dell'IVA vendite senza
                ' reverse charge e ad esigibilit mista
                Case 0
                    strFilter = strFilter & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                    ' Quadro VR del Mod. IVA 12 (reverse charge) i dati devono essere estratti
                    ' senza reverse charge
                    '7441 Impostando Spes e Intrastat tutte le causali hanno sempre Estrdat2 = 4
                    ' perch vengono tutte considerate rev charge e invece nell'anagrafica iva
                    ' in speciali possono non essere segnalate come rev charge allora risultano a 0
                    ' e quindi escluse
                Case 1
                    strFilter = strFilter & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The first two characters of the release are read as an integer. For example, a
            ' release whose text starts with "20" gives 20, so the filter is simply appended at
            ' the end.
            If CLN__STD.NTSCInt(Strings.Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then

                strCommand = strQueryEstrazione & strFilter

            Else

                ' The query must contain " UNION ". The text before it gets the filter, and Mid
                ' restarts at the match position plus 7, the length of " UNION ", so the second
                ' half gets the same filter.
                strCommand = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strFilter & _
                    " UNION " & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & strFilter

            End If

            ' The ordering applies to the whole combined result. Merging relies on rows of the
            ' same registration arriving next to each other.
            strCommand = strCommand & strOrderBy
            dtb1 = OpenRecordset(strCommand, CLE__APP.DBTIPO.DBAZI, Nothing)

            For ix As Integer = 0 To dtb1.Rows.Count - 1

                ' gestire fatture da n.d. e note di debito,per ora sono riepiloghi
                If ix > 0 Then

                    ' Only the previous source row is compared. The last SPRIGHE row belongs to
                    ' that row's registration, because the previous row either created it or was
                    ' merged into it. At ix 0 a new row is always added, even if ds already holds
                    ' rows.
                    If CLN__STD.NTSCDate(dtb1.Rows(ix - 1)("mi_datreg")) = CLN__STD.NTSCDate(dtb1.Rows(ix)("mi_datreg")) _
                    And CLN__STD.NTSCInt(dtb1.Rows(ix - 1)("mi_numreg")) = CLN__STD.NTSCInt(dtb1.Rows(ix)("mi_numreg")) _
                    And CLN__STD.NTSCStr(dtb1.Rows(ix - 1)("xx_ftfig")) = CLN__STD.NTSCStr(dtb1.Rows(ix)("xx_ftfig")) Then

                        ' Only the two active amounts are summed. Every other field keeps the
                        ' values of the first row of the registration.
                        With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                            .Item("sp_imponibatt") = CLN__STD.NTSCDec(.Item("sp_imponibatt")) + CLN__STD.NTSCDec(dtb1.Rows(ix)("mi_imponib"))
                            .Item("sp_impostaatt") = CLN__STD.NTSCDec(.Item("sp_impostaatt")) + CLN__STD.NTSCDec(dtb1.Rows(ix)("mi_importo"))
                            '7441 in sp_ivanonesp segnalo se ci saranno UF non esposto, ossia se esistono causali con flag estrdat2='4'
                            If nUsa = 1 And CLN__STD.NTSCStr(dtb1.Rows(ix)("tb_estrdat2")) = "4" Then .Item("sp_ivanonesp") = "S"
                        End With

                        ' The rows are left in the Unchanged state, so they do not show as added
                        ' rows.
                        ds.Tables("SPRIGHE").AcceptChanges()
                        Continue For
                    End If
                End If

                ' lProgr is ByRef, so numbering continues across calls. Starting from 0, the first
                ' new row gets 1.
                lProgr = lProgr + 1
                ds.Tables("SPRIGHE").Rows.Add()
                With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                    .Item("codditt") = strDitta
                    .Item("sp_progr") = lProgr
                    .Item("sp_idelab") = lIdelab
                    .Item("sp_quadro") = "FR"
                    .Item("sp_tipmov") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_tregiva"))
                    ' Only document types 1 to 4 are mapped. Any other value leaves sp_tipdoc
                    ' unset.
                    Select Case CLN__STD.NTSCStr(dtb1.Rows(ix)("tb_tdociva"))
                        Case "1"
                            .Item("sp_tipdoc") = "F"
                        Case "2"
                            .Item("sp_tipdoc") = "N"
                        Case "3"
                            .Item("sp_tipdoc") = "D"
                        Case "4"
                            .Item("sp_tipdoc") = "C"
                    End Select
                    ' The same account is stored twice, as text in sp_idenCF and as an integer in
                    ' sp_conto.
                    .Item("sp_idenCF") = CLN__STD.NTSCStr(dtb1.Rows(ix)("an_conto"))
                    .Item("sp_tipoconto") = CLN__STD.NTSCStr(dtb1.Rows(ix)("an_tipo"))
                    .Item("sp_conto") = CLN__STD.NTSCInt(dtb1.Rows(ix)("an_conto"))

                    ' Starts as "S". A blank or "0" VAT number keeps "S" and leaves sp_pariva
                    ' unset.
                    .Item("sp_picfok") = "S"
                    If CLN__STD.NTSCStr(dtb1.Rows(ix)("an_pariva")).Trim <> "" _
                    And CLN__STD.NTSCStr(dtb1.Rows(ix)("an_pariva")).Trim <> "0" Then
                        .Item("sp_pariva") = CLN__STD.NTSCStr(dtb1.Rows(ix)("an_pariva"))
                        ' Controllo della partita I.V.A.
                        If Not oApp.CheckCfpi(2, CLN__STD.NTSCStr(dtb1.Rows(ix)("an_pariva"))) Then
                            .Item("sp_picfok") = "N"

                        Else
                            .Item("sp_picfok") = "S"
                        End If
                    End If

                    'N.B. ASSUNZIONE ERRATA: PER CITTADINI ITALIANI DOVRANNO ESSERCI SOLTANTO ANAGRAFE E ANNESSO C.F., LA PARTITA IVA NON DOVR ESSERVI.

                    If bModuloANG And bAggiornaDaANASTO Then

                        ' The registration date is passed along, and only the first returned row
                        ' is read. When this returns True, it overrides both the VAT number and
                        ' its check result set above.
                        If RitornaDatiDaANASTO(strDitta, CLN__STD.NTSCInt(dtb1.Rows(ix)("an_codanag")), _
                        CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_datreg")), dtbAnag) Then
                            .Item("sp_pariva") = CLN__STD.NTSCStr(dtbAnag.Rows(0)("as_pariva"))

                            ' Controllo della partita I.V.A.
                            If Not oApp.CheckCfpi(2, CLN__STD.NTSCStr(dtbAnag.Rows(0)("as_pariva"))) Then
                                .Item("sp_picfok") = "N"

                            Else
                                .Item("sp_picfok") = "S"
                            End If

                        End If

                        ' The same table object is used again on the next iteration and in
                        ' Finally, so it is cleared each time.
                        dtbAnag.Clear()
                        dtbAnag.Dispose()

                    End If

                    .Item("sp_statestnasc") = 0
                    .Item("sp_statest") = 0
                    ' A blank document date leaves sp_datdoc unset.
                    If CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_datdoc")).Trim <> "" Then
                        .Item("sp_datdoc") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_datdoc"))
                    End If
                    ' sp_datreg takes mi_datreg3, while sp_datregpn below keeps mi_datreg.
                    .Item("sp_datreg") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_datreg3"))
                    ' When tb_tipreg2 is anything but a single space, the mi_alfpar/mi_numpar
                    ' fields are used instead of the document fields. The same test sets
                    ' sp_revcharge to "S".
                    If CLN__STD.NTSCStr(dtb1.Rows(ix)("tb_tipreg2")) <> " " Then
                        .Item("sp_alfdoc") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_alfpar"))
                        .Item("sp_numdoc") = CLN__STD.NTSCInt(dtb1.Rows(ix)("mi_numpar"))
                    Else
                        .Item("sp_alfdoc") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_alfdoc"))
                        .Item("sp_numdoc") = CLN__STD.NTSCInt(dtb1.Rows(ix)("mi_numdoc"))
                    End If

                    ' Flags M and S become a blank. Any other value is copied as it is.
                    Select Case CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_flcee"))
                        Case "M", "S"
                            .Item("sp_nolleas") = " "
                        Case Else
                            .Item("sp_nolleas") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_flcee"))
                    End Select

                    .Item("sp_ivanonesp") = "N"
                    '7441 in sp_ivanonesp segnalo se ci saranno UF non esposto, ossia se esistono causali con flag estrdat2='4'
                    If nUsa = 1 Then
                        .Item("sp_ivanonesp") = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dtb1.Rows(ix)("tb_estrdat2")) = "4", "S", "N"))
                    End If
                    .Item("sp_revcharge") = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dtb1.Rows(ix)("tb_tipreg2")) <> " ", "S", "N"))
                    .Item("sp_autfatt") = "N"
                    ' The blank checks stop an empty company VAT number or fiscal code from
                    ' matching an empty customer value. The VAT number compared is the one set
                    ' above, which may come from ANASTO.
                    If (CLN__STD.NTSCStr(.Item("sp_pariva")) = strPartitaIvaAzienda And strPartitaIvaAzienda.Trim <> "") _
                    Or (CLN__STD.NTSCStr(dtb1.Rows(ix)("an_codfis")) = strCodiceFiscaleAzienda And strCodiceFiscaleAzienda.Trim <> "") Then
                        .Item("sp_autfatt") = "S"
                    End If
                    ' These are the first source row's amounts. Later rows of the same
                    ' registration add to them in the merge branch.
                    .Item("sp_imponibatt") = CLN__STD.NTSCDec(dtb1.Rows(ix)("mi_imponib"))
                    .Item("sp_impostaatt") = CLN__STD.NTSCDec(dtb1.Rows(ix)("mi_importo"))
                    .Item("sp_ivanonespatt") = 0
                    .Item("sp_impserv") = 0
                    .Item("sp_imponibvaratt") = 0
                    .Item("sp_impvaratt") = 0
                    .Item("sp_imponibpass") = 0
                    .Item("sp_impostapass") = 0
                    .Item("sp_ivanonesppass") = 0
                    .Item("sp_imponibvarpass") = 0
                    .Item("sp_impvarpass") = 0
                    .Item("sp_tipopbl") = " "
                    .Item("sp_datregpn") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_datreg"))
                    .Item("sp_numregpn") = CLN__STD.NTSCInt(dtb1.Rows(ix)("mi_numreg"))
                    .Item("sp_insmanuale") = "N"
                    .Item("sp_opattiveman") = 0
                    .Item("sp_oppassiveman") = 0
                    .Item("sp_riepilogativo") = "N"
                    .Item("xx_darave") = CLN__STD.NTSCStr(dtb1.Rows(ix)("mi_darave"))

                    ' Uses the same release test as the query build. Below release 21, sp_ftfg is
                    ' not written.
                    If CLN__STD.NTSCInt(Strings.Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) >= 21 Then
                        .Item("sp_ftfg") = CLN__STD.NTSCStr(dtb1.Rows(ix)("xx_ftfig"))
                    End If

                End With

                ds.Tables("SPRIGHE").AcceptChanges()

            Next ix

            ' True is the only value returned. Every failure leaves through the Catch instead.
            Return True

        Catch objExcp As Exception
            ' The method name and the SQL text are passed to GestError, and the error goes back to
            ' the caller as an NTSException.
            Throw New NTSException(CLN__STD.GestError(objExcp, Me, "EstraiDatiFR" & vbCrLf & strCommand, oApp.InfoError, "", False))
        Finally
            dtb1.Clear()
            dtb1.Dispose()
            dtbAnag.Clear()
            dtbAnag.Dispose()

        End Try

    End Function

End Class
