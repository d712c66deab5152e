' Writes single rows into the TTINCSOSP table, each built as one literal INSERT statement from a
' company code, an instance id, a progressive number and one or more DataRow sources. The first
' method maps a row with mi_ columns straight onto the table. The other four take a registration
' row dtrP for the ti_datreg, ti_numreg and ti_riga key, a row dtrT for the original registration
' and document data, and a taxable amount computed by the caller. They differ mainly in how the
' tax column ti_imposta is derived. Each method returns True once Execute completes, and any
' exception is passed through GestError and rethrown as NTSException, so a caller never gets False
' back.
Imports System.Data.Common

Partial Public Class CLDCGLIQI
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills every column of one TTINCSOSP row from the single row dtrIva, whose columns carry the
    ''' mi_ prefix, plus the three key values passed in. It returns True after the insert runs.
    ''' Every failure surfaces as an NTSException instead of a False result.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ1(ByVal strDitta As String, _
                                                   ByVal lIITTIncsosp As Integer, _
                                                   ByVal lProgTtincsosp As Integer, _
                                                   ByVal dtrIva As DataRow) As Boolean

        ' Declared outside the Try so the Catch block can hand the statement text to GestError. If
        ' the failure happens while the string is still being built, the text passed on is
        ' whatever was assigned before that point.
        Dim sSQL As String = ""

        Try

            ' Whether mi_ieddatregr is empty decides ti_datreg, ti_numreg, ti_riga and
            ' ti_datregor. When it is empty, each takes the IntSetDate("01/01/1900") branch.
            ' Otherwise the dates come from mi_datreg and mi_ieddatregr, and the numbers from
            ' mi_numreg and mi_riga. IIf evaluates both branches, so dtrIva must contain every
            ' referenced column even when its value is not used. ti_imposta comes from mi_importo,
            ' not from a column named like the target. The order of the VALUES list must match the
            ' column list exactly.
            sSQL = "INSERT INTO TTINCSOSP " & _
                   "(codditt, instid, ti_progr, ti_datreg, ti_numreg, ti_riga, " & _
                   "ti_datregor, ti_numregor, ti_rigaor, ti_numdoc, ti_alfdoc, " & _
                   "ti_datdoc, ti_numprot, ti_conto, ti_codiva, ti_causale, " & _
                   "ti_imponib, ti_imposta, ti_tregiva, ti_nregiva, ti_darave) " & _
                   "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lIITTIncsosp) & ", " & CStr(lProgTtincsosp) & ", " & _
                   CDataSQL(IIf(NTSCStr(dtrIva.Item("mi_ieddatregr")) = "", IntSetDate("01/01/1900"), NTSCStr(dtrIva.Item("mi_datreg"))).ToString) & ", " & _
                   CStr(NTSCInt(IIf(NTSCStr(dtrIva.Item("mi_ieddatregr")) = "", IntSetDate("01/01/1900"), NTSCInt(dtrIva("mi_numreg"))).ToString)) & ", " & _
                   CStr(NTSCInt(IIf(NTSCStr(dtrIva.Item("mi_ieddatregr")) = "", IntSetDate("01/01/1900"), NTSCInt(dtrIva("mi_riga"))).ToString)) & ", " & _
                   CDataSQL(IIf(NTSCStr(dtrIva.Item("mi_ieddatregr")) = "", IntSetDate("01/01/1900"), NTSCStr(dtrIva("mi_ieddatregr"))).ToString) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_iednumregr"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_iedrigaregr"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_numdoc"))) & ", " & _
                   CStrSQL(NTSCStr(dtrIva.Item("mi_alfdoc"))) & ", " & _
                   CDataSQL(NTSCStr(dtrIva.Item("mi_datdoc"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_numpro"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_contocf"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_codiva"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_causale"))) & ", " & _
                   CDblSQL(NTSCDec(dtrIva.Item("mi_imponib"))) & ", " & _
                   CDblSQL(NTSCDec(dtrIva.Item("mi_importo"))) & ", " & _
                   CStrSQL(NTSCStr(dtrIva.Item("mi_tregiva"))) & ", " & _
                   CStr(NTSCInt(dtrIva.Item("mi_nregiva"))) & ", " & _
                   CStrSQL(NTSCStr(dtrIva.Item("mi_darave"))) & ")"

            ' Runs the finished statement through the inherited Execute. No parameters are used,
            ' so each value's quoting and format rely only on the CStrSQL, CDataSQL and CDblSQL
            ' helpers.
            Execute(sSQL)

            ' Reached only when Execute did not throw, so True is the only value this method can
            ' return normally.
            InsertIntoTTINCSOSPQ1 = True

        Catch ex As Exception
            ' Reads the application's error context before GestError runs, so both the context and
            ' the SQL text go into the formatted message.
            Dim InfoErr As String = oApp.InfoError
            Dim StrErr As String = GestError(ex, Me, sSQL, InfoErr)
            ' Wrapping the message in NTSException replaces the original exception type. Callers
            ' catching specific database exceptions will not see them here.
            Throw New NTSException(StrErr)

        End Try

    End Function

    ''' <summary>
    ''' The new row's own registration key comes from dtrP, while the original registration,
    ''' document, account, VAT code, causal and register fields come from dtrT. The taxable amount
    ''' is supplied by the caller.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ2(ByVal strDitta As String, _
                                                   ByVal lIITTIncsosp As Integer, _
                                                   ByVal lProgTtincsosp As Integer, _
                                                   ByVal dImponib As Decimal, _
                                                   ByVal dtrP As DataRow, ByVal dtrT As DataRow) As Boolean

        ' Kept outside the Try so the Catch can report the statement being run.
        Dim sSQL As String = ""

        Try

            ' ti_imposta is impiva from dtrT, rounded with ArrDbl to TrovaNdec(0) decimals and
            ' then negated. For example, impiva 12.345 rounded to 2 decimals gives 12.35, stored
            ' as -12.35. Rounding happens before negation here, unlike the scaled version below.
            sSQL = "INSERT INTO TTINCSOSP " & _
                   "(codditt, instid, ti_progr, ti_datreg, ti_numreg, ti_riga, " & _
                   "ti_datregor, ti_numregor, ti_rigaor, ti_numdoc, ti_alfdoc, " & _
                   "ti_datdoc, ti_numprot, ti_conto, ti_codiva, ti_causale, " & _
                   "ti_imponib, ti_imposta, ti_tregiva, ti_nregiva, ti_darave) " & _
                   "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lIITTIncsosp) & ", " & CStr(lProgTtincsosp) & ", " & _
                   CDataSQL(NTSCStr(dtrP.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_riga"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_riga"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numdoc"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_alfdoc"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datdoc"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numpro"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_contocf"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_codiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_causale"))) & ", " & _
                   CDblSQL(dImponib) & ", " & _
                   CDblSQL(ArrDbl(NTSCDec(dtrT.Item("impiva")), TrovaNdec(0)) * -1) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_tregiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_nregiva"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_darave"))) & ")"

            ' Executes the single insert, with no checks on existing rows having the same key
            ' values.
            Execute(sSQL)

            ' Only set after a successful Execute.
            InsertIntoTTINCSOSPQ2 = True

        Catch ex As Exception
            ' Same error path as the other inserts: capture context, format, rethrow.
            Dim InfoErr As String = oApp.InfoError
            Dim StrErr As String = GestError(ex, Me, sSQL, InfoErr)
            ' The rethrow means a failed insert always propagates to the caller as NTSException.
            Throw New NTSException(StrErr)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same column mapping as the negated version, but the tax is prorated by a third row
    ''' dtrY that supplies the document total totdoc.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ3(ByVal strDitta As String, _
                                                   ByVal lIITTIncsosp As Integer, _
                                                   ByVal lProgTtincsosp As Integer, _
                                                   ByVal dImponib As Decimal, _
                                                   ByVal dtrP As DataRow, ByVal dtrT As DataRow, ByVal dtrY As DataRow) As Boolean

        ' Declared before the Try so the Catch can use it.
        Dim sSQL As String = ""

        Try

            ' ti_imposta is impiva negated and multiplied by pn_importo over totdoc, then rounded.
            ' For example, impiva 22, pn_importo 50 and totdoc 100 give 22 * -1 * 0.5 = -11. The
            ' ratio uses Decimal division, so a zero totdoc raises DivideByZeroException, which
            ' the Catch turns into an NTSException.
            sSQL = "INSERT INTO TTINCSOSP " & _
                   "(codditt, instid, ti_progr, ti_datreg, ti_numreg, ti_riga, " & _
                   "ti_datregor, ti_numregor, ti_rigaor, ti_numdoc, ti_alfdoc, " & _
                   "ti_datdoc, ti_numprot, ti_conto, ti_codiva, ti_causale, " & _
                   "ti_imponib, ti_imposta, ti_tregiva, ti_nregiva, ti_darave) " & _
                   "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lIITTIncsosp) & ", " & CStr(lProgTtincsosp) & ", " & _
                   CDataSQL(NTSCStr(dtrP.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_riga"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_riga"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numdoc"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_alfdoc"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datdoc"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numpro"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_contocf"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_codiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_causale"))) & ", " & _
                   CDblSQL(dImponib) & ", " & _
                   CDblSQL(ArrDbl(NTSCDec(dtrT.Item("impiva")) * -1 * (NTSCDec(dtrP.Item("pn_importo")) / NTSCDec(dtrY.Item("totdoc"))), TrovaNdec(0))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_tregiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_nregiva"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_darave"))) & ")"

            ' Runs the insert for the prorated row.
            Execute(sSQL)

            ' True only after the statement executes without an exception.
            InsertIntoTTINCSOSPQ3 = True

        Catch ex As Exception
            ' Collects the application error information for the message.
            Dim InfoErr As String = oApp.InfoError
            Dim StrErr As String = GestError(ex, Me, sSQL, InfoErr)
            ' Propagates the formatted failure to the caller.
            Throw New NTSException(StrErr)

        End Try

    End Function

    ''' <summary>
    ''' Same mapping as the other dtrP and dtrT versions, but ti_imposta keeps the sign of impiva.
    ''' dtrY is accepted but never read in this body.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ4(ByVal strDitta As String, _
                                                   ByVal lIITTIncsosp As Integer, _
                                                   ByVal lProgTtincsosp As Integer, _
                                                   ByVal dImponib As Decimal, _
                                                   ByVal dtrP As DataRow, ByVal dtrT As DataRow, ByVal dtrY As DataRow) As Boolean

        ' Outside the Try for use in the error report.
        Dim sSQL As String = ""

        Try

            ' ti_imposta is impiva rounded to TrovaNdec(0) decimals with no sign change or
            ' proration. For example, impiva 7.004 at 2 decimals is stored as 7.
            sSQL = "INSERT INTO TTINCSOSP " & _
                   "(codditt, instid, ti_progr, ti_datreg, ti_numreg, ti_riga, " & _
                   "ti_datregor, ti_numregor, ti_rigaor, ti_numdoc, ti_alfdoc, " & _
                   "ti_datdoc, ti_numprot, ti_conto, ti_codiva, ti_causale, " & _
                   "ti_imponib, ti_imposta, ti_tregiva, ti_nregiva, ti_darave) " & _
                   "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lIITTIncsosp) & ", " & CStr(lProgTtincsosp) & ", " & _
                   CDataSQL(NTSCStr(dtrP.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_riga"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_riga"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numdoc"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_alfdoc"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datdoc"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numpro"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_contocf"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_codiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_causale"))) & ", " & _
                   CDblSQL(dImponib) & ", " & _
                   CDblSQL(ArrDbl(NTSCDec(dtrT.Item("impiva")), TrovaNdec(0))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_tregiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_nregiva"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_darave"))) & ")"

            ' Executes the built statement.
            Execute(sSQL)

            ' Set only when Execute returns normally.
            InsertIntoTTINCSOSPQ4 = True

        Catch ex As Exception
            ' Gathers context for GestError.
            Dim InfoErr As String = oApp.InfoError
            Dim StrErr As String = GestError(ex, Me, sSQL, InfoErr)
            ' Rethrows as NTSException.
            Throw New NTSException(StrErr)

        End Try

    End Function

    ''' <summary>
    ''' Its body builds the same statement as the unscaled, unsigned version above. The taxable
    ''' amount and the rounded impiva are written as given, and dtrY is not read.
    ''' </summary>
    Public Overridable Function InsertIntoTTINCSOSPQ5(ByVal strDitta As String, _
                                                   ByVal lIITTIncsosp As Integer, _
                                                   ByVal lProgTtincsosp As Integer, _
                                                   ByVal dImponib As Decimal, _
                                                   ByVal dtrP As DataRow, ByVal dtrT As DataRow, ByVal dtrY As DataRow) As Boolean

        ' Holds the statement so the Catch can report it.
        Dim sSQL As String = ""

        Try

            ' The column list and value mapping are the same as in the version above, so any
            ' change to the table's columns must be applied to each of these statements.
            sSQL = "INSERT INTO TTINCSOSP " & _
                   "(codditt, instid, ti_progr, ti_datreg, ti_numreg, ti_riga, " & _
                   "ti_datregor, ti_numregor, ti_rigaor, ti_numdoc, ti_alfdoc, " & _
                   "ti_datdoc, ti_numprot, ti_conto, ti_codiva, ti_causale, " & _
                   "ti_imponib, ti_imposta, ti_tregiva, ti_nregiva, ti_darave) " & _
                   "VALUES (" & CStrSQL(strDitta) & ", " & CStr(lIITTIncsosp) & ", " & CStr(lProgTtincsosp) & ", " & _
                   CDataSQL(NTSCStr(dtrP.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrP.Item("pn_riga"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numreg"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_riga"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numdoc"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_alfdoc"))) & ", " & _
                   CDataSQL(NTSCStr(dtrT.Item("pn_datdoc"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_numpro"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_contocf"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_codiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_causale"))) & ", " & _
                   CDblSQL(dImponib) & ", " & _
                   CDblSQL(ArrDbl(NTSCDec(dtrT.Item("impiva")), TrovaNdec(0))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_tregiva"))) & ", " & _
                   CStr(NTSCInt(dtrT.Item("pn_nregiva"))) & ", " & _
                   CStrSQL(NTSCStr(dtrT.Item("pn_darave"))) & ")"

            ' Executes the single insert.
            Execute(sSQL)

            ' Returned only on success.
            InsertIntoTTINCSOSPQ5 = True

        Catch ex As Exception
            ' Reads the error context before formatting.
            Dim InfoErr As String = oApp.InfoError
            Dim StrErr As String = GestError(ex, Me, sSQL, InfoErr)
            ' Every exception leaves this method as an NTSException carrying the GestError text.
            Throw New NTSException(StrErr)

        End Try

    End Function

End Class
