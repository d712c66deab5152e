Option Strict Off
Option Explicit On

Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLC__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDMGARTV
    Inherits CLD__BASE

    ''' <summary>
    ''' Generazione delle varianti di articolo 2 esplose
    ''' </summary>
    Public Overridable Function Var2EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal dttVar1 As DataTable, ByVal dttVar2 As DataTable, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
        Dim conn As DbConnection
        Dim lngNumRec As Integer = 0

        Dim dtsArtico As DataSet = Nothing
        Dim dtsVarTmp As DataSet = Nothing
        Dim dtrVariante As DataRow
        Dim strSQL As String = ""

        conn = Nothing

        Try
			Dim args(10) As Object, oResult As Object = Nothing
			args(0) = strDitta
			args(1) = strPrefixEAN13
			args(2) = bIndicod
			args(3) = strArtvCodroot
			args(4) = bCreaBarcodeE13
			args(5) = dtrTmp
			args(6) = dtrVarTmp
			args(7) = dttVar1
			args(8) = dttVar2
			args(9) = ds
			args(10) = strMsg
			Dim arrArgs As New ArrayList(args)
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, arrArgs, oResult) Then
				strMsg = NTSCStr(arrArgs(10))
				Return CType(oResult, Boolean)
			End If

            strMsg = ""

            'Apro la connessione al database
            conn = ApriDB()

            'Apro la transazione
            ApriTrans(conn)

            'Verifica l'esistenza dell'articolo Root
            strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " + CStrSQL(strDitta) + " AND ar_codart = " + CStrSQL(strArtvCodroot)
            dtsArtico = OpenRecordset(strSQL, , "ARTICO", , conn)
            If dtsArtico.Tables("ARTICO").Rows.Count = 0 Then
                'Non esiste l'articolo Root: lo crea
                strSQL = "INSERT INTO artico " + GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") + " VALUES " + GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
                Execute(strSQL, , conn)
            End If

            'In primo luogo devo effettuare un explode delle varianti selezionate

            'Ciclo sulle varianti di livello 1 e 2
            strSQL = "SELECT artvar.arv_codvar as codvar1, artvar.arv_descr as descr1, artvar2.arv_codvar as codvar2, artvar2.arv_descr as descr2 FROM artvar, artvar as artvar2 WHERE artvar.codditt = " + CStrSQL(strDitta) + " AND artvar2.codditt = " + CStrSQL(strDitta) + " AND artvar.arv_livello = 1 AND artvar2.arv_livello = 2 AND artvar.arv_codroot = " + CStrSQL(strArtvCodroot) + " AND artvar2.arv_codroot = " + CStrSQL(strArtvCodroot)
            strSQL &= " AND artvar.arv_codvar IN ( "

            For count As Integer = 0 To (dttVar1.Rows.Count - 1) Step 1
                If NTSCStr(dttVar1.Rows(count)("xx_seleziona1")) = "S" Then
                    strSQL &= CStrSQL(dttVar1.Rows(count)("xx_codvar1")) + ","
                End If
            Next

            strSQL = Mid(strSQL, 1, Len(strSQL) - 1) + ")"
            strSQL &= " AND artvar2.arv_codvar IN ( "

            For count As Integer = 0 To (dttVar2.Rows.Count - 1) Step 1
                If NTSCStr(dttVar2.Rows(count)("xx_seleziona2")) = "S" Then
                    strSQL &= CStrSQL(dttVar2.Rows(count)("xx_codvar2")) + ","
                End If
            Next

            strSQL = Mid(strSQL, 1, Len(strSQL) - 1) + ")"

            dtsVarTmp = OpenRecordset(strSQL, , "ARTVAR", , conn)

            For lngRow As Integer = 0 To (dtsVarTmp.Tables("ARTVAR").Rows.Count - 1) Step 1
                dtrVariante = dtsVarTmp.Tables("ARTVAR").Rows(lngRow)

                'Verifica l'esistenza dell'articolo variante
                strSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " + CStrSQL(strDitta) + " AND ar_codart = " + CStrSQL(Trim(strArtvCodroot) + Trim(NTSCStr(dtrVariante("codvar1"))) + Trim(NTSCStr(dtrVariante("codvar2"))))
                dtsArtico = OpenRecordset(strSQL, , "ARTICO", , conn)

                If dtsArtico.Tables("ARTICO").Rows.Count = 0 Then
                    strSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, ar_descr, ar_desint, ar_scomin, ar_scomax, ar_minord," & _
                                                 " ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot) VALUES ( " & CStrSQL(strDitta) + ", " + CStrSQL(dtrVariante("codvar1")) + ", " + CStrSQL(dtrVariante("codvar2")) + ", ' '," & _
                                                 CStrSQL(Trim(Left((NTSCStr(dtrTmp("ar_descr")) + " " + NTSCStr(dtrVariante("descr1")) + " " + NTSCStr(dtrVariante("descr2"))), 40))) + ", "
                    If Mid((NTSCStr(dtrTmp("ar_descr")) + " " + NTSCStr(dtrVariante("descr1")) + " " + NTSCStr(dtrVariante("descr2"))), 41, 40) = "" Then
                        strSQL &= "NULL"
                    Else
                        strSQL &= CStrSQL(Trim(Mid((NTSCStr(dtrTmp("ar_descr")) + " " + NTSCStr(dtrVariante("descr1")) + " " + NTSCStr(dtrVariante("descr2"))), 41, 40)))
                    End If
                    strSQL &= "," + CDblSQL(NTSCDec(dtrTmp("ar_scomin"))) + ", " + CDblSQL(NTSCDec(dtrTmp("ar_scomax"))) + ", " + CDblSQL(NTSCDec(dtrTmp("ar_minord"))) + ", " + CStrSQL(NTSCStr(dtrTmp("ar_inesaur"))) + ", " & _
                                CStrSQL(NTSCStr(dtrTmp("ar_note"))) + ", " + CStrSQL(Trim(strArtvCodroot) + Trim(NTSCStr(dtrVariante("codvar1"))) + Trim(NTSCStr(dtrVariante("codvar2")))) + "," + CStrSQL(dtrTmp("ar_formula")) + "," + CStrSQL(Trim(strArtvCodroot)) + ")"
                    lngNumRec = Execute(strSQL, , conn)
                    If bCreaBarcodeE13 And lngNumRec > 0 Then
                        'inserisco EAN13 SOLO se l'inserimento della variante ha avuto successo (lngNumRec > 0)
                        If GeneraBarcode(strDitta, Trim(strArtvCodroot) + Trim(NTSCStr(dtrVariante("codvar1"))) + Trim(NTSCStr(dtrVariante("codvar2"))), NTSCStr(dtrTmp("ar_unmis")), strPrefixEAN13, bIndicod, conn) = False Then
                            strMsg &= " --> " + Trim(strArtvCodroot) + Trim(NTSCStr(dtrVariante("codvar1"))) + Trim(NTSCStr(dtrVariante("codvar2"))) + Chr(13) + Chr(10)
                        End If
                    End If

                    'Aggiornamento degli articoli su variante
                    AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) + Trim(NTSCStr(dtrVariante("codvar1"))) + Trim(NTSCStr(dtrVariante("codvar2"))), ds, conn)
                End If
                dtrVariante = Nothing
            Next

            ChiudiTrans()

            conn.Close()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Genera varianti di articolo carattersitiche 3 e 4 esplose
    ''' </summary>
    Public Overridable Function Var3EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, _
                                    ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, _
                                    ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal dttVar1 As DataTable, _
                                    ByVal dttVar2 As DataTable, ByVal dttVar3 As DataTable, ByVal ds As DataSet) As Boolean
        Try
            Dim strMsg As String = ""
            Return Me.Var3EspSel(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVarTmp, dttVar1, dttVar2, dttVar3, ds, strMsg)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

End Class
