Partial Public Class CLDCPCONP
	Inherits CLD__BASE

	Public Overridable Function LeggiTTCompcaxForValidation1(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal nUidPadre As Integer, ByVal nCasid As Integer, ByRef dttTmp As DataTable) As Boolean

		Dim strSQL As String = ""

		Try
            strSQL = " SELECT Count(*) As Totale FROM ttcompcax " & _
                        " WHERE instid = " & lInstidTTCompcax & _
                                          " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                          " AND cca_uidpadre = " & nUidPadre & _
                                          " AND cca_selez = 'S' " & _
                                          " AND cca_casid <> " & nCasid
            dttTmp = OpenRecordset(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function LeggiTTCompcaxForValidation2(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal nCasid As Integer, ByRef dttTmp As DataTable) As Boolean

		Dim strSQL As String = ""

		Try
            strSQL = " SELECT Count(*) As Totale" & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                                        " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " AND cca_uidpadre = " & nCasid & _
                                        " AND cca_selez = 'S' "
            dttTmp = OpenRecordset(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function CalcolaPrezzo(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean

		Dim strSQL As String = ""

		Try
			strSQL = " SELECT sum(cca_prezzo) As PrezzoUnitario " & _
                     " FROM ttcompcax " & _
                     " WHERE instid = " & lInstidTTCompcax & _
                                        " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                        " And cca_selez = 'S'"
			dttTmp = OpenRecordset(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function Apri(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strKey As String, ByRef dsOut As DataSet) As Boolean

		Dim strSQL As String = ""

		Try
			If strKey = "Root" Then
				strSQL = " SELECT * FROM ttcompcax " & _
                         " WHERE instid = " & lInstidTTCompcax & _
                                           " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                           " And cca_uidpadre = 0 " & _
                                           " ORDER BY cca_posiz, cca_casid"
			Else
				strSQL = " SELECT * FROM ttcompcax " & _
                         " WHERE instid = " & lInstidTTCompcax & _
                                           " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                           " And cca_uidpadre = " & CLN__STD.NTSCInt(Mid(strKey, 55, 9)) & _
                                           " ORDER BY cca_posiz, cca_casid"
			End If
            dsOut = OpenRecordset(strSQL, , "TTCOMPCAX")

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function SistemaDefaultGriglia(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String) As Boolean

		Dim strSQL As String = ""

		Try
			strSQL = " UPDATE ttcompcax " & _
					" SET cca_selez = cca_default" & _
                    " WHERE instid = " & lInstidTTCompcax & _
                                      " AND codditt = " & CLN__STD.CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function UpdateTTCompcaxCasId(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strSelezione As String, ByVal nCasId As Integer) As Boolean

		Dim strSQL As String = ""

		Try
            strSQL = " UPDATE ttcompcax" & _
                     " SET cca_selez = " & CLN__STD.CStrSQL(strSelezione) & _
                     " WHERE instid = " & lInstidTTCompcax & _
                     " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND cca_casid = " & nCasId
            Execute(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	Public Overridable Function UpdateTTCompcaxCasId2(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strSelezione As String, ByVal dPrezzo As Decimal, ByVal nCasId As Integer) As Boolean

		Dim strSQL As String = ""

		Try
			strSQL = " UPDATE ttcompcax" & _
					" SET cca_selez = " & CLN__STD.CStrSQL(strSelezione) & _
                    " , cca_prezzo = " & CLN__STD.CDblSQL(dPrezzo) & _
                    " WHERE instid = " & lInstidTTCompcax & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cca_casid = " & nCasId
			Execute(strSQL)

			Return True

		Catch exc As Exception

			Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

		End Try

	End Function

  Public Overridable Function UpdateTTCompcaxCasId3(ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal dPrezzo As Decimal, ByVal nCasId As Integer) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = " UPDATE ttcompcax" & _
          " SET cca_prezzo = " & CLN__STD.CDblSQL(dPrezzo) & _
                    " WHERE instid = " & lInstidTTCompcax & _
                    " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND cca_casid = " & nCasId
      Execute(strSQL)

      Return True

    Catch exc As Exception

      Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))

    End Try

  End Function
  Public Overridable Function Salva(ByRef dttTable As DataTable) As Boolean

    Dim drwSel() As DataRow = Nothing
    Dim nCiclo As Integer
    Dim strSQL As String = ""
    nCiclo = 0
    Try
      drwSel = dttTable.Select(vbNullString, vbNullString, DataViewRowState.ModifiedCurrent)
      For nCiclo = 0 To drwSel.Length - 1
        strSQL = " UPDATE ttcompcax " & _
                  " SET cca_selez = " & CLN__STD.CStrSQL(drwSel(nCiclo)("cca_selez")) & _
                  " , cca_misura = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drwSel(nCiclo)("cca_misura"))) & _
                  " , cca_descompcas = " & CLN__STD.CStrSQL(drwSel(nCiclo)("cca_descompcas")) & _
                  " , cca_prezzo = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(drwSel(nCiclo)("cca_prezzo"))) & _
                  " WHERE instid = " & CLN__STD.NTSCInt(drwSel(nCiclo)("instid")) & _
                  " AND codditt = " & CLN__STD.CStrSQL(drwSel(nCiclo)("codditt")) & _
                  " AND cca_codart = " & CLN__STD.CStrSQL(drwSel(nCiclo)("cca_codart")) & _
                  " AND cca_casid = " & CLN__STD.NTSCInt(drwSel(nCiclo)("cca_casid"))
        Execute(strSQL)
        drwSel(nCiclo).AcceptChanges()
      Next
      Return True
    Catch exc As Exception
      Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
    End Try
  End Function


  Public Overridable Function Elabora(ByRef oMsScriptCp As MSScriptControl.ScriptControl, _
                          ByRef oMsScriptCp2 As MSScriptControl.ScriptControl, _
                          ByVal oCldComm As CLDLBMENU, _
                          ByVal nHandle As Integer, _
                          ByVal strDitta As String, _
                          ByVal lInstidTTCompcax As Integer, _
                          ByVal nMaxLiv As Integer, _
                          ByVal strLingueGestite() As String, _
                          ByVal bAggiornaDistinta As Boolean, _
                          ByVal bMantieniCodart As Boolean, _
                          ByVal bMantieniYes As Boolean, _
                          ByVal nLenghtCombin As Integer, _
                          ByVal bRiutilizza As Boolean, _
                          ByVal bSpezzaDescr As Boolean, _
                          ByVal bNuovaConf As Boolean, _
                          ByVal strCodConf As String, _
                          ByVal strCodartOld As String, _
                          ByVal bSpeciale As Boolean, _
                          ByVal bConfSpeciale As Boolean, _
                          ByVal dtInizioVal As Date, _
                          ByVal dtFineVal As Date, _
                          ByVal lCliente As Integer, _
                          ByVal nListino As Integer, _
                          ByVal nValuta As Integer, _
                          ByVal dQta As Decimal, _
                          ByVal dCambio As Decimal, _
                          ByVal dtDataValListini As Date, _
                          ByVal strDesconf As String, _
                          ByVal strNote As String, _
                          ByVal nLivello As Integer, _
                          ByVal strCodconfPadre As String, _
                          ByVal strCodartPadre As String, _
                          ByVal strIstanza As String, _
                          ByRef strCodart As String, _
                          ByRef dPrezzoConfTotale As Decimal, _
                          ByRef bRiciclato As Boolean, _
                          ByRef strLog As String, _
                          ByRef strMsg As String _
      ) As Boolean

    Dim dbC As System.Data.Common.DbConnection = Nothing
    Try
      dbC = ApriDB()
      ApriTrans(dbC)

      If Genera_ArtConf_DistChiuse(oMsScriptCp, oMsScriptCp2, oCldComm, nHandle, dbC, strDitta, lInstidTTCompcax, nMaxLiv, strLingueGestite, bAggiornaDistinta, bMantieniCodart, bMantieniYes, nLenghtCombin, bRiutilizza, bSpezzaDescr, bNuovaConf, strCodConf, strCodartOld, bSpeciale, bConfSpeciale, dtInizioVal, dtFineVal, lCliente, nListino, nValuta, dQta, dCambio, dtDataValListini, strDesconf, strNote, nLivello, strCodconfPadre, strCodartPadre, strIstanza, strCodart, dPrezzoConfTotale, bRiciclato, strLog, strMsg) = False Then
        AnnullaTrans()
        dbC.Close()

        Return False
      End If

      ChiudiTrans()
      dbC.Close()
      Return True


    Catch exc As Exception
      If IsInTrans Then
        AnnullaTrans()
        dbC.Close()
      End If
      Throw New SytaVan.NTSException(CLN__STD.GestError(exc, Me, , oApp.InfoError))
    End Try

  End Function

End Class
