Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the stores table (TABMAGA: warehouses, depots and subcontractors), under
''' CLEMGMAGA (408) for 124 FRMMGMAGA: reads the company's stores with the descriptions of the
''' codes they link to, and tells whether a store is used by movements or progressives. Writing and
''' code checks are CLD__BASE's.
''' </summary>
Public Class CLDMGMAGA
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills dsOut with the stores of strDitta, ordered by code, in a table named TABMAGA;
    ''' xx_magconto holds the name of the account (anagra), xx_magass the description of the
    ''' assimilated store, xx_coddest the name of the other destination of the account (destdiv),
    ''' xx_desstab the description of the plant (tabstab).
    ''' </summary>
    Public Overridable Function LeggiTabmaga(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT tabmaga.*, anagra.an_descr1 AS xx_magconto, maga2.tb_desmaga AS xx_magass," & _
                " destdiv.dd_nomdest AS xx_coddest, tabstab.tb_desstab AS xx_desstab" & _
                " FROM tabmaga" & _
                " LEFT JOIN anagra ON anagra.codditt = tabmaga.codditt AND anagra.an_conto = tabmaga.tb_magconto" & _
                " LEFT JOIN tabmaga maga2 ON maga2.codditt = tabmaga.codditt AND maga2.tb_codmaga = tabmaga.tb_magass" & _
                " LEFT JOIN destdiv ON destdiv.codditt = tabmaga.codditt AND destdiv.dd_conto = tabmaga.tb_magconto AND destdiv.dd_coddest = tabmaga.tb_coddest" & _
                " LEFT JOIN tabstab ON tabstab.codditt = tabmaga.codditt AND tabstab.tb_codstab = tabmaga.tb_codstab" & _
                " WHERE tabmaga.codditt = @p0 ORDER BY tabmaga.tb_codmaga", CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "TABMAGA"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The name of the other destination nCoddest of account lConto, "" when it has none of that code.</summary>
    Public Overridable Function LeggiDestinazione(ByVal strDitta As String, ByVal lConto As Integer, ByVal nCoddest As Integer, ByRef strNome As String) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT dd_nomdest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", _
                                                    CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nCoddest)
            strNome = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!dd_nomdest), "")
            Return dtt.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Where store nCodmaga of strDitta is in use: a stock movement (movmag, as store or second
    ''' store), an article progressive (artpro, artdef) or another store assimilated to it; strMsg
    ''' names the first one found. True when it is used nowhere.
    ''' </summary>
    Public Overridable Function TestPreCancella(ByVal strDitta As String, ByVal nCodmaga As Integer, ByRef strMsg As String) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT 'movmag' AS tabella FROM movmag WHERE codditt = @p0 AND (mm_magaz = @p1 OR mm_magaz2 = @p1)" & _
                " UNION ALL SELECT 'artpro' FROM artpro WHERE codditt = @p0 AND ap_magaz = @p1" & _
                " UNION ALL SELECT 'artdef' FROM artdef WHERE codditt = @p0 AND ad_magaz = @p1" & _
                " UNION ALL SELECT 'tabmaga' FROM tabmaga WHERE codditt = @p0 AND tb_magass = @p1 AND tb_codmaga <> @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodmaga)
            If dtt.Rows.Count = 0 Then Return True
            Select Case NTSCStr(dtt.Rows(0)!tabella)
                Case "movmag" : strMsg = "movimenti di magazzino (tabella: MOVMAG)"
                Case "artpro" : strMsg = "progressivi articolo/magazzino (tabella: ARTPRO)"
                Case "artdef" : strMsg = "progressivi definitivi articolo/magazzino (tabella: ARTDEF)"
                Case Else : strMsg = "magazzino assimilato di un altro magazzino (tabella: TABMAGA)"
            End Select
            Return False
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
