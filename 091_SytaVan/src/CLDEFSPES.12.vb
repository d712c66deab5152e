' Turns rows picked by a caller-supplied extraction query into "DF" rows of the SPRIGHE table in a
' caller-owned DataSet. EstraiDatiDF first narrows the query with fixed filters. It then skips
' rows whose partita has a scaden entry with payment type B or V, and merges consecutive kept rows
' that share registration keys. Each new row gets its identifiers from the movement description,
' the account data or ANASTO data, and at the end DF rows below a threshold are dropped. lProgr
' and the DataSet are passed by reference, so successive calls keep one numbering and one table.
' EstraiDatiFN only forwards to another overload.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region " VARIABILI GENERALI "
#End Region

#Region " IMPLEMENTAZIONE PROPRIETA DI CLASSE PER IMPOSTARE E RICEVERE UNA PROPRIETA' VERSO CLASSI PADRI "
#End Region

#Region " COSTRUTTORE E DISTRUTTORE "
#End Region

#Region " FUNZIONI PRIVATE "
#End Region

    ''' <summary>
    ''' Returns True on success and raises NTSException on any failure. New rows are numbered from
    ''' lProgr + 1, and lProgr is left at the last number used.
    ''' </summary>
    Public Overridable Function EstraiDatiDF( _
                                                ByVal strDitta As String, _
                                                ByVal lIdelab As Integer, _
                                                ByVal strQueryEstrazione As String, _
                                                ByVal bConsentiPIeCFNulli As Boolean, _
                                                ByVal bModuloANG As Boolean, _
                                                ByVal bAggiornaDaANASTO As Boolean, _
                                                ByVal dSogliaMinima As Decimal, _
                                                ByVal nUsa As Integer, _
                                                ByVal strPartitaIvaAzienda As String, _
                                                ByVal strCodiceFiscaleAzienda As String, _
                                                ByRef lProgr As Integer, _
                                                ByRef ds As System.Data.DataSet _
                                            ) As Boolean
        ' Set when the identifier comes from a "CF: " description; such rows skip the ANASTO
        ' lookup.
        Dim bVendita As Boolean
        Dim dtE As New DataTable
        Dim i As Integer
        Dim rdTemp As DataRow
        Dim strAppoggioQuery As String = ""

        Dim dtScaden As New DataTable
        Dim strSelect As String = ""
        Dim bDatiVariati As Boolean
        ' Index in dtE of the last row that was not skipped. It stays at -1 until one is kept, so
        ' the first kept row always opens a new SPRIGHE row.
        Dim nUltimaRiga As Integer = -1

        Try

            ' Base filter: subject type N or L, document IVA type 4, no country code 'S', no
            ' 'EORI' code and register type 'C'. It is appended with AND to the caller's query.
            strSelect = " AND an_tpsogiva IN ('N', 'L') AND tb_tdociva = 4 AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND mi_tregiva = 'C'"
            ' nUsa 0 also excludes IVA types 4 and 8, nUsa 1 excludes estrdat2 '6'. Any other
            ' value adds no extra filter.
            Select Case nUsa
                Case 0
                    ' se utilizzo hotel escludo le partite senza iva dal registro delle plafond
                    ' dal 2021 comprendo i beni usati
                    strSelect &= " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1
                    strSelect &= " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The first two characters of the database release decide the form. A release starting
            ' "20" gets the filter appended once; from "21" on, the query must contain " UNION "
            ' and the filter goes on both halves.
            If Not (NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21) Then
                strAppoggioQuery = strQueryEstrazione & strSelect
            Else
                ' If " UNION " starts at position p, Mid(1, p - 1) is the text before it and Mid(p
                ' + 7) is the text after it, because " UNION " is 7 characters long. Only the
                ' first occurrence is split.
                strAppoggioQuery = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary) - 1) & strSelect & " UNION " & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary) + 7) & strSelect
            End If
            ' The order clause in strOrderBy comes after the filters, so in the UNION form it
            ' sorts the combined result.
            strAppoggioQuery &= strOrderBy
            dtE = OpenRecordset(strAppoggioQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            i = 0
            For i = 0 To dtE.Rows.Count - 1
                rdTemp = dtE.Rows(i)
                ' Looks for a due-date entry on the same account and partita (year, letter,
                ' number, integration) whose payment type is B or V. Finding one means the row is
                ' not extracted.
                strAppoggioQuery = "SELECT TOP 1 sc_conto FROM scaden" & _
                                        " INNER JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga" & _
                                        " WHERE codditt = " & CStrSQL(strDitta) & _
                                        " AND sc_conto = " & NTSCInt(rdTemp("mi_contocf")) & _
                                        " AND sc_annpar = " & NTSCInt(rdTemp("pn_annpar")) & _
                                        " AND sc_alfpar = " & CStrSQL(NTSCStr(rdTemp("pn_alfpar"))) & _
                                        " AND sc_numpar = " & NTSCInt(rdTemp("pn_numpar")) & _
                                        " AND sc_integr = " & CStrSQL(NTSCStr(rdTemp("pn_integr"))) & _
                                        " AND tb_tipincecr IN ('B', 'V')"
                ' Cleared so the variable can later point at a SPRIGHE row instead of the source
                ' row.
                rdTemp = Nothing

                dtScaden = OpenRecordset(strAppoggioQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' SE LA REGISTRAZIONE ERA SU UNA PARTITA COMMERCIALE NON DEVO FARE NULLA
                If dtScaden.Rows.Count > 0 Then
                    ' A skipped row leaves nUltimaRiga unchanged, so two matching rows with a
                    ' skipped row between them are still merged.
                    dtScaden.Clear()
                    dtScaden.Dispose()
                Else
                    dtScaden.Clear()
                    dtScaden.Dispose()
                    bDatiVariati = False
                    If nUltimaRiga >= 0 Then
                        ' A row is merged when its registration date, number and xx_ftfig all
                        ' match the previous extracted row that was not skipped. Its amounts are
                        ' then added to the last SPRIGHE row instead of opening a new one.
                        bDatiVariati = NTSCDate(dtE.Rows(nUltimaRiga).Item("mi_datreg")) = NTSCDate(dtE.Rows(i).Item("mi_datreg")) And _
                                       NTSCInt(dtE.Rows(nUltimaRiga).Item("mi_numreg")) = NTSCInt(dtE.Rows(i).Item("mi_numreg")) And _
                                       NTSCStr(dtE.Rows(nUltimaRiga).Item("xx_ftfig")) = NTSCStr(dtE.Rows(i).Item("xx_ftfig"))
                    End If
                    If bDatiVariati Then
                        ' Relies on the last SPRIGHE row being the one built for nUltimaRiga. Only
                        ' sp_imponibatt accumulates; for example 100 + 22, then 50 + 0, gives 172.
                        rdTemp = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        rdTemp.Item("sp_imponibatt") = NTSCDec(rdTemp.Item("sp_imponibatt")) + (NTSCDec(dtE.Rows(i).Item("mi_imponib")) + NTSCDec(dtE.Rows(i).Item("mi_importo")))
                        rdTemp = Nothing
                    Else

                        ' II) SE SONO QUI è PERCHE NON ESISTE UNA REGISTRAZIONE PRECEDENTE CON QUESTE CHIAVI

                        lProgr = lProgr + 1
                        ' creo un record
                        ds.Tables("SPRIGHE").Rows.Add()
                        ' The new row is read back as the last row of the table, and every field
                        ' below is written to it.
                        rdTemp = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        rdTemp.Item("codditt") = strDitta
                        rdTemp.Item("sp_progr") = lProgr
                        rdTemp.Item("sp_idelab") = lIdelab
                        rdTemp.Item("sp_quadro") = "DF"
                        rdTemp.Item("sp_tipmov") = NTSCStr(dtE.Rows(i).Item("mi_tregiva"))
                        ' A code outside 1 to 4 leaves sp_tipdoc at its column default.
                        Select Case NTSCStr(dtE.Rows(i).Item("tb_tdociva"))
                            Case "1"
                                rdTemp.Item("sp_tipdoc") = "F"
                            Case "2"
                                rdTemp.Item("sp_tipdoc") = "N"
                            Case "3"
                                rdTemp.Item("sp_tipdoc") = "D"
                            Case "4"
                                rdTemp.Item("sp_tipdoc") = "C"
                        End Select
                        rdTemp.Item("sp_idenCF") = NTSCStr(dtE.Rows(i).Item("an_conto"))
                        rdTemp.Item("sp_tipoconto") = NTSCStr(dtE.Rows(i).Item("an_tipo"))
                        rdTemp.Item("sp_conto") = NTSCInt(dtE.Rows(i).Item("an_conto"))
                        ' Starts as "S". Each later check overwrites it, so the last check run
                        ' wins: an invalid partita IVA followed by a valid codice fiscale ends as
                        ' "S".
                        rdTemp.Item("sp_picfok") = "S"
                        bVendita = False
                        ' A description beginning "CF: " in any case supplies the codice fiscale.
                        ' The trimmed text from character 5 is used, so "CF: ABC" gives "ABC", and
                        ' it is checked with CheckCfpi type 3.
                        If Left(NTSCStr(dtE.Rows(i).Item("pn_descr")).ToUpper, 4) = "CF: " Then
                            rdTemp.Item("sp_idenCF") = Mid(NTSCStr(dtE.Rows(i).Item("pn_descr")).Trim, 5)
                            rdTemp.Item("sp_codfis") = Mid(NTSCStr(dtE.Rows(i).Item("pn_descr")).Trim, 5)
                            If oApp.CheckCfpi(3, Mid(NTSCStr(dtE.Rows(i).Item("pn_descr")).Trim, 5)) = False Then
                                rdTemp.Item("sp_picfok") = "N"
                            Else
                                rdTemp.Item("sp_picfok") = "S"
                            End If
                            bVendita = True
                        Else
                            ' A partita IVA that is blank or exactly "0" is not copied, and the
                            ' row keeps "S" unless the codice fiscale check fails.
                            If NTSCStr(dtE.Rows(i).Item("an_pariva")).Trim <> "" And NTSCStr(dtE.Rows(i).Item("an_pariva")) <> "0" Then
                                rdTemp.Item("sp_pariva") = NTSCStr(dtE.Rows(i).Item("an_pariva"))
                                If oApp.CheckCfpi(2, NTSCStr(dtE.Rows(i).Item("an_pariva"))) = False Then
                                    rdTemp.Item("sp_picfok") = "N"
                                Else
                                    rdTemp.Item("sp_picfok") = "S"
                                End If
                            End If
                            If NTSCStr(dtE.Rows(i).Item("an_codfis")).Trim <> "" Then
                                rdTemp.Item("sp_codfis") = NTSCStr(dtE.Rows(i).Item("an_codfis"))
                                If oApp.CheckCfpi(3, NTSCStr(dtE.Rows(i).Item("an_codfis"))) = False Then
                                    rdTemp.Item("sp_picfok") = "N"
                                Else
                                    rdTemp.Item("sp_picfok") = "S"
                                End If
                            End If
                        End If

                        ' ANASTO data is used only when both flags are set and the identifier did
                        ' not come from the description. dtScaden is reused to receive the ANASTO
                        ' row read at the registration date.
                        If bModuloANG And bAggiornaDaANASTO And bVendita = False Then
                            If RitornaDatiDaANASTO(strDitta, NTSCInt(dtE.Rows(i).Item("an_codanag")), NTSCStr(dtE.Rows(i).Item("mi_datreg")), dtScaden) Then
                                ' The ANASTO partita IVA replaces the account one and is validated
                                ' even when it is blank.
                                rdTemp.Item("sp_pariva") = NTSCStr(dtScaden.Rows(0).Item("as_pariva"))
                                If oApp.CheckCfpi(2, NTSCStr(dtScaden.Rows(0).Item("as_pariva"))) = False Then
                                    rdTemp.Item("sp_picfok") = "N"
                                Else
                                    rdTemp.Item("sp_picfok") = "S"
                                End If
                                ' Only a non-blank, non-"0" partita IVA becomes the identifier
                                ' sp_idenCF; otherwise the account identifier set earlier remains.
                                If NTSCStr(dtScaden.Rows(0).Item("as_pariva")).Trim <> "" And NTSCStr(dtScaden.Rows(0).Item("as_pariva")) <> "0" Then
                                    ' NELL'ESTRAZIONE DEL FILE UFFICIALE NON DEVO PIU UTILIZZARE DA ANASTO L'IDENTIFICATIVO DELLO STATO ESTERO, MA ESTRARRO'
                                    ' LE PARTITE IVA PER COMUNITARI EXTRACOMU E ESTERI ALLO STESSO MODO DELLA GENERAZIONE DELL'ESPORTAZIONE
                                    If bVendita = False Then
                                        rdTemp.Item("sp_idenCF") = NTSCStr(dtScaden.Rows(0).Item("as_pariva"))
                                    Else
                                        If NTSCStr(dtScaden.Rows(0).Item("as_codfis")).Trim <> "" Then
                                            rdTemp.Item("sp_idenCF") = NTSCStr(dtScaden.Rows(0).Item("as_codfis"))
                                            If oApp.CheckCfpi(3, NTSCStr(dtScaden.Rows(0).Item("as_codfis"))) = False Then
                                                rdTemp.Item("sp_picfok") = "N"
                                            Else
                                                rdTemp.Item("sp_picfok") = "S"
                                            End If
                                        Else
                                            If bConsentiPIeCFNulli Then
                                                rdTemp.Item("sp_idenCF") = NTSCStr(dtScaden.Rows(0).Item("as_descr1"))
                                                If NTSCStr(dtScaden.Rows(0).Item("as_tpsogiva")) = "N" Then
                                                    rdTemp.Item("sp_picfok") = "N"
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                If NTSCStr(dtScaden.Rows(0).Item("as_codfis")).Trim <> "" Then
                                    rdTemp.Item("sp_codfis") = NTSCStr(dtScaden.Rows(0).Item("as_codfis"))
                                End If
                            End If
                            ' Released right after use, so the same table can receive the next
                            ' scaden lookup.
                            dtScaden.Clear()
                            dtScaden.Dispose()
                        End If
                        rdTemp.Item("sp_statestnasc") = 0
                        rdTemp.Item("sp_statest") = 0
                        ' A blank document date leaves sp_datdoc at its column default, while
                        ' sp_datreg is always written from mi_datreg3.
                        If NTSCStr(dtE.Rows(i).Item("mi_datdoc")).Trim <> "" Then
                            rdTemp.Item("sp_datdoc") = NTSCStr(dtE.Rows(i).Item("mi_datdoc"))
                        End If
                        rdTemp.Item("sp_datreg") = NTSCStr(dtE.Rows(i).Item("mi_datreg3"))
                        ' When tb_tipreg2 is anything other than a single space, the partita
                        ' letter and number stand in for the document letter and number.
                        If NTSCStr(dtE.Rows(i).Item("tb_tipreg2")) <> " " Then
                            rdTemp.Item("sp_alfdoc") = NTSCStr(dtE.Rows(i).Item("mi_alfpar"))
                            rdTemp.Item("sp_numdoc") = NTSCInt(dtE.Rows(i).Item("mi_numpar"))
                        Else
                            rdTemp.Item("sp_alfdoc") = NTSCStr(dtE.Rows(i).Item("mi_alfdoc"))
                            rdTemp.Item("sp_numdoc") = NTSCInt(dtE.Rows(i).Item("mi_numdoc"))
                        End If
                        ' Flags M and S map to a blank sp_nolleas; every other flag value is
                        ' copied unchanged.
                        Select Case NTSCStr(dtE.Rows(i).Item("mi_flcee"))
                            Case "M", "S"
                                rdTemp.Item("sp_nolleas") = " "
                            Case Else
                                rdTemp.Item("sp_nolleas") = NTSCStr(dtE.Rows(i).Item("mi_flcee"))
                        End Select
                        rdTemp.Item("sp_ivanonesp") = "N"
                        rdTemp.Item("sp_revcharge") = "N"
                        ' Reverse charge is marked by the same "CF: " description prefix that set
                        ' bVendita.
                        If Left(NTSCStr(dtE.Rows(i).Item("pn_descr")).ToUpper, 4) = "CF: " Then
                            rdTemp.Item("sp_revcharge") = "S"
                        End If
                        rdTemp.Item("sp_autfatt") = "N"

                        '1)      CONFRONTO CON PARTITA IVA AZIENDA
                        If (NTSCStr(rdTemp.Item("sp_pariva")) = strPartitaIvaAzienda And strPartitaIvaAzienda.Trim <> "") Or (NTSCStr(rdTemp.Item("sp_codfis")) = strCodiceFiscaleAzienda And strCodiceFiscaleAzienda.Trim <> "") Then
                            ' Only a non-blank company partita IVA or codice fiscale can match, so
                            ' a row with both identifiers blank is never marked as self-invoiced.
                            rdTemp.Item("sp_autfatt") = "S"
                        End If
                        ' The first merged amount is taxable plus tax. Every other amount column
                        ' starts at zero, and merging never changes them.
                        rdTemp.Item("sp_imponibatt") = NTSCDec(dtE.Rows(i).Item("mi_imponib")) + NTSCDec(dtE.Rows(i).Item("mi_importo"))
                        rdTemp.Item("sp_impostaatt") = 0
                        rdTemp.Item("sp_ivanonespatt") = 0
                        rdTemp.Item("sp_impserv") = 0
                        rdTemp.Item("sp_imponibvaratt") = 0
                        rdTemp.Item("sp_impvaratt") = 0
                        rdTemp.Item("sp_imponibpass") = 0
                        rdTemp.Item("sp_impostapass") = 0
                        rdTemp.Item("sp_ivanonesppass") = 0
                        rdTemp.Item("sp_imponibvarpass") = 0
                        rdTemp.Item("sp_impvarpass") = 0
                        rdTemp.Item("sp_tipopbl") = " "
                        ' Stores the registration date and number that also serve as merge keys,
                        ' so the row can be traced back to its registration.
                        rdTemp.Item("sp_datregpn") = NTSCStr(dtE.Rows(i).Item("mi_datreg"))
                        rdTemp.Item("sp_numregpn") = NTSCInt(dtE.Rows(i).Item("mi_numreg"))

                        'PER IL MOMENTO DISABILITO L'ESTRAZIONE DEGLI ALTRI MOVIMENTI MANUALI----------

                        rdTemp.Item("sp_insmanuale") = "N"
                        rdTemp.Item("sp_opattiveman") = 0
                        rdTemp.Item("sp_oppassiveman") = 0
                        '-------------------------------------------------------------------------------
                        rdTemp.Item("sp_riepilogativo") = "N"
                        rdTemp.Item("xx_darave") = NTSCStr(dtE.Rows(i).Item("mi_darave"))

                        ' sp_ftfg is filled only from release 21, the same release that uses the
                        ' UNION form.
                        If NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                            rdTemp.Item("sp_ftfg") = NTSCStr(dtE.Rows(i).Item("xx_ftfig"))
                        End If
                        rdTemp = Nothing
                    End If
                    ' Accepting each row marks it unchanged, so the threshold pass below can mark
                    ' it deleted and have it removed.
                    ds.Tables("SPRIGHE").AcceptChanges()
                    ' Updated only for kept rows, after a merge or a new row.
                    nUltimaRiga = i
                End If
            Next
            ' The pass runs over every DF row in the table, including rows added by earlier calls.
            ' Going backwards keeps indexes valid as rows are deleted.
            For i = ds.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1
                rdTemp = ds.Tables("SPRIGHE").Rows(i)
                ' The absolute value is compared, so with a threshold of 100 both -80 and 80 are
                ' deleted while 150 and -150 stay. A threshold of zero deletes nothing.
                If NTSCStr(rdTemp.Item("sp_quadro")) = "DF" And Math.Abs(NTSCDec(rdTemp("sp_imponibatt"))) < dSogliaMinima Then
                    rdTemp.Delete()
                End If
                rdTemp = Nothing
            Next
            ' Removes the rows marked deleted above from the table.
            ds.Tables("SPRIGHE").AcceptChanges()
            Return True
        Catch objEx As Exception
            ' The message carries the text of the last query built, which may be the main
            ' extraction or the scaden lookup that failed.
            Throw New NTSException(GestError(objEx, Me, "EstraiDatiDF" & vbCrLf & strAppoggioQuery, oApp.InfoError, "", False))
        Finally
            ' Runs on success and on failure, releasing both work tables.
            dtE.Clear()
            dtE.Dispose()
            dtScaden.Clear()
            dtScaden.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Takes the same inputs as EstraiDatiDF except for the ANG and ANASTO flags and the company
    ''' identifiers.
    ''' </summary>
    Public Overridable Function EstraiDatiFN( _
                                                ByVal strDitta As String, _
                                                ByVal lIdelab As Integer, _
                                                ByVal strQueryEstrazione As String, _
                                                ByVal bConsentiPIeCFNulli As Boolean, _
                                                ByVal nUsa As Integer, _
                                                ByVal dSogliaMinima As Decimal, _
                                                ByRef lProgr As Integer, _
                                                ByRef ds As System.Data.DataSet _
                                            ) As Boolean
        Try
            ' Passes every argument on to the EstraiDatiFN overload with an extra Boolean, setting
            ' it to True. Errors from it are wrapped again with this class as source.
            Return EstraiDatiFN(strDitta, lIdelab, strQueryEstrazione, bConsentiPIeCFNulli, nUsa, dSogliaMinima, lProgr, ds, True)
        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
