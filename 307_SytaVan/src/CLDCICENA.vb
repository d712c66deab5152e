Option Strict Off
Imports SytaVan.CLE__APP

''' <summary>
''' The data class of the cost centres (CLECICENA, 050): the centres of the company (tabcena) with
''' the descriptions of the codes they name, their allocation rows (ripcena), the value of an
''' analytic aggregation (tabdicv), and the checks and deletes that go with removing a centre.
''' </summary>
Public Class CLDCICENA
    Inherits CLD__BASE

    ''' <summary>The tables (and their column) that can hold a cost centre, asked in this order by CodiceCancellabile.</summary>
    Protected Shared ReadOnly aUsiCena As String()() = { _
        New String() {"PRIANA", "pa_codcena"}, New String() {"PRIANA2", "pa2_codcena"}, _
        New String() {"TESTMAG", "tm_codcena"}, New String() {"MOVMAG", "mm_codcena"}, _
        New String() {"TESTORD", "td_codcena"}, New String() {"MOVORD", "mo_codcena"}, _
        New String() {"RIPCENA", "rc_codcena2"}}

    ''' <summary>Adds dtt to ds (a new DataSet when none) as strTabella, in place of a table of that name.</summary>
    Private Shared Sub MettiInDataset(ByRef ds As DataSet, ByVal dtt As DataTable, ByVal strTabella As String)
        If ds Is Nothing Then ds = New DataSet
        If ds.Tables.Contains(strTabella) Then ds.Tables.Remove(strTabella)
        dtt.TableName = strTabella
        ds.Tables.Add(dtt)
    End Sub

    ''' <summary>
    ''' The centres of strDitta into ds as TABCENA, ordered by code, with the descriptions of their
    ''' sector, allocation account and ledger, division and plant (xx_ columns); with the analytic
    ''' module (bModSupCAE) also those of the budget aggregation, its value and the centre type,
    ''' which otherwise come empty.
    ''' </summary>
    Public Overridable Function LeggiTabellaCena(ByVal strDitta As String, ByVal bModSupCAE As Boolean, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tabcena.*, tabsett.tb_dessett AS xx_dessett, anagca.ac_descr1 AS xx_desconto, tabmaca.tb_desmaca AS xx_desmastro," & _
                     " tabdivi.tb_desdivi AS xx_coddivi, tabstab.tb_desstab AS xx_codstab,"
            If bModSupCAE Then
                strSQL &= " tabdica.tb_desdica AS xx_coddica, tabdicv.tb_desdicv AS xx_coddicv, tabtcdc.tb_destcdc AS xx_codtcdc"
            Else
                strSQL &= " '' AS xx_coddica, '' AS xx_coddicv, '' AS xx_codtcdc"
            End If
            strSQL &= " FROM tabcena" & _
                      " LEFT JOIN tabsett ON tabcena.codditt = tabsett.codditt AND tabcena.tb_codsett = tabsett.tb_codsett" & _
                      " LEFT JOIN anagca ON tabcena.codditt = anagca.codditt AND tabcena.tb_contoripa = anagca.ac_conto" & _
                      " LEFT JOIN tabmaca ON tabcena.codditt = tabmaca.codditt AND tabcena.tb_mastroripa = tabmaca.tb_codmaca" & _
                      " LEFT JOIN tabdivi ON tabcena.codditt = tabdivi.codditt AND tabcena.tb_coddivi = tabdivi.tb_coddivi" & _
                      " LEFT JOIN tabstab ON tabcena.codditt = tabstab.codditt AND tabcena.tb_codstab = tabstab.tb_codstab"
            If bModSupCAE Then
                strSQL &= " LEFT JOIN tabdica ON tabcena.tb_coddica = tabdica.tb_coddica" & _
                          " LEFT JOIN tabdicv ON tabcena.codditt = tabdicv.codditt AND tabcena.tb_coddica = tabdicv.tb_coddica AND tabcena.tb_coddicv = tabdicv.tb_coddicv" & _
                          " LEFT JOIN tabtcdc ON tabcena.tb_codtcdc = tabtcdc.tb_codtcdc"
            End If
            strSQL &= " WHERE tabcena.codditt = @p0 ORDER BY tabcena.tb_codcena"
            MettiInDataset(ds, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta), "TABCENA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The allocation rows of centre lCodcena into ds as RIPCENA, with the descriptions of family, article and second centre.</summary>
    Public Overridable Function LeggiTabellaRice(ByVal strDitta As String, ByVal lCodcena As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT ripcena.*, tabcfam.tb_descfam AS xx_descfam, artico.ar_descr AS xx_desart, cena2.tb_descena AS xx_descena2" & _
                     " FROM ripcena" & _
                     " LEFT JOIN tabcfam ON ripcena.codditt = tabcfam.codditt AND ripcena.rc_codcfam = tabcfam.tb_codcfam" & _
                     " LEFT JOIN artico ON ripcena.codditt = artico.codditt AND ripcena.rc_codart = artico.ar_codart" & _
                     " LEFT JOIN tabcena cena2 ON ripcena.codditt = cena2.codditt AND ripcena.rc_codcena2 = cena2.tb_codcena" & _
                     " WHERE ripcena.codditt = @p0 AND ripcena.rc_codcena = @p1" & _
                     " ORDER BY ripcena.rc_codcena2, ripcena.rc_codcfam, ripcena.rc_codart"
            MettiInDataset(ds, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lCodcena), "RIPCENA")
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The description of value strCoddicv of aggregation strCoddica; False when the value isn't there.</summary>
    Public Overridable Function GetDicvDescr(ByVal strDitta As String, ByVal strCoddica As String, ByVal strCoddicv As String, ByRef strDescr As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tb_desdicv FROM tabdicv WHERE codditt = @p0 AND tb_coddica = @p1 AND tb_coddicv = @p2"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCoddica, strCoddicv)
            strDescr = ""
            If dtt.Rows.Count = 0 Then Return False
            strDescr = NTSCStr(dtt.Rows(0)!tb_desdicv)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Deletes the allocation rows of centre lCodcena (the tables that hang on the centre being removed).</summary>
    Public Overridable Function CancellaTabelleAllegate(ByVal strDitta As String, ByVal lCodcena As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "DELETE FROM ripcena WHERE codditt = @p0 AND rc_codcena = @p1"
            ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lCodcena)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' True when no movement, document or other centre's allocation names centre lCodcena; else
    ''' False with strTabella the first table found holding it.
    ''' </summary>
    Public Overridable Function CodiceCancellabile(ByVal strDitta As String, ByVal lCodcena As Integer, ByRef strTabella As String) As Boolean
        Dim strSQL As String = ""
        Try
            For Each aUso As String() In aUsiCena
                strSQL = "SELECT 1 FROM " & aUso(0).ToLower & " WHERE codditt = @p0 AND " & aUso(1) & " = @p1"
                If OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, lCodcena).Rows.Count > 0 Then
                    strTabella = aUso(0)
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
