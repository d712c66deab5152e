Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The data class of 049 (CLECGRIEF, grouping open instalments into one receipt per customer or
''' supplier): the open instalments of SCADEN to group, the registrations (PRINOT) that close them
''' and open the new one, the RB/RD payment states, and the run's work table TTSTRIEF.
''' Instalments are open while sc_flsaldato is not 'S'; sc_importo carries the sign of the side
''' (positive on D, negative on A), sc_importoda the absolute amount.
''' </summary>
Public Class CLDCGRIEF
  Inherits CLD__BASE

  Public Overrides Sub Init(ByVal Applic As CLE__APP)
    MyBase.Init(Applic)
  End Sub

  ''' <summary>True when at least one account of the company (not a general ledger one) is kept by instalments.</summary>
  Public Overridable Function CheckContiScad(ByVal strDitta As String) As Boolean
    Return OpenRecordsetPar("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_tipo <> 'S' AND an_scaden = 'S'",
                            CLE__APP.DBTIPO.DBAZI, strDitta).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The payment states that new grouped instalments take: the first state of payment type 2
  ''' (RB) and of type 3 (RD) in TABSTPG, 0 where there is none.
  ''' </summary>
  Public Overridable Function GetCodstpgRBeRD(ByVal strDitta As String, ByRef nCodstpgRB As Integer, ByRef nCodstpgRD As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_tippaga, MIN(tb_codstpg) AS codstpg FROM tabstpg WHERE tb_tippaga IN (2, 3) GROUP BY tb_tippaga",
                                            CLE__APP.DBTIPO.DBAZI)
    nCodstpgRB = 0
    nCodstpgRD = 0
    For Each dtr As DataRow In dtt.Rows
      If NTSCInt(dtr!tb_tippaga) = 2 Then nCodstpgRB = NTSCInt(dtr!codstpg) Else nCodstpgRD = NTSCInt(dtr!codstpg)
    Next
    Return True
  End Function

  ''' <summary>The empty PRINOT and SCADEN tables of ds, as the database holds them.</summary>
  Public Overridable Function GetPrinotScadenStructure(ByRef ds As DataSet) As Boolean
    Dim dtt As DataTable = Nothing
    For Each strTab As String In New String() {"PRINOT", "SCADEN"}
      GetTableStructure(strTab, False, dtt)
      If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
      dtt.DataSet.Tables.Remove(dtt)
      ds.Tables.Add(dtt)
    Next
    Return True
  End Function

  ''' <summary>
  ''' The filter on open instalments shared by the queries below, values @p0-@p6 (ValoriAperte): company,
  ''' account type, payment codes from/to, integrative flag, registered by strDatreg, payment type. The side
  ''' of the account kind (D for customers, A for suppliers) with the requested payment type;
  ''' with bAltrepartite also the other instalments of the account (credit notes, other types),
  ''' of the same payment type only when bStornaSoloStessoTipo.
  ''' </summary>
  Private Function FiltroAperte(ByVal strTipoConto As String, ByVal bAltrepartite As Boolean, ByVal bStornaSoloStessoTipo As Boolean, ByVal strTipPaga As String) As String
    Dim strLato As String = If(strTipoConto = "C", "'D'", "'A'")
    Dim strTipo As String = "scaden.sc_tippaga = @p6"
    Dim strSQL As String = " scaden.codditt = @p0 AND anagra.an_tipo = @p1 AND scaden.sc_codpaga BETWEEN @p2 AND @p3" &
                           " AND scaden.sc_integr = @p4 AND scaden.sc_datreg <= @p5 AND COALESCE(scaden.sc_flsaldato, 'N') <> 'S'"
    If Not bAltrepartite Then
      strSQL &= " AND " & strTipo & " AND scaden.sc_darave = " & strLato
    ElseIf bStornaSoloStessoTipo Then
      strSQL &= " AND " & strTipo
    End If
    Return strSQL
  End Function

  Private Function ValoriAperte(ByVal strDitta As String, ByVal strTipoConto As String, ByVal nPagaDa As Integer, ByVal nPagaA As Integer,
                                ByVal strPnInt As String, ByVal strDatreg As String, ByVal strTipPaga As String) As List(Of Object)
    Return New List(Of Object) From {strDitta, strTipoConto, nPagaDa, nPagaA, strPnInt, NTSCDate(strDatreg), NTSCInt(strTipPaga)}
  End Function

  ''' <summary>
  ''' The groups to make: per account, currency and rate (and bank details with bAbicabScaden,
  ''' due date with bDatScad) the open instalments due in the period, their count (NREC), signed
  ''' total (Importo, Impval) and side (A if any is A). With bDatScad the groups are the dates
  ''' of the account's own side; the other instalments of the period join them later
  ''' (GetNRECNoteCredDaStorn, GetScadenzeFromConto). All the accounts in range are read, whatever
  ''' bAnagCliTutte and strAlfpar.
  ''' </summary>
  Public Overridable Function GetScadenzeDaRaggr(ByVal strDitta As String, ByRef dttScaden As DataTable, ByVal lContoDa As Integer, ByVal lContoA As Integer,
                                                 ByVal strTipoConto As String, ByVal strDatscadDa As String, ByVal strDatscadA As String,
                                                 ByVal strTipPaga As String, ByVal strPnInt As String, ByVal nPagaDa As Integer, ByVal nPagaA As Integer,
                                                 ByVal bStornaSoloStessoTipo As Boolean, ByVal bDatScad As Boolean, ByVal bAbicabScaden As Boolean,
                                                 ByVal bAltrepartite As Boolean, ByVal strDatreg As String, ByVal bAnagCliTutte As Boolean,
                                                 ByVal strAlfpar As String) As Boolean
    Dim strGruppo As String = "scaden.sc_conto, scaden.sc_codvalu, scaden.sc_cambio, scaden.sc_cup, scaden.sc_cig, scaden.sc_riferimpa"
    Dim strBanca As String
    If bAbicabScaden Then
      strGruppo &= ", scaden.sc_abi, scaden.sc_cab, scaden.sc_numcc, scaden.sc_cin, scaden.sc_prefiban, scaden.sc_iban, scaden.sc_swift"
      strBanca = ", scaden.sc_abi, scaden.sc_cab, scaden.sc_numcc AS sc_numcc1, scaden.sc_cin, scaden.sc_prefiban, scaden.sc_iban, scaden.sc_swift"
    Else
      strBanca = ", 0 AS sc_abi, 0 AS sc_cab, '' AS sc_numcc1, '' AS sc_cin, '' AS sc_prefiban, '' AS sc_iban, '' AS sc_swift"
    End If
    If bDatScad Then strGruppo &= ", scaden.sc_datsca"
    Dim strSQL As String = "SELECT scaden.sc_conto, scaden.sc_codvalu, scaden.sc_cambio, scaden.sc_cup, scaden.sc_cig, scaden.sc_riferimpa" & strBanca &
                           If(bDatScad, ", scaden.sc_datsca", "") &
                           ", COUNT(*) AS NREC, SUM(scaden.sc_importo) AS Importo, SUM(scaden.sc_impval) AS Impval, MIN(scaden.sc_darave) AS darave" &
                           " FROM scaden INNER JOIN anagra ON anagra.codditt = scaden.codditt AND anagra.an_conto = scaden.sc_conto" &
                           " WHERE" & FiltroAperte(strTipoConto, bAltrepartite And Not bDatScad, bStornaSoloStessoTipo, strTipPaga) &
                           " AND scaden.sc_conto BETWEEN @p7 AND @p8 AND scaden.sc_datsca BETWEEN @p9 AND @p10"
    Dim lst As List(Of Object) = ValoriAperte(strDitta, strTipoConto, nPagaDa, nPagaA, strPnInt, strDatreg, strTipPaga)
    lst.AddRange(New Object() {lContoDa, lContoA, NTSCDate(strDatscadDa), NTSCDate(strDatscadA)})
    strSQL &= " GROUP BY " & strGruppo & " ORDER BY " & strGruppo
    dttScaden = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lst.ToArray)
    Return True
  End Function

  ''' <summary>The other side's open instalments (credit notes) of lConto in the period that a one-instalment group can offset.</summary>
  Public Overridable Function GetNRECNoteCredDaStorn(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String,
                                                     ByVal strDatscadDa As String, ByVal strDatscadA As String, ByVal strTipPaga As String,
                                                     ByVal strPnInt As String, ByVal nPagaDa As Integer, ByVal nPagaA As Integer,
                                                     ByVal bStornaSoloStessoTipo As Boolean, ByVal strDatreg As String, ByVal strAlfpar As String) As Integer
    Dim strSQL As String = "SELECT COUNT(*) FROM scaden INNER JOIN anagra ON anagra.codditt = scaden.codditt AND anagra.an_conto = scaden.sc_conto" &
                           " WHERE" & FiltroAperte(strTipoConto, True, bStornaSoloStessoTipo, strTipPaga) &
                           " AND scaden.sc_conto = @p7 AND scaden.sc_datsca BETWEEN @p8 AND @p9 AND scaden.sc_darave = " & If(strTipoConto = "C", "'A'", "'D'")
    Dim lst As List(Of Object) = ValoriAperte(strDitta, strTipoConto, nPagaDa, nPagaA, strPnInt, strDatreg, strTipPaga)
    lst.AddRange(New Object() {lConto, NTSCDate(strDatscadDa), NTSCDate(strDatscadA)})
    Return NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lst.ToArray).Rows(0)(0))
  End Function

  ''' <summary>
  ''' The open instalments of one group: account, currency and rate (bank with bAbicabScaden),
  ''' due from strDatscadXIF to strDatscadCODIF; with bAltrepartite the other side's ones of the
  ''' whole period (strDatscadDa to strDatscadA) too. In partita order.
  ''' </summary>
  Public Overridable Function GetScadenzeFromConto(ByVal strDitta As String, ByRef dttTmpSca As DataTable, ByVal lConto As Integer, ByVal nCodvalu As Integer,
                                                   ByVal dCambio As Decimal, ByVal strTipoConto As String, ByVal strDatscadXIF As String,
                                                   ByVal strDatscadCODIF As String, ByVal strTipPaga As String, ByVal strPnInt As String,
                                                   ByVal nPagaDa As Integer, ByVal nPagaA As Integer, ByVal bStornaSoloStessoTipo As Boolean,
                                                   ByVal bAbicabScaden As Boolean, ByVal bAltrepartite As Boolean, ByVal nAbi As Integer, ByVal nCab As Integer,
                                                   ByVal strDatreg As String, ByVal strDatscadDa As String, ByVal strDatscadA As String,
                                                   ByVal strAlfpar As String, ByVal strCup As String, ByVal strCig As String, ByVal strRiferimpa As String) As Boolean
    Dim strLato As String = If(strTipoConto = "C", "'D'", "'A'")
    Dim strSQL As String = "SELECT scaden.* FROM scaden INNER JOIN anagra ON anagra.codditt = scaden.codditt AND anagra.an_conto = scaden.sc_conto" &
                           " WHERE" & FiltroAperte(strTipoConto, bAltrepartite, bStornaSoloStessoTipo, strTipPaga) &
                           " AND scaden.sc_conto = @p7 AND scaden.sc_codvalu = @p8 AND scaden.sc_cambio = @p9" &
                           " AND COALESCE(scaden.sc_cup, '') = @p10 AND COALESCE(scaden.sc_cig, '') = @p11 AND COALESCE(scaden.sc_riferimpa, '') = @p12" &
                           " AND ((scaden.sc_datsca BETWEEN @p13 AND @p14" & If(bAltrepartite, " AND scaden.sc_darave = " & strLato, "") & ")"
    If bAltrepartite Then strSQL &= " OR (scaden.sc_datsca BETWEEN @p15 AND @p16 AND scaden.sc_darave <> " & strLato & ")"
    strSQL &= ")"
    Dim lst As List(Of Object) = ValoriAperte(strDitta, strTipoConto, nPagaDa, nPagaA, strPnInt, strDatreg, strTipPaga)
    lst.AddRange(New Object() {lConto, nCodvalu, dCambio, strCup, strCig, strRiferimpa, NTSCDate(strDatscadXIF), NTSCDate(strDatscadCODIF),
                               NTSCDate(strDatscadDa), NTSCDate(strDatscadA)})
    If bAbicabScaden Then
      strSQL &= " AND scaden.sc_abi = @p17 AND scaden.sc_cab = @p18"
      lst.AddRange(New Object() {nAbi, nCab})
    End If
    strSQL &= " ORDER BY scaden.sc_annpar, scaden.sc_alfpar, scaden.sc_numpar, scaden.sc_numrata"
    dttTmpSca = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lst.ToArray)
    Return True
  End Function

  ''' <summary>
  ''' The open instalments on the effects account lContoEffetti that earlier groupings of the
  ''' period made (registered from strDatregRB, not yet in a bill list), for the accounts in range:
  ''' the rows of the registrations that CancellaRB may undo.
  ''' </summary>
  Public Overridable Function GetScadenRBDaCanc(ByVal strDitta As String, ByRef RBTable As DataTable, ByVal lContoDa As Integer, ByVal lContoA As Integer,
                                                ByVal lContoEffetti As Integer, ByVal strTipoConto As String, ByVal strDatscadDa As String,
                                                ByVal strDatscadA As String, ByVal strTipPaga As String, ByVal strPnInt As String,
                                                ByVal nPagaDa As Integer, ByVal nPagaA As Integer, ByVal strDatregRB As String,
                                                ByVal bAltrepartite As Boolean, ByVal bStornaSoloStessoTipo As Boolean) As Boolean
    Dim strSQL As String = "SELECT scaden.sc_datreg, scaden.sc_numreg, scaden.sc_conto, scaden.sc_annpar, scaden.sc_alfpar, scaden.sc_numpar, scaden.sc_numrata" &
                           " FROM scaden WHERE scaden.codditt = @p0 AND scaden.sc_conto = @p1 AND scaden.sc_datreg >= @p2" &
                           " AND scaden.sc_datsca BETWEEN @p3 AND @p4 AND scaden.sc_integr = @p5 AND COALESCE(scaden.sc_flsaldato, 'N') <> 'S'" &
                           " AND COALESCE(scaden.sc_numdist, 0) = 0" &
                           If(bAltrepartite And Not bStornaSoloStessoTipo, "", " AND scaden.sc_tippaga = @p9") &
                           " AND EXISTS (SELECT 1 FROM prinot INNER JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto" &
                           " WHERE prinot.codditt = scaden.codditt AND prinot.pn_datreg = scaden.sc_datreg AND prinot.pn_numreg = scaden.sc_numreg" &
                           " AND prinot.pn_conto BETWEEN @p6 AND @p7 AND anagra.an_tipo = @p8)"
    RBTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lContoEffetti, NTSCDate(strDatregRB), NTSCDate(strDatscadDa), NTSCDate(strDatscadA),
                               strPnInt, lContoDa, lContoA, strTipoConto, NTSCInt(strTipPaga))
    Return True
  End Function

  ''' <summary>True when partita nAnno/strAlfpar/lNumpar already stands on account lConto.</summary>
  Public Overridable Function CheckPartita(ByVal strDitta As String, ByVal lConto As Integer, ByVal nAnno As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer) As Boolean
    Return OpenRecordsetPar("SELECT sc_numpar FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3 AND sc_numpar = @p4",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nAnno, strAlfpar, lNumpar).Rows.Count > 0
  End Function

  ''' <summary>
  ''' Writes one grouping in a transaction: the PRINOT rows (closing rows and total row), the new
  ''' instalment of SCADEN (if any), the grouped instalments closed by the registration, and one
  ''' TTSTRIEF row per written instalment under the run's instance lIITTStrief.
  ''' </summary>
  Public Overridable Function CreaRegistrazione(ByVal strDitta As String, ByVal dttPrinot As DataTable, ByVal dttScaden As DataTable,
                                                ByVal dttChiuse As DataTable, ByVal lIITTStrief As Integer) As Boolean
    Dim dbConn As DbConnection = Nothing
    Try
      dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
      ApriTrans(dbConn)
      For Each dtr As DataRow In dttPrinot.Rows
        Inserisci(dbConn, "prinot", dtr)
      Next
      For Each dtr As DataRow In dttScaden.Rows
        Inserisci(dbConn, "scaden", dtr)
        EseguiPar(dbConn, "INSERT INTO ttstrief (codditt, instid, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datreg, sc_numreg, sc_importo)" &
                  " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                  strDitta, lIITTStrief, dtr!sc_conto, dtr!sc_annpar, dtr!sc_alfpar, dtr!sc_numpar, dtr!sc_numrata, dtr!sc_datreg, dtr!sc_numreg, dtr!sc_importo)
      Next
      If dttPrinot.Rows.Count > 0 Then
        Dim dtrPn As DataRow = dttPrinot.Rows(0)
        For Each dtr As DataRow In dttChiuse.Rows
          EseguiPar(dbConn, "UPDATE scaden SET sc_flsaldato = 'S', sc_dtsaldato = @p0, sc_rgsaldato = @p1, sc_ultagg = @p2" &
                    " WHERE codditt = @p3 AND sc_conto = @p4 AND sc_annpar = @p5 AND sc_alfpar = @p6 AND sc_numpar = @p7 AND sc_numrata = @p8",
                    dtrPn!pn_datreg, dtrPn!pn_numreg, Now, strDitta, dtr!sc_conto, dtr!sc_annpar, dtr!sc_alfpar, dtr!sc_numpar, dtr!sc_numrata)
        Next
      End If
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Finally
      If dbConn IsNot Nothing Then ChiudiDB(dbConn)
    End Try
  End Function

  ''' <summary>The instalments that this run (instance lIITTStrief) wrote.</summary>
  Public Overridable Function GetNrecFromTTstrief(ByVal strDitta As String, ByVal lIITTStrief As Integer) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) FROM ttstrief WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lIITTStrief).Rows(0)(0))
  End Function

  ''' <summary>Inserts dtr into strTabella: its columns that are set, values as parameters.</summary>
  Private Sub Inserisci(ByVal dbConn As DbConnection, ByVal strTabella As String, ByVal dtr As DataRow)
    Dim lstCol As New List(Of String)
    Dim lstVal As New List(Of Object)
    For Each dc As DataColumn In dtr.Table.Columns
      If dtr(dc) Is DBNull.Value Then Continue For
      lstCol.Add(dc.ColumnName)
      lstVal.Add(dtr(dc))
    Next
    Dim strPar As New List(Of String)
    For i As Integer = 0 To lstCol.Count - 1
      strPar.Add("@p" & i)
    Next
    EseguiPar(dbConn, "INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", strPar) & ")", lstVal.ToArray)
  End Sub

  ''' <summary>strSQL with @p0, @p1 ... on dbConn, inside its transaction.</summary>
  Private Function EseguiPar(ByVal dbConn As DbConnection, ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
    Using cmd As DbCommand = dbConn.CreateCommand
      cmd.CommandText = strSQL
      If traDb IsNot Nothing AndAlso IsInTrans Then cmd.Transaction = traDb
      For i As Integer = 0 To valori.Length - 1
        Dim p As DbParameter = cmd.CreateParameter
        p.ParameterName = "@p" & i
        p.Value = If(valori(i), DBNull.Value)
        cmd.Parameters.Add(p)
      Next
      Return cmd.ExecuteNonQuery
    End Using
  End Function
End Class
