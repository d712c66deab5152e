Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the definitive article progressives over all warehouses (ARTDEFX), under
''' CLEMGGSAY (437) for 200 FRMMGGSAY/FRMMGGSAY_F: reads the company's rows with the descriptions of
''' article and phase, and the related rows by warehouse (ARTDEF) and by lot/job/location
''' (LOTCDEF). Writing and code checks are CLD__BASE's.
''' </summary>
Public Class CLDMGGSAY
    Inherits CLD__BASE

    ''' <summary>The ARTDEFX rows of strDitta, ordered by article and phase, in a table named ARTDEFX, with xx_codart, xx_fase and xx_tipval (blank: no table keeps it).</summary>
    Public Overridable Function LeggiArtdefx(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT artdefx.*, artico.ar_descr AS xx_codart, artfasi.af_descr AS xx_fase," & _
                " CAST('' AS varchar(50)) AS xx_tipval" & _
                " FROM artdefx" & _
                " LEFT JOIN artico ON artico.codditt = artdefx.codditt AND artico.ar_codart = artdefx.adx_codart" & _
                " LEFT JOIN artfasi ON artfasi.codditt = artdefx.codditt AND artfasi.af_codart = artdefx.adx_codart AND artfasi.af_fase = artdefx.adx_fase" & _
                " WHERE artdefx.codditt = @p0 ORDER BY artdefx.adx_codart, artdefx.adx_fase", CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "ARTDEFX"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The rows related to the progressive of strCodart / nFase: dttArtdef those by warehouse (ARTDEF),
    ''' dttLotcdef those by lot, job and location in any warehouse (LOTCDEF), with the lot's
    ''' alphanumeric code as xx_lottox.
    ''' </summary>
    Public Overridable Function RitornaArtdefLotcpro(ByVal strDitta As String, ByVal strCodart As String, ByVal nFase As Integer, _
                                                     ByRef dttArtdef As DataTable, ByRef dttLotcdef As DataTable) As Boolean
        Try
            dttArtdef = OpenRecordsetPar("SELECT * FROM artdef WHERE codditt = @p0 AND ad_codart = @p1 AND ad_fase = @p2 ORDER BY ad_magaz", _
                                         CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
            dttLotcdef = OpenRecordsetPar("SELECT lotcdef.*, analotti.alo_lottox AS xx_lottox FROM lotcdef" & _
                " LEFT JOIN analotti ON analotti.codditt = lotcdef.codditt AND analotti.alo_codart = lotcdef.ld_codart AND analotti.alo_lotto = lotcdef.ld_lotto" & _
                " WHERE lotcdef.codditt = @p0 AND lotcdef.ld_codart = @p1 AND lotcdef.ld_fase = @p2" & _
                " ORDER BY lotcdef.ld_magaz, lotcdef.ld_commeca, lotcdef.ld_lotto, lotcdef.ld_ubicaz", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nFase)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
