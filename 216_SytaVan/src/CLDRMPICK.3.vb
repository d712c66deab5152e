' Splits picking rows (movpic) together with their pallet rows (mpallet), and creates pallet
' headers (tpallet). Spezza cuts one picking row and its pallet line in two inside one
' transaction. It shrinks or deletes the original pair and inserts a copy carrying the split-off
' quantity. CreaUdC builds a header and one pallet line per picking row of a pick, then points
' each picking row at its new line. CreaNuovoPacco only inserts an empty header. On any exception,
' the methods roll back an open transaction, close their connection and rethrow as NTSException.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDRMPICK
    Inherits CLD__BASE

    ''' <summary>
    ''' Splits dQta off the picking row identified by dtrRow's mp_idpick, mp_rigapick and mp_riga,
    ''' along with the mpallet line it references through mp_idpall and mp_rigapall. The selects,
    ''' updates, deletes and inserts share dbConn's transaction, so a failure at any step leaves
    ''' both tables unchanged. If either select returns no row, Rows(0) throws, and the Catch rolls
    ''' back.
    ''' </summary>
    Public Overridable Function Spezza(ByVal strDitta As String, ByVal dtrRow As DataRow, ByVal dQta As Decimal) As Boolean
        Dim strSQL As String = ""
        Dim ldQColli As Decimal
        Dim lDQtaRis As Decimal
        Dim ldColliNewRiscr As Decimal
        Dim dTb1 As New DataTable
        Dim dTb2 As New DataTable
        Dim dTb3 As New DataTable
        Dim dTb4 As New DataTable
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            strSQL = "SELECT movpic.* FROM movpic WHERE mp_idpick = " & CStrSQL(dtrRow("mp_idpick")) &
                " AND mp_rigapick = " & CStrSQL(dtrRow("mp_rigapick")) &
                " AND mp_riga = " & CStrSQL(dtrRow("mp_riga")) &
                " AND codditt = " & CStrSQL(strDitta)
            dTb1 = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            strSQL = "SELECT mpallet.* FROM mpallet WHERE codditt = " & CStrSQL(strDitta) &
                " AND mp_idpall = " & CStrSQL(dTb1.Rows(0).Item("mp_idpall")) &
                " AND mp_riga = " & NTSCInt(dTb1.Rows(0).Item("mp_rigapall"))
            dTb2 = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)

            ' Colli proportional to dQta: with mp_quant 10, mp_colli 5 and dQta 4 this is 4*5/10 =
            ' 2. A zero mp_quant makes the Decimal division throw, which rolls everything back.
            ldQColli = (dQta * NTSCDec(dTb1.Rows(0).Item("mp_colli"))) / NTSCDec(dTb1.Rows(0).Item("mp_quant"))
            ' Colli left on the original row (5 - 2 = 3), capped at its mp_colliriscr so the kept
            ' reserved colli never exceed what was reserved.
            ldColliNewRiscr = NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldQColli
            If ldColliNewRiscr > NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")) Then
                ldColliNewRiscr = NTSCDec(dTb1.Rows(0).Item("mp_colliriscr"))
            End If
            ' Quantity left on the original row (10 - 4 = 6), capped at mp_quantriscr in the same
            ' way.
            lDQtaRis = NTSCDec(dTb1.Rows(0).Item("mp_quant")) - NTSCDec(dQta)
            If lDQtaRis > NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")) Then
                lDQtaRis = NTSCDec(dTb1.Rows(0).Item("mp_quantriscr"))
            End If

            ' A positive remainder keeps the original pair with reduced values. Splitting the
            ' whole quantity or more deletes both rows, and the full amount moves to the inserted
            ' copies.
            If NTSCDec(dTb1.Rows(0).Item("mp_quant")) - NTSCDec(dQta) > 0 Then
                ' Each reserved field is set to the smaller of the new remainder and the old
                ' reserved value. With mp_quantriscr 8, the kept quantriscr is min(6, 8) = 6.
                strSQL = "UPDATE movpic SET " &
                    "mp_quant = " & CDblSQL(NTSCDec(dTb1.Rows(0).Item("mp_quant")) - NTSCDec(dQta)) &
                    ", mp_colli = " & CDblSQL(NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldQColli) &
                    ", mp_quantriscr = " & CDblSQL(NTSCDec(IIf(NTSCDec(dTb1.Rows(0).Item("mp_quant")) - dQta >= NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")), dTb1.Rows(0).Item("mp_quantriscr"), NTSCDec(dTb1.Rows(0).Item("mp_quant")) - dQta))) &
                    ", mp_colliriscr = " & CDblSQL(NTSCDec(IIf(NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldQColli >= NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")), dTb1.Rows(0).Item("mp_colliriscr"), NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldQColli))) &
                    " WHERE mp_idpick = " & CStrSQL(dtrRow("mp_idpick")) &
                    " AND mp_rigapick = " & CStrSQL(dtrRow("mp_rigapick")) &
                    " AND mp_riga = " & CStrSQL(dtrRow("mp_riga")) &
                    " AND codditt = " & CStrSQL(strDitta)
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
                ' The pallet line takes the capped remainders computed above, not the movpic
                ' quantities.
                strSQL = "UPDATE mpallet SET " &
                    "mp_quant = " & CDblSQL(lDQtaRis) &
                    ", mp_colli = " & CDblSQL(ldColliNewRiscr) &
                    " WHERE mp_idpall = " & CStrSQL(dtrRow("mp_idpall")) &
                    " AND mp_riga = " & NTSCInt(dTb1.Rows(0).Item("mp_rigapall")) &
                    " AND codditt = " & CStrSQL(strDitta)
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
            Else
                strSQL = "DELETE FROM movpic " &
                    " WHERE mp_idpick = " & CStrSQL(dtrRow("mp_idpick")) &
                    " AND mp_rigapick = " & CStrSQL(dtrRow("mp_rigapick")) &
                    " AND mp_riga = " & CStrSQL(dtrRow("mp_riga")) &
                    " AND codditt = " & CStrSQL(strDitta)
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
                strSQL = "DELETE FROM mpallet " &
                    " WHERE mp_idpall = " & CStrSQL(dtrRow("mp_idpall")) &
                    " AND mp_riga = " & NTSCInt(dTb1.Rows(0).Item("mp_rigapall")) &
                    " AND codditt = " & CStrSQL(strDitta)
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
            End If

            ' Both new line numbers come from MAX(mp_riga) read inside the same transaction, after
            ' the update or delete, so the copies are appended after the last existing line.
            strSQL = "SELECT MAX(mp_riga) AS xx_maxriga FROM movpic WHERE mp_idpick = " & NTSCInt(dTb1.Rows(0).Item("mp_idpick")) & " AND codditt = " & CStrSQL(strDitta)
            dTb3 = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
            strSQL = "SELECT MAX(mp_riga) AS xx_maxriga FROM mpallet WHERE mp_idpall = " & CStrSQL(dTb2.Rows(0).Item("mp_idpall")) & " AND codditt = " & CStrSQL(strDitta)
            dTb4 = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)

            ' dTb1 still holds the original values and is reused as the new row. Only the key and
            ' amount columns are overwritten.
            dTb1.Rows(0).Item("mp_riga") = NTSCInt(dTb3.Rows(0).Item("xx_maxriga")) + 1
            dTb1.Rows(0).Item("mp_rigapall") = NTSCInt(dTb4.Rows(0).Item("xx_maxriga")) + 1

            ' The new row receives the reserved colli the original no longer holds. If the kept
            ' remainder already covers all of mp_colliriscr, this is zero.
            dTb1.Rows(0).Item("mp_colliriscr") = IIf(NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldQColli >= NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")), 0,
                                                     NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")) - NTSCDec(dTb1.Rows(0).Item("mp_colli")) + ldQColli)
            ' Same for quantity: with mp_quantriscr 8, the new row gets 8 - 10 + 4 = 2.
            dTb1.Rows(0).Item("mp_quantriscr") = IIf(NTSCDec(dTb1.Rows(0).Item("mp_quant")) - dQta >= NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")), 0,
                                                     NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")) - NTSCDec(dTb1.Rows(0).Item("mp_quant")) + dQta)
            ' This must run before mp_quant is overwritten on the next line, because it divides by
            ' the original quantity: 4 * 5 / 10 = 2 colli.
            dTb1.Rows(0).Item("mp_colli") = (dQta * NTSCDec(dTb1.Rows(0).Item("mp_colli"))) / NTSCDec(dTb1.Rows(0).Item("mp_quant"))
            dTb1.Rows(0).Item("mp_quant") = dQta
            ' A copy with nothing reserved drops its lot and serial references.
            If NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")) = 0 Then
                dTb1.Rows(0).Item("mp_lotto") = 0
                dTb1.Rows(0).Item("mp_codalflot") = " "
                dTb1.Rows(0).Item("mp_matric") = ""
            End If

            ' mp_riga of the new pallet line equals the mp_rigapall just set on the new movpic
            ' row, which keeps the two copies linked.
            dTb2.Rows(0).Item("mp_riga") = NTSCInt(dTb4.Rows(0).Item("xx_maxriga")) + 1
            ' Pallet colli are the new row's reserved colli minus the colli kept on the original
            ' pallet line, or its colli minus that amount when the colli do not exceed the
            ' difference.
            If NTSCDec(dTb1.Rows(0).Item("mp_colli")) > NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")) - ldColliNewRiscr Then
                dTb2.Rows(0).Item("mp_colli") = NTSCDec(dTb1.Rows(0).Item("mp_colliriscr")) - ldColliNewRiscr
            Else
                dTb2.Rows(0).Item("mp_colli") = NTSCDec(dTb1.Rows(0).Item("mp_colli")) - ldColliNewRiscr
            End If
            ' The pallet quantity follows the same rule, using quantity values and lDQtaRis.
            If NTSCDec(dTb1.Rows(0).Item("mp_quant")) > NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")) - lDQtaRis Then
                dTb2.Rows(0).Item("mp_quant") = NTSCDec(dTb1.Rows(0).Item("mp_quantriscr")) - lDQtaRis
            Else
                dTb2.Rows(0).Item("mp_quant") = NTSCDec(dTb1.Rows(0).Item("mp_quant")) - lDQtaRis
            End If
            ' An empty serial on the copied pallet row is stored as a single space.
            If NTSCStr(dTb2.Rows(0).Item("mp_matric")).Trim = "" Then
                dTb2.Rows(0).Item("mp_matric") = " "
            End If

            ' Column list and values are generated from the DataTable's columns with the mp_
            ' prefix, so every column read by SELECT movpic.* is written back.
            strSQL = "INSERT INTO movpic " & GetQueryInsertField(dTb1, "mp_", "") & " VALUES " & GetQueryInsertValue(dTb1, dTb1.Rows(0), "mp_", "")
            Execute(strSQL, DBTIPO.DBAZI, dbConn)
            strSQL = "INSERT INTO mpallet " & GetQueryInsertField(dTb2, "mp_", "") & " VALUES " & GetQueryInsertValue(dTb2, dTb2.Rows(0), "mp_", "")
            Execute(strSQL, DBTIPO.DBAZI, dbConn)

            ' The transaction is committed only after both inserts succeed.
            ChiudiTrans()
            dbConn.Close()
            Return True

        Catch ex As Exception
            If IsInTrans Then
                AnnullaTrans()
            End If
            If dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Creates a pallet header for pick lIdPick and one mpallet line per picking row, numbered
    ''' 1..n, then sets each picking row's mp_idpall and mp_rigapall to its line. If a referenced
    ''' testprb document is missing, it rolls back and returns False without setting strError.
    ''' </summary>
    Public Overridable Function CreaUdC(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal bImpa As Boolean, ByRef strError As String) As Boolean
        Dim strSQL As String = ""
        Dim lContRigaUdC As Integer
        Dim dTbDati As DataTable, dt As DataTable
        Dim dbConn As DbConnection
        Dim lIdUdc As Integer, strNomeUdc As String
        Dim dr As DataRow

        Try
            ' Runs before the transaction opens, so this deletion is not undone if the rest fails.
            If bImpa = True Then EliminaPaccoPicking(strDitta, -lIdPick)
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            strSQL = "SELECT movpic.* FROM movpic WHERE codditt = " & CStrSQL(strDitta) &
                " AND mp_idpick = " & lIdPick
            dTbDati = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)

            If bImpa = False Then
                ' The counter is read on dbConn inside the transaction and only saved by AggNuma
                ' after all inserts succeed.
                lIdUdc = LegNuma(strDitta, "UC", "", 0, True, dbConn)
                ' The name is "8" followed by the counter zero-padded to LunghezzaUdC minus one
                ' digits (default 9). For example, counter 123 gives "800000123".
                strNomeUdc = "8" & lIdUdc.ToString.PadLeft(NTSCInt(GetSettingBus("BSRMRICM", "OPZIONI", ".", "LunghezzaUdC", "9", "", "9")) - 1, "0"c)
            Else
                ' With bImpa, the name is the negated pick id as text. Pick 57 gives "-57", the
                ' same value passed to EliminaPaccoPicking above.
                strNomeUdc = NTSCStr(-lIdPick)
            End If

            strSQL = "INSERT INTO tpallet " &
                "(codditt, tp_idpall, tp_tipo, tp_generico, tp_ricsped, tp_sscc, tp_datins, tp_despall, tp_codcvuo) " &
                "VALUES (" & CStrSQL(strDitta) &
                ", " & CStrSQL(strNomeUdc) &
                ", " & CStrSQL(IIf(dTbDati.Rows.Count = 1, "S", "M")) &
                ", 'N', 'S', NULL, " & CDataSQL(Now) &
                ", ' ', 0)"
            Execute(strSQL, DBTIPO.DBAZI, dbConn)

            For lContRigaUdC = 0 To dTbDati.Rows.Count - 1
                dr = dTbDati.Rows(lContRigaUdC)

                ' The customer account and destination for each line come from the picking row's
                ' source document header.
                strSQL = "SELECT tm_conto, tm_coddest FROM testprb" &
                        " WHERE tm_tipork = " & CStrSQL(dr("mp_mxtipork")) &
                        " AND tm_anno = " & NTSCInt(dr("mp_mxanno")) &
                        " AND tm_serie = " & CStrSQL(dr("mp_mxserie")) &
                        " AND tm_numdoc = " & NTSCInt(dr("mp_mxnumdoc")) &
                        " AND codditt = " & CStrSQL(strDitta)
                dt = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
                ' A missing header aborts the whole pallet, including lines already inserted.
                If dt.Rows.Count = 0 Then
                    If IsInTrans Then
                        AnnullaTrans()
                    End If
                    dbConn.Close()
                    Return False
                End If

                ' Lines start with zero quantity and colli. The remaining fields are copied from
                ' the picking row, except mp_barcoder, which is a blank.
                strSQL = "INSERT INTO mpallet " &
                    "(codditt, mp_idpall, mp_riga, mp_codart, mp_datins, mp_fase, mp_quant, mp_unmis, mp_colli, " &
                    "mp_barcode, mp_lotto, mp_matric, mp_commeca, mp_tctaglia, mp_tcindtagl, mp_barcoder, " &
                    "mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga, mp_codalflot, mp_datscadlot, mp_conto, mp_coddest) " &
                    "VALUES (" & CStrSQL(strDitta) &
                    ", " & CStrSQL(strNomeUdc) &
                    ", " & lContRigaUdC + 1 &
                    ", " & CStrSQL(dr("mp_codart")) &
                    ", " & CDataSQL(Now) &
                    ", " & CStrSQL(dr("mp_fase")) &
                    ", 0" &
                    ", " & CStrSQL(dr("mp_unmis")) &
                    ", 0" &
                    ", " & CStrSQL(dr("mp_barcode")) &
                    ", " & NTSCInt(dr("mp_lotto")) &
                    ", " & CStrSQL(IIf(NTSCStr(dr("mp_matric")).Trim = "", "", dr("mp_matric"))) &
                    ", " & NTSCInt(dr("mp_commeca")) &
                    ", " & CStrSQL(dr("mp_tctaglia")) &
                    ", " & NTSCInt(dr("mp_tcindtagl")) &
                    ", " & CStrSQL(" ") &
                    ", " & CStrSQL(dr("mp_mxtipork")) &
                    ", " & NTSCInt(dr("mp_mxanno")) &
                    ", " & CStrSQL(dr("mp_mxserie")) &
                    ", " & NTSCInt(dr("mp_mxnumdoc")) &
                    ", " & NTSCInt(dr("mp_mxriga")) &
                    ", " & CStrSQL(dr("mp_codalflot")) &
                    ", " & CDataSQL(NTSCDate(dr("mp_datscadlot"))) &
                    ", " & NTSCInt(dt.Rows(0).Item("tm_conto")) &
                    ", " & NTSCInt(dt.Rows(0).Item("tm_coddest")) &
                    ")"
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
                ' Links the picking row to the pallet line just inserted, using the same
                ' lContRigaUdC + 1 number.
                strSQL = "UPDATE movpic" &
                    " SET mp_idpall = " & CStrSQL(strNomeUdc) &
                    ", mp_rigapall = " & lContRigaUdC + 1 &
                    " WHERE mp_idpick = " & lIdPick &
                    " AND mp_riga = " & NTSCInt(dr("mp_riga")) &
                    " AND mp_rigapick = " & NTSCInt(dr("mp_rigapick")) &
                    " AND codditt = " & CStrSQL(strDitta)
                Execute(strSQL, DBTIPO.DBAZI, dbConn)
                dr = Nothing
            Next

            If bImpa = False Then
                AggNuma(strDitta, "UC", "", 0, lIdUdc, True, True, strError, dbConn)
            End If

            ChiudiTrans()
            dbConn.Close()
            Return True

        Catch ex As Exception
            If IsInTrans Then
                AnnullaTrans()
            End If
            If dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Inserts an empty multi-line pallet header and returns its numeric name in lUdC. No
    ''' transaction or explicit connection is used, so the header insert and the AggNuma counter
    ''' save are not committed together.
    ''' </summary>
    Public Overridable Function CreaNuovoPacco(ByVal strDitta As String, ByRef lUdC As Integer, ByRef strError As String) As Boolean
        Dim strSQL As String = ""
        Dim lIdUdc As Integer

        Try
            lIdUdc = LegNuma(strDitta, "UC", "", 0, True)
            ' Same naming rule as CreaUdC, converted to Integer. With the default length 9, the
            ' largest value, 899999999, fits.
            lUdC = NTSCInt("8" & lIdUdc.ToString.PadLeft(NTSCInt(GetSettingBus("BSRMRICM", "OPZIONI", ".", "LunghezzaUdC", "9", "", "9")) - 1, "0"c))
            strSQL = "INSERT INTO tpallet " &
                "(codditt, tp_idpall, tp_tipo, tp_generico, tp_ricsped, tp_sscc, tp_datins, tp_despall, tp_codcvuo) " &
                "VALUES (" & CStrSQL(strDitta) &
                ", " & lUdC &
                ", 'M', 'N', 'S', ' ', " & CDataSQL(Now) &
                ", " & CStrSQL(" ") &
                ", 0)"
            ' Unlike CreaUdC, tp_idpall is written unquoted and tp_sscc is a blank instead of
            ' NULL.
            Execute(strSQL, DBTIPO.DBAZI, Nothing)

            AggNuma(strDitta, "UC", "", 0, lIdUdc, True, True, strError, Nothing)

            Return True

        Catch ex As Exception
            ' There is no transaction to roll back here. An exception after the insert leaves the
            ' header in place with the counter unsaved.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
