' Adds rows to the SPRIGHE table of the caller's dataset from one query run against the ledger.
' Before running the query it appends filters for the given month and for the nUsa mode, and for
' database releases 21 and later it splits the caller's query at " UNION " so that each half gets
' its own filter. Consecutive result rows for the same registration are merged into one SPRIGHE
' row. The running counter lProgr is passed by reference, so numbering continues across calls that
' share it.
Option Strict Off
Option Explicit On

Imports System.Data.Common

Partial Public Class CLDEFSPES
    Inherits CLD__BASE


    Public Overridable Function EstraiDatiSE_1(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal nMese As Integer, ByVal nUsa As Integer, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        Dim strSql As String = ""
        Dim rsRigheFat As New DataTable
        Dim rsRighePag As New DataTable
        Dim StrWhereEnasarco As String = ""


        Try
            ' The base filter checks the month of mi_datreg3; in the release 21+ branch only the
            ' part before " UNION " gets this filter, and the part after it checks the month of
            ' mi_datreg instead.
            StrWhereEnasarco = " AND an_tpsogiva = 'R' AND tabciva.tb_tipiva NOT IN (4, 8) AND MONTH(mi_datreg3) = " & nMese & " AND mi_tregiva = 'A' AND mi_flrsm2 = 'A' AND tb_tdociva = '1'"
            ' Any nUsa value other than 0 or 1 adds no extra condition.
            Select Case nUsa
                Case 0 'Si controllano le righe con aliquota 4% o 8%
                    StrWhereEnasarco = StrWhereEnasarco & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1 'Si controllano le righe escluse dalla liquidazione con PD
                    StrWhereEnasarco = StrWhereEnasarco & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The release number is read from the first two characters of the release string, so a
            ' release of 21 or above takes the UNION-splitting branch.
            If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                strSql = strQueryEstrazione & StrWhereEnasarco
            Else
                ' For this branch the query must contain " UNION ". For example, with "SELECT x
                ' UNION SELECT y" InStr returns 9, so Mid(...,1,8) gives "SELECT x" and
                ' Mid(...,16) gives "SELECT y", because the separator is 7 characters long.
                strSql = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & _
                StrWhereEnasarco & _
                " UNION " & _
                Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & _
                " AND an_tpsogiva = 'R' AND tabciva.tb_tipiva NOT IN (4, 8) AND MONTH(mi_datreg) = " & nMese & " AND mi_tregiva = 'A' AND mi_flrsm2 = 'A' AND tb_tdociva = '1'"
                Select Case nUsa
                    Case 0 'Si controllano le righe con aliquota 4% o 8%
                        strSql = strSql & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                    Case 1 'Si controllano le righe escluse dalla liquidazione con PD
                        strSql = strSql & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
                End Select
            End If

            ' The merge below relies on strOrderBy keeping rows with the same registration next to
            ' each other; otherwise they turn into separate SPRIGHE rows.
            strSql = strSql & strOrderBy

            rsRigheFat = OpenRecordset(strSql)
            Dim bOk As Boolean
            Dim nUltRigo As Integer

            For nUltRigo = 0 To rsRigheFat.Rows.Count - 1
                If nUltRigo > 0 Then
                    ' A row is a continuation when its registration date, registration number and
                    ' xx_ftfig all match the previous query row. The first row is never a
                    ' continuation, even if SPRIGHE already holds rows.
                    bOk = NTSCDate(rsRigheFat.Rows(nUltRigo - 1).Item("mi_datreg")) = NTSCDate(rsRigheFat.Rows(nUltRigo).Item("mi_datreg")) And NTSCInt(rsRigheFat.Rows(nUltRigo - 1).Item("mi_numreg")) = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("mi_numreg")) And NTSCStr(rsRigheFat.Rows(nUltRigo - 1).Item("xx_ftfig")) = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("xx_ftfig"))
                Else
                    bOk = False
                End If
                If bOk = True Then
                    ' A continuation adds into the last SPRIGHE row. For example, two lines of one
                    ' registration with taxable amounts 100 and 50 give one row with sp_imponibatt
                    ' 150.
                    With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        .Item("sp_imponibatt") = (NTSCDec(.Item("sp_imponibatt")) + NTSCDec(rsRigheFat.Rows(nUltRigo).Item("mi_imponib")))
                        .Item("sp_impostaatt") = (NTSCDec(.Item("sp_impostaatt")) + NTSCDec(rsRigheFat.Rows(nUltRigo).Item("mi_importo")))
                    End With
                Else
                    ' lProgr is incremented before use, so the new row gets the caller's value
                    ' plus one, and the caller gets back the last number used.
                    lProgr = lProgr + 1
                    With ds.Tables("SPRIGHE")
                        .Rows.Add()
                        With .Rows(.Rows.Count - 1)
                            .Item("codditt") = strDitta
                            .Item("sp_progr") = lProgr
                            .Item("sp_idelab") = lIdelab
                            .Item("sp_quadro") = "SE"
                            .Item("sp_tipmov") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_tregiva"))
                            ' Because the filter keeps only tb_tdociva = '1', only the "F" case is
                            ' reached here; any unmatched value leaves sp_tipdoc unset.
                            Select Case NTSCStr(rsRigheFat.Rows(nUltRigo).Item("tb_tdociva"))
                                Case "1"
                                    .Item("sp_tipdoc") = "F"
                                Case "2"
                                    .Item("sp_tipdoc") = "N"
                                Case "3"
                                    .Item("sp_tipdoc") = "D"
                                Case "4"
                                    .Item("sp_tipdoc") = "C"
                            End Select
                            .Item("sp_idenCF") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_conto"))
                            .Item("sp_tipoconto") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_tipo"))
                            .Item("sp_conto") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("an_conto"))
                            .Item("sp_picfok") = "S"
                            .Item("sp_statestnasc") = 0
                            .Item("sp_statest") = 0
                            ' Values other than "F" and "G" fill neither the name fields nor the
                            ' company fields.
                            Select Case NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_persfg"))
                                Case "F"
                                    .Item("sp_cognome") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_cognome"))
                                    .Item("sp_nome") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_nome"))
                                    If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_datnasc")).Trim <> "" Then .Item("sp_datanasc") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_datnasc"))
                                    .Item("sp_comuest") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_citnasc"))
                                    .Item("sp_provest") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_pronasc"))
                                    ' sp_statestnasc and sp_statest stay 0 unless tb_cod770 is
                                    ' non-empty.
                                    If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("tb_cod770")) <> "" Then .Item("sp_statestnasc") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("tb_cod770"))
                                Case "G"
                                    .Item("sp_ragsoc") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_descr1"))
                                    .Item("sp_cittest") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_citta"))
                                    If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("tb_cod770")) <> "" Then .Item("sp_statest") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("tb_cod770"))
                                    ' Below release 21 the address is cut to its first 50
                                    ' characters; from release 21 on it is copied whole.
                                    If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                                        .Item("sp_indirest") = IIf(NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_indir")).Length > 50, Left(NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_indir")), 50), NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_indir"))).ToString
                                    Else
                                        .Item("sp_indirest") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_indir"))
                                    End If
                            End Select
                            ' The identifier is taken from an_estpariva, then an_codfisest, then
                            ' an_codfis, using the first one that is not blank. If all three are
                            ' blank, it stays an empty string.
                            .Item("sp_idiva") = ""
                            If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_estpariva")).Trim <> "" Then
                                .Item("sp_idiva") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_estpariva"))
                            ElseIf NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_codfisest")).Trim <> "" Then
                                .Item("sp_idiva") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_codfisest"))
                            ElseIf NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_codfis")).Trim <> "" Then
                                .Item("sp_idiva") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("an_codfis"))
                            End If
                            If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_datdoc")).Trim <> "" Then .Item("sp_datdoc") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_datdoc"))
                            ' The registration date written here comes from mi_datreg3, while
                            ' sp_datregpn below comes from mi_datreg; the merge key uses
                            ' mi_datreg.
                            .Item("sp_datreg") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_datreg3"))
                            ' The comparison is with a single space exactly and is not trimmed;
                            ' any other value, including an empty string, takes the
                            ' mi_alfpar/mi_numpar pair.
                            If NTSCStr(rsRigheFat.Rows(nUltRigo).Item("tb_tipreg2")) <> " " Then
                                .Item("sp_alfdoc") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_alfpar"))
                                .Item("sp_numdoc") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("mi_numpar"))
                            Else
                                .Item("sp_alfdoc") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_alfdoc"))
                                .Item("sp_numdoc") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("mi_numdoc"))
                            End If
                            ' The codes "M" and "S" are written as a blank, and every other
                            ' mi_flcee value is copied unchanged.
                            Select Case NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_flcee"))
                                Case "M", "S"
                                    .Item("sp_nolleas") = " "
                                Case Else
                                    .Item("sp_nolleas") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_flcee"))
                            End Select
                            .Item("sp_ivanonesp") = "N" 'Ordinarie
                            .Item("sp_revcharge") = "N"
                            .Item("sp_autfatt") = "N"
                            ' The amounts on the new row start from this query row; later
                            ' continuation rows add to these two columns only.
                            .Item("sp_imponibatt") = NTSCDec(rsRigheFat.Rows(nUltRigo).Item("mi_imponib"))
                            .Item("sp_impostaatt") = NTSCDec(rsRigheFat.Rows(nUltRigo).Item("mi_importo"))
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
                            .Item("sp_datregpn") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("mi_datreg"))
                            .Item("sp_numregpn") = NTSCInt(rsRigheFat.Rows(nUltRigo).Item("mi_numreg"))

                            .Item("sp_insmanuale") = "N"
                            .Item("sp_opattiveman") = 0
                            .Item("sp_oppassiveman") = 0
                            .Item("sp_riepilogativo") = "N"


                            ' sp_ftfg is filled only from release 21, the same release that brings
                            ' the UNION split.
                            If NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then 'vale solo per la revisione 2021
                                .Item("sp_ftfg") = NTSCStr(rsRigheFat.Rows(nUltRigo).Item("xx_ftfig"))
                            End If

                        End With ' ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                    End With ' ds.Tables("SPRIGHE")
                End If
                ' AcceptChanges is called on every pass, so rows added or summed here end in the
                ' Unchanged state rather than Added or Modified.
                ds.Tables("SPRIGHE").AcceptChanges()
            Next 'nUltRigo = 0 To rsRigheFat.Rows.Count - 1

            ' Success always returns True; any failure is rethrown instead of returning False.
            Return True

        Catch ex As Exception
            ' The wrapped error carries the method name and the SQL text that was built, so the
            ' failing statement can be seen.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiSE" & vbCrLf & strSql, oApp.InfoError, "", False))
        Finally
            ' Both work tables are cleared and disposed whether the method succeeds or throws.
            rsRigheFat.Clear()
            rsRigheFat.Dispose()
            rsRighePag.Clear()
            rsRighePag.Dispose()
        End Try
    End Function


End Class
