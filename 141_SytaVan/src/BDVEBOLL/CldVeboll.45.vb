' Runs the database updates that follow the saving of a document held in a DataSet, whose "TESTA"
' table holds the header in row 0 and whose "CORPO" table holds the body lines. Every function
' reads its keys from that header row, builds SQL text by concatenation and sends it through
' Execute or OpenRecordset on the DBAZI database over the connection passed in by the caller. The
' functions share no state other than the DataSet and the connection, and no order among them is
' enforced here. When Execute returns -1, the failure path rolls back any open transaction, closes
' the connection and throws. Each Catch hands the exception to GestErr and returns False, so
' callers only ever receive a Boolean.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common

Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

#Region "Save/Delete"

  ''' <summary>
  '''	Aggiorna lo stato pronto avanzamento sui movimenti produzione e lancia le stored 
  ''' relative al Documento [Documento in ds]
  ''' </summary>
  ''' <returns>TRUE/FALSE in caso di errori</returns>
  ''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_LanciaStoredProcedures(ByRef ds As DataSet, ByVal dtInizEser As Date, ByRef dbConn As DbConnection) As Boolean
    Try
      Dim nRet As Integer = 0
      Dim d As String = ""
      ' If "TESTA" has no rows, this line throws and the Catch returns False before any stored
      ' procedure is run.
      Dim rw As DataRow = ds.Tables("TESTA").Rows(0)

      ' Builds the stored procedure call with positional arguments in this order: document type,
      ' year, series, number, a literal 0, the start date of the fiscal year, the decimals from
      ' TrovaNdecSuPrzUn(0) and the company code; the order must match the procedure's parameter
      ' list.
      d = "bussp_bsveboll9_faggiorn2 " & _
      CStrSQL(NTSCStr(rw("et_tipork"))) & _
      ", " & CDblSQL(rw("et_anno")) & _
      ", " & CStrSQL(NTSCStr(rw("et_serie"))) & _
      ", " & CDblSQL(rw("et_numdoc")) & _
      ", " & 0 & _
      ", " & CDataSQL(dtInizEser) & _
      ", " & TrovaNdecSuPrzUn(0) & _
      ", " & CStrSQL(NTSCStr(rw("codditt")))
      ' Execute signals failure with -1, and only that value is treated as an error; any other
      ' return, such as a row count, counts as success.
      nRet = Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
      If nRet = -1 Then
        ' Rollback happens only when a transaction is open. The connection is then closed, and the
        ' throw is caught by this function's own Catch, which reports it through GestErr and
        ' returns False instead of propagating it.
        If IsInTrans() Then AnnullaTrans()
        dbConn.Close()
        Throw New NTSException(oApp.Tr(Me, 128735426945666801 _
                , "Si è verificato un errore in fase di inserimento/modifica Documento (bussp_bsveboll9_faggiorn2): Documento non aggiornato"))
      End If

      ' Se reso, lancio la stored anche su Carico
      If NTSCStr(rw("et_tipork")) = "T" Then
        ' For type "T" the same procedure runs a second time with the literal type 'U' in place of
        ' the header type; year, series, number, date, decimals and company are the same as in the
        ' first call.
        d = "bussp_bsveboll9_faggiorn2 " & _
        "'U'" & _
        ", " & CDblSQL(rw("et_anno")) & _
        ", " & CStrSQL(NTSCStr(rw("et_serie"))) & _
        ", " & CDblSQL(rw("et_numdoc")) & _
        ", " & 0 & _
        ", " & CDataSQL(dtInizEser) & _
        ", " & TrovaNdecSuPrzUn(0) & _
        ", " & CStrSQL(NTSCStr(rw("codditt")))
        nRet = Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
        If nRet = -1 Then
          If IsInTrans() Then AnnullaTrans()
          dbConn.Close()
          Throw New NTSException(oApp.Tr(Me, 127791221370156250 _
                  , "Si è verificato un errore in fase di inserimento/modifica Documento (bussp_bsveboll9_faggiorn2 - scarichi collegati): Documento non aggiornato"))

        End If
      End If

      rw = Nothing

      ' Reached only if no call returned -1: one call for most types, two for "T".
      SalvaDocumento_LanciaStoredProcedures = True

      Exit Function

    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_LanciaStoredProcedures = False
      Exit Function
    End Try

End Function
  ''' <summary>
	'''	Aggiorna Documenti/Ordini di Conto Lavoro associati a Movimento di Produzione [Documento in ds]
	''' </summary>
	''' <returns>TRUE/FALSE in caso di errori</returns>
	''' <remarks></remarks>
  Public Overridable Function SalvaDocumento_AggiornaContoLavoro(ByRef ds As DataSet _
                                                               , ByVal strCorpo As String _
                                                               , ByRef dbConn As DbConnection) As Boolean
    Try

      Dim d As String = ""
      ' The header row supplies company, type, year, series and number; every UPDATE below is
      ' limited to body rows of exactly this document.
      Dim rw As DataRow = ds.Tables("TESTA").Rows(0)

      ' strCorpo is inserted unquoted as a table name, so it must name a body table that has the
      ' mm_ columns and the codditt join key. This statement copies each row's own key (type,
      ' year, series, number, line) into the mm_cl link fields. It does so only for rows whose
      ' main warehouse in tabmaga has a non-blank tb_flclavo and whose main causale in tabcaum has
      ' type C or K.
      d = "UPDATE " & strCorpo _
        & " SET mm_cltipo = mm_tipork" _
        & ", mm_clanno = mm_anno" _
        & ", mm_clserie = mm_serie" _
        & ", mm_clnum = mm_numdoc" _
        & ", mm_clriga = mm_riga" _
        & " FROM (" & strCorpo _
        & " INNER JOIN tabcaum ON " & strCorpo & ".mm_causale = tabcaum.tb_codcaum)" _
        & " INNER JOIN tabmaga ON " & strCorpo & ".codditt = tabmaga.codditt" _
        & " AND " & strCorpo & ".mm_magaz = tabmaga.tb_codmaga" _
        & " WHERE " & strCorpo & ".codditt = " & CStrSQL(rw("codditt")) _
        & " AND " & strCorpo & ".mm_tipork = " & CStrSQL(rw("et_tipork")) _
        & " AND " & strCorpo & ".mm_anno = " & rw("et_anno").ToString() _
        & " AND " & strCorpo & ".mm_serie = " & CStrSQL(rw("et_serie")) _
        & " AND " & strCorpo & ".mm_numdoc = " & rw("et_numdoc").ToString() _
        & " AND tabmaga.tb_flclavo <> ' '" _
        & " AND (tabcaum.tb_tipcaum = 'C' OR tabcaum.tb_tipcaum = 'K')"

      Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)

      ' Aggiornamento dello stesso conto lavoro su magazzino secondario
      ' ma solo se caricato, non se rientro conto lavoro
      d = "UPDATE " & strCorpo _
       & " SET mm_cltipo = mm_tipork" _
       & ", mm_clanno = mm_anno" _
       & ", mm_clserie = mm_serie" _
       & ", mm_clnum = mm_numdoc" _
       & ", mm_clriga = mm_riga" _
       & " FROM (" & strCorpo _
       & " INNER JOIN tabcaum ON " & strCorpo & ".mm_causale2 = tabcaum.tb_codcaum)" _
       & " INNER JOIN tabmaga ON " & strCorpo & ".codditt = tabmaga.codditt" _
       & " AND " & strCorpo & ".mm_magaz2 = tabmaga.tb_codmaga" _
       & " WHERE " & strCorpo & ".codditt = " & CStrSQL(rw("codditt")) _
       & " AND " & strCorpo & ".mm_tipork = " & CStrSQL(rw("et_tipork")) _
       & " AND " & strCorpo & ".mm_anno = " & rw("et_anno").ToString() _
       & " AND " & strCorpo & ".mm_serie = " & CStrSQL(rw("et_serie")) _
       & " AND " & strCorpo & ".mm_numdoc = " & rw("et_numdoc").ToString() _
       & " AND tabmaga.tb_flclavo <> ' '" _
       & " AND tabcaum.tb_tipcaum = 'C'"

      Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)


      ' Se reso elimino la parte per il carico di C.Lav.
      If NTSCStr(rw("et_tipork")) <> "W" AndAlso NTSCStr(rw("et_tipork")) <> ")" Then
        d = "UPDATE " & strCorpo _
          & " SET mm_cvtipo = mm_tipork" _
          & ", mm_cvanno = mm_anno" _
          & ", mm_cvserie = mm_serie" _
          & ", mm_cvnum = mm_numdoc" _
          & ", mm_cvriga = mm_riga" _
          & " FROM (" & strCorpo _
          & " INNER JOIN tabcaum ON " & strCorpo & ".mm_causale = tabcaum.tb_codcaum)" _
          & " INNER JOIN tabmaga ON " & strCorpo & ".codditt = tabmaga.codditt" _
          & " AND " & strCorpo & ".mm_magaz = tabmaga.tb_codmaga" _
          & " WHERE " & strCorpo & ".codditt = " & CStrSQL(rw("codditt")) _
          & " AND " & strCorpo & ".mm_tipork = " & CStrSQL(rw("et_tipork")) _
          & " AND " & strCorpo & ".mm_anno = " & rw("et_anno").ToString() _
          & " AND " & strCorpo & ".mm_serie = " & CStrSQL(rw("et_serie")) _
          & " AND " & strCorpo & ".mm_numdoc = " & rw("et_numdoc").ToString() _
          & " AND tabmaga.tb_flclavo <> ' '" _
          & " AND tabcaum.tb_tipcaum = 'V'"
        ' First pass for the mm_cv fields: main warehouse and main causale.
        Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)

        ' Aggiornamento dello stesso conto lavoro su magazzino secondario
        ' ma solo se caricato, non se rientro conto lavoro
        d = "UPDATE " & strCorpo _
           & " SET mm_cvtipo = mm_tipork" _
           & ", mm_cvanno = mm_anno" _
           & ", mm_cvserie = mm_serie" _
           & ", mm_cvnum = mm_numdoc" _
          & ", mm_cvriga = mm_riga" _
          & " FROM (" & strCorpo _
          & " INNER JOIN tabcaum ON " & strCorpo & ".mm_causale2 = tabcaum.tb_codcaum)" _
          & " INNER JOIN tabmaga ON " & strCorpo & ".codditt = tabmaga.codditt" _
          & " AND " & strCorpo & ".mm_magaz2 = tabmaga.tb_codmaga" _
          & " WHERE " & strCorpo & ".codditt = " & CStrSQL(rw("codditt")) _
          & " AND " & strCorpo & ".mm_tipork = " & CStrSQL(rw("et_tipork")) _
          & " AND " & strCorpo & ".mm_anno = " & rw("et_anno").ToString() _
          & " AND " & strCorpo & ".mm_serie = " & CStrSQL(rw("et_serie")) _
          & " AND " & strCorpo & ".mm_numdoc = " & rw("et_numdoc").ToString() _
          & " AND tabmaga.tb_flclavo <> ' '" _
          & " AND tabcaum.tb_tipcaum = 'V'"
        ' Second pass for the mm_cv fields: secondary warehouse and causale, again type V. Rows
        ' that match both passes are written twice with the same values.
        Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
      End If

      ' Only for type "T": the key is copied into the mm_cc fields. This applies to rows whose
      ' main warehouse flag is exactly C or X (not just non-blank), whose causale has type P and
      ' whose mm_fase is 0.
      If NTSCStr(rw("et_tipork")) = "T" Then
        d = "UPDATE " & strCorpo _
          & " SET mm_cctipo = mm_tipork" _
          & ", mm_ccanno = mm_anno" _
          & ", mm_ccserie = mm_serie" _
          & ", mm_ccnum = mm_numdoc" _
          & ", mm_ccriga = mm_riga" _
        & " FROM (" & strCorpo _
        & " INNER JOIN tabcaum ON " & strCorpo & ".mm_causale = tabcaum.tb_codcaum)" _
        & " INNER JOIN tabmaga ON " & strCorpo & ".codditt = tabmaga.codditt" _
        & " AND " & strCorpo & ".mm_magaz = tabmaga.tb_codmaga" _
        & " WHERE " & strCorpo & ".codditt = " & CStrSQL(rw("codditt")) _
        & " AND " & strCorpo & ".mm_tipork = " & CStrSQL(rw("et_tipork")) _
        & " AND " & strCorpo & ".mm_anno = " & rw("et_anno").ToString() _
        & " AND " & strCorpo & ".mm_serie = " & CStrSQL(rw("et_serie")) _
        & " AND " & strCorpo & ".mm_numdoc = " & rw("et_numdoc").ToString() _
        & " AND (tabmaga.tb_flclavo = 'C' OR tabmaga.tb_flclavo = 'X')" _
        & " AND tabcaum.tb_tipcaum = 'P'" _
        & " AND mm_fase = 0"

        Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)

      End If

      rw = Nothing

      ' Here True means no exception was raised; the return values of the Execute calls above are
      ' not examined.
      SalvaDocumento_AggiornaContoLavoro = True

      Exit Function

    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_AggiornaContoLavoro = False
      Exit Function
    End Try

  End Function

	''' <summary>
	'''	Aggiorna movspezz e movord in caso di nesting [Documento in ds]
	''' </summary>
	''' <returns>TRUE/FALSE in caso di errori</returns>
	''' <remarks></remarks>
	Public Overridable Function SalvaDocumento_AggiornaNesting(ByRef ds As DataSet _
                                                             , ByVal bNes As Boolean _
                                                             , ByVal nMagNesting As Integer _
                                                             , ByVal strProgrChiamante As String _
                                                             , ByRef strError As String _
                                                             , ByRef dbConn As DbConnection) As Boolean
    ' The four flags are reset inside the loop before each use, so a value from one body line does
    ' not carry over to the next.
    Dim bCarico As Boolean = False
    Dim bScarico As Boolean = False
    Dim bCaricoEvaso As Boolean = False
    Dim bScaricoEvaso As Boolean = False
    Dim nCausale As Integer = 0
    Dim nNumero As Integer = 0
    Dim nRet As Integer = 0
    Dim d As String = ""
    ' The tables created here are replaced by the ones OpenRecordset returns; Finally clears and
    ' disposes whichever table each variable holds last.
    Dim dtOv As New DataTable
    Dim dtCm As New DataTable
    Dim dtOr As New DataTable

    Try

      ' Se versione nasting
      If bNes AndAlso strProgrChiamante <> "BNNLGNES" Then

        'Legge il corpo del documento corrente con il magazzino uguale al magazzino nesting
        Dim rwC() As DataRow = ds.Tables("CORPO").Select("(" _
                                     & "ec_magaz" & " = " & nMagNesting _
                                     & " or " & "ec_magaz2" & " = " & nMagNesting _
                                     & ") AND (" & "ec_magaz" & " <> " & "ec_magaz2" & ")")
        ' Loops over body lines where either warehouse equals nMagNesting and the two warehouses
        ' differ. For example, with nMagNesting = 5, a line with ec_magaz=5 and ec_magaz2=0 is
        ' processed, while one with 5 and 5 is skipped. When bNes is False, or the caller is
        ' "BNNLGNES", no line is processed and the function returns True.
        For Each rw As DataRow In rwC
          ' memorizzo query
          d = " SELECT vl_codtiba, vl_lungbarra " _
          & " FROM valtiba" _
          & " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) _
          & " And vl_codbarra = " & CStrSQL(rw("ec_codart"))
          ' apro e rileggo
          dtOv = OpenRecordset(d, CLE__APP.DBTIPO.DBAZI, dbConn)
          ' Only articles found as vl_codbarra in valtiba are processed; the first matching row
          ' supplies the bar type code and the bar length for the insert.
          If dtOv.Rows.Count > 0 Then
            ' Cerco se c'è presenza di scarico o carico e se ess è evso
            bCarico = False : bScarico = False

            'Legge il codice della causale di magazzino in scarico/carico
            If NTSCInt(rw("ec_magaz")) <> 0 Then
              ' A non-zero main warehouse selects the main causale; otherwise the secondary
              ' causale is used.
              nCausale = NTSCInt(rw("ec_causale"))
            Else
              nCausale = NTSCInt(rw("ec_causale2"))
            End If

            d = " SELECT tb_esist" _
            & " FROM tabcaum " _
            & " WHERE tb_codcaum = " & nCausale
            dtCm = OpenRecordset(d, CLE__APP.DBTIPO.DBAZI, dbConn)

            If dtCm.Rows.Count > 0 Then

              ' tb_esist of -1 sets bCarico and 1 sets bScarico. Any other value, or a causale
              ' missing from tabcaum, leaves both flags False, and the line is skipped.
              Select Case NTSCInt(dtCm.Rows(0)("tb_esist"))
                Case -1
                  ' il documento ha esistenza disponibile in scarico
                  bCarico = True
                Case 1
                  ' il documento ha esistenza disponibile in carico
                  bScarico = True
              End Select

            End If

            If bCarico Or bScarico Then

              ' Inserimento nuovo spezzone con magazzino nesting
              nNumero = Me.LegNuma(NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), "MZ", "", 0, True, dbConn)
              nNumero = Me.AggNuma(NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), "MZ", "", 0, nNumero, True, True, strError, dbConn)

              ' Inserts one movspezz row with fixed values: barra 'S', angles 90 with 'A' on both
              ' sides, order date 01/01/1900, and zero ordered and committed quantities. The date
              ' moved is the document date. The quantity goes to one side only: with ec_quant 12
              ' and bCarico, mz_qtacar is 0 and mz_qtascar is 12; with bScarico the two are
              ' swapped. The mz_or link fields take the body line's own key (ec_tipork, ec_anno
              ' and so on), not the linked order's key.
              d = " INSERT INTO movspezz " _
              & "(" _
              & "codditt, mz_idmov, mz_barra, mz_codtiba" _
              & ", mz_lunglatosup, mz_angtagsx, mz_vertagsx" _
              & ",  mz_angtagdx, mz_vertagdx, mz_dataordimp" _
              & ", mz_datacarscar, mz_qtaord, mz_qtaimp" _
              & ", mz_qtacar, mz_qtascar, mz_ortipo" _
              & ", mz_oranno, mz_orserie, mz_ornum" _
              & ", mz_orriga,  mz_idgruppo" _
              & ")" _
              & " VALUES (" _
              & "" & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")) _
              & ", " & nNumero _
              & ", " & "'S'" _
              & ", " & NTSCInt(dtOv.Rows(0)("vl_codtiba")) _
              & ", " & CDblSQL(dtOv.Rows(0)("vl_lungbarra")) _
              & ", 90" _
              & ", " & "'A'" _
              & ", 90" _
              & ", " & "'A'" _
              & ", " & CDataSQL("01/01/1900") _
              & ", " & CDataSQL(ds.Tables("TESTA").Rows(0)("et_datdoc")) _
              & ", 0" _
              & ", 0" _
            & ", " & CDblSQL(IIf(bCarico, 0, NTSCDec(rw("ec_quant")))) _
            & ", " & CDblSQL(IIf(bCarico, NTSCDec(rw("ec_quant")), 0)) _
            & ", " & CStrSQL(rw("ec_tipork")) _
            & ", " & NTSCInt(rw("ec_anno")) _
            & ", " & CStrSQL(rw("ec_serie")) _
            & ", " & NTSCInt(rw("ec_numdoc")) _
            & ", " & NTSCInt(rw("ec_riga")) _
              & ", " & "0" _
              & ")"
              ' An insert failure goes down the same path as elsewhere: rollback, close and throw,
              ' then GestErr and False.
              nRet = Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
              If nRet = -1 Then
                If IsInTrans() Then AnnullaTrans()
                dbConn.Close()
                Throw New NTSException(oApp.Tr(Me, 127791221470200000 _
                         , "Si è verificato un errore in fase aggiornamento movspezz (movimenti spezzoni e barre))"))
              End If


              ' Aggiornamento della tabella movord
              If NTSCInt(rw("ec_ornum")) <> 0 Then

                ' Lettura dell'ordine associato al documento principale
                d = " SELECT mo_magaz" _
                                & ", mo_magaz2" _
                                & ", mo_quant" _
                                & ", mo_quaeva" _
                                & ", mo_flevas " _
                & " FROM movord " _
                & " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")) _
                  & " AND mo_tipork = " & CStrSQL(rw("ec_ortipo")) _
                  & " AND mo_anno = " & NTSCInt(rw("ec_oranno")) _
                  & " AND mo_serie = " & CStrSQL(rw("ec_orserie")) _
                  & " AND mo_numord = " & NTSCInt(rw("ec_ornum")) _
                  & " AND mo_riga = " & NTSCInt(rw("ec_orriga"))
                ' Runs only when the line carries an order number. The order line is read by the
                ' ec_or key fields; if it is not found, movspezz is not updated further for this
                ' line.
                dtOr = OpenRecordset(d, CLE__APP.DBTIPO.DBAZI, dbConn)
                If dtOr.Rows.Count > 0 Then

                  bCaricoEvaso = False : bScaricoEvaso = False
                  ' For type R, or O, an order counts only when its main warehouse is the nesting
                  ' warehouse: R sets bCaricoEvaso, O sets bScaricoEvaso. For type X with two
                  ' different warehouses, the main warehouse sets bCaricoEvaso and the secondary
                  ' one sets bScaricoEvaso, so both flags can be set. Any other type sets neither
                  ' flag.
                  Select Case NTSCStr(rw("ec_ortipo"))
                    Case "R"
                      If NTSCInt(dtOr.Rows(0)("mo_magaz")) = nMagNesting Then
                        bCaricoEvaso = True
                      End If
                    Case "O"
                      If NTSCInt(dtOr.Rows(0)("mo_magaz")) = nMagNesting Then
                        bScaricoEvaso = True
                      End If
                    Case "X"
                      If Not (NTSCInt(dtOr.Rows(0)("mo_magaz")) = NTSCInt(dtOr.Rows(0)("mo_magaz2"))) Then
                        If NTSCInt(dtOr.Rows(0)("mo_magaz")) = nMagNesting Then
                          bCaricoEvaso = True
                        End If
                        If NTSCInt(dtOr.Rows(0)("mo_magaz2")) = nMagNesting Then
                          bScaricoEvaso = True
                        End If
                      End If
                  End Select

                  If bCaricoEvaso Or bScaricoEvaso Then

                    ' Verifica se ordine o evaso  - allora lo cancella tutto
                    ' anche da movspezz e barre il movimento "riserva/ordine"
                    If NTSCStr(dtOr.Rows(0)("mo_flevas")) = "S" Then
                      ' For a fully processed order (mo_flevas "S"), every movspezz row linked to
                      ' that order line by the mz_or fields is deleted. The row inserted above
                      ' carries the body line's key, so it matches only if those keys are equal.
                      d = " DELETE movspezz" _
                        & " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")) _
                          & " And mz_ortipo = " & CStrSQL(rw("ec_ortipo")) _
                          & " And mz_oranno = " & NTSCInt(rw("ec_oranno")) _
                          & " And mz_orserie = " & CStrSQL(rw("ec_orserie")) _
                          & " And mz_ornum = " & NTSCInt(rw("ec_ornum")) _
                          & " And mz_orriga = " & NTSCInt(rw("ec_orriga"))
                      nRet = Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
                      If nRet = -1 Then
                        If IsInTrans() Then AnnullaTrans()
                        dbConn.Close()
                        Throw New NTSException(oApp.Tr(Me, 127791221471000000 _
                                , "Si è verificato un errore In fase aggiornamento movspezz (movimenti spezzoni e barre))"))
                      End If
                    Else
                      ' The CASE conditions are fixed here in code as 1 = 1 or 0 = 1, so exactly
                      ' one column changes and takes the order's residual, mo_quant minus
                      ' mo_quaeva. For example, with 100 and 30 and bCaricoEvaso set, mz_qtaimp
                      ' becomes 70 and mz_qtaord is left unchanged. When only bScaricoEvaso is
                      ' set, mz_qtaord becomes 70. When both are set, as can happen for X, only
                      ' mz_qtaimp is updated.
                      d = " UPDATE movspezz " _
                      & " SET mz_qtaimp = " _
                          & "CASE WHEN " & NTSCStr(IIf(bCaricoEvaso, "1 = 1", "0 = 1")) _
                            & " THEN " & CDblSQL(NTSCDec(dtOr.Rows(0)("mo_quant")) - NTSCDec(dtOr.Rows(0)("mo_quaeva"))) _
                            & " ELSE mz_qtaimp" _
                          & " END" _
                      & ", mz_qtaord = " _
                          & "CASE WHEN " & NTSCStr(IIf(bCaricoEvaso, "0 = 1", "1 = 1")) _
                            & " THEN " & CDblSQL(NTSCDec(dtOr.Rows(0)("mo_quant")) - NTSCDec(dtOr.Rows(0)("mo_quaeva"))) _
                            & " ELSE mz_qtaord" _
                          & " END" _
                        & " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")) _
                          & " And mz_ortipo = " & CStrSQL(rw("ec_ortipo")) _
                          & " And mz_oranno = " & NTSCInt(rw("ec_oranno")) _
                          & " And mz_orserie = " & CStrSQL(rw("ec_orserie")) _
                          & " And mz_ornum = " & NTSCInt(rw("ec_ornum")) _
                          & " And mz_orriga = " & NTSCInt(rw("ec_orriga"))
                      nRet = Execute(d, CLE__APP.DBTIPO.DBAZI, dbConn)
                      If nRet = -1 Then
                        If IsInTrans() Then AnnullaTrans()
                        dbConn.Close()
                        Throw New NTSException(oApp.Tr(Me, 127791221470000000 _
                                , "Si è verificato un errore In fase aggiornamento movspezz (movimenti spezzoni e barre))"))
                      End If
                    End If

                  End If

                End If

              End If

            End If

          End If

        Next

      End If

      ' True is also returned when no body line matched or nesting is off.
      SalvaDocumento_AggiornaNesting = True

      Exit Function

    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_AggiornaNesting = False
      Exit Function
    Finally
      ' Runs on both success and failure paths.
      dtOv.Clear() : dtOv.Dispose()
      dtCm.Clear() : dtCm.Dispose()
      dtOr.Clear() : dtOr.Dispose()
    End Try

  End Function

	''' <summary>
	'''	Aggiorna ordini se interfacciati con netPRO [Documento in ds]
	''' </summary>
	''' <returns>TRUE/FALSE in caso di errori</returns>
	''' <remarks></remarks>
	Public Overridable Function SalvaDocumento_SalvaOrdineAggNetPro(ByRef ds As DataSet _
                                                                  , ByVal strState As String _
                                                                  , ByVal bTerzista As Boolean _
                                                                  , ByVal strNetProDB As String _
                                                                  , ByRef strError As String _
                                                                  , ByRef dbConn As DbConnection) As Boolean

    Try

      ' The work is done only when strNetProDB is not empty and the type is neither "W" nor ")".
      ' Type "T" also requires bTerzista. For example, "T" with bTerzista False does nothing and
      ' returns True, while "T" with bTerzista True, or any other type, calls
      ' SalvaOrdineAggNetPro.
      Dim rw As DataRow = ds.Tables("TESTA").Rows(0)

      ' Se Interfaccia netPro - (al posto del vecchio clavora)
      If Not ((bTerzista OrElse NTSCStr(rw("et_tipork")) <> "T") AndAlso _
              (NTSCStr(rw("et_tipork")) <> "W" AndAlso NTSCStr(rw("et_tipork")) <> ")")) OrElse _
         (strNetProDB = "") Then
        ' non fa nulla
      Else
        ' Aggiorna eventuali ordini di produzione collegati
        If Not SalvaOrdineAggNetPro(ds, strState, strNetProDB, strError, dbConn) Then
          ' When the called routine returns False, the transaction is rolled back and the
          ' connection closed, but nothing is thrown and GestErr is not called here. strError
          ' holds whatever the called routine put in it.
          If IsInTrans() Then AnnullaTrans()
          dbConn.Close()
          SalvaDocumento_SalvaOrdineAggNetPro = False
          Exit Function
        End If
      End If

      rw = Nothing

      ' Also reached when the conditions above skip the netPRO update entirely.
      SalvaDocumento_SalvaOrdineAggNetPro = True

      Exit Function

    Catch ex As Exception
      GestErr(ex, Me, "")
      SalvaDocumento_SalvaOrdineAggNetPro = False
      Exit Function
    End Try

  End Function


#End Region 'Save/Delete 


End Class
