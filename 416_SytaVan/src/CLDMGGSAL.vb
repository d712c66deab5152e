Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the LIFO history (FRMMGGSAL, CLEMGGSAL): the table artlif, one row per article,
''' phase and year (closing stock and value, the year's layer and the valuation type), and the
''' look-ups of the article, its phases and the customer/supplier article codes (codarfo).
''' </summary>
Public Class CLDMGGSAL
    Inherits CLD__BASE

    ''' <summary>The history of an article and phase, by year, in table ARTLIF (xx_anno: the year's description).</summary>
    Public Overridable Function LeggiArtlif(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT artlif.*, tabesco.tb_desesco AS xx_anno, ' ' AS xx_tipval FROM artlif" & _
                     " LEFT JOIN tabesco ON artlif.codditt = tabesco.codditt AND artlif.al_anno = tabesco.tb_codesco" & _
                     " WHERE artlif.codditt = @p0 AND artlif.al_codart = @p1 AND artlif.al_fase = @p2" & _
                     " ORDER BY artlif.al_anno"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
            dtt.TableName = "ARTLIF"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The number of history rows an article and phase have.</summary>
    Public Overridable Function ContaArtlif(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer) As Integer
        Dim dtt As DataTable = OpenRecordsetPar("SELECT COUNT(*) AS conta FROM artlif WHERE codditt = @p0 AND al_codart = @p1 AND al_fase = @p2", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
        Return NTSCInt(dtt.Rows(0)!conta)
    End Function

    ''' <summary>The article's row (description, phases), Nothing when it does not exist.</summary>
    Public Overridable Function LeggiArtico(ByVal strDitta As String, ByVal strCodart As String) As DataRow
        Dim dtt As DataTable = OpenRecordsetPar("SELECT ar_codart, ar_descr, ar_gesfasi FROM artico WHERE codditt = @p0 AND ar_codart = @p1", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
        If dtt.Rows.Count = 0 Then Return Nothing
        Return dtt.Rows(0)
    End Function

    ''' <summary>The phase's row of an article, Nothing when it does not exist.</summary>
    Public Overridable Function LeggiArtfasi(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer) As DataRow
        Dim dtt As DataTable = OpenRecordsetPar("SELECT af_fase, af_descr FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
        If dtt.Rows.Count = 0 Then Return Nothing
        Return dtt.Rows(0)
    End Function

    ''' <summary>The article a customer/supplier article code stands for ("" when none).</summary>
    Public Overridable Function LeggiCodarfo(ByVal strDitta As String, ByVal strCodarfo As String) As String
        Dim dtt As DataTable = OpenRecordsetPar("SELECT caf_codart FROM codarfo WHERE codditt = @p0 AND caf_codarfo = @p1 ORDER BY caf_conto", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodarfo)
        If dtt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dtt.Rows(0)!caf_codart)
    End Function

    ''' <summary>The description of a financial year (tabesco), "" when it does not exist.</summary>
    Public Overridable Function DesEsercizio(ByVal strDitta As String, ByVal nAnno As Integer, ByRef bEsiste As Boolean) As String
        Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_desesco FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", _
                                                CLE__APP.DBTIPO.DBAZI, strDitta, nAnno)
        bEsiste = dtt.Rows.Count > 0
        If Not bEsiste Then Return ""
        Return NTSCStr(dtt.Rows(0)!tb_desesco)
    End Function

    ''' <summary>Writes the added, changed and deleted rows of the history to artlif.</summary>
    Public Overridable Function ScriviArtlif(ByVal strDitta As String, ByRef dttArtlif As DataTable) As Boolean
        Try
            For Each dtr As DataRow In dttArtlif.Select(Nothing, Nothing, DataViewRowState.Deleted)
                ExecutePar("DELETE FROM artlif WHERE codditt = @p0 AND al_codart = @p1 AND al_fase = @p2 AND al_anno = @p3", CLE__APP.DBTIPO.DBAZI, _
                           strDitta, dtr("al_codart", DataRowVersion.Original), dtr("al_fase", DataRowVersion.Original), dtr("al_anno", DataRowVersion.Original))
            Next
            For Each dtr As DataRow In dttArtlif.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
                ExecutePar("UPDATE artlif SET al_anno = @p4, al_esist = @p5, al_valore = @p6, al_qtadelta = @p7, al_valdelta = @p8, al_tipval = @p9" & _
                           " WHERE codditt = @p0 AND al_codart = @p1 AND al_fase = @p2 AND al_anno = @p3", CLE__APP.DBTIPO.DBAZI, _
                           strDitta, dtr("al_codart", DataRowVersion.Original), dtr("al_fase", DataRowVersion.Original), dtr("al_anno", DataRowVersion.Original), _
                           dtr!al_anno, dtr!al_esist, dtr!al_valore, dtr!al_qtadelta, dtr!al_valdelta, dtr!al_tipval)
            Next
            For Each dtr As DataRow In dttArtlif.Select(Nothing, Nothing, DataViewRowState.Added)
                ExecutePar("INSERT INTO artlif (codditt, al_codart, al_fase, al_anno, al_esist, al_valore, al_qtadelta, al_valdelta, al_tipval)" & _
                           " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", CLE__APP.DBTIPO.DBAZI, _
                           strDitta, dtr!al_codart, dtr!al_fase, dtr!al_anno, dtr!al_esist, dtr!al_valore, dtr!al_qtadelta, dtr!al_valdelta, dtr!al_tipval)
            Next
            dttArtlif.AcceptChanges()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function
End Class
