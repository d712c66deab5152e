' Builds and runs SQL against the artico and barcode tables for one company code. GetArticoli
' lists articles once per requested unit of measure, CheckBCTaglie fetches the barcode rows for an
' article, unit and size, and InsertBarcode writes a new barcode row whose quantity comes from the
' article's unit conversions. Queries are built by string concatenation with the CStrSQL-style
' helpers and run through the inherited OpenRecordset and Execute. Any exception is wrapped by
' GestError, together with the SQL text, into an NTSException, so these functions either return
' True or throw.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP

Public Class CLDMGGBAR
	Inherits CLD__BASE

    '/// Lettura di una tabella
    Public Overridable Function GetArticoli(ByVal strDitta As String, ByVal strWhere As String _
                                                   , ByVal bConBc As Boolean _
                                                   , ByVal bUmp As Boolean _
                                                   , ByVal bUmSec As Boolean _
                                                   , ByVal bUmConf As Boolean _
                                                   , ByRef dttOut As DataTable _
                                                   ) As Boolean

        Dim strIniBc As String
        Dim strSelect As String
        Dim strStmpw As String = ""

        Try


            ' When bConBc is False, an article is kept only if it has no barcode for the unit
            ' being selected, or if it is size-managed (ar_codtagl <> 0). The count subquery uses
            ' the same REPLACE_UNMIS placeholder, so each branch checks its own unit.
            If bConBc Then
                strIniBc = ""
            Else
                strIniBc = " AND ((SELECT COUNT(codditt) FROM barcode WHERE barcode.codditt = artico.codditt AND ar_codart = bc_codart AND REPLACE_UNMIS = bc_unmis) = 0 OR ar_codtagl <> 0) "
            End If

            ' REPLACE_UNMIS is a placeholder that is later swapped for ar_unmis, ar_unmis2 or
            ' ar_confez2. The filters drop rows whose chosen unit is null, and size- or
            ' variant-managed articles that have no root code.
            strSelect = "SELECT ar_codart, REPLACE_UNMIS AS xx_unmis, ar_ultfase, ar_codtagl" _
                            & " FROM artico " _
                            & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND REPLACE_UNMIS IS NOT null " _
                            & " AND NOT ((ar_codtagl > 0 OR ar_gesvar = 'S') AND ISNULL(ar_codroot, '') = '') " _
                            & strIniBc

            ' TraduciWhere receives strSelect before the per-unit copies are made, so whatever it
            ' applies reaches every branch.
            TraduciWhere(strWhere, strSelect)

            ' Each enabled flag adds one copy of the query, and the copies are joined by UNION
            ' ALL. For example, bUmp and bUmConf set together give two SELECTs, first ar_unmis and
            ' then ar_confez2, each returning its unit as xx_unmis. With no flag set, strStmpw
            ' stays empty.
            If bUmp Then
                strStmpw = strStmpw & strSelect.Replace("REPLACE_UNMIS", "ar_unmis")
            End If

            If bUmSec Then
                If strStmpw.Trim() <> "" Then strStmpw = strStmpw & " UNION ALL "
                strStmpw = strStmpw & strSelect.Replace("REPLACE_UNMIS", "ar_unmis2")
            End If

            If bUmConf Then
                If strStmpw.Trim() <> "" Then strStmpw = strStmpw & " UNION ALL "
                strStmpw = strStmpw & strSelect.Replace("REPLACE_UNMIS", "ar_confez2")
            End If

            dttOut = Me.OpenRecordset(strStmpw)
            Return True

        Catch ex As Exception
            throw new NTSException(CLN__STD.GestError (ex, Me, strStmpw, oApp.InfoError))
        End Try

    End Function

    '/// Lettura di una tabella
    Public Overridable Function CheckBCTaglie(ByVal strDitta As String _
                                            , ByVal strArt As String _
                                            , ByVal strUm As String _
                                            , ByVal strTagl As String _
                                            , ByRef dttOut As DataTable _
                                            ) As Boolean

        Dim strSql As String = ""

        Try

            ' Returns every barcode column for one exact article, unit and size combination. An
            ' empty table means no such barcode exists yet.
            strSql = "SELECT * FROM barcode " _
                            & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                            & " AND bc_codart = " & CLN__STD.CStrSQL(strArt) _
                            & " AND bc_unmis = " & CLN__STD.CStrSQL(strUm) _
                            & " AND bc_tagl = " & CLN__STD.CStrSQL(strTagl)

            dttOut = Me.OpenRecordset(strSql)
            Return True

        Catch ex As Exception
            throw new NTSException(CLN__STD.GestError (ex, Me, strSql, oApp.InfoError))
        End Try

    End Function

    '/// Inserisce un barcode
    Public Overridable Function InsertBarcode(ByVal strDitta As String _
                                            , ByVal strBarcCodart As String _
                                            , ByVal strDummy As String _
                                            , ByVal strBarcUnmis As String _
                                            , ByVal lOrins As Integer _
                                            , ByVal strQuale As String _
                                            , ByVal strCampo As String _
                                            , ByVal lFase As Integer _
                                            ) As Boolean

        Dim strSql As String = ""
        ' The quantity stays at 1 when the unit is the article's base unit, when the code is D or
        ' M, or when the article lookup fails.
        Dim dbQuant As Decimal = 1
        Dim dttArt As DataTable = New DataTable

        Try

            ' Codes D and M skip the article lookup. For any other unit that isn't ar_unmis, the
            ' quantity is ar_qtacon2 when the unit matches ar_confez2, and ar_conver otherwise.
            If strBarcCodart <> "D" And strBarcCodart <> "M" Then
                If ValCodiceDb(strBarcCodart, strDitta, "ARTICO", "S", "", dttArt) Then
                    If strBarcUnmis <> CLN__STD.NTSCStr(dttArt.Rows(0).Item("ar_unmis")) Then
                        If strBarcUnmis = CLN__STD.NTSCStr(dttArt.Rows(0).Item("ar_confez2")) Then
                            dbQuant = CLN__STD.NTSCDec(dttArt.Rows(0).Item("ar_qtacon2"))
                        Else
                            dbQuant = CLN__STD.NTSCDec(dttArt.Rows(0).Item("ar_conver"))
                        End If
                    End If
                End If
                dttArt.Clear()
                dttArt.Dispose()
            End If

            ' lOrins fills both bc_orins and bc_oragg. bc_datins gets the date from CDataSQL(Now),
            ' while bc_datagg gets the date and time from CDataOraSQL. strDummy is stored as
            ' bc_code, strQuale as bc_tipo and strCampo as bc_tagl.
            strSql = "INSERT INTO BARCODE (codditt, bc_codart, bc_datins, bc_code, bc_unmis, bc_quant, bc_orins, bc_datagg, bc_oragg, bc_tipo, bc_tagl, bc_fase) " _
                      & "VALUES (" & CLN__STD.CStrSQL(strDitta) _
                        & ", " & CLN__STD.CStrSQL(strBarcCodart) _
                        & ", " & CLN__STD.CDataSQL(Now) _
                        & ", " & CLN__STD.CStrSQL(strDummy) _
                        & ", " & CLN__STD.CStrSQL(strBarcUnmis) _
                        & ", " & CLN__STD.CDblSQL(dbQuant) _
                        & ", " & lOrins _
                        & ", " & CLN__STD.CDataOraSQL(Now) _
                        & ", " & lOrins _
                        & ", " & CLN__STD.CStrSQL(strQuale) _
                        & ", " & CLN__STD.CStrSQL(strCampo) _
                        & ", " & lFase _
                        & ")"

            Me.Execute(strSql)

            Return True

        Catch ex As Exception
            throw new NTSException(CLN__STD.GestError (ex, Me, strSql, oApp.InfoError))
        Finally
            ' The Finally block clears and disposes dttArt on both the success and the failure
            ' path, including when the D/M branch never used it.
            dttArt.Clear()
            dttArt.Dispose()
        End Try

    End Function


End Class
