Imports System.Data.Common
#If CreateObjectEvents = 1 Then
Imports SytaVan.CLN__STD
#End If

Public Class CLDREMOVG
    Inherits CLDRECORE    'DA LIBRERIA BDRECORE

    Public Overrides Sub Init(ByVal Applic As CLE__APP)
        Try
            MyBase.Init(Applic)
        Catch Err As Exception
            Dim strAppName As String
            strAppName = GestError(Err, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " SERVER function prototypes "
    Public Overridable Function VerificaTesseraPrepagata(ByVal strDitta As String, ByRef strTessera As String) As Boolean
        Dim strSQL As String = ""
        Dim dttMg As DataTable = Nothing

        Try
            strSQL = "SELECT * FROM refites " & _
                " WHERE codditt = " & CStrSQL(strDitta) & "  AND (ret_barcode = " & CStrSQL(strTessera)
            If IsNumeric(strTessera) Then strSQL = strSQL & " OR ret_codtes = " & strTessera
            strSQL = strSQL & ")"
            dttMg = OpenRecordset(strSQL)
            If dttMg.Rows.Count = 0 Then Return False
            strTessera = NTSCStr(dttMg.Rows(0)("ret_codtes"))
            Return True
        Catch err As Exception
            Throw New NTSException(GestError(err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    Public Overridable Function GetMovimentiGiftCard(ByVal strDitta As String, ByVal strBarcode As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT 'G' AS xx_tipo, movgift.*, artico.ar_descr AS xx_descr, articogift.*  " & _
                        "FROM movgift  " & _
                        "LEFT JOIN artico ON artico.codditt = movgift.codditt AND mg_codart = ar_codart " & _
                        " LEFT JOIN articogift ON articogift.codditt = movgift.codditt AND mg_codart = ag_codart " & _
                        " WHERE movgift.codditt = " & CStrSQL(strDitta) & " AND mg_barcode = " & CStrSQL(strBarcode) & " ORDER BY mg_dtmov"
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch err As Exception
            Throw New NTSException(GestError(err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    Public Overridable Function GetMovimentiTessera(ByVal strDitta As String, ByVal strBarcode As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT 'T' AS xx_tipo, movgift.*, refites.*, tabrett.*, ret_destes AS xx_descr " & _
                        " FROM movgift   " & _
                        "LEFT JOIN refites ON refites.codditt = movgift.codditt AND mg_codtes = ret_codtes   " & _
                        "LEFT JOIN tabrett ON tabrett.codditt = movgift.codditt AND ret_codrett = tb_codrett " & _
                        " WHERE movgift.codditt = " & CStrSQL(strDitta) & "  AND mg_codtes = " & CStrSQL(strBarcode) & " ORDER BY mg_dtmov"
            dttOut = OpenRecordset(strSQL)
            Return True
        Catch err As Exception
            Throw New NTSException(GestError(err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
    Public Overridable Function ChiudiGiftCard(ByVal strDitta As String, ByVal strTipo As String, ByVal strBarcode As String, ByVal strCodart As String, ByVal dResiduo As Decimal, ByVal dResiduoIva As Decimal, ByVal strDescr As String) As Boolean
        Dim dbDB As DbConnection = Nothing
        Dim strSQL As String = ""
        Dim dttMg As New DataTable

        Try
            dbDB = ApriDB()
            ApriTrans(dbDB)
            strSQL = "SELECT ISNULL(MAX(mg_nummov), 0) + 1  AS num FROM movgift "
            dttMg = OpenRecordset(strSQL, , dbDB)
            strSQL = "INSERT INTO movgift (codditt, mg_nummov, mg_barcode, mg_codart, mg_valore, mg_dtinizio, mg_dtscad, mg_dtmov,  mg_tipork, mg_anno, mg_serie, mg_numdoc, mg_riga, mg_fltipo, mg_valoreivato, mg_opnome, mg_descr) " & _
                " VALUES (" & CStrSQL(strDitta) & ", " & NTSCInt(dttMg.Rows(0)("num")) & ", " & CStrSQL(strBarcode) & ", " & _
                CStrSQL(strCodart) & ", " & CDblSQL(-dResiduo) & ", " & CDataSQL(New Date(1900, 1, 1)) & ", " & CDataSQL(New Date(1900, 1, 1)) & ", " & CDataOraSQL(Now) & _
                ",  ' ', 0, ' ', 0, 0, " & CStrSQL(strTipo) & ", " & CDblSQL(-dResiduoIva) & ", " & CStrSQL(Me.oApp.User.Nome) & ", " & _
                CStrSQL(strDescr) & ")"
            Execute(strSQL, , dbDB)
            ChiudiTrans()
            dbDB.Close()
            Return True
        Catch err As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

End Class
