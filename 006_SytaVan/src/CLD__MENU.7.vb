' Provides the menu layer's queries on the process database (DBPRC) and the company database
' (DBAZI). They read a company's VAT number through that company's own connection, update a
' registry row, detect an offline install type, and support social features: loading the current
' user's profile, searching related users and managing lists. Most methods build SQL text quoted
' with CStrSQL, then read through OpenRecordset or write through Execute. Two open their own
' SqlClient connection. Errors in the outer Try go to GestError, usually with the SQL being run,
' and are rethrown as NTSException.
Imports System.Data.Common
Imports System.IO.Ports

Partial Public Class CLD__MENU
  Inherits CLD__BASE

#Region "GetDefaultPIDitta (temporanea x cliente)"
  'restituisce la prima PIDitta trovata sulla prima azienda
  '--------------------------------------------------------------------
  Public Overridable Function GetDefaultPIDitta(ByVal strPrcConn As String) As String
    Dim sSQL As String = ""
    Dim sPIDitta As String = ""
    Dim dttConn As New DataTable

    Try

      ' Leggo la connection della prima azienda per leggere su tabanaz della pi
      sSQL = "SELECT az_adoconnect from aziende WHERE azcodaz like '%azienda1'"
      ' The company connection comes from the first aziende row whose code ends in azienda1. The
      ' LIKE has a leading % only. With no match, the method returns an empty string without
      ' opening any other connection.
      dttConn = OpenRecordset(sSQL, DBTipo.DBPRC)
      If dttConn.Rows.Count = 0 Then
        Return ""

      Else
        ' Instanzio connessione Server per leggere la tabanaz sull'azienda trovata
        Dim cnRead As New SqlClient.SqlConnection
        ' az_adoconnect is used as-is as a SqlClient connection string. dttConn is then emptied of
        ' rows so the same table can receive the tabanaz rows.
        cnRead.ConnectionString = NTSCStr(dttConn.Rows(0).Item("az_adoconnect"))
        dttConn.Clear()

        ' Errors while opening or reading the other company are caught here, so the method returns
        ' an empty string instead of throwing. Finally still closes and disposes the connection.
        Try
          cnRead.Open()

          ' Leggo su tabanaz della pi prima Ditta
          Dim cmdSql As New SqlClient.SqlCommand("Select tb_azpiva FROM tabanaz", cnRead)
          Dim dapSql As New SqlClient.SqlDataAdapter(cmdSql)
          dapSql.Fill(dttConn)
          dapSql.Dispose()
          dapSql = Nothing
          cmdSql.Dispose()
          cmdSql = Nothing

          ' Only the first tabanaz row is read. Surrounding spaces are trimmed off the returned
          ' value.
          If dttConn.Rows.Count > 0 Then
            sPIDitta = NTSCStr(dttConn.Rows(0).Item("tb_azpiva")).Trim
          End If
        Catch ex As Exception

        Finally
          If cnRead.State = ConnectionState.Open Then cnRead.Close()
          cnRead.Dispose()
          cnRead = Nothing
        End Try

      End If

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

    Return sPIDitta

  End Function


  '--------------------------------------------------------------------
  Public Function AggiornaChiaveInAutomaticoSeScaduta(ByVal strValprop As String, ByVal strNomprop As String, ByVal strActKey As String) As Boolean
    ' Writes strValprop into the regedit row for this machine name, user '*', property strNomprop,
    ' detail ActKey, the fixed software value and the current profile.
    Dim cn As DbConnection = Nothing
    Dim dr As DbDataReader = Nothing
    Dim cmd As DbCommand = Nothing

    Try
      'verifico che sia installata l'ultima versione aggiornata, altrimenti niente
      If oApp.DbAp.Connect.ToUpper.IndexOf("SERVER=") = -1 Then Return False

      ' Reached only when the application connection string contains SERVER= (compared
      ' upper-cased). Otherwise the method returns False without connecting.
      cn = New SqlClient.SqlConnection(oApp.DbAp.Connect)
      cmd = New SqlClient.SqlCommand

      cn.Open()
      cmd.Connection = cn

      cmd.CommandText = "UPDATE regedit SET re_valprop = " & CStrSQL(strValprop) & _
                        " WHERE re_pc = " & CStrSQL(Environment.MachineName) & " AND re_user = '*' " & _
                        "AND re_nomprop = " & CStrSQL(strNomprop) & " AND re_detail = 'ActKey' " & _
                        "AND re_software = 'Business' AND re_profil = " & CStrSQL(oApp.Profilo)
      ' The affected row count is not checked, so True is returned even when no row matched.
      cmd.ExecuteNonQuery()


      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

    End Try
  End Function
