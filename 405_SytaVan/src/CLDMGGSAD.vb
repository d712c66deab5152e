Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the definitive article progressives by warehouse and phase (ARTDEF), under
''' CLEMGGSAD (406) for 085 FRMMGGSAD/FRMMGGSAD_F: reads the company's rows with the descriptions
''' of article, phase and warehouse, and the related rows of the article's totals (ARTDEFX) and of
''' the lot/job/location progressives (LOTCDEF). Writing and code checks are CLD__BASE's.
''' </summary>
Public Class CLDMGGSAD
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills dsOut with the ARTDEF rows of strDitta, ordered by article, warehouse and phase, in a
    ''' table named ARTDEF; xx_codart, xx_fase and xx_magaz hold the descriptions of article, phase
    ''' and warehouse, xx_tipval the one of the valuation type (none is kept in a table: blank).
    ''' </summary>
    Public Overridable Function LeggiArtdef(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT artdef.*, artico.ar_descr AS xx_codart, artfasi.af_descr AS xx_fase," & _
                " tabmaga.tb_desmaga AS xx_magaz, CAST('' AS varchar(50)) AS xx_tipval" & _
                " FROM artdef" & _
                " LEFT JOIN artico ON artico.codditt = artdef.codditt AND artico.ar_codart = artdef.ad_codart" & _
                " LEFT JOIN artfasi ON artfasi.codditt = artdef.codditt AND artfasi.af_codart = artdef.ad_codart AND artfasi.af_fase = artdef.ad_fase" & _
                " LEFT JOIN tabmaga ON tabmaga.codditt = artdef.codditt AND tabmaga.tb_codmaga = artdef.ad_magaz" & _
                " WHERE artdef.codditt = @p0 ORDER BY artdef.ad_codart, artdef.ad_magaz, artdef.ad_fase", CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "ARTDEF"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The rows related to the progressive of strCodart / nFase / nMagaz: dttArtdefx those of the
    ''' article's totals for that phase (ARTDEFX), dttLotcdef those of its lots, jobs and locations
    ''' in that warehouse and phase (LOTCDEF), with the lot's alphanumeric code as xx_lottox.
    ''' </summary>
    Public Overridable Function RitornaArtdefxLotcpro(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal nMagaz As Integer, _
                                                      ByRef dttArtdefx As DataTable, ByRef dttLotcdef As DataTable) As Boolean
        Try
            dttArtdefx = OpenRecordsetPar("SELECT * FROM artdefx WHERE codditt = @p0 AND adx_codart = @p1 AND adx_fase = @p2", _
                                          CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
            dttLotcdef = OpenRecordsetPar("SELECT lotcdef.*, analotti.alo_lottox AS xx_lottox FROM lotcdef" & _
                " LEFT JOIN analotti ON analotti.codditt = lotcdef.codditt AND analotti.alo_codart = lotcdef.ld_codart AND analotti.alo_lotto = lotcdef.ld_lotto" & _
                " WHERE lotcdef.codditt = @p0 AND lotcdef.ld_codart = @p1 AND lotcdef.ld_fase = @p2 AND lotcdef.ld_magaz = @p3" & _
                " ORDER BY lotcdef.ld_commeca, lotcdef.ld_lotto, lotcdef.ld_ubicaz", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase, nMagaz)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
