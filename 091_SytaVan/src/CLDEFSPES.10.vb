' Runs a caller-supplied extraction query over sales VAT movements and copies each result row into
' the "SPRIGHE" table of a caller-owned DataSet, tagged with quadro "NE". A fixed filter narrows
' the query, and the nUsa argument can add one more condition; that filter is attached to both
' halves of the query when the database release is 21 or higher. Result rows that share
' registration date, registration number and xx_ftfig are folded into one output row by adding up
' their amounts. The ByRef lProgr keeps the progressive numbering going from one call to the next.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__BASE
Imports System.Collections.Generic

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region " Metodi Dichiarati "

    ''' <summary>
    ''' Returns True when it finishes and otherwise throws an NTSException, so callers never get
    ''' False. ds must already hold a "SPRIGHE" table with every sp_ column written below, and
    ''' lProgr must hold the last progressive used. On return, lProgr is the last number given out.
    ''' </summary>
    Public Overridable Function EstraiDatiNE(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal nUsa As Integer, ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Dim dtbTemp As New DataTable
        Dim dtbTempANASTO As New DataTable
        Dim strFilter As String = ""
        Dim nRecord As Integer

        Try


            ' Limits rows to sales registrations (mi_tregiva 'V') with a blank tb_tipreg2 and
            ' document types '2' or '3', and drops subjects whose type is not 'N' or 'L', nations
            ' coded 'S' and 'EORI' codes.
            strFilter = " AND an_tpsogiva IN ('N', 'L') AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') " & _
                        "AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND (mi_tregiva = 'V' AND tabcauc.tb_tipreg2 = ' ') " & _
                        "AND tabcauc.tb_tdociva IN ('2', '3')"
            ' Only nUsa 0 or 1 adds a condition; any other value leaves the base filter alone.
            Select Case nUsa
                Case 0
                    strFilter = strFilter & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1
                    strFilter = strFilter & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The first two characters of the release become an integer, so "21..." gives 21 and
            ' the query is taken to be two SELECTs joined by " UNION ".
            If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                strSQL = strQueryEstrazione & strFilter
            Else
                ' Splits at the first " UNION " and adds the filter to each SELECT. The +7 skips
                ' the seven characters of " UNION " itself. If " UNION " is missing, InStr returns
                ' 0, Mid gets a length of -1 and throws, which the Catch block reports.
                strSQL = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & _
                            strFilter & " UNION " & _
                            Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & _
                            strFilter
            End If
            ' strOrderBy has to sort rows so that rows of the same document sit next to each
            ' other, because the merge below only compares each row with the one just before it.
            strSQL = strSQL & strOrderBy

            ' Reads from the company database (DBAZI); the result is disposed in the Finally
            ' block.
            dtbTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            With dtbTemp
                For nRecord = 0 To .Rows.Count - 1
                    ' Row 0 always starts a new output row. Any later row with the same date,
                    ' number and xx_ftfig as the row before it is added into the last SPRIGHE row
                    ' instead of starting one.
                    If nRecord > 0 Then
                        'PER GESTIRE DOCUMENTI SUDDIVISI TRA PIU RIGHE DI SCADENZA (TENUTO ANCHE
                        'IN CONTO IL FT/FG)
                        If NTSCDate(.Rows(nRecord - 1).Item("mi_datreg")) = NTSCDate(.Rows(nRecord).Item("mi_datreg")) And _
                            NTSCInt(.Rows(nRecord - 1).Item("mi_numreg")) = NTSCInt(.Rows(nRecord).Item("mi_numreg")) And _
                            NTSCStr(.Rows(nRecord - 1).Item("xx_ftfig")) = NTSCStr(.Rows(nRecord).Item("xx_ftfig")) Then
                            ' The last row of SPRIGHE is the one made for the first row of the
                            ' group, even after several merges; for example, amounts 100 and 50
                            ' spread over two due-date rows end up as one row with 150.
                            With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                                .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(dtbTemp.Rows(nRecord).Item("mi_imponib"))
                                .Item("sp_impostaatt") = NTSCDec(.Item("sp_impostaatt")) + NTSCDec(dtbTemp.Rows(nRecord).Item("mi_importo"))
                            End With
                            ' Commits the changed totals so the row's RowState goes back to
                            ' Unchanged, the same as for newly added rows.
                            ds.Tables("SPRIGHE").AcceptChanges()
                            Continue For
                        End If
                    End If

                    ' The progressive grows only for new output rows, never for merged ones, so
                    ' the numbers stay in sequence with no gaps.
                    lProgr = lProgr + 1
                    'AGGIUNTA RIGA PROGRESSIVO
                    ds.Tables("SPRIGHE").Rows.Add()
                    'RIFERIMENTI
                    With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("sp_progr") = lProgr
                        .Item("sp_idelab") = lIdelab
                        .Item("sp_quadro") = "NE"
                        'TIPO OPERAZIONE
                        .Item("sp_tipmov") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_tregiva"))
                        'TIPO DOCUMENTO
                        Select Case NTSCStr(dtbTemp.Rows(nRecord).Item("tb_tdociva"))
                            Case "1"    'F
                                .Item("sp_tipdoc") = "F"
                            Case "2"    'N
                                .Item("sp_tipdoc") = "N"
                            Case "3"    'D
                                .Item("sp_tipdoc") = "D"
                            Case "4"    'C
                                .Item("sp_tipdoc") = "C"
                        End Select
                        'CONTROLLO PARTITE IVA E CODICI FISCALI
                        .Item("sp_idenCF") = NTSCStr(dtbTemp.Rows(nRecord).Item("an_conto"))
                        .Item("sp_tipoconto") = NTSCStr(dtbTemp.Rows(nRecord).Item("an_tipo"))
                        .Item("sp_conto") = NTSCInt(dtbTemp.Rows(nRecord).Item("an_conto"))

                        'CONTROLLO INIZIALE DI PARTITA IVA E CODICE FISCALE
                        .Item("sp_picfok") = "S"

                        ' A blank or "0" VAT number is not stored and not checked, so sp_picfok
                        ' stays "S" in that case.
                        If NTSCStr(dtbTemp.Rows(nRecord).Item("an_pariva")).Trim <> "" And NTSCStr(dtbTemp.Rows(nRecord).Item("an_pariva")).Trim <> "0" Then
                            .Item("sp_pariva") = NTSCStr(dtbTemp.Rows(nRecord).Item("an_pariva"))
                            ' CheckCfpi with 2 checks the VAT number and with 3 the tax code. The
                            ' check that runs last sets sp_picfok, so a valid tax code after a bad
                            ' VAT number leaves "S".
                            If Not oApp.CheckCfpi(2, NTSCStr(dtbTemp.Rows(nRecord).Item("an_pariva"))) Then
                                .Item("sp_picfok") = "N"
                            Else
                                .Item("sp_picfok") = "S"
                            End If
                        End If

                        If NTSCStr(dtbTemp.Rows(nRecord).Item("an_codfis")).Trim <> "" Then
                            .Item("sp_codfis") = NTSCStr(dtbTemp.Rows(nRecord).Item("an_codfis"))
                            If Not oApp.CheckCfpi(3, NTSCStr(dtbTemp.Rows(nRecord).Item("an_codfis"))) Then
                                .Item("sp_picfok") = "N"
                            Else
                                .Item("sp_picfok") = "S"
                            End If
                        End If

                        ' Both flags are needed before ANASTO data, looked up by anagraphic code
                        ' and registration date, replaces the values read from the main query.
                        If bModuloANG And bAggiornaDaANASTO Then
                            If RitornaDatiDaANASTO(strDitta, NTSCInt(dtbTemp.Rows(nRecord).Item("an_codanag")), NTSCStr(dtbTemp.Rows(nRecord).Item("mi_datreg")), dtbTempANASTO) Then
                                ' When ANASTO returns a row, its VAT number always replaces the
                                ' stored one and is checked even if it is blank, while its tax
                                ' code is used only if it is not blank.
                                .Item("sp_pariva") = NTSCStr(dtbTempANASTO.Rows(0).Item("as_pariva"))
                                If Not oApp.CheckCfpi(2, NTSCStr(dtbTempANASTO.Rows(0).Item("as_pariva"))) Then
                                    .Item("sp_picfok") = "N"
                                Else
                                    .Item("sp_picfok") = "S"
                                End If

                                If NTSCStr(dtbTempANASTO.Rows(0).Item("as_codfis")).Trim <> "" Then
                                    .Item("sp_codfis") = NTSCStr(dtbTempANASTO.Rows(0).Item("as_codfis"))
                                    If Not oApp.CheckCfpi(3, NTSCStr(dtbTempANASTO.Rows(0).Item("as_codfis"))) Then
                                        .Item("sp_picfok") = "N"
                                    Else
                                        .Item("sp_picfok") = "S"
                                    End If
                                End If
                            End If
                            ' Empties the ANASTO table after each lookup so the next row finds no
                            ' leftover data; the Finally block clears it again.
                            dtbTempANASTO.Clear()
                            dtbTempANASTO.Dispose()
                        End If
                        'STATO ESTERO DI NASCITA E DI RESIDENZA
                        .Item("sp_statestnasc") = 0
                        .Item("sp_statest") = 0
                        ' A blank document date leaves sp_datdoc at the column's default value.
                        If NTSCStr(dtbTemp.Rows(nRecord).Item("mi_datdoc")).Trim <> "" Then
                            .Item("sp_datdoc") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_datdoc"))
                        End If
                        .Item("sp_datreg") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_datreg3"))
                        ' The filter requires tb_tipreg2 = ' ', so the document number and series
                        ' come from mi_alfdoc/mi_numdoc and not from the partita fields.
                        If NTSCStr(dtbTemp.Rows(nRecord).Item("tb_tipreg2")) <> " " Then
                            .Item("sp_alfdoc") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_alfpar"))
                            .Item("sp_numdoc") = NTSCInt(dtbTemp.Rows(nRecord).Item("mi_numpar"))
                        Else
                            .Item("sp_alfdoc") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_alfdoc"))
                            .Item("sp_numdoc") = NTSCInt(dtbTemp.Rows(nRecord).Item("mi_numdoc"))
                        End If
                        'NA PER AIC
                        Select Case NTSCStr(dtbTemp.Rows(nRecord).Item("mi_flcee"))
                            ' Flags "M" and "S" become a blank in sp_nolleas; every other value is
                            ' copied unchanged.
                            Case "M", "S"
                                .Item("sp_nolleas") = " "
                            Case Else
                                .Item("sp_nolleas") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_flcee"))
                        End Select
                        .Item("sp_ivanonesp") = "N"
                        .Item("sp_revcharge") = "N"
                        'DOCUMENTO AUTOFATTURE
                        .Item("sp_autfatt") = "N"
                        ' VB evaluates And before Or, so the row is marked "S" when the VAT number
                        ' matches a non-blank company VAT number, or when the tax code matches a
                        ' non-blank company tax code.
                        If NTSCStr(.Item("sp_pariva")) = strPartitaIvaAzienda And strPartitaIvaAzienda.Trim <> "" Or _
                            NTSCStr(.Item("sp_codfis")) = strCodiceFiscaleAzienda And strCodiceFiscaleAzienda.Trim <> "" Then _
                            .Item("sp_autfatt") = "S"
                        'IMPONIBILE ED IMPOSTA ATTIVA
                        .Item("sp_imponibatt") = NTSCDec(dtbTemp.Rows(nRecord).Item("mi_imponib"))
                        .Item("sp_impostaatt") = NTSCDec(dtbTemp.Rows(nRecord).Item("mi_importo"))
                        .Item("sp_ivanonespatt") = 0
                        'IMPORTI SERVIZI ACQUISTATI DA PRIVATO COMUNITARIO
                        .Item("sp_impserv") = 0 '---------------------------------
                        'IMPORTI RELATIVI A VARIAZIONI ATTIVE
                        .Item("sp_imponibvaratt") = 0
                        .Item("sp_impvaratt") = 0
                        '---------------------------------------------------------
                        'IMPONIBILI E IMPOSTE PASSIVI GRAVATI DI IVA  NON ESPOSTA
                        .Item("sp_imponibpass") = 0
                        .Item("sp_impostapass") = 0
                        .Item("sp_ivanonesppass") = 0
                        'IMPORTI RELATIVI A VARIAZIONI  PASSIVE
                        .Item("sp_imponibvarpass") = 0
                        .Item("sp_impvarpass") = 0
                        '---------------------------------------------------------
                        'TIPO OPERAZIONI BLACK-LIST
                        .Item("sp_tipopbl") = " " 'non contemplato per rif. auto.
                        'DATA E NUMERO REGISTRAZIONE
                        .Item("sp_datregpn") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_datreg"))
                        .Item("sp_numregpn") = NTSCInt(dtbTemp.Rows(nRecord).Item("mi_numreg"))
                        'INSERIMENTO MANUALE DI OPERAZIONI AGGIUNTIVE E DI SOSPENSIONE D'IMPOSTA
                        .Item("sp_insmanuale") = "N" 'non contemplato per rif. auto.
                        .Item("sp_opattiveman") = 0  '--------------------------
                        .Item("sp_oppassiveman") = 0 '--------------------------
                        'RIEPILOGATIVO
                        .Item("sp_riepilogativo") = "N" 'non contemplato per rif. auto.
                        'DARAVE
                        .Item("xx_darave") = NTSCStr(dtbTemp.Rows(nRecord).Item("mi_darave"))
                        ' FT/FG
                        If NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                            ' sp_ftfg is filled only on release 21 or later, the same point at
                            ' which the UNION query is split.
                            .Item("sp_ftfg") = NTSCStr(dtbTemp.Rows(nRecord).Item("xx_ftfig"))
                        End If
                    End With
                    ' Committing each new row leaves it Unchanged rather than Added.
                    ds.Tables("SPRIGHE").AcceptChanges()
                Next
            End With

            EstraiDatiNE = True
        Catch ex As Exception
            ' Adds the SQL text that was run to the error details before throwing again, so a
            ' failed query can be seen in the report.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiNE" & vbCrLf & strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on success and on error, releasing both work tables.
            dtbTemp.Clear()
            dtbTemp.Dispose()
            dtbTempANASTO.Clear()
            dtbTempANASTO.Dispose()
        End Try
    End Function

#End Region

End Class
