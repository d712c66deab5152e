Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Data layer of the stock-move screen (CLERMMOVI). Pending moves of each operator stand in
''' MOVUBIC (key codditt, mu_idmovub) until the transfer document is written. The barcode, lot,
''' phase, size, pallet and stock reads of the picking data layer are shared; those that read a
''' picking row take a MOVUBIC row here (mu_ columns) and hand it on as a picking row.
''' </summary>
Public Class CLDRMMOVI
    Inherits CLDRMPICK

#Region "Pending moves"

    Public Overridable Function ApriMovi(ByVal strDitta As String, ByVal strUser As String, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT movubic.*, ar_descr AS xx_desart, ar_unmis AS xx_ump, ar_ubicaz, ar_ubicst, " &
                     " ar_ubicaz AS xx_ubic, ar_ubicst AS xx_ubicst, alo_lottox AS xx_lottox, ' ' AS xx_status " &
                     " FROM movubic LEFT JOIN artico ON artico.codditt = movubic.codditt AND ar_codart = mu_codart " &
                     " LEFT JOIN analotti ON analotti.codditt = movubic.codditt AND alo_codart = mu_codart AND alo_lotto = mu_lotto AND mu_lotto <> 0 " &
                     " WHERE movubic.codditt = @p0 AND mu_opnome = @p1 ORDER BY mu_idmovub"
            dsOut = New DataSet
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strUser)
            dtt.TableName = "MOVUBIC"
            For Each dc As DataColumn In dtt.Columns
                dc.ReadOnly = False
                If dc.DataType Is GetType(String) Then dc.MaxLength = -1
            Next
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Writes the added, changed and deleted MOVUBIC rows (mu_ columns) by mu_idmovub.</summary>
    Public Overridable Function SalvaMovi(ByVal strDitta As String, ByVal dttMovi As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            For Each dtr As DataRow In dttMovi.Select("", "", DataViewRowState.Deleted)
                strSQL = "DELETE FROM movubic WHERE codditt = @p0 AND mu_idmovub = @p1"
                ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, NTSCInt(dtr("mu_idmovub", DataRowVersion.Original)))
            Next
            For Each dtr As DataRow In dttMovi.Select("", "", DataViewRowState.ModifiedCurrent)
                dtr("mu_ultagg") = Now
                Dim lstVal As New List(Of Object) From {strDitta, NTSCInt(dtr("mu_idmovub", DataRowVersion.Original))}
                strSQL = "UPDATE movubic SET " & GetQueryUpdatePar(dttMovi, dtr, "mu_", lstVal) & " WHERE codditt = @p0 AND mu_idmovub = @p1"
                ExecutePar(strSQL, DBTIPO.DBAZI, lstVal.ToArray)
            Next
            For Each dtr As DataRow In dttMovi.Select("", "", DataViewRowState.Added)
                dtr("codditt") = strDitta
                dtr("mu_ultagg") = Now
                Dim lstVal As New List(Of Object)
                strSQL = "INSERT INTO movubic " & GetQueryInsertPar(dttMovi, dtr, "mu_", lstVal)
                ExecutePar(strSQL, DBTIPO.DBAZI, lstVal.ToArray)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CancellaMovi(ByVal strDitta As String, ByVal strUser As String) As Boolean
        Dim strSQL As String = "DELETE FROM movubic WHERE codditt = @p0 AND mu_opnome = @p1"
        Try
            ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strUser)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Hands the pending moves of strUserOld to strUserNew.</summary>
    Public Overridable Function AggiornaUser(ByVal strDitta As String, ByVal strUserOld As String, ByVal strUserNew As String) As Boolean
        Dim strSQL As String = "UPDATE movubic SET mu_opnome = @p2 WHERE codditt = @p0 AND mu_opnome = @p1"
        Try
            ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strUserOld, strUserNew)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function AggiornaStatoSospeso(ByVal strDitta As String, ByVal strUser As String, ByVal strStato As String) As Boolean
        Dim strSQL As String = "UPDATE movubic SET mu_flsosp = @p2 WHERE codditt = @p0 AND mu_opnome = @p1"
        Try
            ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strUser, strStato)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The operators with pending moves, with their last move date.</summary>
    Public Overridable Function ApriOperat(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT mu_opnome AS xx_opnome, MAX(mu_datmov) AS xx_datmov FROM movubic " &
                               " WHERE codditt = @p0 GROUP BY mu_opnome ORDER BY mu_opnome"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>One row, xx_movub: the highest id in use (NULL when there is none).</summary>
    Public Overridable Function MaxIDMovubic(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT MAX(mu_idmovub) AS xx_movub FROM movubic WHERE codditt = @p0"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Moves dQta of pending move lIdMovUb to a new move lIdNuovo (same data, colli in proportion);
    ''' the original keeps the rest.
    ''' </summary>
    Public Overloads Function Spezza(ByVal strDitta As String, ByVal lIdMovUb As Integer, ByVal dQta As Decimal, ByVal lIdNuovo As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing
        Try
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)
            strSQL = "SELECT movubic.* FROM movubic WHERE codditt = @p0 AND mu_idmovub = @p1"
            Dim dtt As DataTable = OpenRecordsetParConn(strSQL, dbConn, strDitta, lIdMovUb)
            If dtt.Rows.Count = 0 Then
                AnnullaTrans()
                Return False
            End If
            Dim dQuant As Decimal = NTSCDec(dtt.Rows(0)("mu_quant"))
            Dim dColli As Decimal = NTSCDec(dtt.Rows(0)("mu_colli"))
            Dim dColliNuovi As Decimal = 0
            If dQuant <> 0 Then dColliNuovi = Math.Round(dColli * dQta / dQuant, 3)

            strSQL = "UPDATE movubic SET mu_quant = @p2, mu_colli = @p3, mu_ultagg = @p4 WHERE codditt = @p0 AND mu_idmovub = @p1"
            ExecuteParConn(strSQL, dbConn, strDitta, lIdMovUb, dQuant - dQta, dColli - dColliNuovi, Now)

            dtt.Rows(0)("mu_idmovub") = lIdNuovo
            dtt.Rows(0)("mu_quant") = dQta
            dtt.Rows(0)("mu_colli") = dColliNuovi
            dtt.Rows(0)("mu_ultagg") = Now
            Dim lstVal As New List(Of Object)
            strSQL = "INSERT INTO movubic " & GetQueryInsertPar(dtt, dtt.Rows(0), "mu_", lstVal)
            ExecuteParConn(strSQL, dbConn, lstVal.ToArray)

            ChiudiTrans()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Lists and look-ups"

    ''' <summary>Warehouses as cod / val (code, description).</summary>
    Public Overridable Function CaricaMaga(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT tb_codmaga AS cod, tb_desmaga AS val FROM tabmaga WHERE codditt = @p0 ORDER BY tb_codmaga"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta)
            For Each dc As DataColumn In dttOut.Columns
                dc.ReadOnly = False
                dc.MaxLength = -1
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function GetTipoUbicaz(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strUbicaz As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT au_tipo FROM anaubic WHERE codditt = @p0 AND au_magaz = @p1 AND au_ubicaz = @p2"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lMaga, strUbicaz)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Stock of the lot at warehouse, location and job order.</summary>
    Public Overridable Function VerificaEsistenzaLotto(ByVal strDitta As String, ByVal strArt As String, ByVal lFase As Integer, ByVal lMaga As Integer, ByVal strUbicaz As String, ByVal lComm As Integer, ByVal lLotto As Integer) As Decimal
        Dim strSQL As String = "SELECT SUM(lp_esist) AS xx_esist FROM lotcpro WHERE codditt = @p0 AND lp_codart = @p1 AND lp_fase = @p2 " &
                               " AND lp_magaz = @p3 AND lp_ubicaz = @p4 AND lp_commeca = @p5 AND lp_lotto = @p6"
        Try
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strArt, lFase, lMaga, strUbicaz, lComm, lLotto)
            If dtt.Rows.Count = 0 Then Return 0
            Return NTSCDec(dtt.Rows(0)("xx_esist"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overloads Function MemorizzaBC(ByVal strDitta As String, ByVal strBC As String, ByVal strCodart As String, ByVal lFase As Integer, ByVal strUnmis As String, ByVal lOra As Integer, ByVal dtData As Date) As Boolean
        Return MyBase.MemorizzaBC(strDitta, strBC, strCodart, lFase, strUnmis, " ", lOra, dtData)
    End Function

#End Region

#Region "Stock"

    ''' <summary>A MOVUBIC row as the picking row the shared stock reads take (mp_ columns).</summary>
    Protected Overridable Function RigaPick(ByVal dtrRow As DataRow) As DataRow
        If Not dtrRow.Table.Columns.Contains("mu_codart") Then Return dtrRow
        Dim dtt As New DataTable
        For Each strCol As String In New String() {"mp_codart", "mp_fase", "mp_lotto", "mp_commeca", "mp_tctaglia", "mp_tcindtagl"}
            dtt.Columns.Add(strCol, GetType(Object))
        Next
        Dim dtr As DataRow = dtt.NewRow
        dtr("mp_codart") = dtrRow("mu_codart")
        dtr("mp_fase") = NTSCInt(dtrRow("mu_fase"))
        dtr("mp_lotto") = NTSCInt(dtrRow("mu_lotto"))
        dtr("mp_commeca") = NTSCInt(dtrRow("mu_commecap"))
        dtr("mp_tctaglia") = IIf(NTSCStr(dtrRow("mu_tctaglia")) = "", " ", NTSCStr(dtrRow("mu_tctaglia")))
        dtr("mp_tcindtagl") = NTSCInt(dtrRow("mu_tcindtagl"))
        dtt.Rows.Add(dtr)
        Return dtr
    End Function

    Public Overrides Function TrovaEsistArt(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Return MyBase.TrovaEsistArt(strDitta, RigaPick(dtrRow), dttOut)
    End Function

    Public Overrides Function TrovaEsistArtInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Return MyBase.TrovaEsistArtInCorso(strDitta, RigaPick(dtrRow), dttOut)
    End Function

    Public Overrides Function TrovaEsistUbicInCorso(ByVal strDitta As String, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        Return MyBase.TrovaEsistUbicInCorso(strDitta, RigaPick(dtrRow), dttOut)
    End Function

    ''' <summary>
    ''' Stock per warehouse and location of the row's article and phase (all phases for 0); the lot
    ''' only with bLotto, the source job order only with bComm. Sized rows go to the shared read.
    ''' </summary>
    Public Overloads Function TrovaEsistUbic(ByVal strDitta As String, ByVal dtrRow As DataRow, ByVal bLotto As Boolean, ByVal bComm As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Dim dtrPick As DataRow = RigaPick(dtrRow)
            If NTSCStr(dtrPick("mp_tctaglia")).Trim <> "" Then Return MyBase.TrovaEsistUbic(strDitta, dtrPick, dttOut)

            strSQL = "SELECT lp_magaz AS xx_maga, lp_ubicaz AS xx_ubicaz, SUM(lp_esist) AS xx_quant FROM lotcpro " &
                     " INNER JOIN anaubic ON lotcpro.codditt = anaubic.codditt AND lp_ubicaz = au_ubicaz AND lp_magaz = au_magaz " &
                     " WHERE lotcpro.codditt = @p0 AND lp_codart = @p1"
            If NTSCInt(dtrPick("mp_fase")) > 0 Then strSQL &= " AND lp_fase = @p2"
            If bLotto Then strSQL &= " AND lp_lotto = @p3"
            If bComm Then strSQL &= " AND lp_commeca = @p4"
            strSQL &= " GROUP BY lp_magaz, lp_ubicaz HAVING SUM(lp_esist) <> 0"
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, NTSCStr(dtrPick("mp_codart")), NTSCInt(dtrPick("mp_fase")), NTSCInt(dtrPick("mp_lotto")), NTSCInt(dtrPick("mp_commeca")))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Takes a MOVUBIC row as well as the row of named fields (strArt, lFase, lLotto, lComm).</summary>
    Public Overrides Function UbicazioneConsigliata(ByVal strDitta As String, ByVal lMaga As Integer, ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        If dtrRow.Table.Columns.Contains("mu_codart") Then
            Dim dtt As New DataTable
            For Each strCol As String In New String() {"strArt", "lFase", "lLotto", "lComm"}
                dtt.Columns.Add(strCol, GetType(Object))
            Next
            dtt.Rows.Add(NTSCStr(dtrRow("mu_codart")), NTSCInt(dtrRow("mu_fase")), NTSCInt(dtrRow("mu_lotto")), NTSCInt(dtrRow("mu_commecap")))
            dtrRow = dtt.Rows(0)
        End If
        Return MyBase.UbicazioneConsigliata(strDitta, lMaga, dtrRow, dttOut)
    End Function

#End Region

#Region "Replenishment of picking locations"

    ''' <summary>
    ''' What approved, still-open orders need from warehouse lMaga, per article, lot and phase
    ''' (mm_codart, mm_lotto, mm_fase, xx_descrabba, xx_quantabba; xx_ubica to be assigned).
    ''' </summary>
    Public Overridable Function CheckQtaNecessarie(ByVal strDitta As String, ByVal lMaga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT mm_codart, mm_lotto, mm_fase, MAX(ar_descr) AS xx_descrabba, SUM(mm_quant) AS xx_quantabba, ' ' AS xx_ubica " &
                               " FROM movprb INNER JOIN testprb ON testprb.codditt = movprb.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno " &
                               "   AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc " &
                               " LEFT JOIN artico ON artico.codditt = movprb.codditt AND ar_codart = mm_codart " &
                               " WHERE movprb.codditt = @p0 AND mm_magaz = @p1 AND mm_nprflevas = 'C' AND tm_vistato = 'S' AND tm_flevas = 'N' " &
                               " GROUP BY mm_codart, mm_lotto, mm_fase HAVING SUM(mm_quant) > 0 ORDER BY mm_codart, mm_lotto, mm_fase"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lMaga)
            For Each dc As DataColumn In dttOut.Columns
                dc.ReadOnly = False
                dc.MaxLength = -1
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Stock (xx_esist) of the article, lot and phase in the picking locations ('P') of lMaga.</summary>
    Public Overridable Function CheckInPicking(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strArt As String, ByVal lLotto As Integer, ByVal lFase As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT SUM(lp_esist) AS xx_esist FROM lotcpro " &
                               " INNER JOIN anaubic ON lotcpro.codditt = anaubic.codditt AND lp_ubicaz = au_ubicaz AND lp_magaz = au_magaz " &
                               " WHERE lotcpro.codditt = @p0 AND lp_magaz = @p1 AND lp_codart = @p2 AND lp_lotto = @p3 AND lp_fase = @p4 AND au_tipo = 'P' " &
                               " GROUP BY lp_codart"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lMaga, strArt, lLotto, lFase)
            For Each dc As DataColumn In dttOut.Columns
                dc.ReadOnly = False
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Unblocked stock locations (not 'P') of lMaga holding the article, lot and phase
    ''' (lp_ubicaz, lp_esist), in route order.
    ''' </summary>
    Public Overridable Function AssociaUbicazioneStockMigliore(ByVal strDitta As String, ByVal lMaga As Integer, ByVal strArt As String, ByVal lLotto As Integer, ByVal lFase As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT lp_ubicaz, SUM(lp_esist) AS lp_esist, MAX(au_indrot) AS au_indrot, MAX(au_percorso) AS au_percorso FROM lotcpro " &
                               " INNER JOIN anaubic ON lotcpro.codditt = anaubic.codditt AND lp_ubicaz = au_ubicaz AND lp_magaz = au_magaz " &
                               " WHERE lotcpro.codditt = @p0 AND lp_magaz = @p1 AND lp_codart = @p2 AND lp_lotto = @p3 AND lp_fase = @p4 " &
                               "   AND au_tipo <> 'P' AND au_bloccata = 'N' " &
                               " GROUP BY lp_ubicaz HAVING SUM(lp_esist) > 0 ORDER BY MAX(au_indrot), MAX(au_percorso)"
        Try
            dttOut = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lMaga, strArt, lLotto, lFase)
            For Each dc As DataColumn In dttOut.Columns
                dc.ReadOnly = False
                dc.MaxLength = -1
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Pallets and labels"

    ''' <summary>
    ''' Makes a new pallet (CreaNuovoPacco) holding the given pending moves, one mpallet row each;
    ''' strUdC gets its code. The pallet is ready to ship ('R'), so a scan finds it (ValUdC).
    ''' </summary>
    Public Overridable Function CreaPallet(ByVal strDitta As String, ByVal dtrSet() As DataRow, ByRef strUdC As String) As Boolean
        Dim strSQL As String = ""
        Dim strError As String = ""
        Try
            If Not CreaNuovoPacco(strDitta, strUdC, strError) Then Return False
            ExecutePar("UPDATE tpallet SET tp_ricsped = 'R' WHERE codditt = @p0 AND tp_idpall = @p1", DBTIPO.DBAZI, strDitta, strUdC)
            Dim lRiga As Integer = 0
            For Each dtr As DataRow In dtrSet
                lRiga += 1
                strSQL = "INSERT INTO mpallet (codditt, mp_idpall, mp_riga, mp_codart, mp_fase, mp_lotto, mp_matric, mp_commeca, mp_tctaglia, mp_tcindtagl, " &
                         " mp_unmis, mp_colli, mp_quant, mp_barcode, mp_datins) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)"
                ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, strUdC, lRiga, NTSCStr(dtr("mu_codart")), NTSCInt(dtr("mu_fase")), NTSCInt(dtr("mu_lotto")),
                           IIf(NTSCStr(dtr("mu_matric")) = "", " ", NTSCStr(dtr("mu_matric"))), NTSCInt(dtr("mu_commecaa")),
                           IIf(NTSCStr(dtr("mu_tctaglia")) = "", " ", NTSCStr(dtr("mu_tctaglia"))), NTSCInt(dtr("mu_tcindtagl")),
                           NTSCStr(dtr("mu_unmis")), NTSCDec(dtr("mu_colli")), NTSCDec(dtr("mu_quant")),
                           IIf(NTSCStr(dtr("mu_barcode")) = "", " ", NTSCStr(dtr("mu_barcode"))), Now)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Label rows of instance lInstId for the given moves: one label each (lItem 0) or as many as
    ''' the quantity (lItem 1).
    ''' </summary>
    Public Overridable Function InserisciTTSTMATS(ByVal strDitta As String, ByVal lInstId As Integer, ByVal lItem As Integer, ByVal dtrRow() As DataRow) As Boolean
        Dim strSQL As String = ""
        Try
            ExecutePar("DELETE FROM ttstmats WHERE codditt = @p0 AND instid = @p1", DBTIPO.DBAZI, strDitta, lInstId)
            For Each dtr As DataRow In dtrRow
                strSQL = "INSERT INTO ttstmats (codditt, instid, tt_codart, tt_fase, tt_magaz, tt_matric, tt_quant) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)"
                ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lInstId, NTSCStr(dtr("mu_codart")), NTSCInt(dtr("mu_fase")), NTSCInt(dtr("mu_magaz2")),
                           NTSCStr(dtr("mu_matric")), IIf(lItem = 0, 1D, NTSCDec(dtr("mu_quant"))))
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

#End Region

End Class
