' Renumbers the VAT protocol numbers of journal registrations for one company, register type,
' register number, suffix and date range, and can then store the last number in the numerator.
' LeggiTabduriPrinot reads the register's last registration date and protocol type from tabduri,
' then reports whether any journal row falls in the range. Esegui takes the highest protocol used
' earlier in the same year. It then walks the qualifying registrations in order, gives each the
' next number and writes it to prinot, moviva, scaden and testmag. On any error, both methods roll
' back an open transaction and rethrow as NTSException.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Public Class CLDCGRNPR

    Inherits CLD__BASE

    ''' <summary>
    ''' Gives the caller dtUdatreg and strTipoprot from the tabduri row keyed on company, register
    ''' type, register number and year. Returns True only if at least one prinot row in the date
    ''' range matches the register number, suffix and a causal of that register type.
    ''' </summary>
    Public Overridable Function LeggiTabduriPrinot(ByVal strDitta As String, ByVal strTipreg As String, ByVal lNumreg As Integer, _
                                                   ByVal nAnnoiva As Integer, ByVal strAlfpro As String, _
                                                   ByVal dtDatregini As Date, ByVal dtDatregfin As Date, _
                                                   ByRef dtUdatreg As Date, ByRef strTipoprot As String) As Boolean

        Dim TбbDuri As DataSet
        Dim StrSQL As String = ""

        Try

            StrSQL = "SELECT tb_udatreg, tb_tipoprot FROM tabduri " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tb_utipreg  = " & CStrSQL(strTipreg) & _
                     " AND tb_unumreg  = " & lNumreg & " AND tb_anno = " & nAnnoiva

            TбbDuri = OpenRecordset(StrSQL, DBTIPO.DBAZI, "TABDURI", Nothing, Nothing)

            ' Rows.Count is used as a Boolean, so any nonzero count is True. With no tabduri row,
            ' dtUdatreg becomes 01/01/1900 and strTipoprot keeps whatever value the caller passed
            ' in.
            If TбbDuri.Tables("TABDURI").Rows.Count Then
                dtUdatreg = NTSCDate(TбbDuri.Tables("TABDURI").Rows(0).Item("tb_udatreg").ToString)
                strTipoprot = TбbDuri.Tables("TABDURI").Rows(0).Item("tb_tipoprot").ToString
            Else
                dtUdatreg = NTSCDate(IntSetDate("01/01/1900"))
            End If

            ' Empties the first result before the variable is reassigned to the prinot query
            ' result.
            TбbDuri.Clear()

            StrSQL = "SELECT TOP 1 pn_datreg" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                     " AND pn_datreg BETWEEN " & CDataSQL(dtDatregini) & _
                     " AND " & CDataSQL(dtDatregfin) & _
                     " AND pn_nregiva = " & lNumreg & _
                     " AND pn_alfpro = " & CStrSQL(strAlfpro)

            ' For the sales register "V", a causal qualifies when the register type is either its
            ' primary or its secondary type (tb_tipreg2). Every other type is matched on tb_tipreg
            ' alone.
            If strTipreg = "V" Then
                StrSQL = StrSQL & " AND (tb_tipreg = " & CStrSQL(strTipreg)
                StrSQL = StrSQL & " OR tb_tipreg2 = " & CStrSQL(strTipreg) & ")"
            Else
                StrSQL = StrSQL & " AND tb_tipreg = " & CStrSQL(strTipreg)
            End If

            StrSQL = StrSQL & " ORDER BY codditt, pn_datreg, pn_numreg, pn_riga"

            TбbDuri = OpenRecordset(StrSQL, DBTIPO.DBAZI, "PRINOT", Nothing, Nothing)

            ' Only the existence of a row matters here. TOP 1 limits the fetch to the earliest
            ' one.
            If TбbDuri.Tables("PRINOT").Rows.Count = 0 Then
                TбbDuri.Clear()
                Return False
            End If

            TбbDuri.Clear()
            Return True

        Catch MyErr As Exception

            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(MyErr, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

    ' aggiornamento numero progressivo prinot e movana
    Public Overridable Function Esegui(ByVal strDitta As String, _
                                       ByVal strTipreg As String, _
                                       ByVal nAnnoiva As Integer, _
                                       ByVal lNumreg As Integer, _
                                       ByVal strAlfpro As String, _
                                       ByVal dtDatregini As Date, _
                                       ByVal dtDatregfin As Date, _
                                       ByVal bAggnumeratore As Boolean, _
                                       ByVal strDesogglog As String, _
                                       ByRef strMsgOut As String) As Boolean


        Dim TbPrinot As DataSet
        Dim lNumpro As Integer = 0
        Dim Indice As Integer = 0
        Dim nRNumreg As Integer = 0
        Dim NumfoDocRec As Integer = 0
        Dim strSQL As String = ""
        Dim strCodice As String = ""

        Try
            ' ricerca ultimo protocollo situazione iniziale
            lNumpro = 0

            ' The starting point is the highest pn_numpro among matching rows dated from 1 January
            ' of nAnnoiva up to the day before dtDatregini. For example, if the last protocol
            ' before the range was 57, the first renumbered registration gets 58.
            strSQL = "SELECT Max(pn_numpro) As Ultimoprot" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                     " AND (tb_tipreg = " & CStrSQL(strTipreg) & _
                     " OR tb_tipreg2 = " & CStrSQL(strTipreg) & ") " & _
                     " AND pn_datreg < " & CDataSQL(dtDatregini) & _
                     " AND pn_tregiva = " & CStrSQL(strTipreg) & _
                     " AND pn_nregiva = " & lNumreg & _
                     " AND pn_alfpro = " & CStrSQL(strAlfpro) & _
                     " AND pn_datreg >= " & CDataSQL(IntSetDate("01/01/" & nAnnoiva.ToString))

            TbPrinot = OpenRecordset(strSQL, DBTIPO.DBAZI, "PRINOT", Nothing, Nothing)

            If TbPrinot.Tables("PRINOT").Rows.Count Then
                ' MAX over no rows still yields one row holding NULL. In that case lNumpro stays 0
                ' and numbering starts at 1.
                If Not TbPrinot.Tables("PRINOT").Rows(0).Item("Ultimoprot").Equals(System.DBNull.Value) Then
                    lNumpro = NTSCInt(TbPrinot.Tables("PRINOT").Rows(0).Item("Ultimoprot").ToString)
                End If
            End If

            TbPrinot.Clear()
            '
            strSQL = "SELECT pn_datreg, pn_numreg, tabcauc.tb_numregi2" & _
                     " FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                     " AND (tb_tipreg = " & CStrSQL(strTipreg) & _
                     " OR tb_tipreg2 = " & CStrSQL(strTipreg) & ")" & _
                     " AND pn_datreg BETWEEN " & CDataSQL(dtDatregini) & _
                     " AND " & CDataSQL(dtDatregfin) & _
                     " AND pn_tregiva = " & CStrSQL(strTipreg) & _
                     " AND pn_nregiva = " & lNumreg & _
                     " AND pn_alfpro = " & CStrSQL(strAlfpro) & _
                     " AND tabcauc.tb_obbnpro = 'S'"

            ' Grouping turns the many prinot lines of one registration into one row, so each
            ' registration gets a single number. Only causals with tb_obbnpro = 'S' are
            ' renumbered. Purchases ("A") are numbered by date and registration number. Other
            ' types are numbered by date, then document number and suffix, so a document numbered
            ' 10 is numbered before document 12 on the same day.
            If strTipreg = "A" Then
                strSQL = strSQL & " GROUP BY pn_datreg, pn_numreg, tb_numregi2 " & _
                                  "ORDER BY pn_datreg, pn_numreg, tb_numregi2"
            Else
                strSQL = strSQL & " GROUP BY pn_datreg, pn_numdoc, tb_numregi2, pn_alfdoc, pn_numreg " & _
                                  "ORDER BY pn_datreg, pn_numdoc, tb_numregi2, pn_alfdoc, pn_numreg"
            End If

            TbPrinot = OpenRecordset(strSQL, DBTIPO.DBAZI, "PRINOT", Nothing, Nothing)

            For Indice = 0 To TbPrinot.Tables("PRINOT").Rows.Count - 1

                ' The counter rises once per grouped row, so the numbers in the range are
                ' consecutive and continue from the pre-range maximum.
                lNumpro = lNumpro + 1

                ' Aggiorna Numero Protocollo (prinot, moviva, scaden, testmag)
                NumfoDocRec = NTSCInt(TbPrinot.Tables("PRINOT").Rows(Indice).Item("tb_numregi2").ToString)

                ' All lines of the registration with this date and number are updated if their
                ' pn_tregiva is the register type or blank. The exception is a sales registration
                ' whose causal has a nonzero tb_numregi2: there only lines typed "V" change.
                With TbPrinot.Tables("PRINOT").Rows(Indice)
                    strSQL = "UPDATE prinot" & _
                             " SET pn_numpro = " & lNumpro & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND pn_datreg = " & CDataSQL(.Item("pn_datreg").ToString) & _
                             " AND pn_numreg = " & NTSCInt(.Item("pn_numreg").ToString) & _
                             " AND (pn_tregiva = " & CStrSQL(strTipreg)

                    If NumfoDocRec <> 0 And strTipreg = "V" Then
                        strSQL = strSQL & ")"
                    Else
                        strSQL = strSQL & " OR pn_tregiva = ' ')"
                    End If

                    ' aggiorna movimenti iva
                    Execute(strSQL, DBTIPO.DBAZI, Nothing)

                    ' Only VAT movements of this register type are renumbered for the
                    ' registration.
                    strSQL = "UPDATE moviva" & _
                             " SET mi_numpro = " & lNumpro & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND mi_datreg = " & CDataSQL(.Item("pn_datreg").ToString) & _
                             " AND mi_numreg = " & NTSCInt(.Item("pn_numreg").ToString) & _
                             " AND mi_tregiva = " & CStrSQL(strTipreg)

                    Execute(strSQL, DBTIPO.DBAZI, Nothing)

                    ' Sales registrations whose causal has a nonzero tb_numregi2 leave scaden and
                    ' testmag untouched. Every other registration also gets its due dates and
                    ' warehouse document renumbered.
                    If NTSCInt(.Item("tb_numregi2").ToString) <> 0 And strTipreg = "V" Then
                        '
                        ' registrazione numerata per chiusura conto
                        '
                    Else

                        ' aggiorna scadenze
                        strSQL = "UPDATE scaden" & _
                                 " SET sc_numprot = " & lNumpro & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND sc_datreg = " & CDataSQL(.Item("pn_datreg").ToString) & _
                                 " AND sc_numreg = " & NTSCInt(.Item("pn_numreg").ToString)

                        Execute(strSQL, DBTIPO.DBAZI, Nothing)

                        ' Warehouse documents are linked through tm_datregef/tm_numregef. Only
                        ' those that already carry a protocol (tm_numprot <> 0) are overwritten.
                        strSQL = "UPDATE testmag" & _
                                 " SET tm_numprot = " & lNumpro & _
                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                 " AND tm_datregef = " & CDataSQL(.Item("pn_datreg").ToString) & _
                                 " AND tm_numregef = " & NTSCInt(.Item("pn_numreg").ToString) & _
                                 " AND tm_numprot <> 0"

                        Execute(strSQL, DBTIPO.DBAZI, Nothing)

                    End If

                End With

            Next

            ' se richiesto
            If bAggnumeratore Then

                ' The numerator code is "A" for purchases and "V" for any other type, followed by
                ' the suffix and the register number padded to three digits. For example, type
                ' "V", suffix "B" and register 2 give "VB002". lNumpro is the last number
                ' assigned, or the pre-range maximum if no registration qualified.
                If strTipreg = "A" Then
                    strCodice = "A"
                Else
                    strCodice = "V"
                End If

                strCodice = strCodice + strAlfpro + lNumreg.ToString.PadLeft(3, "0"c)

                ' Aggiornamento NUMERATORI
                nRNumreg = AggNuma(strDitta, "P", strCodice, NTSCInt(nAnnoiva), lNumpro, False, True, strMsgOut, Nothing)

            End If

            ' The activity log entry is written on every successful run, whether or not the
            ' numerator was updated.
            ScriviActLog(strDitta, "BSCGRNPR", "BSCGRNPR", "", "", "M", "E", strDesogglog, False)

            Return True

        Catch MyErr As Exception

            ' Any failure in the queries or updates rolls back an open transaction before the
            ' error is wrapped and rethrown. Updates already executed outside a transaction are
            ' not undone here.
            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(MyErr, Me, "", oApp.InfoError, "", False))

        End Try

    End Function


End Class
