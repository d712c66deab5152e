' Deletes an accounting registration together with the rows that depend on it, and offers a short
' entry point for creating one. CancellaRegistrazione first lets a custom override handle the call
' through CheckInvokeCustomFunction. If no override handles it, it runs deletes and updates on the
' connection it was given. These are keyed on company, registration date, registration number and
' pn_integr, and cover the main registration plus the optional linked registrations passed with a
' number greater than zero. For each of these registrations it calls CancellaRegistrazione_CA2
' when bCa2 is set, which deletes the priana2 and pria2comp rows found through their pa2_progr
' values. Any error is rethrown as an NTSException built by CLN__STD.GestError from the exception
' and the last SQL text.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Collections
Imports System.Reflection

Partial Public Class CLDVEPNFA
	Inherits CLD__BASE

    ''' <summary>
    ''' Returns True once every statement has run, or the override's result when
    ''' CheckInvokeCustomFunction handles the call. Each princomp delete finds its rows by joining
    ''' to prinot, so it must run before the matching PRINOT delete; if PRINOT went first, the join
    ''' would match nothing and the princomp rows would stay.
    ''' </summary>
    Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, ByVal strInt As String, ByVal strDatregf As String, ByVal lNumregf As Integer, ByVal strDatregin As String, ByVal lNumregin As Integer, ByVal strDatregom As String, ByVal lNumregom As Integer, ByVal bGestStanziamenti As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lContOld As Integer, ByVal nAnnoOld As Integer, ByVal strSerieOld As String, ByVal lNumdocOld As Integer, ByRef dbConn As System.Data.Common.DbConnection, ByRef dtrTm As DataRow, _
                                           ByVal bCa2 As Boolean, ByVal bProfes As Boolean, ByVal bModDII As Boolean, ByVal bCollegaMG_DI As Boolean) As Boolean

        ' rec is reused for both lookups below and is cleared again in Finally, whichever path
        ' leaves the method.
        Dim rec As New DataTable
        Dim strSQL As String = ""
        Dim i As Integer = 0

        Try

            Dim args As ArrayList
            Dim res As Object = Nothing

            ' The order of this list matters: index 17 is dbConn and index 18 is dtrTm, and both
            ' are read back after a handled custom call.
            args = New ArrayList(New Object() {strDitta, strInt, strDatregf, lNumregf _
                                                        , strDatregin, lNumregin _
                                                        , strDatregom, lNumregom _
                                                        , bGestStanziamenti, strTipork, nAnno, strSerie _
                                                        , lNumdoc, lContOld, nAnnoOld, strSerieOld _
                                                        , lNumdocOld, dbConn, dtrTm, bCa2 _
                                                        , bProfes, bModDII, bCollegaMG_DI})

            ' When the custom function handles the call, the ByRef values come back through the
            ' args list and its res is returned as the result, so none of the SQL below runs.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, args, res) Then
                dbConn = CType(args(17), DbConnection)
                dtrTm = CType(args(18), DataRow)
                Return res
            End If

            ' A value of -1 means the old account and document key is not known, so it is read
            ' from row 1 of the main registration. For example, a first row with pn_conto 4010001,
            ' pn_annpar 2023, pn_alfpar "A" and pn_numpar 15 fills the four Old values. If no row
            ' is found, lContOld stays -1 and the SCADEN delete further down is skipped.
            If lContOld = -1 Then
                strSQL = "SELECT pn_conto, pn_annpar, pn_alfpar, pn_numpar FROM prinot " _
                        & "WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND pn_riga = 1 AND pn_datreg = " & CDataSQL(NTSCDate(strDatregf)) _
                        & " AND pn_numreg = " & lNumregf.ToString
                rec = OpenRecordset(strSQL, , dbConn)
                If rec.Rows.Count > 0 Then
                    lContOld = NTSCInt(rec.Rows(0)("pn_conto"))
                    nAnnoOld = NTSCInt(rec.Rows(0)("pn_annpar"))
                    strSerieOld = NTSCStr(rec.Rows(0)("pn_alfpar"))
                    lNumdocOld = NTSCInt(rec.Rows(0)("pn_numpar"))
                End If
                rec.Clear()
            End If


            ' This block runs only when bProfes is set, the main number is not 0 and strTipork is
            ' not "3". For type "2", prfatt is first reset and has rxp_totincpag taken off its
            ' rx_nettoinc through the join to princpag. This must happen before those princpag
            ' rows are deleted, because the update finds its amounts through them.
            If bProfes And (Not lNumregf = 0) And (Not strTipork = "3") Then
                If strTipork = "2" Then
                    strSQL = "UPDATE prfatt SET rx_flchiu = 'N', rx_nettoinc = rx_nettoinc - rxp_totincpag " _
                        & "FROM prfatt INNER JOIN princpag ON prfatt.codditt = princpag.codditt AND prfatt.rx_datreg = princpag.rxp_datregr AND prfatt.rx_numreg = princpag.rxp_numregr AND prfatt.rx_rigareg = princpag.rxp_rigaregr " _
                        & "WHERE prfatt.codditt = " & CStrSQL(strDitta) _
                        & " AND rxp_datreg = " & CDataSQL(strDatregf) _
                        & " AND rxp_numreg = " & lNumregf _
                        & " AND rxp_rigareg = 1"
                    i = Execute(strSQL, , dbConn)
                    strSQL = "DELETE FROM princpag WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND rxp_datreg = " & CDataSQL(strDatregf) _
                        & " AND rxp_numreg = " & lNumregf _
                        & " AND rxp_rigareg = 1"
                    i = Execute(strSQL, , dbConn)
                Else
                    ' For every other type, the princpag rows that refer to this registration
                    ' through rxp_datregr and rxp_numregr go first, then its own prfatt row 1.
                    strSQL = "DELETE FROM princpag WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND rxp_datregr = " & CDataSQL(strDatregf) _
                        & " AND rxp_numregr = " & lNumregf _
                        & " AND rxp_rigareg = 1"
                    i = Execute(strSQL, , dbConn)
                    strSQL = "DELETE FROM prfatt WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND rx_datreg = " & CDataSQL(strDatregf) _
                        & " AND rx_numreg = " & lNumregf _
                        & " AND rx_rigareg = 1"
                    i = Execute(strSQL, , dbConn)
                End If
            End If

            ' Type "3" also skips these movusat and MOVIVA deletes, in the same way it skips the
            ' block above.
            If Not strTipork = "3" Then
                strSQL = "DELETE FROM movusat WHERE mu_datregr = " & CDataSQL(strDatregf) _
                    & " AND mu_numregr = " & lNumregf.ToString _
                    & " AND codditt = " & CStrSQL(strDitta)
                i = Execute(strSQL, , dbConn)

                strSQL = "DELETE FROM MOVIVA WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND mi_datreg = " & CDataSQL(strDatregf) _
                        & " AND mi_numreg = " & lNumregf.ToString _
                        & " AND mi_integr = " & CStrSQL(strInt)
                i = Execute(strSQL, , dbConn)
            End If


            ' This runs only when both flags are set. It reads the main registration's first
            ' prinot row, joined to anagra for an_tipo. It must come before the PRINOT delete
            ' below, since that row is its only source. GestisciFlagChiusura is called with "C"
            ' only when both pn_dianno and pn_dinumero are non-zero.
            If bModDII And bCollegaMG_DI Then

                'rimuove impegni fiscali
                Dim rs As New DataTable
                strSQL = " SELECT pn_dianno, pn_dinumero, an_tipo FROM prinot " _
                    & "INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto " _
                    & "WHERE prinot.codditt = " & CStrSQL(strDitta) _
                    & " AND pn_datreg = " & CDataSQL(strDatregf) _
                    & " AND pn_numreg = " & lNumregf.ToString _
                    & " AND pn_integr = " & CStrSQL(strInt) & " "
                rs = OpenRecordset(strSQL, , dbConn)
                If rs.Rows.Count > 0 Then
                    If (Not NTSCInt(rs.Rows(0)("pn_dianno")) = 0) And (Not NTSCInt(rs.Rows(0)("pn_dinumero")) = 0) Then
                        'resetta il flag di chiusura
                        GestisciFlagChiusura("C", strDitta, rs.Rows(0)("an_tipo").ToString, NTSCInt(rs.Rows(0)("pn_dianno")), NTSCInt(rs.Rows(0)("pn_dinumero")), dbConn)
                    End If
                End If
            End If
            ' The main registration's princomp rows go first, while prinot still holds the rows
            ' the join needs.
            strSQL = "DELETE princomp " _
                & " FROM princomp INNER JOIN prinot ON princomp.codditt = prinot.codditt " _
                & " AND princomp.pnc_datreg = prinot.pn_datreg " _
                & " AND princomp.pnc_numreg = prinot.pn_numreg " _
                & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                & " AND pn_datreg = " & CDataSQL(strDatregf) _
                & " AND pn_numreg = " & lNumregf.ToString _
                & " AND pn_integr = " & CStrSQL(strInt) & " "
            i = Execute(strSQL, , dbConn)

            strSQL = " DELETE FROM PRINOT WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND pn_datreg = " & CDataSQL(strDatregf) _
                        & " AND pn_numreg = " & lNumregf.ToString _
                        & " AND pn_integr = " & CStrSQL(strInt) & " "
            i = Execute(strSQL, , dbConn)

            ' CA2 rows for the main registration are removed only when its number is positive.
            If bCa2 And lNumregf > 0 Then
                CancellaRegistrazione_CA2(dbConn, strDitta, strDatregf, lNumregf)
            End If

            ' A positive lNumregin means there is a linked registration to remove. It follows the
            ' same princomp-then-PRINOT order, its own CA2 cleanup, and then reopens every
            ' schedule row it had settled.
            If lNumregin > 0 Then
                strSQL = "DELETE princomp " _
                    & " FROM princomp INNER JOIN prinot ON princomp.codditt = prinot.codditt " _
                    & " AND princomp.pnc_datreg = prinot.pn_datreg " _
                    & " AND princomp.pnc_numreg = prinot.pn_numreg " _
                    & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                    & " AND pn_datreg = " & CDataSQL(strDatregin) _
                    & " AND pn_numreg = " & lNumregin.ToString _
                    & " AND pn_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

                strSQL = "DELETE FROM PRINOT WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND pn_datreg = " & CDataSQL(strDatregin) _
                            & " AND pn_numreg = " & lNumregin.ToString _
                            & " AND pn_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

                If bCa2 Then
                    CancellaRegistrazione_CA2(dbConn, strDitta, strDatregin, lNumregin)
                End If

                'Aggiornamento degli scadenzari di tutte le fatture saldate con la registrazione di incasso che stò cancellando 
                strSQL = "UPDATE scaden SET sc_flsaldato = 'N', sc_dtsaldato = null, sc_rgsaldato = 0" _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " AND sc_flsaldato = 'S'" _
                & " AND sc_dtsaldato = " & CDataSQL(strDatregin) _
                & " AND sc_rgsaldato = " & lNumregin.ToString _
                & " AND sc_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

            End If

            ' A positive lNumregom removes a second linked registration in the same order, but it
            ' resets no schedule rows.
            If lNumregom > 0 Then
                strSQL = "DELETE princomp " _
                    & " FROM princomp INNER JOIN prinot ON princomp.codditt = prinot.codditt " _
                    & " AND princomp.pnc_datreg = prinot.pn_datreg " _
                    & " AND princomp.pnc_numreg = prinot.pn_numreg " _
                    & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                    & " AND pn_datreg = " & CDataSQL(strDatregom) _
                    & " AND pn_numreg = " & lNumregom.ToString _
                    & " AND pn_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

                strSQL = "DELETE FROM PRINOT WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND pn_datreg = " & CDataSQL(strDatregom) _
                            & " AND pn_numreg = " & lNumregom.ToString _
                            & " AND pn_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

                If bCa2 Then
                    CancellaRegistrazione_CA2(dbConn, strDitta, strDatregom, lNumregom)
                End If
            End If

            ' This deletes the schedule rows of the old account and document key, taken either
            ' from the arguments or from the lookup at the start. For example, account 4010001,
            ' year 2023, series "A" and number 15 remove only the rows with that exact key and the
            ' same sc_integr.
            If Not lContOld = -1 Then
                strSQL = "DELETE FROM SCADEN WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND sc_conto = " & lContOld _
                    & " AND sc_annpar = " & nAnnoOld _
                    & " AND sc_alfpar = " & CStrSQL(strSerieOld) & " " _
                    & " AND sc_numpar = " & lNumdocOld _
                    & " AND sc_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)

            End If

            ' Only for type "N" does the main registration reopen the schedule rows that it had
            ' itself settled, matched on its own date and number.
            If strTipork = "N" Then
                strSQL = "UPDATE scaden SET sc_flsaldato = 'N', sc_dtsaldato = null, sc_rgsaldato = 0" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND sc_flsaldato = 'S'" _
                    & " AND sc_dtsaldato = " & CDataSQL(strDatregf) _
                    & " AND sc_rgsaldato = " & lNumregf.ToString _
                    & " AND sc_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)
            End If

            ' PRIANA rows are removed for the main registration and for lNumregom, but never for
            ' lNumregin.
            strSQL = "DELETE FROM PRIANA WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND pa_datreg = " & CDataSQL(strDatregf) _
                        & " and pa_numreg = " & lNumregf.ToString _
                        & " and pa_integr = " & CStrSQL(strInt) & " "
            i = Execute(strSQL, , dbConn)

            If lNumregom > 0 Then
                strSQL = "DELETE FROM PRIANA WHERE codditt = " & CStrSQL(strDitta) _
                            & " AND pa_datreg = " & CDataSQL(strDatregom) _
                            & " and pa_numreg = " & lNumregom.ToString _
                            & " and pa_integr = " & CStrSQL(strInt) & " "
                i = Execute(strSQL, , dbConn)
            End If

            ' This runs only with bGestStanziamenti and a type of D, K, £ or (. It reads testmag
            ' rows for this invoice's type, year, series and number that have tm_flelvuo 'S' and a
            ' non-zero tm_numrgin. Each such row names one further registration to remove.
            If bGestStanziamenti And (strTipork = "D" Or strTipork = "K" Or strTipork = "£" Or strTipork = "(") Then
                rec.Clear()
                strSQL = "SELECT tm_datregin, tm_numrgin " _
                    & " FROM testmag WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tm_tiporkfat = " & CStrSQL(strTipork) _
                    & " AND tm_annfat = " & nAnno.ToString _
                    & " AND tm_alffat = " & CStrSQL(strSerie) _
                    & " AND tm_numfat = " & lNumdoc.ToString _
                    & " AND tm_flelvuo = 'S'" _
                    & " AND tm_numrgin <> 0"
                rec = OpenRecordset(strSQL, , dbConn)
                ' Each row read gives the keys (tm_datregin, tm_numrgin) of one registration to
                ' delete. The loop reuses i.
                For i = 0 To rec.Rows.Count - 1
                    strSQL = "DELETE princomp " _
                        & " FROM princomp INNER JOIN prinot ON princomp.codditt = prinot.codditt " _
                        & " AND princomp.pnc_datreg = prinot.pn_datreg " _
                        & " AND princomp.pnc_numreg = prinot.pn_numreg " _
                        & " WHERE prinot.codditt = " & CStrSQL(strDitta) _
                        & " AND pn_datreg = " & CDataSQL(NTSCDate(rec.Rows(i)("tm_datregin"))) _
                        & " AND pn_numreg = " & NTSCInt(rec.Rows(i)("tm_numrgin")).ToString _
                        & " AND pn_integr = " & CStrSQL(strInt)
                    ' Inside this loop the row counts returned by Execute are discarded, so i
                    ' keeps working as the loop index.
                    Execute(strSQL, , dbConn)

                    strSQL = "DELETE FROM prinot " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND pn_datreg = " & CDataSQL(NTSCDate(rec.Rows(i)("tm_datregin"))) _
                        & " AND pn_numreg = " & NTSCInt(rec.Rows(i)("tm_numrgin")).ToString _
                        & " AND pn_integr = " & CStrSQL(strInt)
                    Execute(strSQL, , dbConn)

                    strSQL = "DELETE FROM priana " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND pa_datreg = " & CDataSQL(NTSCDate(rec.Rows(i)("tm_datregin"))) _
                        & " and pa_numreg = " & NTSCInt(rec.Rows(i)("tm_numrgin")).ToString _
                        & " and pa_integr = " & CStrSQL(strInt) & " "
                    Execute(strSQL, , dbConn)
                Next i
                rec.Clear()
            End If

            Return True

        Catch Err As Exception

            ' The message is built with the last strSQL, which identifies the statement that
            ' failed. This method does no rollback of the statements that had already run.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        Finally

            rec.Clear()

        End Try

    End Function
	
	''' <summary>
	''' Returns True when the registration has no priana2 rows or once the deletes have run, and
	''' False when NTSGroupBy fails. It builds a comma-separated IN list of pa2_progr values from
	''' the registration's own rows. For rows whose pa2_mmtipork is 'T', it also adds every progr
	''' tied to the same document year, series and number. It then deletes pria2comp before priana2
	''' with that list.
	''' </summary>
	Public Overridable Function CancellaRegistrazione_CA2(ByRef dbConn As System.Data.Common.DbConnection, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
		Dim strSQL As String = ""
		Dim rec As New DataTable
		Dim rec00 As New DataTable
		Dim rows() As DataRow = Nothing
		Dim strWhere As String = ""
		' lProgr starts at 0, so a pa2_progr of 0 is never added by the first loop.
		Dim lProgr As Decimal = 0
		Try
			strSQL = "SELECT DISTINCT pa2_progr, pa2_datreg, pa2_numreg, pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc " _
				& " FROM priana2 " _
				& " WHERE codditt = " & CStrSQL(strDitta) _
				& " And pa2_datreg = " & CDataSQL(strDatreg) _
				& " And pa2_numreg = " & lNumreg.ToString
			rec = OpenRecordset(strSQL)
			
			If rec.Rows.Count = 0 Then
				Return True
			End If
			For Each dtr As DataRow In rec.Rows
				' Only consecutive equal values are skipped. DISTINCT runs over seven columns, so
				' the same progr can appear in several rows. For example, progr 12, 12, 15 gives
				' "12, 15, ".
				If Not lProgr = NTSCDec(dtr("pa2_progr")) Then
					strWhere = strWhere & CDblSQL(NTSCDec(dtr("pa2_progr"))) & ", "
					lProgr = NTSCDec(dtr("pa2_progr"))
				End If
			Next dtr
			
			rows = rec.Select("pa2_mmtipork = 'T'")
			If rows.Length > 0 Then
				Dim objGroup As CLEGROUPBY
				objGroup = New CLEGROUPBY
                Dim rs1 As New DataTable
                rs1.Clear()
				' One row per distinct year, series and number among the 'T' rows ends up in rs1.
				' If grouping fails, the method returns False and nothing has been deleted.
				If Not objGroup.NTSGroupBy(rec, rs1, "pa2_mmanno, pa2_mmserie, pa2_mmnumdoc", "pa2_mmtipork = 'T'", "pa2_mmanno, pa2_mmserie, pa2_mmnumdoc") Then
					Return False
				End If
				For Each dtr As DataRow In rs1.Rows
					strSQL = "SELECT DISTINCT pa2_progr " _
						& " FROM priana2 " _
						& " WHERE codditt = " & CStrSQL(strDitta) _
						& " And pa2_mmtipork = 'T' And pa2_mmanno = " & dtr("pa2_mmanno").ToString _
						& " And pa2_mmserie = " & CStrSQL(dtr("pa2_mmserie")) _
						& " And pa2_mmnumdoc = " & dtr("pa2_mmnumdoc").ToString
					rec00 = OpenRecordset(strSQL)
					For Each dtr2 As DataRow In rec00.Rows
						' Every progr of the document is added, even one already in the list.
						' Repeated values in an IN list select the same rows.
						strWhere = strWhere & CDblSQL(NTSCDec(dtr2("pa2_progr"))) & ", "
					Next
					rec00.Clear()
				Next
			End If
			
			' An empty list can occur here only when every progr found was 0, and in that case
			' nothing is deleted.
			If strWhere.Trim = "" Then
				Return True
			End If
			' The trailing ", " is cut off, so "12, 15, " becomes "12, 15".
			strWhere = strWhere.Substring(0, strWhere.Length - 2)
			
			' pria2comp rows are deleted before the priana2 rows that carry the same progr values.
			strSQL = "DELETE pria2comp WHERE codditt = " & CStrSQL(strDitta) & " AND pac_progr IN (" & strWhere & ")"
			Execute(strSQL, , dbConn)
			
			strSQL = "DELETE priana2 WHERE codditt = " & CStrSQL(strDitta) & " and pa2_progr IN (" & strWhere & ")"
			Execute(strSQL, , dbConn)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
#Region "Routine sulla creazione"
	
	''' <summary>
	''' This overload passes all its arguments unchanged to the fuller CreaRegistrazione overload.
	''' It adds the fixed trailing values "A", Nothing, False, Nothing, False, "N", Nothing, False
	''' and 0, and returns that overload's result. Errors are wrapped with an empty SQL text.
	''' </summary>
	Public Overridable Function CreaRegistrazione(ByVal strDitta As String, ByRef dttPN As DataTable, ByRef dttMO As DataTable, ByRef dttSC As DataTable, ByRef dttCA As DataTable, ByVal strDatreg As String, ByRef dtrTm As DataRow, ByVal strInt As String, ByVal strDatregfOld As String, ByVal lNumregfOld As Integer, ByVal strDatreginOld As String, ByVal lNumreginOld As Integer, ByVal strDatregomOld As String, ByVal lNumregomOld As Integer, ByVal bGestStanziamenti As Boolean, ByVal lContOld As Integer, ByVal nAnnoOld As Integer, ByVal strSerieOld As String, ByVal lNumdocOld As Integer, ByVal bStornaStanziamenti As Boolean, ByVal lNumregStanziamenti As Integer, ByVal nCauststanz As Integer, ByVal strCausaleStornoStanz As String, ByRef strErr As String, ByVal nAnnoDoc As Integer, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal bAggProtP As Boolean, ByVal strAlfdocP As String, ByVal lNumdocP As Integer, ByVal bAggProtP2 As Boolean, ByVal strAlfdocP2 As String, ByVal lNumdocP2 As Integer) As Boolean
		Try
			Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, "A", Nothing, False, Nothing, False, "N", Nothing, False, 0)
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
		End Try
	End Function
	
#End Region
	
End Class
