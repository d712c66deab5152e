' Provides the database routines for the curighe rows of one company code and one elaboration id,
' plus a registry lookup for an account. RighSalvaRiga saves one edited DataRow. A new row gets
' its number from RitornaRiga and is written with an INSERT. An existing row keeps its cu_riga and
' is either deleted through RighCancellaRiga or rewritten with a fixed-column UPDATE. RitornaAnno,
' RitornaProgressivo and RitornaDataTablePerSetDefaultValueRighe read a single value or a template
' row for the same key. RitornaANAGRA loads an account's registry row and, when the account links
' to a registry code, swaps in historical or general registry data. Each method turns any failure
' into an NTSException built by GestError, passing the SQL text it last built.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDDB

Partial Public Class CLDPEM770
    Inherits CLD__BASE

#Region "DB Function Public"

    ''' <summary>
    ''' Saves dtrTmp by looking at its RowState. Added rows are inserted under a newly computed
    ''' cu_riga. Other rows are updated in place, keyed by company, elaboration and their existing
    ''' cu_riga. When bDelete is set the method returns True without writing anything. For a row
    ''' that was not Added it first deletes the stored row. An Added row with bDelete set only has a
    ''' number computed and is never stored.
    ''' </summary>
    Public Overridable Function RighSalvaRiga(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal bDelete As Boolean, ByVal dtrTmp As DataRow, ByVal dttIn As DataTable) As Boolean
        Dim nNumRec As Integer = 0 : Dim strSQL As String = ""
        Dim dttAppoggio As New DataTable
        Try
            ' A new row takes the next free number for this company and elaboration. For example,
            ' with stored rows 1, 2 and 5 it gets 6, and with no stored rows it gets 1.
            If dtrTmp.RowState = DataRowState.Added Then
                nNumRec = RitornaRiga(strDitta, lIDElab)
            Else
                ' An existing row keeps the number it was loaded with, which becomes the key of
                ' the UPDATE or delete below.
                nNumRec = NTSCInt(dtrTmp("cu_riga"))
                ' The delete uses the row number read from dtrTmp, so the form's row must still
                ' carry its original cu_riga.
                If bDelete Then
                    'Vuol dire che ho ricevuto un delete dal form ma non da DB
                    RighCancellaRiga(strDitta, lIDElab, NTSCInt(dtrTmp("cu_riga")))
                End If
            End If

            'Se lo sto cancellando esco...
            If bDelete Then Return True

            ' Writing the number back must come before the INSERT is built, because the values are
            ' taken from dtrTmp. It also leaves the caller's row holding the key that was actually
            ' saved.
            dtrTmp("cu_riga") = nNumRec
            If dtrTmp.RowState = DataRowState.Added Then
                ' The column list is produced from dttIn and the values from dtrTmp, both through
                ' helpers given the "cu_" prefix. Any column present in dttIn therefore ends up in
                ' the INSERT without editing this method.
                strSQL = "INSERT INTO curighe" & GetQueryInsertField(dttIn, "cu_") & "VALUES " & GetQueryInsertValue(dttIn, dtrTmp, "cu_")
            Else
                With dtrTmp
                    ' Unlike the INSERT, the UPDATE writes only the columns named here. Integer
                    ' fields go through NTSCInt and CStr, amounts through NTSCDec and CDblSQL, and
                    ' text through NTSCStr and CStrSQL. A new column that must be kept on edit
                    ' needs its own line here. The WHERE clause uses the same three-part key
                    ' (codditt, cu_idelab, cu_riga) that RitornaRiga numbers within.
                    strSQL = "UPDATE curighe SET " & _
                                                 "cu_hcausale = " & CStrSQL(NTSCStr(.Item("cu_hcausale"))) & _
                                                 ", cu_hanno = " & CStr(NTSCInt(.Item("cu_hanno"))) & _
                                                 ", cu_hanticip = " & CDblSQL(NTSCDec(.Item("cu_hanticip"))) & _
                                                 ", cu_htotlordo = " & CDblSQL(NTSCDec(.Item("cu_htotlordo"))) & _
                                                 ", cu_hnonsogg = " & CDblSQL(NTSCDec(.Item("cu_hnonsogg"))) & _
                                                 ", cu_hcodice = " & CStr(NTSCInt(.Item("cu_hcodice"))) & _
                                                 ", cu_haltrinonsogg = " & CDblSQL(NTSCDec(.Item("cu_haltrinonsogg"))) & _
                                                 ", cu_himpon = " & CDblSQL(NTSCDec(.Item("cu_himpon"))) & _
                                                 ", cu_hritacc = " & CDblSQL(NTSCDec(.Item("cu_hritacc"))) & _
                                                 ", cu_hritimp = " & CDblSQL(NTSCDec(.Item("cu_hritimp"))) & _
                                                 ", cu_hritsosp = " & CDblSQL(NTSCDec(.Item("cu_hritsosp"))) & _
                                                 ", cu_haddregacc = " & CDblSQL(NTSCDec(.Item("cu_haddregacc"))) & _
                                                 ", cu_haddregimp = " & CDblSQL(NTSCDec(.Item("cu_haddregimp"))) & _
                                                 ", cu_haddregsosp = " & CDblSQL(NTSCDec(.Item("cu_haddregsosp"))) & _
                                                 ", cu_haddcomacc = " & CDblSQL(NTSCDec(.Item("cu_haddcomacc"))) & _
                                                 ", cu_haddcomimp = " & CDblSQL(NTSCDec(.Item("cu_haddcomimp"))) & _
                                                 ", cu_haddcomsosp = " & CDblSQL(NTSCDec(.Item("cu_haddcomsosp"))) & _
                                                 ", cu_himponprec  = " & CDblSQL(NTSCDec(.Item("cu_himponprec"))) & _
                                                 ", cu_hritprec = " & CDblSQL(NTSCDec(.Item("cu_hritprec"))) & _
                                                 ", cu_hprritenutdit = " & CDblSQL(NTSCDec(.Item("cu_hprritenutdit"))) & _
                                                 ", cu_hprritenutper = " & CDblSQL(NTSCDec(.Item("cu_hprritenutper"))) & _
                                                 ", cu_hsperimb = " & CDblSQL(NTSCDec(.Item("cu_hsperimb"))) & _
                                                 ", cu_hritrimb = " & CDblSQL(NTSCDec(.Item("cu_hritrimb"))) & _
                                                 ", cu_hcfentreprev = " & CStrSQL(NTSCStr(.Item("cu_hcfentreprev"))) & _
                                                 ",  cu_hentreprev = " & CStrSQL(NTSCStr(.Item("cu_hentreprev"))) & _
                                                 ",  cu_hcodenteprev = " & CStrSQL(NTSCStr(.Item("cu_hcodenteprev"))) & _
                                                 ",  cu_hcodiceazienda = " & CStrSQL(NTSCStr(.Item("cu_hcodiceazienda"))) & _
                                                 ",  cu_hcategoria = " & CStrSQL(NTSCStr(.Item("cu_hcategoria"))) & _
                                                 ",  cu_haltricontrib = " & CStrSQL(NTSCStr(.Item("cu_haltricontrib"))) & _
                                                 ",  cu_himpaltricontrib = " & CDblSQL(NTSCDec(.Item("cu_himpaltricontrib"))) & _
                                                 ",  cu_hcontribdovuti = " & CDblSQL(NTSCDec(.Item("cu_hcontribdovuti"))) & _
                                                 ",  cu_hcontribversati = " & CDblSQL(NTSCDec(.Item("cu_hcontribversati"))) & _
                                                 ",  cu_hsommefallimento = " & CDblSQL(NTSCDec(.Item("cu_hsommefallimento"))) & _
                                                 ",  cu_hsommecuratore = " & CDblSQL(NTSCDec(.Item("cu_hsommecuratore"))) & _
                                                 ",  cu_hcfaltrisogg = " & CStrSQL(NTSCStr(.Item("cu_hcfaltrisogg"))) & _
                                                 ",  cu_himponibaltrisogg = " & CDblSQL(NTSCDec(.Item("cu_himponibaltrisogg"))) & _
                                                 ",  cu_hritaccaltrisogg = " & CDblSQL(NTSCDec(.Item("cu_hritaccaltrisogg"))) & _
                                                 ",  cu_hritimpaltrisogg = " & CDblSQL(NTSCDec(.Item("cu_hritimpaltrisogg"))) & _
                                                 ",  cu_hritsospaltrisogg = " & CDblSQL(NTSCDec(.Item("cu_hritsospaltrisogg"))) & _
                                                 ",  cu_haddregaccaltri = " & CDblSQL(NTSCDec(.Item("cu_haddregaccaltri"))) & _
                                                 ",  cu_haddregimpaltri = " & CDblSQL(NTSCDec(.Item("cu_haddregimpaltri"))) & _
                                                 ",  cu_haddregsospaltri = " & CDblSQL(NTSCDec(.Item("cu_haddregsospaltri"))) & _
                                                 ",  cu_haddcomaccaltri = " & CDblSQL(NTSCDec(.Item("cu_haddcomaccaltri"))) & _
                                                 ",  cu_haddcomimpaltri = " & CDblSQL(NTSCDec(.Item("cu_haddcomimpaltri"))) & _
                                                 ",  cu_haddcomsospaltri = " & CDblSQL(NTSCDec(.Item("cu_haddcomsospaltri"))) & _
                                                 ",  cu_hcfpartauton = " & CStrSQL(NTSCStr(.Item("cu_hcfpartauton"))) & _
                                                 ",  cu_hcfpartpressoterzi = " & CStrSQL(NTSCStr(.Item("cu_hcfpartpressoterzi"))) & _
                                                 ",  cu_hcfpartesproprio = " & CStrSQL(NTSCStr(.Item("cu_hcfpartesproprio"))) & _
                                                 ",  cu_hcfdebitoreprinc1 = " & CStrSQL(NTSCStr(.Item("cu_hcfdebitoreprinc1"))) & _
                                                 ",  cu_hsommeerogate1 = " & CDblSQL(NTSCDec(.Item("cu_hsommeerogate1"))) & _
                                                 ",  cu_hritenuteoperate1 = " & CDblSQL(NTSCDec(.Item("cu_hritenuteoperate1"))) & _
                                                 ",  cu_hritnonoperate1 = " & CStrSQL(NTSCStr(.Item("cu_hritnonoperate1"))) & _
                                                 ",  cu_hcfdebitoreprinc2 = " & CStrSQL(NTSCStr(.Item("cu_hcfdebitoreprinc2"))) & _
                                                 ",  cu_hsommeerogate2 = " & CDblSQL(NTSCDec(.Item("cu_hsommeerogate2"))) & _
                                                 ",  cu_hritenuteoperate2 = " & CDblSQL(NTSCDec(.Item("cu_hritenuteoperate2"))) & _
                                                 ",  cu_hritnonoperate2 = " & CStrSQL(NTSCStr(.Item("cu_hritnonoperate2"))) & _
                                                 ",  cu_hsommecorrespr = " & CDblSQL(NTSCDec(.Item("cu_hsommecorrespr"))) & _
                                                 ",  cu_hritenoperespr = " & CDblSQL(NTSCDec(.Item("cu_hritenoperespr"))) & _
                                                 ",  cu_hindensommecorr = " & CDblSQL(NTSCDec(.Item("cu_hindensommecorr"))) & _
                                                 ",  cu_hindenritenutop = " & CDblSQL(NTSCDec(.Item("cu_hindenritenutop"))) & _
                                                 ",  cu_hindenessomme = " & CDblSQL(NTSCDec(.Item("cu_hindenessomme"))) & _
                                                 ",  cu_hindenesritenute = " & CDblSQL(NTSCDec(.Item("cu_hindenesritenute"))) & _
                                                 ",  cu_haltreindennsomme = " & CDblSQL(NTSCDec(.Item("cu_haltreindennsomme"))) & _
                                                 ",  cu_haltreindennritenute = " & CDblSQL(NTSCDec(.Item("cu_haltreindennritenute"))) & _
                                                 " WHERE codditt = " & CStrSQL(strDitta) & _
                                                   " AND cu_idelab = " & lIDElab & _
                                                   " AND cu_riga = " & nNumRec
                End With
            End If

            ' The single INSERT or UPDATE runs on its own here. Any grouping with other rows'
            ' writes is up to the caller.
            Execute(strSQL)

            Return True
        Catch Err As Exception
            ' The SQL text is passed to GestError so the reported error shows the statement that
            ' failed.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dttAppoggio.Clear() : dttAppoggio.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns in dttOut the first stored row of the elaboration, with all columns, for use as a
    ''' source of default values for new rows. When the elaboration has no rows, it returns False
    ''' and dttOut is left as a cleared, disposed table, so callers must test the result before
    ''' reading it.
    ''' </summary>
    Public Overridable Function RitornaDataTablePerSetDefaultValueRighe(ByVal strDitta As String, ByVal lIDElab As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' The ORDER BY makes TOP 1 pick the row with the lowest cu_riga, so the same template
            ' row comes back on each call.
            strSQL = "SELECT TOP 1 * FROM curighe WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElab & " ORDER BY codditt, cu_idelab, cu_riga"
            dttOut = OpenRecordset(strSQL)
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear() : dttOut.Dispose()
                Return False
            End If
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads cu_anno from one row of the elaboration. It returns 0 when there are no rows or the
    ''' value is NULL.
    ''' </summary>
    Public Overridable Function RitornaAnno(ByVal strDitta As String, ByVal lIDElab As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttAppoggio As New DataTable
        Try
            ' Without an ORDER BY, the database chooses which row supplies the year.
            strSQL = "SELECT TOP 1 cu_anno FROM curighe WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElab
            dttAppoggio = OpenRecordset(strSQL)
            If dttAppoggio.Rows.Count > 0 Then
                If Not dttAppoggio.Rows(0).Item("cu_anno").Equals(DBNull.Value) Then
                    Return NTSCInt(dttAppoggio.Rows(0).Item("cu_anno"))
                End If
            End If
            Return 0
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dttAppoggio.Clear() : dttAppoggio.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Computes the next row number as MAX(cu_riga) + 1 within the company and elaboration. For
    ''' example, a maximum of 7 gives 8.
    ''' </summary>
    Public Overridable Function RitornaRiga(ByVal strDitta As String, ByVal lIDElab As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttAppoggio As New DataTable
        Try
            strSQL = "SELECT MAX(cu_riga) AS cu_riga FROM curighe WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElab
            dttAppoggio = OpenRecordset(strSQL)
            ' MAX over an empty set still returns one row holding NULL, so the DBNull test, not
            ' the row count, is what detects an empty elaboration.
            If dttAppoggio.Rows.Count > 0 Then
                If Not dttAppoggio.Rows(0).Item("cu_riga").Equals(DBNull.Value) Then
                    Return NTSCInt(dttAppoggio.Rows(0).Item("cu_riga")) + 1
                End If
            End If
            ' Reached when there are no rows yet, so numbering starts at 1.
            Return 1
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dttAppoggio.Clear() : dttAppoggio.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that passes year 0 to the four-argument version, which uses the year to
    ''' build the cut-off date for historical registry records.
    ''' </summary>
    Public Overridable Function RitornaANAGRA(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return RitornaANAGRA(strDitta, lConto, dttOut, 0)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Fills dttOut with the registry row of account lConto, with columns named an_* in every case
    ''' plus tb_cod770 and tb_desstat. It returns False only when the account itself is not found.
    ''' </summary>
    Public Overridable Function RitornaANAGRA(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable, ByVal nAnno As Integer) As Boolean
        Dim lCodanag As Integer = 0
        Dim strSQL As String = ""
        Dim strTipoAnagraf As String = ""
        Try
            Dim oRetObj As Object = Nothing
            ' The arguments are packed into a list so a custom implementation can read them and
            ' replace them. dttOut is read back from position 2.
            Dim oColParam As New ArrayList(New Object() {strDitta, lConto, dttOut, nAnno})
            ' When a custom implementation handles the call, its table and result are returned and
            ' none of the queries below run.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oColParam, oRetObj) Then
                dttOut = DirectCast(oColParam(2), DataTable)
                Return CBool(oRetObj)
            End If

            ' tabstat is joined twice: once for the state in an_stato and once for the birth state
            ' in an_stanasc. The CASE expressions turn missing lookups into 0 and an empty string
            ' instead of NULL.
            strSQL = "SELECT anagra.*, " & _
                    "CASE WHEN tabstat.tb_cod770 IS NULL THEN 0 ELSE tabstat.tb_cod770 END AS tb_cod770, " & _
                    "CASE WHEN tabstat1.tb_desstat IS NULL THEN '' ELSE tabstat1.tb_desstat END AS tb_desstat " & _
                    "FROM anagra LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                    "LEFT JOIN tabstat AS tabstat1 ON anagra.an_stanasc = tabstat1.tb_codstat " & _
                    "WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto
            dttOut = OpenRecordset(strSQL)
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear() : dttOut.Dispose()
                Return False
            End If

            ' A non-zero an_codanag links the account to a registry record whose data replaces the
            ' account's own. an_tipo is kept because the replacement tables do not supply it, so
            ' it is injected as a literal with apostrophes doubled.
            lCodanag = NTSCInt(dttOut.Rows(0).Item("an_codanag"))
            strTipoAnagraf = NTSCStr(dttOut.Rows(0).Item("an_tipo"))
            If lCodanag <> 0 Then
                dttOut.Clear() : dttOut.Dispose()
                ' Takes the most recent anasto record whose start date is on or before 31/12 of
                ' nAnno. For example, with records starting in the year before nAnno and the year
                ' after, the earlier one is chosen. The as_* columns are aliased to an_* names so
                ' callers read the same fields whatever the source.
                strSQL = "SELECT TOP 1 as_descr1 AS an_descr1, as_codfis AS an_codfis, as_pariva AS an_pariva, as_cognome AS an_cognome, " & _
                                    "as_nome AS an_nome, as_sesso AS an_sesso, as_datnasc AS an_datnasc, as_citnasc AS an_citnasc, " & _
                                    "as_pronasc AS an_pronasc, as_soggresi AS an_soggresi, as_codfisest AS an_codfisest, as_citta AS an_citta, " & _
                                    "as_indir AS an_indir, '" & Replace(strTipoAnagraf, "'", "''") & "' AS an_tipo, as_codcomn AS an_codcomn, " & _
                                    "CASE WHEN tabstat.tb_cod770 IS NULL THEN 0 ELSE tabstat.tb_cod770 END AS tb_cod770, " & _
                                    "CASE WHEN tabstat1.tb_desstat IS NULL THEN '' ELSE tabstat1.tb_desstat END AS tb_desstat " & _
                                    "FROM anasto LEFT JOIN tabstat ON anasto.as_stato = tabstat.tb_codstat " & _
                                                "LEFT JOIN tabstat AS tabstat1 ON anasto.as_stanasc = tabstat1.tb_codstat " & _
                                    "WHERE as_codanag = " & lCodanag & " AND as_datini <= " & CDataSQL(IntSetDate("31/12/" & nAnno.ToString)) & _
                                    " ORDER BY as_datini DESC"
                dttOut = OpenRecordset(strSQL)
                ' With no historical record valid for that year, the general registry anagen is
                ' used for the same code, with the same aliasing.
                If dttOut.Rows.Count = 0 Then
                    dttOut.Clear() : dttOut.Dispose()
                    strSQL = "SELECT ag_descr1 AS an_descr1, ag_codfis AS an_codfis, ag_pariva AS an_pariva, ag_cognome AS an_cognome, " & _
                                    "ag_nome AS an_nome, ag_sesso AS an_sesso, ag_datnasc AS an_datnasc, ag_citnasc AS an_citnasc, " & _
                                    "ag_pronasc AS an_pronasc, ag_soggresi AS an_soggresi, ag_codfisest AS an_codfisest, ag_citta AS an_citta, " & _
                                    "ag_indir AS an_indir, '" & Replace(strTipoAnagraf, "'", "''") & "' AS an_tipo, ag_codcomn AS an_codcomn, " & _
                                    "CASE WHEN tabstat.tb_cod770 IS NULL THEN 0 ELSE tabstat.tb_cod770 END AS tb_cod770, " & _
                                    "CASE WHEN tabstat1.tb_desstat IS NULL THEN '' ELSE tabstat1.tb_desstat END AS tb_desstat " & _
                                    "FROM anagen LEFT JOIN tabstat ON anagen.ag_stato = tabstat.tb_codstat " & _
                                                "LEFT JOIN tabstat AS tabstat1 ON anagen.ag_stanasc = tabstat1.tb_codstat " & _
                                    "WHERE ag_codanag = " & lCodanag
                    dttOut = OpenRecordset(strSQL)
                    ' If the linked code has no record anywhere, the original anagra query is run
                    ' again, because the first result was already disposed.
                    If dttOut.Rows.Count = 0 Then
                        dttOut.Clear() : dttOut.Dispose()
                        strSQL = "SELECT anagra.*, " & _
                                "CASE WHEN tabstat.tb_cod770 IS NULL THEN 0 ELSE tabstat.tb_cod770 END AS tb_cod770, " & _
                                "CASE WHEN tabstat1.tb_desstat IS NULL THEN '' ELSE tabstat1.tb_desstat END AS tb_desstat " & _
                                "FROM anagra LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
                                "LEFT JOIN tabstat AS tabstat1 ON anagra.an_stanasc = tabstat1.tb_codstat " & _
                                "WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto
                        dttOut = OpenRecordset(strSQL)
                    End If
                End If
            End If
            ' True is returned whenever the account exists, whichever of the sources finally
            ' filled dttOut.
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Gives the next value of cu_dprogr for the elaboration, as MAX(cu_dprogr) + 1. It falls back
    ''' to 1 when there are no rows or only NULL values, mirroring RitornaRiga.
    ''' </summary>
    Public Overridable Function RitornaProgressivo(ByVal strDitta As String, ByVal lIdelab As Integer) As Integer
        Dim strSQL As String = ""
        Dim dttAppoggio As New DataTable
        Try
            strSQL = "SELECT MAX(cu_dprogr) AS cu_dprogr FROM curighe WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIdelab
            dttAppoggio = OpenRecordset(strSQL)
            If dttAppoggio.Rows.Count > 0 Then
                ' The NULL test covers both an empty elaboration and rows that have no cu_dprogr
                ' set yet.
                If Not dttAppoggio.Rows(0).Item("cu_dprogr").Equals(DBNull.Value) Then
                    Return NTSCInt(dttAppoggio.Rows(0).Item("cu_dprogr")) + 1
                End If
            End If
            Return 1
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError))
        Finally
            dttAppoggio.Clear() : dttAppoggio.Dispose()
        End Try
    End Function

#End Region

End Class
