' Looks up cost and price-list data for an article in the DBAZI database: the last cost for a
' phase, the quantity band of the matching row of list 1, and the price and update date from a
' chosen list. Both methods build SQL text with the base class's quoting helpers (CStrSQL,
' CDataSQL, CDblSQL), run it through OpenRecordset, read only the first returned row, and hand
' results back through ByRef parameters. Each method resets its outputs before querying, so
' defaults come back when nothing matches, and any exception is rethrown as an NTSException built
' by GestError.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Imports Microsoft.VisualBasic
Imports System
Imports System.Globalization.CultureInfo
Imports System.Environment
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLU__APPS
Imports SytaVan.CLE__CLIE
Imports System.Windows.Forms
Imports System.Math

Public Class CLDMGRCPR
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills dUltcos from artprox for the company, article and phase, then fills dDaQuant and
    ''' dAQuant with the quantity band of the best row of list 1 valid on dtData for the currency,
    ''' unit and phase.
    ''' </summary>
    Public Overridable Sub RitornaAltriDati(ByVal strDitta As String, ByVal strCodart As String, ByVal nValuta As Integer, ByVal dtData As Date, _
                                            ByVal dQuant As Decimal, ByVal strUnmis As String, ByVal nFase As Integer, ByRef dUltcos As Decimal, _
                                            ByRef dDaQuant As Decimal, ByRef dAQuant As Decimal)
        Dim strSQL As String = String.Empty
        Dim strSQLList As String = String.Empty
        Dim dtTemp As New DataTable
        Try
            ' Reset first, so the cost stays 0 when artprox has no row for this article and phase.
            dUltcos = 0

            strSQL = "SELECT apx_ultcos FROM artprox WHERE codditt = " & CStrSQL(strDitta) & _
                "   AND apx_codart = " & CStrSQL(strCodart) & _
                "   AND apx_fase = " & nFase
            dtTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
            If dtTemp.Rows.Count > 0 Then dUltcos = NTSCDec(dtTemp.Rows(0)("apx_ultcos").ToString())
            dtTemp.Clear()


            dDaQuant = 0
            ' The pair 0 to 9999999999 stands for an unbounded band and is what the caller
            ' receives when no list row matches.
            dAQuant = 9999999999D

            ' Abs makes a negative quantity such as -5 match a band from 0 to 10 just as 5 would;
            ' with TOP 1 and the ORDER BY, the row with the latest lc_datagg wins, then the one
            ' with the lowest lc_daquant.
            strSQLList = "SELECT TOP 1 lc_daquant, lc_aquant FROM busvw_listini WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ar_codart = " & CStrSQL(strCodart) & _
                        " AND lc_tipo = ' ' AND lc_conto = 0 AND lc_listino = 1 AND lc_codvalu = " & nValuta & _
                        " AND lc_codlavo = 0 AND lc_codtpro = 0 AND lc_datagg <= " & CDataSQL(dtData) & _
                        " AND lc_datscad >= " & CDataSQL(dtData) & _
                        " AND lc_daquant <= " & CDblSQL(Abs(dQuant)) & " AND lc_aquant >= " & CDblSQL(Abs(dQuant)) & _
                        " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & _
                        " ORDER BY lc_conto , lc_listino, lc_datagg DESC, lc_daquant, lc_fase"

            dtTemp = OpenRecordset(strSQLList, DBTIPO.DBAZI, Nothing)
            If dtTemp.Rows.Count > 0 Then
                If Not (NTSCDec(dtTemp.Rows(0)("lc_daquant").ToString()) = 0 And NTSCDec(dtTemp.Rows(0)("lc_aquant").ToString()) = 9999999999D) Then
                    dDaQuant = NTSCDec(dtTemp.Rows(0)("lc_daquant").ToString())
                    dAQuant = NTSCDec(dtTemp.Rows(0)("lc_aquant").ToString())
                End If
            End If
            dtTemp.Clear()

        Catch ex As Exception
            ' The exception is routed through GestError with the current object and application
            ' error info, and the result is raised as an NTSException.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same filters as the band query in RitornaAltriDati but on list nListino, returning
    ''' the price and update date of the top row.
    ''' </summary>
    Public Overridable Sub RitornaDatiListino(ByVal strDitta As String, ByVal strCodart As String, ByVal nListino As Integer, ByVal nValuta As Integer, ByVal dtData As Date, _
                                              ByVal dQuant As Decimal, ByVal strUnmis As String, ByVal nFase As Integer, _
                                              ByRef dPrezzo As Decimal, ByRef dtDatagg As Date)
        Dim strSQLList As String = String.Empty
        Dim dtTemp As New DataTable
        Try
            dPrezzo = 0
            ' The date stays at 1 January 1900 and the price at 0 when no list row is valid for
            ' the date, quantity, unit and phase.
            dtDatagg = NTSCDate(IntSetDate("01/01/1900"))

            strSQLList = "SELECT TOP 1 lc_prezzo, lc_datagg FROM busvw_listini WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND ar_codart = " & CStrSQL(strCodart) & _
                        " AND lc_tipo = ' ' AND lc_conto = 0 AND lc_listino = " & nListino & " AND lc_codvalu = " & nValuta & _
                        " AND lc_codlavo = 0 AND lc_codtpro = 0 AND lc_datagg <= " & CDataSQL(dtData) & _
                        " AND lc_datscad >= " & CDataSQL(dtData) & _
                        " AND lc_daquant <= " & CDblSQL(Abs(dQuant)) & " AND lc_aquant >= " & CDblSQL(Abs(dQuant)) & _
                        " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & _
                        " ORDER BY lc_conto , lc_listino, lc_datagg DESC, lc_daquant, lc_fase"

            dtTemp = OpenRecordset(strSQLList, DBTIPO.DBAZI, Nothing)
            If dtTemp.Rows.Count > 0 Then
                dPrezzo = NTSCDec(dtTemp.Rows(0)("lc_prezzo").ToString())
                dtDatagg = NTSCDate(dtTemp.Rows(0)("lc_datagg").ToString())
            End If
            dtTemp.Clear()


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub


End Class
