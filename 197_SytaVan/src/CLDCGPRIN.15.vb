' Looks up chart-of-accounts and prima nota data for a company, with every method building its own
' SQL and reading through OpenRecordset or writing through Execute on the company database.
' ValContoCG checks an account code against an expected type and master account, and reports the
' outcome through its Boolean result and the ByRef error text. AggiungiScad merges a partita's
' scadenze into the caller's dataset without duplicating rows already loaded. GetSaldiIvaDiff
' fills the ttprfatt work table under one instance id, enriches it from moviva and loads the
' result into the dataset table "SALDI". The other helpers are single queries that return a
' default value when nothing matches.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data.Common
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLN__PATCH
Imports SytaVan.CLN__COMMONO
Imports SytaVan.CLEC__CLN__MAG
Imports SytaVan.CLE__APP
Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    Public Overridable Function ValContoCG(ByVal strDitta As String, ByVal strConto As String, ByVal lMastro As Integer, ByVal strPropobb As String, ByVal strTipoconto As String, ByVal nCodvalureg As Integer, ByRef strErr As String) As Boolean

        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim strCodicepage As String
        Dim lContoCG As Integer
        Dim strTipocontoreale As String = ""
        Dim bTrovatoTipoConto As Boolean = False
        Dim daTipocontoreale As String = ""
        Dim aTipocontoreale As String = ""

        Try
            strErr = ""
            ' The company's first tabanaz row is read before any check, so an unknown company
            ' leaves Rows(0) without a row; the resulting exception reaches the Catch and is
            ' rethrown as NTSException.
            strsql = "SELECT tb_azcodpcon FROM tabanaz WHERE codditt = " & CStrSQL(strDitta)
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )
            strCodicepage = oTable.Rows(0).Item("tb_azcodpcon").ToString()
            oTable.Clear()

            lContoCG = NTSCInt(strConto)

            ' Valid codes run from 1 to 999999999, both inclusive, so zero and negative values are
            ' rejected here before any account query is run.
            If lContoCG < 1 Or lContoCG > 999999999 Then
                strErr = oApp.Tr(Me, 127985648892187500, "Inserire un numero compreso tra 1 e 999999999")
                Return False
            End If

            ' This row is kept open until the end of the method, because case "S" and the master
            ' check further down both read columns from it.
            strsql = "SELECT an_tipo, an_codmast FROM anagra WHERE an_conto = " & lContoCG.ToString & " and codditt = " & CStrSQL(strDitta)
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI)

            If oTable.Rows.Count = 0 Then
                strErr = oApp.Tr(Me, 127985649829531250, "Codice conto inesistente")
                Return False
            End If

            ' A blank expected type skips the whole type check. Any code not listed in the Select
            ' Case also leaves bTrovatoTipoConto True, so the account passes.
            If Not (strTipoconto.Trim = "") Then
                ' The real type comes from RitornaTipoConto for every case except "S", which
                ' compares against an_tipo from the anagra row loaded above.
                strTipocontoreale = RitornaTipoConto(lContoCG, strDitta)
                bTrovatoTipoConto = True
                Select Case strTipoconto
                    Case "C"
                        If Not (strTipocontoreale = "C") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Clienti"
                        End If
                    Case "F"
                        If Not (strTipocontoreale = "F") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Fornitori"
                        End If
                    Case "S"
                        If Not (oTable.Rows(0).Item("an_tipo").ToString() = "S") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Sottoconti"
                        End If
                    Case "K"
                        If Not (strTipocontoreale = "K") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Costi"
                        End If
                    Case "R"
                        If Not (strTipocontoreale = "R") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Ricavi"
                        End If
                    Case "A"
                        If Not (strTipocontoreale = "A") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Attività"
                        End If
                    Case "Q"
                        If Not (strTipocontoreale = "Q") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Passività"
                        End If
                    Case "O"
                        If Not (strTipocontoreale = "O") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Conti d'ordine"
                        End If
                    Case "Z"
                        If Not (strTipocontoreale = "Z") Then
                            bTrovatoTipoConto = False
                            daTipocontoreale = "Conti riepilogativi"
                        End If
                    Case "P"
                        ' "P" is a group: it accepts a real type of F, C, A, Q or P. For example,
                        ' a real type of "K" fails the test and reports "Conti patrimonali" as the
                        ' requested type.
                        If Not (strTipocontoreale = "F") And _
                           Not (strTipocontoreale = "C") And _
                           Not (strTipocontoreale = "A") And _
                           Not (strTipocontoreale = "Q") And _
                           Not (strTipocontoreale = "P") Then
                            bTrovatoTipoConto = False
                        End If
                        ' The requested label is set whether or not the type matched, but it is
                        ' only read when bTrovatoTipoConto is False.
                        daTipocontoreale = "Conti patrimonali"
                    Case "E"
                        ' "E" is a group that accepts only the cost (K) and revenue (R) types.
                        If Not (strTipocontoreale = "K") And _
                           Not (strTipocontoreale = "R") Then
                            bTrovatoTipoConto = False
                        End If
                        daTipocontoreale = "Conti economici"
                End Select
                If bTrovatoTipoConto = False Then

                    ' A real type outside this list, such as "S" or an empty value, leaves
                    ' aTipocontoreale empty, so the message shows empty parentheses.
                    Select Case strTipocontoreale
                        Case "C"
                            aTipocontoreale = "Clienti"
                        Case "F"
                            aTipocontoreale = "Fornitori"
                        Case "A"
                            aTipocontoreale = "Attività"
                        Case "Q"
                            aTipocontoreale = "Passività"
                        Case "K"
                            aTipocontoreale = "Costi"
                        Case "R"
                            aTipocontoreale = "Ricavi"
                        Case "P"
                            aTipocontoreale = "Conti patrimoniali"
                        Case "E"
                            aTipocontoreale = "Conti economici"
                        Case "O"
                            aTipocontoreale = "Conti d'ordine"
                        Case "Z"
                            aTipocontoreale = "Conti riepilogativi"
                    End Select

                    ' The account code and both type labels are placed between pipe characters
                    ' inside the text passed to oApp.Tr, along with a numeric key.
                    strErr = oApp.Tr(Me, 127985651140312500, "Il conto |" & lContoCG & "| (|" & aTipocontoreale & "|) è di Tipo diverso da quello richiesto (|" & daTipocontoreale & "|)")
                    oTable.Clear()
                    Return False
                End If
            End If

            ' A master of 0 disables the master check. The account's an_codmast is compared only
            ' when the caller supplies a master.
            If lMastro <> 0 And (NTSCInt(oTable.Rows(0).Item("an_codmast")) <> lMastro) Then
                ' Only strPropobb = "P" turns a master mismatch into a warning; any other value
                ' makes it a hard failure.
                If Not (strPropobb = "P") Then
                    strErr = oApp.Tr(Me, 127985652575312500, "Il conto |" & lContoCG & "| appartiene ad un mastro diverso da quello richiesto (|" & lMastro & "|)")
                    oTable.Clear()
                    Return False

                Else
                    ' In this branch strErr holds a confirmation question but execution still
                    ' reaches Return True. Callers must therefore inspect strErr even on a True
                    ' result to tell a warning from a clean pass.
                    strErr = oApp.Tr(Me, 127985652688437500, "Il conto |" & lContoCG & "| appartiene ad un mastro diverso da quello proposto (|" & lMastro.ToString() & "|). Proseguo ugualmente?")
                End If
            End If

            oTable.Clear()
            Return True

        Catch objEx As Exception

            ' Every failure is wrapped with the last SQL text attempted, so strsql identifies
            ' which of the queries failed.
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))

        End Try

    End Function

    'funzione che aggiunge al dataset "ds" la lista delle scadenze presenti alla pnota di partita associata al conto "lConto", anno "nAnnpar", alfanumerico "strAlfpar" e numero "nNumpar"
    'se le scadenze sono già presenti nel dataset devono essere saltate e non re-importate (altrimenti in fase di applicazione delle mdifiche al DB mi fa un cirino)
    Public Overridable Function AggiungiScad(ByVal strDitta As String, ByRef ds As DataSet, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal nNumpar As Integer, ByVal strPnint As String) As Boolean

        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim oRows() As DataRow = Nothing
        Dim oRow As DataRow = Nothing
        Dim nCount As Integer = 0
        Dim dc As DataColumn

        Try
            Dim dt As DataTable = ds.Tables("SCADEN")
            ' The duplicate check runs in memory against the SCADEN DataTable of the dataset,
            ' using the full partita key plus company and sc_integr. A single matching row is
            ' enough to skip the database read.
            oRows = dt.Select("sc_conto = " & lConto.ToString & " AND sc_annpar = " & nAnnpar.ToString & " AND sc_alfpar = " & CStrSQL(strAlfpar) & " AND sc_numpar = " & nNumpar.ToString & " AND codditt = " & CStrSQL(strDitta) & " AND sc_integr = '" & strPnint & "'")

            If oRows.Length = 0 Then

                strsql = "SELECT scaden.codditt"

                ' The select list mirrors the SCADEN table: only columns longer than three
                ' characters whose names start with "sc_", in any case, are fetched. A column
                ' added to SCADEN is therefore fetched automatically.
                For Each dc In ds.Tables("SCADEN").Columns
                    If dc.ColumnName.Length > 3 Then
                        If dc.ColumnName.ToLower.Substring(0, 3) = "sc_" Then
                            strsql = strsql & ", " & dc.ColumnName
                        End If
                    End If
                Next

                ' The xx_ fields are derived values: descriptions from the joined lookup tables,
                ' plus the constants 'N' for xx_abbuono and 0 for xx_selscad.
                strsql = strsql & ", 'N' as xx_abbuono, " & _
                            " anagra.an_descr1 as xx_conto," & _
                            " anagracontrop.an_descr1 as xx_controp," & _
                            " tb_despaga as xx_codpaga, " & _
                            " tb_descage as xx_codcage," & _
                            " co_descr1 as xx_commeca," & _
                            " tb_desbanc as xx_codbanc," & _
                            " dd_nomdest as xx_coddest," & _
                            " 0 as xx_selscad "

                ' Each join is wrapped in its own parentheses, which is why the FROM starts with
                ' six opening brackets. Only anagra is an INNER join, so a scadenza whose sc_conto
                ' has no anagra row for the company is not returned.
                strsql = strsql & " FROM (((((( scaden" & _
                            " INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " & _
                            " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
                            " LEFT JOIN anagra as anagracontrop ON scaden.codditt = anagracontrop.codditt AND scaden.sc_controp = anagracontrop.an_conto) " & _
                            " LEFT JOIN tabcage ON scaden.codditt = tabcage.codditt AND scaden.sc_codcage = tabcage.tb_codcage) " & _
                            " LEFT JOIN commess ON scaden.codditt = commess.codditt AND scaden.sc_commeca = commess.co_comme) " & _
                            " LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc) " & _
                            " LEFT JOIN destdiv ON scaden.codditt = destdiv.codditt AND scaden.sc_conto = destdiv.dd_conto AND scaden.sc_coddest = destdiv.dd_coddest "

                ' The WHERE clause repeats the in-memory filter above on the database side, so
                ' what gets imported is the set that was just found to be missing.
                strsql = strsql & " WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                        " AND sc_conto = " & lConto.ToString & _
                        " AND sc_annpar = " & nAnnpar.ToString & _
                        " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                        " AND sc_numpar = " & nNumpar.ToString & _
                        " AND sc_integr = " & CStrSQL(strPnint)


                oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

                ' ImportRow matches columns by name, so the xx_ values only reach the dataset if
                ' SCADEN defines those columns.
                For nCount = 0 To oTable.Rows.Count - 1
                    ds.Tables("SCADEN").ImportRow(oTable.Rows(nCount))
                Next

                oTable.Clear()

            End If

            ' The result is True whether rows were imported or skipped; errors surface only as
            ' NTSException.
            Return True

        Catch objEx As Exception

            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))

        End Try

    End Function

    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'funzione per trovare numero di registrazione contabile IVA a fronte di una registrazione di IVA 
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overridable Function TrovaNumregFromNumprot(ByVal strDitta As String, _
                                    ByVal strTregiva As String, _
                                    ByVal nRegiva As Integer, _
                                    ByVal nAnnoIva As Integer, _
                                    ByVal strAlfprot As String, _
                                    ByVal lnumprot As Integer, _
                                    ByRef strDatregOut As String, _
                                    ByRef lNumregOut As Integer) As Boolean
        ' Searches prinot for the registration carrying a given IVA protocol number, alphanumeric
        ' part, register type, register number and year.
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim bFound As Boolean = False

        Try
            ' The outputs are set to their not-found values first, date 01/01/1900 and number 0,
            ' so callers get them whenever no row matches.
            strDatregOut = IntSetDate("01/01/1900")
            lNumregOut = 0

            ' The year is taken from pn_datreg. If several rows match, TOP 1 returns just one of
            ' them.
            strsql = "SELECT TOP 1 pn_datreg, pn_numreg" & _
                      " FROM prinot" & _
                      " WHERE pn_alfpro = " & CStrSQL(strAlfprot) & _
                      " AND pn_numpro = " & lnumprot.ToString & _
                      " AND prinot.codditt = " & CStrSQL(strDitta) & _
                      " AND year(pn_datreg) = " & nAnnoIva.ToString & _
                      " AND pn_tregiva = " & CStrSQL(strTregiva) & _
                      " AND pn_nregiva = " & nRegiva.ToString

            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            ' The date is returned as the row value's ToString text rather than being reformatted,
            ' and bFound becomes the function result.
            If oTable.Rows.Count > 0 Then
                strDatregOut = oTable.Rows(0).Item("pn_datreg").ToString()
                lNumregOut = NTSCInt(oTable.Rows(0).Item("pn_numreg"))
                bFound = True
            End If
            oTable.Clear()

            Return bFound

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))

        End Try
    End Function
    '----------------------------------------------------------------------------------------------------------------------------------------
    'funzione che calcola il saldo del conto inserito in pnota, contando le registrazioni tranne quella che viene passata come parmetro strDatreg - lNumreg
    '----------------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function CalcolaSaldoPrinotNoCurrentReg(ByVal strDitta As String, ByVal lConto As Integer, _
                                            ByVal nAnnpar As Integer, ByVal strAflpar As String, _
                                            ByVal lNumpar As Integer, ByVal strDatreg As String, _
                                            ByVal lNumreg As Integer, ByVal strPnint As String) As Decimal
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim dSaldo As Decimal = Nothing
        Try
            ' Sums the partita's amounts for the account, leaving out the registration identified
            ' by strDatreg and lNumreg. Rows whose causale has tb_tipmov R or Z are also excluded
            ' through the tabcauc join.
            strsql = "SELECT Sum(pn_importo) As Saldo " & _
                        "FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                        "WHERE codditt = " & CStrSQL(strDitta) & _
                            " and pn_conto  = " & lConto.ToString() & _
                            " and pn_annpar = " & nAnnpar.ToString() & _
                            " and pn_alfpar = " & CStrSQL(strAflpar) & _
                            " and pn_numpar = " & lNumpar.ToString() & _
                            " and pn_integr = " & CStrSQL(strPnint) & _
                            " and not ( pn_datreg = " & CDataSQL(strDatreg) & " and pn_numreg = " & lNumreg.ToString() & " ) " & _
                            " AND tb_tipmov NOT IN ('R', 'Z') " & _
                            "GROUP BY pn_conto, " & _
                            " pn_annpar , " & _
                            " pn_alfpar , " & _
                            " pn_numpar  "
            ' With GROUP BY, no matching rows means no result row, so dSaldo keeps its default of
            ' 0. Example: rows of 100 and -30 plus -50 from the excluded registration give 70.
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            If oTable.Rows.Count > 0 Then
                dSaldo = NTSCDec(oTable.Rows(0).Item("Saldo"))
            End If
            oTable.Clear()

            Return dSaldo

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function


    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'funzione per trovare numero di registrazioni presenti in prinot
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overridable Function GetPrinotNRecord() As Integer
        ' Counts rows across the whole prinot table, with no company filter.
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim nNrec As Integer = 0

        Try
            strsql = "SELECT Count(*) as NREC" &
                     " FROM prinot "
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            ' COUNT(*) always returns one row, so the guard only protects against an empty result
            ' object.
            If oTable.Rows.Count > 0 Then
                nNrec = NTSCInt(oTable.Rows(0).Item("NREC"))
            End If
            oTable.Clear()

            Return nNrec

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'funzione per trovare l'ultima data di registrazione di un'ultima registrazione di una certa ditta
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overridable Function GetLastDatReg(ByVal strDitta As String, ByVal nEscomp As Integer) As Date
        ' Returns the latest registration date for a company in one pn_escomp year.
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim dtDatreg As Date = Nothing

        Try
            strsql = "SELECT max(pn_datreg) as xx_datreg" & _
                     " FROM prinot" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND pn_escomp = " & nEscomp.ToString
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            ' MAX without GROUP BY always yields one row, which is NULL when no registration
            ' exists. The date then comes from NTSCDate of that value, and the Nothing default
            ' (Date.MinValue) applies only if no row comes back at all.
            If oTable.Rows.Count > 0 Then
                dtDatreg = NTSCDate(oTable.Rows(0).Item("xx_datreg"))
            End If
            oTable.Clear()

            Return dtDatreg

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function


    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'funzione per trovare il conto clifornPvr associato a un conto dareviamo
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overridable Function GetCliFornPVR(ByVal strDitta As String, ByVal strTipo As String, ByVal strCodForn As String, ByVal strCodForn1 As String) As Integer
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim lConto As Integer = 0

        Try
            ' Accepts either the code exactly as given or a composed form made of its first two
            ' characters, a dash, strCodForn1, a dash and its last character. For example, "AB9"
            ' with "123" becomes "AB-123-9".
            strsql = "SELECT an_conto" &
                     " FROM anagra" &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " AND an_tipo = " & CStrSQL(strTipo) & _
                     " and (an_codnscol = " & CStrSQL(strCodForn) & _
                     " OR an_codnscol = " & CStrSQL(Left(strCodForn, 2) & "-" & strCodForn1 & "-" & Right(strCodForn, 1)) & ") "
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            ' Returns 0 when no account of that type matches; with several matches, the first row
            ' returned wins.
            If oTable.Rows.Count > 0 Then
                lConto = NTSCInt(oTable.Rows(0).Item("an_conto"))
            End If
            oTable.Clear()

            Return lConto

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'funzione per trovare il codice valuta da una descrizione di valuta  (moltdiv = +/-)
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    Public Overridable Function GetTabvaluFromDescr(ByVal strDesvalu As String, ByRef strMoltdiv As String, _
                                 ByRef nDecimal As Integer) As Integer
        Dim strsql As String = ""
        Dim oTable As New DataTable
        Dim nCodvalu As Integer = 0

        Try
            ' The lookup is by exact description match in tabvalu.
            strsql = "SELECT tb_codvalu, tb_moltdiv, tb_ndec" & _
                     " FROM tabvalu" & _
                     " WHERE tb_desvalu = " & CStrSQL(strDesvalu)
            oTable = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, )

            ' When no currency matches, the function returns 0 and leaves strMoltdiv and nDecimal
            ' unchanged. Callers must therefore initialise them before the call.
            If oTable.Rows.Count > 0 Then
                nCodvalu = NTSCInt(oTable.Rows(0).Item("tb_codvalu"))
                strMoltdiv = oTable.Rows(0).Item("tb_moltdiv").ToString()
                nDecimal = NTSCInt(oTable.Rows(0).Item("tb_ndec"))
            End If

            oTable.Clear()

            Return nCodvalu

        Catch objEx As Exception
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function


    '------------------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    'funzione che calcola i saldi iva "in differita" per il conto conto e la data-num registrazione in corso
    '------------------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function GetSaldiIvaDiff(ByVal strDitta As String, ByVal lConto As Integer, ByVal strDatreg As String, _
                           ByVal lNumreg As Integer, ByVal strSegnoImporto As String, ByRef ds As DataSet) As Boolean

        Dim strsql As String = ""
        Dim lInstid As Integer = 0

        Try
            ' Every statement below filters on this instance id in ttprfatt. It is reset before
            ' use so the INSERT starts from an empty slot, and reset again in the Catch on
            ' failure.
            lInstid = GetTblInstId("TTPRFATT", False)

            ResetTblInstId("TTPRFATT", False, lInstid)

            ' Builds one row per deferred-IVA origin line (pn_iednumregr not 0) for the account,
            ' leaving out the current registration, with rx_netto as abs(sum(pn_importo)).
            ' Document fields are inserted as placeholders (' ', 0, 01/01/1900) and filled in by
            ' the UPDATE below.
            strsql = "INSERT INTO ttprfatt (instid, codditt, rx_datreg, rx_numreg, rx_rigareg, rx_conto, " & _
                        "rx_tipork, rx_alfdoc, rx_numdoc, rx_datdoc, rx_codrtac, " & _
                        "rx_totdoc, rx_netto, rx_compens, rx_nonsogg, rx_iva, rx_ritenut, " & _
                        "rx_perrite, rx_percomp, rx_flsta, rx_7annoc, rx_flchiu, rx_nettoinc) " & _
                    "SELECT " & lInstid & ", " & CStrSQL(strDitta) & ", pn_ieddatregr, " & _
                    "pn_iednumregr, pn_iedrigaregr, pn_conto, 1, ' ', 0, " & CDataSQL(IntSetDate("01/01/1900")) & ", 0, 0, " & _
                    "abs(sum(pn_importo)), 0, 0, 0, 0, 0, 0, 'N', 0, 'N', 0 " & _
                    "FROM prinot " & _
                    "WHERE codditt = " & CStrSQL(strDitta) & " AND pn_iednumregr <> 0 AND pn_conto = " & lConto.ToString & " AND NOT(pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg.ToString & ")" & _
                    "GROUP BY pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, pn_conto " & _
                    "HAVING "

            ' "D" keeps groups with a negative sum; any other value keeps positive sums, and zero
            ' sums are dropped in both cases. Example: amounts of 200 and -50 sum to 150, which is
            ' kept only when the sign is not "D", giving rx_netto 150.
            If strSegnoImporto = "D" Then
                strsql = strsql + " sum(pn_importo) < 0"
            Else
                strsql = strsql + " sum(pn_importo) > 0"
            End If

            Execute(strsql, CLE__APP.DBTIPO.DBAZI, )


            'recupero da moviva le info residue alfdoc, numdoc e datdoc
            strsql = "UPDATE ttprfatt SET rx_alfdoc = mi_alfdoc, rx_numdoc = mi_numdoc, rx_datdoc = mi_datdoc" & _
                       " FROM ttprfatt INNER JOIN moviva ON ttprfatt.rx_datreg = moviva.mi_ieddatregr" & _
                       " AND ttprfatt.rx_numreg = moviva.mi_iednumregr" & _
                       " AND ttprfatt.rx_rigareg = moviva.mi_iedrigaregr" & _
                       " AND ttprfatt.rx_conto = moviva.mi_contocf" & _
                       " WHERE mi_iedrigaregr = 1 AND mi_tipoivaed = 'F' AND moviva.codditt = " & CStrSQL(strDitta) & _
                       " AND instid = " & lInstid
            Execute(strsql, CLE__APP.DBTIPO.DBAZI, )


            ' rx_nettoinc is inserted as 0 and never updated here, so rx_residuo equals rx_netto
            ' rounded to two decimals. The rows are ordered by document date, alphanumeric part,
            ' document number and amount.
            strsql = "SELECT rx_datreg, rx_numreg, rx_rigareg, rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto, " & _
                 " round(rx_netto - rx_nettoinc, 2) as rx_residuo " & _
                 " FROM ttprfatt WHERE codditt = " & CStrSQL(strDitta) & " AND rx_conto = " & lConto.ToString & " AND instid = " & lInstid & _
                 " AND rx_netto <> 0 " & _
                 " ORDER BY rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto"
            ' The result is loaded into the dataset under the table name "SALDI", and the work
            ' rows remain in ttprfatt under lInstid after a successful call.
            OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "SALDI", ds, )

            Return True

        Catch objEx As Exception
            ' On failure the instance is reset before the exception is wrapped and rethrown.
            ResetTblInstId("TTPRFATT", False, lInstid)
            Throw New NTSException(GestError(objEx, Me, strsql, oApp.InfoError))
        End Try
    End Function
End Class
