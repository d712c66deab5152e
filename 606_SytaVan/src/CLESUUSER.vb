Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the operator's card FRMSUUSER (226): who the operator strOpnome is in the
''' organization charts (organig rows whose og_coperat names him) of each company, with the
''' address of the company or customer he belongs to. Its SQL runs on the base data class
''' (no data class of its own: strNomeDal stays BD__BASE).
''' </summary>
Public Class CLESUUSER
  Inherits CLE__BASN

  ''' <summary>
  ''' ds gets OPERAT (the operator: opnome, opdescont, opazienda (his database), opruolo, opsuimage) and ORGANIG:
  ''' a row per organization chart entry of the operator (og_telef, og_fax, og_email, og_cell,
  ''' xx_nome the contact, xx_ruolo his role, xx_azienda the customer (og_conto) or company he is
  ''' in, xx_desditt the company, codditt, and the address fields an_* of the customer and tb_az*
  ''' of the company). An operator in no chart gets one row from his own record on the current
  ''' company. False (with a message) when the operator does not exist.
  ''' </summary>
  Public Overridable Function GetDataUser(ByVal strOpnome As String, ByRef ds As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      ds = New DataSet
      strSQL = "SELECT opnome, opdescont, opazienda, opruolo, opsuimage FROM operat WHERE opnome = @p0"
      Dim dttOp As DataTable = ocldBase.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, NTSCStr(strOpnome))
      dttOp.TableName = "OPERAT"
      ds.Tables.Add(dttOp)
      If dttOp.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845849632687600, "Operatore '" & NTSCStr(strOpnome) & "' inesistente.")))
        Return False
      End If

      Dim strIndirizzi As String = ", a.an_conto, a.an_indir, a.an_cap, a.an_citta, a.an_prov, a.an_telef, a.an_email, a.an_website," &
        " z.tb_azindir, z.tb_azcap, z.tb_azcitta, z.tb_azprov, z.tb_aztelef, z.tb_azemail, z.tb_azwebsite"
      strSQL = "SELECT o.codditt, o.og_progr, o.og_telef, o.og_fax, o.og_email, o.og_cell, o.og_descont AS xx_nome," &
        " COALESCE(r.tb_desruaz, o.og_mansioni) AS xx_ruolo," &
        " CASE WHEN COALESCE(o.og_conto, 0) > 0 THEN a.an_descr1 ELSE z.tb_azrags1 END AS xx_azienda, z.tb_azrags1 AS xx_desditt" & strIndirizzi &
        " FROM organig o LEFT JOIN anagra a ON a.codditt = o.codditt AND a.an_conto = o.og_conto" &
        " LEFT JOIN tabanaz z ON z.codditt = o.codditt" &
        " LEFT JOIN tabruaz r ON CAST(r.tb_codruaz AS varchar(20)) = o.og_codruaz" &
        " WHERE o.og_coperat = @p0 ORDER BY o.codditt, o.og_progr"
      Dim dtt As DataTable = ocldBase.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, NTSCStr(strOpnome))
      If dtt.Rows.Count = 0 Then
        ' Not in any chart: his own record, on the current company.
        strSQL = "SELECT z.codditt, 0 AS og_progr, '' AS og_telef, '' AS og_fax, '' AS og_email, '' AS og_cell, @p1 AS xx_nome, @p2 AS xx_ruolo," &
          " z.tb_azrags1 AS xx_azienda, z.tb_azrags1 AS xx_desditt, 0 AS an_conto, '' AS an_indir, '' AS an_cap, '' AS an_citta," &
          " '' AS an_prov, '' AS an_telef, '' AS an_email, '' AS an_website, z.tb_azindir, z.tb_azcap, z.tb_azcitta, z.tb_azprov, z.tb_aztelef, z.tb_azemail, z.tb_azwebsite" &
          " FROM tabanaz z WHERE z.codditt = @p0"
        Dim dtrOp As DataRow = dttOp.Rows(0)
        dtt = ocldBase.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, oApp.Ditta, NTSCStr(dtrOp!opdescont), NTSCStr(dtrOp!opruolo))
      End If
      dtt.TableName = "ORGANIG"
      ds.Tables.Add(dtt)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, strSQL, oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
