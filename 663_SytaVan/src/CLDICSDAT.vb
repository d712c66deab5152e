Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the Intrastat movements (intrac) that screen 207 FRMICSDAT edits through
''' CLEICSDAT: the movements of a period, the company's periodicity, the side of a causal and
''' the next progressive.
''' </summary>
Public Class CLDICSDAT
    Inherits CLD__BASE

    ''' <summary>
    ''' The movements of company strDitta of side strTipork ("A"/"C") presented in year nAnno,
    ''' month nMese and quarter nTrim, with the descriptions of their codes (xx_ columns) and
    ''' the deferred-invoice data of the stock document they come from (tm_ columns).
    ''' strRettifica: "N" only normal rows, "S" only adjustments, anything else both.
    ''' lConto other than 0 keeps the rows of that account; dtDatreg/lNumreg (lNumreg &gt; 0)
    ''' the rows of that accounting registration; nNaturaA &gt; 0 the natures from nNaturaDa to nNaturaA.
    ''' </summary>
    Public Overridable Function LeggiIntrac(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nTrim As Integer,
                                            ByVal strRettifica As String, ByVal lConto As Integer, ByVal dtDatreg As Date, ByVal lNumreg As Integer,
                                            ByVal nNaturaDa As Integer, ByVal nNaturaA As Integer, ByRef ds As DataSet) As Boolean
        Dim lstPar As New List(Of Object)
        Dim strSQL As String = "SELECT intrac.*, an_descr1 AS xx_conto, an_stato AS xx_stato, an_pariva AS xx_pariva, tb_desvalu AS xx_codvalu," &
                               " tb_desntra AS xx_codntra, tb_desrsta AS xx_codrsta, tb_desmpor AS xx_codmpor, CAST('' AS varchar(60)) AS xx_codnomc," &
                               " tm_tiporkfat, tm_annfat, tm_alffat, tm_numfat, tm_tiporkfat AS xx_tiporkfat, tm_annfat AS xx_annfat, tm_numfat AS xx_numfat, tm_numfat AS xx_numfatt" &
                               " FROM intrac" &
                               " LEFT JOIN anagra ON anagra.codditt = intrac.codditt AND anagra.an_conto = intrac.ik_conto" &
                               " LEFT JOIN tabvalu ON tabvalu.tb_codvalu = intrac.ik_codvalu" &
                               " LEFT JOIN tabntra ON tabntra.tb_codntra = intrac.ik_codntra" &
                               " LEFT JOIN tabrsta ON tabrsta.tb_codrsta = intrac.ik_codrsta" &
                               " LEFT JOIN tabmpor ON tabmpor.tb_codmpor = intrac.ik_codmpor" &
                               " LEFT JOIN testmag ON testmag.codditt = intrac.codditt AND testmag.tm_tipork = intrac.ik_tmtipork AND testmag.tm_anno = intrac.ik_tmanno" &
                               "  AND testmag.tm_serie = intrac.ik_tmserie AND testmag.tm_numdoc = intrac.ik_tmnumdoc" &
                               " WHERE intrac.codditt = @p0 AND intrac.ik_tipork = @p1 AND intrac.ik_annopres = @p2 AND intrac.ik_mesepres = @p3 AND intrac.ik_trimpres = @p4"
        lstPar.AddRange(New Object() {strDitta, strTipork, nAnno, nMese, nTrim})
        If strRettifica = "N" Then
            strSQL &= " AND intrac.ik_rettif = 'N'"
        ElseIf strRettifica = "S" Then
            strSQL &= " AND intrac.ik_rettif <> 'N'"
        End If
        If lConto <> 0 Then
            strSQL &= " AND intrac.ik_conto = @p" & lstPar.Count
            lstPar.Add(lConto)
        End If
        If lNumreg > 0 Then
            strSQL &= " AND intrac.ik_pndatreg = @p" & lstPar.Count & " AND intrac.ik_pnnumreg = @p" & (lstPar.Count + 1)
            lstPar.Add(dtDatreg)
            lstPar.Add(lNumreg)
        End If
        If nNaturaA > 0 Then
            strSQL &= " AND intrac.ik_codntra BETWEEN @p" & lstPar.Count & " AND @p" & (lstPar.Count + 1)
            lstPar.Add(nNaturaDa)
            lstPar.Add(nNaturaA)
        End If
        strSQL &= " ORDER BY intrac.ik_progr"
        Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray())
        dtt.TableName = "INTRAC"
        ds = New DataSet
        ds.Tables.Add(dtt)
        Return True
    End Function

    ''' <summary>The periodicity of company strDitta for sales (strTipork "C") or purchases; "" when none is set.</summary>
    Public Overridable Function LeggiPeriodicita(ByVal strDitta As String, ByVal strTipork As String) As String
        Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_intraper, tb_intraperacq FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
        If dtt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dtt.Rows(0)(If(strTipork = "C", "tb_intraper", "tb_intraperacq"))).Trim
    End Function

    ''' <summary>The register side of causal nCausale (tb_tipreg: "A" purchases, "V" sales); "" when the causal is missing.</summary>
    Public Overridable Function LeggiTipregCausale(ByVal strDitta As String, ByVal nCausale As Integer) As String
        Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_tipreg FROM tabcauc WHERE tb_codcauc = @p0", CLE__APP.DBTIPO.DBAZI, nCausale)
        If dtt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dtt.Rows(0)("tb_tipreg")).Trim
    End Function

    ''' <summary>The highest progressive of the company's movements (0 when none).</summary>
    Public Overridable Function UltimoProgr(ByVal strDitta As String) As Integer
        Dim dtt As DataTable = OpenRecordsetPar("SELECT MAX(ik_progr) AS maxprogr FROM intrac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
        If dtt.Rows.Count = 0 Then Return 0
        Return NTSCInt(dtt.Rows(0)("maxprogr"))
    End Function

    ''' <summary>The customer/supplier lConto of company strDitta (an_descr1, an_stato, an_pariva, an_tipo); no row when missing.</summary>
    Public Overridable Function LeggiAnagra(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
        Return OpenRecordsetPar("SELECT an_conto, an_descr1, an_stato, an_pariva, an_tipo FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
    End Function
End Class
