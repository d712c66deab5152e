Imports System.Data.Common
Partial Public Class CLDDWGEND
  Inherits CLD__BASE
  Public Overridable Function Elabora(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
    Dim strSQL As String = ""
    Dim dbConn As DbConnection
    dbConn = Nothing

    Try
      ' controllo dei parametri
      CreaRigadttPar(dttPar, "strImportProvider", "", "R")
      CreaRigadttPar(dttPar, "strImportDataSource", "", "R")
      CreaRigadttPar(dttPar, "strImportExtendedProperties", "", "R")
      CreaRigadttPar(dttPar, "strFoglioExcel", "", "R")
      CreaRigadttPar(dttPar, "strRigaExcel", "", "R")
      CreaRigadttPar(dttPar, "strColonnaExcel", "", "R")
      CreaRigadttPar(dttPar, "strTabellaAccess", "", "R")
      CreaRigadttPar(dttPar, "strCampoAccess", "", "R")
      CreaRigadttPar(dttPar, "strTabellaSqlServer", "", "R")
      CreaRigadttPar(dttPar, "strCampoSqlServer", "", "R")
      CreaRigadttPar(dttPar, "strDadata", "", "R")
      CreaRigadttPar(dttPar, "strAdata", "", "R")
      CreaRigadttPar(dttPar, "bInImport", "0", "R")
      If Not CBool(LeggidttPar(dttPar, "bEstraiFuoriTransazione")) Then
        dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
        ApriTrans(dbConn)
      End If
      If Not EseguiStoreProcedure(dttPar, dsTabScen, dbConn) Then
        Return False
      End If
      If Not CBool(LeggidttPar(dttPar, "bEstraiFuoriTransazione")) Then
        ChiudiTrans()
        dbConn.Close()
      End If

      ElaboraSc(dttPar, dsTabScen)
      ElaboraPers(dttPar, dsTabScen)

      If Not ElaboraImport(dttPar, dsTabScen) Then
        Return False
      End If

      Return True
    Catch ex As Exception
      Try
        If Not CBool(LeggidttPar(dttPar, "bEstraiFuoriTransazione")) Then
          If IsInTrans Then AnnullaTrans()
          If dbConn.State = ConnectionState.Open Then dbConn.Close()
        End If
      Catch
      End Try
      Throw New NTSException(GestError(ex, Me, ""))
    End Try
  End Function

  Public Overridable Function GetAnazmod1(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT am_abilit FROM anazmod " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "am_modulo = 8"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAZMOD")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetAnazmod2(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT am_abilit FROM anazmod " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "am_modulo = 36"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAZMOD")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetAnazmod3(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT am_abilit FROM anazmod " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "am_modulo = 13"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAZMOD")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetAnazmod4(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT am_abilit FROM anazmod " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "am_modulo = 108"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAZMOD")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetAnazmod5(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT am_abilit FROM anazmod " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "am_modulo = 111"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ANAZMOD")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetTabpeve(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT tb_conclpriv FROM tabpeve " &
               "WHERE tb_codpeve = 1 AND " &
                     "tb_conclpriv <> 0"

      'tb_codpeve= 1 per Fatturazione
      'tb_conclpriv= lasciare vuoto o 0 per Fattura Differita / mettere un valore per Ft. Immediata o solo Fattura

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABPEVE")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function GetArtico(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT ar_codart, ar_descr, ar_unmis, ar_controp, ar_perqta " &
               "FROM artico " &
               "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                     "ar_codart = 'D'"

      ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO")

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function EseguiStoreProcedure(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""

    Try

      ScrividttPar(dttPar, "strScenarioLancio", "1")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc1_Q1(dttPar, dsTabScen, dbConn) Then Return False
        If Not LancioStoreProcedureSc1_Q2(dttPar, dsTabScen, dbConn) Then Return False
        If Not LancioStoreProcedureSc1_Q3(dttPar, dsTabScen, dbConn) Then Return False
        If Not LancioStoreProcedureSc1_Q4(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "2")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc2_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "3")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc3_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "4")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc4_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "5")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc5_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "7")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc7_Q1(dttPar, dsTabScen, dbConn) Then Return False
        If Not LancioStoreProcedureSc7_Q2(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "10")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc10_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "12")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc12_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      ScrividttPar(dttPar, "strScenarioLancio", "13")

      If CheckLancioSc(dttPar, dsTabScen) Then

        If Not LancioStoreProcedureSc13_Q1(dttPar, dsTabScen, dbConn) Then Return False

      End If

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc1_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc1_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc1_Q2(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc1_q2 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc1_Q3(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc1_q3 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc1_Q4(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc1_q4 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc2_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc2_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCRM")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCI")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCS")), "S", "N"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc3_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc3_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCRM")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCI")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCS")), "S", "N"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc4_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc4_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCRM")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCI")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCS")), "S", "N"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc5_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc5_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCRM")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCI")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCS")), "S", "N"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

  Public Overridable Function LancioStoreProcedureSc7_Q1(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dbConn As DbConnection) As Boolean
    Dim i As Integer
    Dim strSQL As String = ""
    Dim strParamSql As String = ""

    Try

      strSQL = "bussp_bsdwgend_sc7_q1 " &
               CDataSQL(LeggidttPar(dttPar, "strDadata")) & ", " &
               CDataSQL(LeggidttPar(dttPar, "strAdata")) & ", " &
               LeggidttPar(dttPar, "nTipoDataOrdini") & ", " &
               LeggidttPar(dttPar, "bValore0Omaggi") & ", " &
               CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCRM")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCI")), "S", "N")) & ", " &
               CStrSQL(IIf(CBool(LeggidttPar(dttPar, "bModuloCS")), "S", "N"))

      strParamSql = strSQL

      i = Execute(strSQL, dbConn:=dbConn)

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL))
    End Try
  End Function

End Class
