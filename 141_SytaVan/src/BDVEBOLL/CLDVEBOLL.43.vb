' Builds and runs the SQL used when a document is configured or saved, reading mostly from the
' first row of the DataSet's TESTA table and from the CORPO and MOVMATR rows. Queries go through
' OpenRecordset and updates go through Execute. The SalvaDocumento_ steps run on the DbConnection
' the caller passes in, so they share the caller's connection. They build the activity-log
' strings, load FETESTMAG and serial-number rows, and flag the origin document's tm_proevasa.
' Every method sends exceptions to GestErr, and the Boolean functions return False when that
' happens.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports Microsoft.VisualBasic

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

  ''' <summary>
  ''' Loads uiconf rows for "...visible" properties whose ui_valprop is -1, for one child, form and
  ''' language. Company, database, operator, role and document type each match either the given
  ''' value or a row holding a single space, which acts as "any". The DESC sorts put non-blank
  ''' specific values ahead of the single-space generic rows within each control/column/combo group.
  ''' </summary>
  Public Overridable Function NascondiColonneNonConfigurate(ByVal strDitta As String, ByVal strChild As String, ByVal strForm As String, ByVal strTipoDoc As String, ByVal nLingua As Integer) As DataTable
    Dim dtb As DataTable = Nothing
    Dim strSQL As String = ""
    Try
      ' The document type is matched as a prefix: "B" matches ui_tipodoc "B" and "BX". Its quotes
      ' are doubled by hand because it is not passed through CStrSQL. An empty strTipoDoc becomes
      ' a single space.
      strSQL = "SELECT ui_ctrltype, ui_ctrlname, lower(ui_gridcol) as ui_gridcol, ui_comboitem, ui_nomprop, " & _
        " ui_valprop, ui_usascript, ui_script, ui_parent, ui_tipodoc, ui_opnome, ui_ruolo, ui_progr " & _
        "FROM uiconf " & _
        "WHERE ui_nomprop like '%visible' " & _
        String.Format("AND ui_child = {0} ", CStrSQL(strChild)) & _
        String.Format("AND ui_form =  {0} ", CStrSQL(strForm)) & _
        String.Format("AND ui_codling = {0} ", nLingua) & _
        String.Format("AND (ui_ditta = {0}  OR ui_ditta = ' ') ", CStrSQL(strDitta)) & _
        String.Format("AND (ui_db = {0} OR ui_db = ' ') ", CStrSQL(oApp.Db.Nome)) & _
        String.Format("AND (ui_opnome = {0} OR ui_opnome = ' ') ", CStrSQL(oApp.User.Nome)) & _
        String.Format("AND (ui_ruolo = {0} OR ui_ruolo = ' ') ", CStrSQL(oApp.User.Gruppo)) & _
        "AND (ui_tipodoc like '" & IIf(strTipoDoc = "", " ", Replace(strTipoDoc, "'", "''")).ToString & "%' OR ui_tipodoc = ' ') " & _
        "AND ui_valprop = -1 " & _
        "ORDER BY ui_ctrltype ASC, ui_ctrlname ASC, lower(ui_gridcol) ASC, ui_comboitem ASC, ui_nomprop DESC, " & _
        "ui_tipodoc DESC , ui_opnome DESC , ui_ruolo DESC , ui_ditta DESC , ui_db DESC"

      ' No connection is passed, so this query uses OpenRecordset's default connection rather than
      ' a caller's DbConnection.
      dtb = OpenRecordset(strSQL)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try

    ' Still Nothing if the query raised an error and GestErr returned.
    Return dtb
  End Function

  ''' <summary>
  ''' Updates the ACCONTI rows linked to the invoice whose type, year, series and number are in
  ''' TESTA. Each advance amount takes the gross total of the document VAT slot whose code equals
  ''' that row's VAT code, and is left unchanged when neither slot matches. Example: et_codiva_1 =
  ''' 22 with 100 taxable and 22 tax gives 122, so a row with ac_codciva1 = 22 gets ac_impacc1 =
  ''' 122.
  ''' </summary>
  Public Overridable Function AggiornaAcconto(ByVal strDitta As String, ByVal dsIn As DataSet) As Boolean
    AggiornaAcconto = False
    Dim strSQL As String = ""
    Try
      With dsIn.Tables("TESTA").Rows(0)
        ' Only VAT slots 1 and 2 are considered. If both slots carry the same code, the first WHEN
        ' wins and slot 1's total is used.
        Dim decTotIva1 As Decimal = NTSCDec(.Item("et_imponib_1")) + NTSCDec(.Item("et_imposta_1"))
        Dim decTotIva2 As Decimal = NTSCDec(.Item("et_imponib_2")) + NTSCDec(.Item("et_imposta_2"))

        strSQL = String.Format(" UPDATE ACCONTI SET " & ControlChars.NewLine & _
                      "ac_impacc1 = (CASE WHEN ac_codciva1 = {0} THEN {1} WHEN ac_codciva1 = {2} THEN {3} ELSE ac_impacc1 END)," & ControlChars.NewLine & _
                      "ac_impacc2 = (CASE WHEN ac_codciva2 = {4} THEN {5} WHEN ac_codciva2 = {6} THEN {7} ELSE ac_impacc2 END)" & ControlChars.NewLine & _
                    "WHERE codditt = {8}" & ControlChars.NewLine & _
                      "AND ac_tmtiporkfatt = {9}" & ControlChars.NewLine & _
                      "AND ac_tmannofatt = {10}" & ControlChars.NewLine & _
                      "AND ac_tmseriefatt = {11}" & ControlChars.NewLine & _
                      "AND ac_tmnumdocfatt = {12}", _
                      NTSCInt(.Item("et_codiva_1")), CDblSQL(decTotIva1), NTSCInt(.Item("et_codiva_2")), CDblSQL(decTotIva2), _
                      NTSCInt(.Item("et_codiva_1")), CDblSQL(decTotIva1), NTSCInt(.Item("et_codiva_2")), CDblSQL(decTotIva2), _
                      CStrSQL(strDitta), _
                      CStrSQL(.Item("et_tipork")), NTSCInt(.Item("et_anno")), CStrSQL(.Item("et_serie")), NTSCInt(.Item("et_numdoc")))
        ' The affected-row count is not checked, so True means only that no exception was raised,
        ' even when no ACCONTI row matched.
        Execute(strSQL)
      End With
      AggiornaAcconto = True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Fills the ByRef log strings for an edit or delete. For a new document (strState "N"), all
  ''' outputs keep whatever the caller passed.
  ''' </summary>
  Public Overridable Sub SalvaDocumento_CostruisciStringhePerACTLOG(ByRef ds As DataSet, ByVal strState As String, _
                                                                    ByRef strDesogglog As String, ByRef strDesogglogU As String, ByRef strNote As String, _
                                                                    ByRef strSqlWhere As String, ByRef strSqlWhereU As String)
    Try
      If strState <> "N" Then
        With ds.Tables("TESTA").Rows(0)
          ' A document type not listed here leaves strDesogglog as passed in, and the number/date
          ' text below is appended to it.
          Select Case NTSCStr(.Item("et_tipork")).ToUpper
            Case "A" : strDesogglog = "Fattura Immediata Emessa"
            Case "B" : strDesogglog = "D.D.T. Emesso"
            Case "C" : strDesogglog = "Corrispettivo Emesso"
            Case "E" : strDesogglog = "Nota di Addebito Emessa"
            Case "F" : strDesogglog = "Ricevuta Fiscale Emessa"
            Case "I" : strDesogglog = "Riemissione Ricevuta Fiscale"
            Case "J" : strDesogglog = "Nota di Accredito Ricevuta"
            Case "L" : strDesogglog = "Fattura Immediata Ricevuta"
            Case "M" : strDesogglog = "D.D.T. Ricevuto"
            Case "N" : strDesogglog = "Nota Accredito Emessa"
            Case "S" : strDesogglog = "Fattura/Ricevuta Fiscale Emessa"
            Case "T" : strDesogglog = "Carico da Produzione"
            Case "U" : strDesogglog = "Scarico a Produzione"
            Case "W" : strDesogglog = "Nota di Prelievo"
            Case ")" : strDesogglog = "Nota di Arrivo"
            Case "Z" : strDesogglog = "Bolla di Movimentazione Interna"
          End Select
          ' Uses the Original version of et_datdoc, so an edit that changes the date logs the
          ' stored date. Example: type B, number 15, series "A" gives "D.D.T. Emesso N°15/A del "
          ' followed by the short date. A blank series omits the slash.
          strDesogglog &= _
          " N°" & NTSCStr(.Item("et_numdoc")) & _
          IIf(NTSCStr(.Item("et_serie")).Trim <> "", "/" & NTSCStr(.Item("et_serie")), "") & _
          " del " & NTSCDate(ds.Tables("TESTA").Rows(0)("et_datdoc", DataRowVersion.Original)).ToShortDateString
          ' strNote keeps the description without the Cancella/Modifica prefix.
          strNote = strDesogglog

          ' "".PadLeft(1) yields one space. State "D" gives "Cancella …", and any other non-"N"
          ' state gives "Modifica …".
          strDesogglog = IIf(strState = "D", "Cancella", "Modifica") & "".PadLeft(1) & strDesogglog

          'Preparo la strSqlWhere per il log delle notifiche,
          'dato che con sql direttamente non posso gestire i doc. originali.
          strSqlWhere = "'" & NTSCStr(.Item("codditt")) & "', '" & NTSCStr(.Item("et_tipork")) & "', " & _
          NTSCStr(.Item("et_anno")) & ", '" & _
          NTSCStr(.Item("et_serie")) & "', " & NTSCStr(.Item("et_numdoc"))

          'nel caso di S.A.P. preparo anche la strSqlWhereU,
          'dato che con sql direttamente non posso gestire i doc. originali.
          If NTSCStr(.Item("et_tipork")).ToUpper = "T" Then
            ' A "T" document is logged together with the "U" document that has the same company,
            ' year, series and number. This builds that document's key list in the same layout as
            ' strSqlWhere.
            strSqlWhereU = "'" & NTSCStr(.Item("codditt")) & "','U'," & _
            NTSCStr(.Item("et_anno")) & ", '" & _
            NTSCStr(.Item("et_serie")) & "', " & NTSCStr(.Item("et_numdoc"))

            ' Here the original date is written with ToString rather than ToShortDateString, so
            ' its text follows the value's default format.
            strDesogglogU = IIf(strState = "D", "Cancella", "Modifica") & " Scarico a Produzione" & " N°" & NTSCStr(.Item("et_numdoc")) & _
            IIf(NTSCStr(.Item("et_serie")).Trim <> "", "/" & NTSCStr(.Item("et_serie")), "") & _
            " del " & ds.Tables("TESTA").Rows(0)("et_datdoc", DataRowVersion.Original).ToString
          End If
        End With
      End If
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Function SalvaDocumento_CaricaDataTableFETESTMAG(ByRef ds As DataSet, ByRef dttFetestmag As DataTable, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Dim strWhereDFEC As String = ""
    Try
      ' Only CORPO lines with a non-zero ec_acanno reference an origin document through
      ' ec_actipo/ec_acanno/ec_acserie/ec_acnum.
      Dim aryDFEC() As DataRow = ds.Tables("CORPO").Select("ec_acanno <> 0")
      For Each drwDFEC As DataRow In aryDFEC
        With drwDFEC
          ' Each referenced document adds one parenthesised key clause, joined by OR. A document
          ' referenced by several lines simply repeats its clause.
          If strWhereDFEC <> "" Then strWhereDFEC &= " OR "
          strWhereDFEC &= " (fetestmag.tm_tipork = " & CStrSQL(NTSCStr(.Item("ec_actipo"))) & _
            " AND fetestmag.tm_anno = " & NTSCInt(.Item("ec_acanno")) & _
            " AND fetestmag.tm_serie = " & CStrSQL(NTSCStr(.Item("ec_acserie"))) & _
            " AND fetestmag.tm_numdoc = " & NTSCInt(.Item("ec_acnum")) & ") "
        End With
      Next

      ' With no referencing lines, no query runs, dttFetestmag is left as passed, and the function
      ' still returns True.
      If strWhereDFEC <> "" Then

        ' Keeps only FETESTMAG rows inserted at or after the matching TESTMAG row's last update
        ' and whose send status is N or G.
        strSQL = " SELECT distinct fetestmag.* " & _
          " FROM FETESTMAG " & _
          " INNER JOIN TESTMAG ON testmag.codditt = fetestmag.codditt and testmag.tm_tipork = fetestmag.tm_tipork " & _
          " and testmag.tm_anno = fetestmag.tm_anno and testmag.tm_serie = fetestmag.tm_serie and testmag.tm_numdoc = fetestmag.tm_numdoc " & _
          " WHERE fetestmag.codditt = " & CStrSQL(NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt"))) & _
          " and (" & strWhereDFEC & ") " & _
          " and fetestmag.tm_dtorains >= testmag.tm_ultagg and fetestmag.tm_statusinvio IN ('N', 'G')"
        ' Runs on the caller's dbConn so the read happens on the same connection as the save.
        dttFetestmag = OpenRecordset(strSQL, , dbConn)
      End If

      SalvaDocumento_CaricaDataTableFETESTMAG = True
    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_CaricaDataTableFETESTMAG = False
    End Try
  End Function

  Public Overridable Function SalvaDocumento_CaricaDataTableMOVMATR(ByRef ds As DataSet, ByVal strState As String, ByRef dttMatrics As DataTable, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Dim strWhere As String = ""
    Dim aryDFEC() As DataRow = Nothing

    Try
      ' Runs only when a MOVMATR table with rows exists and the document is not new.
      If ds.Tables.Contains("MOVMATR") AndAlso ds.Tables("MOVMATR").Rows.Count > 0 AndAlso strState <> "N" Then
        If ds.Tables.Contains("MOVMATR") AndAlso ds.Tables("MOVMATR").Rows.Count > 0 AndAlso strState <> "N" Then
          ' For each nnmatrics row, OUTER APPLY picks the most recent KEYMAG load movement
          ' (km_carscar = -1) of the same serial number and article. Ties on date are broken by
          ' series, then by highest number.
          strSQL = "select nnmatrics.* " & _
        "from nnmatrics " & _
        " outer apply (select top 1 keymag.* " & _
        "from movmatr " & _
        "inner join keymag on keymag.codditt = movmatr.codditt " & _
        " and keymag.km_tipork = movmatr.mma_tipork And keymag.km_anno = movmatr.mma_anno " & _
        " and keymag.km_serie = movmatr.mma_serie And keymag.km_numdoc = movmatr.mma_numdoc " & _
        " and keymag.km_riga = movmatr.mma_riga " & _
        " where movmatr.codditt = nnmatrics.codditt and mma_matric = rl_matric And km_codart = rl_codart And km_carscar = -1 " & _
        " order by km_aammgg desc, km_serie, km_numdoc desc) as movmatr " & _
        " where movmatr.codditt = " & CStrSQL(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")))
          For Each drw As DataRow In ds.Tables("MOVMATR").Rows
            ' Finds the CORPO line with the same type, year, series, number and line as the serial
            ' row, to get the article code.
            aryDFEC = ds.Tables("CORPO").Select("ec_tipork = " & CStrSQL(drw.Item("mma_tipork")) & " and ec_anno = " & NTSCInt(drw.Item("mma_anno")) & _
              " and ec_serie = " & CStrSQL(drw.Item("mma_serie")) & " and ec_numdoc = " & NTSCInt(drw.Item("mma_numdoc")) & _
              " and ec_riga = " & NTSCInt(drw.Item("mma_riga")))
            ' Serial rows with no matching CORPO line add no condition.
            If aryDFEC.Length > 0 Then
              strWhere &= "(rl_codart = " & CStrSQL(aryDFEC(0).Item("ec_codart")) & " and rl_matric = " & CStrSQL(drw.Item("mma_matric")) & ") OR "
            End If
          Next
          If strWhere <> "" Then
            ' Drops the trailing " OR " (4 characters): "(a) OR (b) OR " becomes "(a) OR (b)".
            strWhere = " and (" & strWhere.Substring(0, strWhere.Length - 4) & ")"
          End If

          ' Keeps serials whose latest load is dated after this document, or has the same series
          ' and a higher number. Example: this document is series A, number 10, and the load is
          ' also series A; if that load is number 12 it is kept, while number 8 with an earlier
          ' date is not.
          strSQL &= strWhere & " and (km_aammgg > " & CDataSQL(ds.Tables("TESTA").Rows(0)("et_datdoc")) & " or (km_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie")) & " and km_numdoc > " & NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")) & "))"
          dttMatrics = OpenRecordset(strSQL, , dbConn)
        End If
      End If
      SalvaDocumento_CaricaDataTableMOVMATR = True
    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_CaricaDataTableMOVMATR = False
    Finally
      ' Runs on success and on error alike.
      aryDFEC = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Loads this document's stored KEYMAG lines that carry a serial number, with head data and the
  ''' reason flags tb_esist, tb_scacli and tb_carfor. Unlike the log strings, it filters on the
  ''' current et_datdoc, keeping movements on or after that date.
  ''' </summary>
  Public Overridable Function SalvaDocumento_CaricaDataTableMOVMATR_Orig(ByRef ds As DataSet, ByRef dttMovmatrOrig As DataTable, ByRef dbConn As DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      With ds.Tables("TESTA").Rows(0)
        strSQL = String.Format("SELECT tb_esist, tb_scacli, tb_carfor, testmag.tm_coddest, testmag.tm_datcreaz, testmag.tm_orcreaz, KEYMAG.*, MMA_MATRIC " & _
                   "FROM KEYMAG " & _
                   "INNER JOIN MOVMATR ON KEYMAG.CODDITT = MOVMATR.CODDITT AND KM_TIPORK = MMA_TIPORK AND KM_ANNO = MMA_ANNO" & _
                   " AND KM_SERIE = MMA_SERIE AND KM_NUMDOC = MMA_NUMDOC AND KM_RIGA = MMA_RIGA" & _
                   " inner join testmag on testmag.codditt = keymag.codditt and tm_tipork = km_tipork and tm_anno = km_anno" & _
                   " and tm_serie = km_serie and tm_numdoc = km_numdoc " & _
                   " inner join tabcaum on tabcaum.tb_codcaum = keymag.km_causale " & _
                   "WHERE KEYMAG.CODDITT = {0} AND km_aammgg >= {1}" & _
                   " AND KM_TIPORK = {2} and km_anno = {3} and km_serie = {4}" & _
                   " and km_numdoc = {5}" & ControlChars.NewLine & _
                   "                   ", _
                   CStrSQL(.Item("codditt")), CDataSQL(.Item("et_datdoc")), CStrSQL(.Item("et_tipork")), NTSCInt(.Item("et_anno")), _
                   CStrSQL(.Item("et_serie")), NTSCInt(.Item("et_numdoc")))

        dttMovmatrOrig = OpenRecordset(strSQL, , dbConn)

      End With
      SalvaDocumento_CaricaDataTableMOVMATR_Orig = True
    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_CaricaDataTableMOVMATR_Orig = False
    End Try
  End Function

  ''' <summary>
  ''' Marks the origin document named by et_protipo/et_proanno/et_proserie/et_pronum: tm_proevasa
  ''' becomes "S" when the document is new and "N" for other states other than "U". Nothing runs for
  ''' "U" or when et_proanno is not positive.
  ''' </summary>
  Public Overridable Function SalvaDocumento_AggiornaTESTMAGtm_proevasa(ByRef ds As DataSet, ByVal strState As String, ByRef dbConn As DbConnection) As Boolean
    Dim lngRighe As Integer = 0
    Dim strSQL As String = ""

    Try
      If strState <> "U" AndAlso NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_proanno")) > 0 Then
        With ds.Tables("TESTA").Rows(0)
          strSQL = "UPDATE testmag SET " & _
            "tm_proevasa = " & CStrSQL(IIf(strState = "N", "S", "N")) & " " & _
            "WHERE codditt = " & CStrSQL(.Item("codditt")) & _
            " AND tm_tipork = " & CStrSQL(NTSCStr(.Item("et_protipo"))) & _
            " AND tm_anno = " & NTSCInt(.Item("et_proanno")) & _
            " AND tm_serie = " & CStrSQL(NTSCStr(.Item("et_proserie"))) & _
            " AND tm_numdoc = " & NTSCInt(.Item("et_pronum"))
          lngRighe = Execute(strSQL, , dbConn)
          ' An Execute result of -1 is treated as a write failure. Any open transaction is rolled
          ' back and the caller's connection is closed before raising.
          If lngRighe = -1 Then
            If IsInTrans Then
              AnnullaTrans()
            End If
            dbConn.Close()
            ' This exception is caught by this method's own Catch, passed to GestErr, and the
            ' function returns False.
            Throw New NTSException(oApp.Tr(Me, 131950479656015523, "Si è verificato un errore in fase di scrittura testata Documento: Documento non salvato"))
          End If
        End With
      End If
      SalvaDocumento_AggiornaTESTMAGtm_proevasa = True
    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_AggiornaTESTMAGtm_proevasa = False
    End Try
  End Function

End Class