#End Region

#Region "CheckGPVDisconnesso"
  '--------------------------------------------------------------------
  Public Overridable Function CheckGPVDisconnesso() As Boolean
    ' Returns True when at least one reoffline row has ro_tipoinst = 'C', and False otherwise.
    Dim sSQL As String = ""
    Dim dttRec As DataTable

    Try
      sSQL = "SELECT * FROM reoffline " & _
             " WHERE ro_tipoinst = 'C'"
      dttRec = OpenRecordset(sSQL)
      If dttRec.Rows.Count = 0 Then
        Return False
      End If

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

#End Region

#Region "Social"

  '--------------------------------------------------------------------
  Public Overridable Function SocialGetData(ByRef dsOut As DataSet) As Boolean
    Dim sSQL As String = ""

    Try
      sSQL = "SELECT * FROM operat WHERE opNome = " & CStrSQL(oApp.User.Nome)
      ' dsOut is replaced by the DataSet holding OPERAT from the process database. ORGANIG and
      ' TABANAZ for the current company are then added to that same DataSet, so this call must
      ' come first.
      dsOut = OpenRecordset(sSQL, DBTipo.DBPRC, "OPERAT", Nothing)

      sSQL = "SELECT * FROM organig" & _
             " WHERE codditt = " & CStrSQL(oApp.Ditta) & _
             " AND og_coperat = " & CStrSQL(oApp.User.Nome)
      OpenRecordset(sSQL, DBTipo.DBAZI, "ORGANIG", dsOut)

      sSQL = "SELECT * FROM tabanaz" & _
             " WHERE codditt = " & CStrSQL(oApp.Ditta)
      OpenRecordset(sSQL, DBTipo.DBAZI, "TABANAZ", dsOut)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

  '--------------------------------------------------------------------
  Public Overridable Function SocialCercaRelazioni(ByVal strRicerca As String, ByVal bNoRelazione As Boolean, ByVal lLista As Integer, ByVal bUserCRM As Boolean, ByRef dttUtenti As DataTable) As Boolean
    ' Fills dttUtenti with operators for the social search. sContatti holds names related to the
    ' current user, sUtenti the candidates, and sContattiRel an optional list filter chosen by
    ' lLista. Each is built as quoted names joined by ", ", with the trailing separator removed
    ' before use.
    Dim sSQL As String = ""
    Dim dttCondivisi As DataTable
    Dim sContattiRel As String = ""
    Dim sSegno As String = ""
    Dim sRel As String = ""
    Dim sPFix As String = ""
    Dim sContatti As String = ""
    Dim sUtenti As String = ""
    Dim i As Integer

    Try
      ' sSegno turns each IN on the related names into NOT IN, so bNoRelazione searches people
      ' without an active relation to the user.
      If bNoRelazione Then sSegno = " NOT "

      sSQL = " SELECT sur_opnome2 FROM surelaz " & _
             " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
             " AND sur_attiva = 'S'"
      ' These are the user's active relations. With search text they become the IN/NOT IN set;
      ' without it they become the candidates themselves.
      dttCondivisi = OpenRecordset(sSQL)

      If strRicerca.Trim <> "" Then
        For i = 0 To dttCondivisi.Rows.Count - 1
          sContatti &= CStrSQL(dttCondivisi.Rows(i).Item("sur_opnome2")) & ", "
        Next

        ' Example: names A and B give "'A', 'B', ", and dropping the last two characters leaves
        ' "'A', 'B'". With no relations, '' is used so IN () is never produced.
        If sContatti.Length > 0 Then
          sContatti = sContatti.Remove(sContatti.Length - 2)
        Else
          sContatti = "''"
        End If

        sSQL = "SELECT DISTINCT og_coperat " & _
                " FROM organig "

        sPFix = ""
        ' CRM users match the search text against lead descriptions, others against customer
        ' accounts. sPFix picks the descr1 column prefix for the chosen join.
        If bUserCRM Then
          sSQL &= " LEFT JOIN leads ON organig.codditt = leads.codditt AND le_codlead = og_codlead " & _
                  " LEFT JOIN acclead ON organig.codditt = acclead.codditt AND og_codlead = opcr_codlead "
          sPFix = "le_"
        Else
          sSQL &= " LEFT JOIN anagra ON organig.codditt = anagra.codditt AND an_conto = og_conto "
          sPFix = "an_"
        End If

        sSQL &= " WHERE og_coperat " & sSegno & " IN (" & sContatti & ")" & _
                " AND og_coperat IS NOT NULL " & _
                " AND (og_descont + ' ' + og_descont2 LIKE " & CStrSQL("%" & strRicerca & "%") & _
                "   OR og_descont2 + ' ' + og_descont LIKE " & CStrSQL("%" & strRicerca & "%") & _
                "   OR ISNULL(" & sPFix & "descr1, '') LIKE " & CStrSQL("%" & strRicerca & "%") & _
                ")"
        If bUserCRM Then
          ' For CRM users, a row qualifies only if lead access grants visibility to the current
          ' user, or the organigram row has neither an account nor a lead.
          sSQL &= " AND ((ISNULL(opcr_opnome, '') = " & CStrSQL(oApp.User.Nome) & _
                  "   AND ISNULL(opcr_crmvis, '') = 'S') " & _
                  "    OR (og_conto = 0 AND og_codlead = 0)) "
        End If

        dttCondivisi = OpenRecordset(sSQL)
        For i = 0 To dttCondivisi.Rows.Count - 1
          sUtenti &= CStrSQL(dttCondivisi.Rows(i).Item("og_coperat")) & ", "
        Next

      Else
        For i = 0 To dttCondivisi.Rows.Count - 1
          sUtenti &= CStrSQL(dttCondivisi.Rows(i).Item("sur_opnome2")) & ", "
        Next

      End If

      If Not bNoRelazione Then
        ' The list filter applies only when searching related users. -1 keeps relations in no
        ' list, 0 applies no filter, and any other value keeps members of that list.
        Select Case lLista
          Case -1
            'PRIMA CERCO SE L'UTENTE HA DELLE RELAZIONI DI CUI NON POSSO VEDERE LE NOTIZIE
            sSQL = "SELECT sur_opnome2 FROM surelaz " & _
                   " WHERE sur_relid NOT IN (" & _
                   "SELECT sul_relid FROM surelaz " & _
                   "                     " & vbTab & vbTab & "  INNER JOIN suliste on sur_relid = sul_relid " & _
                   "                    " & vbTab & vbTab & " WHERE sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                   "                           AND sur_attiva = 'S')" & _
                   " AND sur_opnome = " & CStrSQL(oApp.User.Nome) & _
                   " AND sur_attiva = 'S'"
            dttCondivisi = OpenRecordset(sSQL)
            ' An empty result seeds "'', ", which becomes IN ('') after trimming. No operator is
            ' then returned, instead of the filter being dropped.
            If dttCondivisi.Rows.Count = 0 Then sContattiRel = "'', "

          Case 0
            ' An empty table leaves sContattiRel empty, so no list filter is appended.
            dttCondivisi = New DataTable()

          Case Else
            'TUTTE LE RELAZIONI DEL CONTATTO
            sSQL = "SELECT sur_opnome2 FROM surelaz " & _
                   " INNER JOIN suliste on sur_relid = sul_relid " & _
                   " WHERE sul_codsuli = " & lLista & _
                   " AND sur_attiva = 'S'"
            dttCondivisi = OpenRecordset(sSQL)
            If dttCondivisi.Rows.Count = 0 Then sContattiRel = "'', "

        End Select
        For i = 0 To dttCondivisi.Rows.Count - 1
          sContattiRel &= CStrSQL(dttCondivisi.Rows(i).Item("sur_opnome2")) & ", "
        Next

      End If

      If sUtenti.Length > 0 Then
        sUtenti = sUtenti.Remove(sUtenti.Length - 2)
      Else
        sUtenti = "''"
      End If

      sSQL = "SELECT operat.*" & _
             " FROM operat " & _
             " WHERE (opNome IN (" & sUtenti & ") "

      ' With search text, operators whose own name fields match are also admitted, within the same
      ' related or unrelated set.
      If strRicerca.Trim <> "" Then
        sSQL &= " OR ((opDescont + ' ' + opDescont2 LIKE " & CStrSQL("%" & strRicerca & "%") & _
                "   OR opDescont2 + ' ' + opDescont LIKE " & CStrSQL("%" & strRicerca & "%") & _
                ")  AND opNome " & sSegno & " IN (" & sContatti & "))"
      End If

      sSQL &= ")"

      If sContattiRel.Length > 0 Then
        sContattiRel = sContattiRel.Remove(sContattiRel.Length - 2)
        sSQL &= " AND opNome IN (" & sContattiRel & ")"
      End If

      ' The current user, operators with opSutipouser 'N' and operators whose opAbil is not 'S'
      ' are excluded from every result.
      sSQL &= " AND opNome <> " & CStrSQL(oApp.User.Nome) & _
              " AND opSutipouser <> 'N' " & _
              " AND opAbil = 'S'"

      dttUtenti = OpenRecordset(sSQL, DBTipo.DBPRC)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

  '--------------------------------------------------------------------
  Public Overridable Function SocialCercaListe(ByRef dttListe As DataTable) As Boolean
    Dim sSQL As String = ""

    Try
      ' Returns lists owned by the current user plus every list whose tb_listapriv is 'N'.
      sSQL = "SELECT tabsuli.*" & _
             " FROM tabsuli " & _
             " WHERE tb_coperat = " & CStrSQL(oApp.User.Nome) & _
             " OR tb_listapriv = 'N'"
      dttListe = OpenRecordset(sSQL)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

  '--------------------------------------------------------------------
  Public Overridable Function SocialCreaNuovaLista() As Boolean
    Dim cn As DbConnection = Nothing
    Dim dttReclu As DataTable
    Dim lCodsuli As Integer
    Dim sSQL As String = ""

    Try
      ' The next code is read and the row inserted on the same connection inside one transaction.
      cn = ApriDB(DBTipo.DBAZI)
      ApriTrans(cn)

      ' MAX returns a single row even on an empty table. The new code is that value plus 1, so a
      ' MAX of 7 gives 8.
      sSQL = "SELECT MAX(tb_codsuli) AS tb_codsuli FROM tabsuli"
      dttReclu = OpenRecordset(sSQL, DBTipo.DBAZI, cn)
      If dttReclu.Rows.Count = 0 Then
        lCodsuli = 1
      Else
        lCodsuli = NTSCInt(dttReclu.Rows(0).Item("tb_codsuli")) + 1
      End If

      ' New lists are private ('S'), owned by the current user, and titled with the translated
      ' default name.
      sSQL = "INSERT INTO tabsuli (tb_codsuli, tb_dessuli, tb_listapriv, tb_coperat) " & _
             " VALUES (" & lCodsuli & ", " & CStrSQL(oApp.Tr(Me, 129811105923256941, "Nuova Lista")) & _
             ", 'S', " & CStrSQL(oApp.User.Nome) & ")"

      Execute(sSQL, DBTipo.DBAZI, cn)

      ChiudiTrans()

      cn.Close()

      Return True

    Catch ex As Exception
      ' On failure, an open transaction is rolled back and the connection closed before the error
      ' is rethrown.
      If IsInTrans Then AnnullaTrans()
      If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open Then cn.Close()
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

  '--------------------------------------------------------------------
  Public Overridable Function SocialSaveUserImage(ByVal strUser As String, ByVal strImage As String) As Boolean
    Dim sSQL As String = ""

    Try
      ' Stores strImage as the opSuImage text for operator strUser. No row count is checked, so
      ' True does not mean a row changed.
      sSQL = "UPDATE operat" & _
             " SET opSuImage = " & CStrSQL(strImage) & _
             " WHERE opNome = " & CStrSQL(strUser)
      Execute(sSQL, DBTipo.DBPRC)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

    End Try

  End Function

#End Region

End Class
