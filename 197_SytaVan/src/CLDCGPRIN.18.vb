Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.Common


Partial Public Class CLDCGPRIN
    Inherits CLD__BASE
    ' Recupera ritenute legate a una specifica fattura ricevuta
    Public Overridable Function RitenuteLegRitenutaRkAll(ByVal strDitta As String, ByVal nRtProgr As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' A WHERE is appended, so the base query from RitenutQueryLoadRitenut must not already
            ' contain one.
            strSQL = RitenutQueryLoadRitenut() & _
                    " WHERE rt_progr = " & nRtProgr.ToString & _
                    " AND ritenut.codditt = " & CStrSQL(strDitta)
            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            ' Each method rethrows failures as NTSException, passing the SQL text built up to that
            ' point.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function RitenuteGetMgsboxPagamentiAssociati(ByVal strDitta As String, ByVal lProgr As Integer) As String
        Dim strSQL As String = ""
        Dim dttRec As DataTable = New DataTable()
        Dim stReturn As String = ""
        Dim I As Integer = 0

        Try
            strSQL = "SELECT rtp_datreg, rtp_numreg, rtp_imppag FROM pagcomp" & _
                            " WHERE rtp_progr = " & lProgr.ToString & _
                            " AND codditt = " & CStrSQL(strDitta)
            dttRec = Me.OpenRecordset(strSQL)
            If dttRec.Rows.Count > 0 Then
                stReturn = oApp.Tr(Me, 128127492642174507, "Elenco incassi/pagamenti (data/numero reg./importo):") & vbCrLf
                For I = 0 To dttRec.Rows.Count - 1
                    With dttRec.Rows(I)
                        ' Right pads or truncates to fixed widths. Registration number 42 becomes
                        ' "   42", and amounts take 12 characters, cut from the left if longer.
                        ' The query has no ORDER BY, so the row order is not fixed.
                        stReturn &= NTSCDate(.Item("rtp_datreg")).ToShortDateString + " - " + Right("     " & .Item("rtp_numreg").ToString, 5) + " - " + Right("            " & NTSCDec(.Item("rtp_imppag")).ToString(oApp.FormatImporti), 12) & vbCrLf
                    End With
                Next
                Return stReturn
            Else
                Return oApp.Tr(Me, 128794499732314000, "Per la fattura selezionata non risultano incassi/pagamenti")
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function RitenuteGetMaxNumrataPag(ByVal strDitta As String, ByVal lRitProgr As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttRec As DataTable = New DataTable()
        Dim nReturn As Integer = 0

        Try
            ' MAX without GROUP BY always returns exactly one row. It is NULL when the withholding
            ' has no payments, and the result then depends on NTSCInt.
            strSQL = "SELECT max(rtp_numrata) as RATA FROM pagcomp" & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND rtp_progr = " & lRitProgr.ToString

            dttRec = Me.OpenRecordset(strSQL)
            If dttRec.Rows.Count > 0 Then
                nReturn = NTSCInt(dttRec.Rows(0)("RATA"))
            End If
            dttRec.Clear()
            Return nReturn
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function RitenuteGetSummPagatoNoRegCorr(ByVal strDitta As String, ByVal lRitProgr As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Excludes only rows that match both the date and the number of the given
            ' registration. Other registrations on the same date are still summed. With no other
            ' payments every sum is NULL.
            strSQL = "SELECT sum(rtp_imppag) as PAGATO, sum(rtp_compens) as compens, sum(rtp_nonsogg) as nonsogg, sum(rtp_iva) as iva, sum(rtp_impritenut) as ritenut, sum(rtp_prritendit) as prritenutdit," & _
                     " sum(rtp_prritenper) as prritenutper, sum(rtp_altriprev) as altriprev, sum(rtp_nonsoggiva) as nonsoggiva, sum(rtp_7noncon) as noncon," & _
                     " sum(rtp_7quopro) as quopro, sum(rtp_7ritsos) as ritsos, sum(rtp_7impenp) as impenp, sum(rtp_7altsom) as altsom, sum(rtp_7regtra) as regtra," & _
                     " sum(rtp_7regsos) as regsos, sum(rtp_7impopr) as impopr, sum(rtp_7ritpre) as ritpre, sum(rtp_7imppre) as imppre, sum(rtp_7totfat) as totfat" & _
                     " FROM pagcomp WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND rtp_progr = " & lRitProgr & _
                     " AND NOT (rtp_datreg = " & CDataSQL(strDatreg) & _
                     " AND rtp_numreg = " & lNumreg.ToString & ") "
            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function RitenutCheckRitenutaRilevataInFattura(ByVal strDitta As String, ByRef dttOut As DataTable, ByVal strDatregFt As String, ByVal lNumregFt As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            ' The LEFT JOIN keeps the withholding even when no posting line credits exactly
            ' rt_ritenut with pn_partite = 'N'. In that case the prinot columns are NULL.
            strSQL = "SELECT TOP 1 * " & _
                    " FROM ritenut" & _
                    " LEFT JOIN prinot ON prinot.codditt = ritenut.codditt " & _
                    " AND prinot.pn_datreg = ritenut.rt_datreg " & _
                    " AND prinot.pn_numreg = ritenut.rt_numreg " & _
                    " AND prinot.pn_avere = ritenut.rt_ritenut " & _
                    " AND prinot.pn_partite = 'N' " & _
                    " WHERE ritenut.codditt = " & CStrSQL(strDitta) & _
                    " AND rt_datreg = " & CDataSQL(strDatregFt) & _
                    " AND rt_numreg = " & lNumregFt.ToString & _
                    " ORDER BY pn_riga "
            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetMaxRigaMovcesp(ByVal strDitta As String, ByVal lCodcesp As Integer) As Integer
        Dim strSQL As String = ""
        Dim lReturn As Integer = 0
        Dim dttData As New DataTable
        Try
            lReturn = 0
            ' The GROUP BY makes the query return no rows when the asset has no movements, so 0 is
            ' returned.
            strSQL = "SELECT Max(me_riga) As Riga FROM movcesp" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND me_codcesp = " & lCodcesp.ToString & _
                        " GROUP BY codditt, me_codcesp"
            dttData = Me.OpenRecordset(strSQL)
            If dttData.Rows.Count > 0 Then
                lReturn = NTSCInt(dttData.Rows(0).Item("Riga"))
            End If
            dttData.Clear()
            Return lReturn
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function MovcespHasCespitiCollegati(ByVal strDitta As String, ByVal lCodcesp As Integer) As Boolean
        Dim strSQL As String = ""
        Dim bReturn As Boolean = False
        Dim dttData As New DataTable
        Try
            ' This is true when another asset names this one in ae_codcepr, meaning this asset has
            ' assets linked to it.
            strSQL = "SELECT TOP 1 ae_codcesp FROM anacesp" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ae_codcepr = " & lCodcesp.ToString & _
                        " ORDER BY codditt, ae_codcesp"
            dttData = Me.OpenRecordset(strSQL)
            If dttData.Rows.Count > 0 Then
                bReturn = True
            End If
            dttData.Clear()
            Return bReturn
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function MovcespIsCespiteCollegato(ByVal strDitta As String, ByVal lCodcesp As Integer) As Boolean
        Dim strSQL As String = ""
        Dim bReturn As Boolean = False
        Dim dttData As New DataTable
        Try
            ' This is true when the asset itself points to another one through a non-zero
            ' ae_codcepr.
            strSQL = "SELECT ae_codcesp FROM anacesp" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ae_codcesp = " & lCodcesp.ToString & _
                        " AND ae_codcepr <> 0" & _
                        " ORDER BY codditt, ae_codcesp"
            dttData = Me.OpenRecordset(strSQL)
            If dttData.Rows.Count > 0 Then
                bReturn = True
            End If
            dttData.Clear()
            Return bReturn
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ' Gestione Gri Filtro 
    Public Overridable Function GetDataGriFilt(ByVal strDitta As String, ByVal strTipo As String, ByVal nCausale As Integer, _
                                               ByVal lConto As Integer, ByVal strDatIni As String, ByVal strDatFin As String, _
                                               ByVal nMaxRow As Integer, ByRef dsFilt As DataSet) As Boolean
        Dim dttData As New DataTable
        Dim strSQL As String = ""
        Dim i As Integer

        Try

            ' The first query keeps one row per registration (date and number), the lowest line
            ' number, capped at nMaxRow registrations. With nMaxRow = 0, TOP 0 returns nothing and
            ' the lookup falls to the empty branch below.
            strSQL = " SELECT DISTINCT TOP " & nMaxRow.ToString & _
                     " pn_datreg, pn_numreg, min(pn_riga) as pn_riga, pn_escomp, pn_ultagg " & _
                     " FROM prinot INNER JOIN tabcauc" & _
                     " ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " INNER JOIN tabanaz" & _
                     " ON prinot.codditt = tabanaz.codditt" & _
                     " WHERE prinot.codditt = " & CStrSQL(strDitta)

            If nCausale <> 0 Then
                strSQL &= " AND pn_causale = " & nCausale.ToString
            End If

            If lConto <> 0 Then
                strSQL &= " AND pn_conto = " & lConto.ToString
            End If

            ' Values other than "0", "1" and "2" add no date or user filter. "0" limits the list
            ' to entries by the current user.
            Select Case strTipo
                Case "2"
                    strSQL &= " AND pn_ultagg BETWEEN " & CDataSQL(strDatIni) & " AND " & CDataSQL(strDatFin)
                Case "1"
                    strSQL &= " AND pn_datreg BETWEEN " & CDataSQL(strDatIni) & " AND " & CDataSQL(strDatFin)
                Case "0"
                    'filtro per utente
                    strSQL &= " AND pn_opnome = " & CStrSQL(oApp.User.Nome)
            End Select

            strSQL &= " GROUP BY pn_datreg, pn_numreg, pn_escomp, pn_ultagg "

            ' Both queries must use the same ORDER BY pair, so the user list shows the latest
            ' update first and the others group by financial year.
            If strTipo = "0" Then
                strSQL &= "ORDER BY pn_ultagg DESC, pn_datreg, pn_numreg DESC"
            Else
                strSQL &= "ORDER BY pn_escomp, pn_datreg, pn_numreg"
            End If

            dttData = Me.OpenRecordset(strSQL)

            strSQL = "SELECT pn_datreg, pn_numreg, pn_causale, tb_descauc as xx_causale, pn_descr," & _
                     " pn_datdoc,  pn_alfdoc, pn_numdoc, pn_alfpro, pn_numpro, pn_dare, pn_avere, pn_alfpar, pn_numpar," & _
                     "  pn_annpar, pn_conto, an_descr1 as xx_conto, pn_opnome, pn_integr, pn_escomp " & _
                     " FROM prinot INNER JOIN tabcauc" & _
                     " ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                     " INNER JOIN ANAGRA" & _
                     " ON prinot.codditt = anagra.codditt" & _
                     " AND prinot.pn_conto = anagra.an_conto " & _
                     " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                     " AND ("
            ' Each registration adds one OR clause, so the statement grows with nMaxRow.
            If dttData.Rows.Count > 0 Then
                For Each dtrRow As DataRow In dttData.Rows
                    strSQL &= " (pn_datreg = " & CDataSQL(NTSCDate(dtrRow.Item("pn_datreg"))) & _
                            " AND pn_numreg = " & dtrRow.Item("pn_numreg").ToString & _
                            " AND pn_riga = " & dtrRow.Item("pn_riga").ToString & _
                            ") OR "
                Next
                ' Drops the trailing "OR " left by the loop and closes the parenthesis opened
                ' after "AND (". For example, "(a) OR " becomes "(a) ) ".
                strSQL = strSQL.Substring(0, strSQL.Length - 3) + ") "
            Else
                ' With no registrations found, this still closes the parenthesis, so the statement
                ' stays valid and returns only rows whose pn_conto is -1.
                strSQL &= "pn_conto = -1)"
            End If
            dttData.Clear()

            If strTipo = "0" Then
                strSQL &= "ORDER BY pn_ultagg DESC, pn_datreg, pn_numreg DESC"
            Else
                strSQL &= "ORDER BY pn_escomp, pn_datreg, pn_numreg"
            End If

            dsFilt = Me.OpenRecordset(strSQL, , "FILTRI")

            ' Every column gets an "x" prefix, for example pn_datreg becomes xpn_datreg. Callers
            ' must read the prefixed names.
            For i = 0 To dsFilt.Tables("FILTRI").Columns.Count - 1
                dsFilt.Tables("FILTRI").Columns(i).ColumnName = "x" & dsFilt.Tables("FILTRI").Columns(i).ColumnName
            Next

            ' Marks the renamed table as unchanged, so it does not appear as pending edits.
            dsFilt.AcceptChanges()

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetMovivaIedPag(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strPnInt As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' This always returns True when the query runs. Callers must check dttOut for a row
            ' with mi_tipoivaed = 'P'.
            strSQL = "SELECT TOP 1 mi_datreg FROM moviva WHERE mi_datreg = " & _
                        CDataSQL(strDatreg) & _
                        " AND mi_numreg = " & lNumreg.ToString & _
                        " AND codditt = " & CStrSQL(strDitta) & _
                        " AND mi_integr = " & CStrSQL(strPnInt) & _
                        " AND mi_tipoivaed = 'P'"

            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function TestDichint(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal lNumdoc As Integer) As Boolean
        Dim dttData As New DataTable
        Dim strSQL As String = ""

        Try
            strSQL = " SELECT * FROM dichint WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND di_tipo = " & CStrSQL(strTipo) & _
                    " AND di_anno = " & nAnno & _
                    " AND di_numero = " & lNumdoc
            dttData = Me.OpenRecordset(strSQL)
            If dttData.Rows.Count = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' This runs after the Return, and the value already decided is kept.
            dttData.Clear()
            dttData.Dispose()

        End Try
    End Function

    Public Overridable Function GestisciFlagChiusura(ByVal strState As String, ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef dbConn As DbConnection) As Boolean
        Dim dttData As New DataTable
        Dim nRet As Integer
        Dim strSQL As String = ""

        Try
            ' Only declarations with di_tipodich = '1' are handled. Others, or a missing one,
            ' return True without any update.
            strSQL = " SELECT * FROM dichint WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND di_tipo = " & CStrSQL(strTipo) & _
                   " AND di_anno = " & nAnno & _
                   " AND di_numero = " & nNumero & _
                   " AND di_tipodich = '1'"
            ' Both the read and the update run on the caller's dbConn.
            dttData = Me.OpenRecordset(strSQL, , dbConn)
            If dttData.Rows.Count = 0 Then
                Return True
            End If
            ' "C" reopens the declaration (di_chiusa = 'N'). Any other value closes it (di_chiusa
            ' = 'S').
            If strState = "C" Then 'Elimina Chiusura
                ' The UPDATE does not test di_tipodich, so it relies on the check above.
                strSQL = " UPDATE dichint SET di_chiusa = 'N'" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND di_tipo = " & CStrSQL(strTipo) & _
                        " AND di_anno = " & nAnno & _
                        " AND di_numero = " & nNumero
                nRet = Me.Execute(strSQL, , dbConn)
                ' Returns False when the key matches no row at update time.
                If nRet = 0 Then
                    Return False
                End If
            Else 'Aggiungi Chiusura
                strSQL = " UPDATE dichint SET di_chiusa = 'S'" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND di_tipo = " & CStrSQL(strTipo) & _
                        " AND di_anno = " & nAnno & _
                        " AND di_numero = " & nNumero
                nRet = Me.Execute(strSQL, , dbConn)
                If nRet = 0 Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dttData.Clear()
            dttData.Dispose()
        End Try
    End Function
End Class
