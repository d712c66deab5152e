''' <summary>
''' The data class of the budgets of the management control (241 FRMCXBUDG, through CLECXBUDG): the
''' budget schemas (caschebut, their rows caschebud), the budgets of a company (cabudget: one row per
''' schema row and month, for an entity of the schema's type), the revisions (carevis), the accounts
''' (calinkpcon/anagca) and allocations (caschebur/tabdriv) linked to a schema row.
''' A budget is named by its key: the values of CampiChiave, in that order.
''' </summary>
Public Class CLDCXBUDG
  Inherits CLD__BASE

  ''' <summary>The columns of cabudget that name one budget (with codditt before them).</summary>
  Public Shared ReadOnly CampiChiave() As String = {"bu_tipork", "bu_codgrua", "bu_escompg", "bu_rev", "bu_codtcdc", "bu_coddica", _
    "bu_codcena", "bu_codcfam", "bu_commeca", "bu_coddivi", "bu_codstab", "bu_codart", "bu_fase", "bu_codcli", "bu_coddicv"}

  ''' <summary>WHERE on the budget: codditt = @p0 and the key columns @p1 ... @p15.</summary>
  Private Function WhereBudget() As String
    Dim strWhere As String = " WHERE codditt = @p0"
    For i As Integer = 0 To CampiChiave.Length - 1
      strWhere &= " AND " & CampiChiave(i) & " = @p" & (i + 1).ToString
    Next
    Return strWhere
  End Function

  ''' <summary>The company followed by the key values, then oAltri (they take the numbers after @p15).</summary>
  Private Function Valori(ByVal strDitta As String, ByVal oChiave() As Object, ByVal ParamArray oAltri() As Object) As Object()
    Dim lst As New List(Of Object)
    lst.Add(strDitta)
    lst.AddRange(oChiave)
    lst.AddRange(oAltri)
    Return lst.ToArray
  End Function

  ''' <summary>
  ''' The schemas (CASCHEBUT) that fit the filters (0, "", "*" leave one out); with bBudget the budgets
  ''' of company strDitta on them, one row each with the entity's codes and descriptions.
  ''' </summary>
  Public Overridable Function ListaSchema(ByVal nCodgrua As Integer, ByVal strTipork As String, ByVal nCodtcdc As Integer, ByVal nEscompg As Integer, _
                                          ByVal strCoddica As String, ByVal bRevisione As Boolean, ByVal nRev As Integer, ByVal strDescr As String, _
                                          ByVal strDitta As String, ByVal bBudget As Boolean, ByVal lNum As Integer, ByVal strString As String, _
                                          ByVal bNoCongelate As Boolean, ByRef dsOut As DataSet) As Boolean
    Dim lst As New List(Of Object)
    Dim strSQL As String = "SELECT DISTINCT caschebut.*, tabgrua.tb_desgrua AS xx_codgrua, tabdica.tb_desdica AS xx_coddica, " & _
                           "tabtcdc.tb_destcdc AS xx_codtcdc, tabescg.tb_desescg AS xx_escompg"
    If bBudget Then
      strSQL &= ", bu_codcena, bu_codcfam, bu_commeca, bu_coddivi, bu_codstab, bu_codart, bu_fase, bu_codcli, bu_coddicv, " & _
                "tabcena.tb_descena AS xx_codcena, tabcfam.tb_descfam AS xx_codcfam, commess.co_descr1 AS xx_commeca, " & _
                "tabdivi.tb_desdivi AS xx_coddivi, tabstab.tb_desstab AS xx_codstab, anagra.an_descr1 AS xx_codcli, " & _
                "artico.ar_descr AS xx_codart, artfasi.af_descr AS xx_fase, tabdicv.tb_desdicv AS xx_coddicv"
    End If
    strSQL &= " FROM caschebut LEFT JOIN tabgrua ON tabgrua.tb_codgrua = pbt_codgrua" & _
              " LEFT JOIN tabdica ON tabdica.tb_coddica = pbt_coddica" & _
              " LEFT JOIN tabtcdc ON tabtcdc.tb_codtcdc = pbt_codtcdc" & _
              " LEFT JOIN tabescg ON tabescg.tb_codescg = pbt_escompg"
    If bBudget Then
      lst.Add(strDitta)
      strSQL &= " INNER JOIN cabudget ON cabudget.codditt = @p0 AND bu_tipork = pbt_tipork AND bu_codgrua = pbt_codgrua" & _
                " AND bu_escompg = pbt_escompg AND bu_rev = pbt_rev AND bu_codtcdc = pbt_codtcdc AND bu_coddica = pbt_coddica" & _
                " LEFT JOIN tabcena ON tabcena.codditt = cabudget.codditt AND tabcena.tb_codcena = bu_codcena" & _
                " LEFT JOIN tabcfam ON tabcfam.codditt = cabudget.codditt AND tabcfam.tb_codcfam = bu_codcfam" & _
                " LEFT JOIN commess ON commess.codditt = cabudget.codditt AND commess.co_comme = bu_commeca" & _
                " LEFT JOIN tabdivi ON tabdivi.codditt = cabudget.codditt AND tabdivi.tb_coddivi = bu_coddivi" & _
                " LEFT JOIN tabstab ON tabstab.codditt = cabudget.codditt AND tabstab.tb_codstab = bu_codstab" & _
                " LEFT JOIN anagra ON anagra.codditt = cabudget.codditt AND anagra.an_conto = bu_codcli" & _
                " LEFT JOIN artico ON artico.codditt = cabudget.codditt AND artico.ar_codart = bu_codart" & _
                " LEFT JOIN artfasi ON artfasi.codditt = cabudget.codditt AND artfasi.af_codart = bu_codart AND artfasi.af_fase = bu_fase" & _
                " LEFT JOIN tabdicv ON tabdicv.codditt = cabudget.codditt AND tabdicv.tb_coddica = bu_coddica AND tabdicv.tb_coddicv = bu_coddicv" & _
                " LEFT JOIN carevis ON rev_codgrua = pbt_codgrua AND rev_escompg = pbt_escompg AND rev_rev = pbt_rev"
    End If
    strSQL &= " WHERE 1 = 1"
    Dim Filtro = Sub(strCond As String, oVal As Object)
                   strSQL &= " AND " & strCond & " @p" & lst.Count.ToString
                   lst.Add(oVal)
                 End Sub
    If nCodgrua <> 0 Then Filtro("pbt_codgrua =", nCodgrua)
    If strTipork <> "" And strTipork <> "*" Then Filtro("pbt_tipork =", strTipork)
    If nCodtcdc <> 0 Then Filtro("pbt_codtcdc =", nCodtcdc)
    If nEscompg <> 0 Then Filtro("pbt_escompg =", nEscompg)
    If strCoddica.Trim <> "" Then Filtro("pbt_coddica =", strCoddica)
    If bRevisione Then Filtro("pbt_rev =", nRev)
    If strDescr.Trim <> "" Then Filtro("pbt_descr LIKE", "%" & strDescr.Trim & "%")
    If bBudget Then
      If lNum <> 0 Then
        Select Case strTipork
          Case "E" : Filtro("bu_codcena =", lNum)
          Case "C" : Filtro("bu_commeca =", lNum)
          Case "D" : Filtro("bu_coddivi =", lNum)
          Case "S" : Filtro("bu_codstab =", lNum)
          Case "A" : Filtro("bu_fase =", lNum)
          Case "K" : Filtro("bu_codcli =", lNum)
        End Select
      End If
      If strString.Trim <> "" Then
        Select Case strTipork
          Case "L" : Filtro("bu_codcfam =", strString)
          Case "A" : Filtro("bu_codart =", strString)
          Case "Z" : Filtro("bu_coddicv =", strString)
        End Select
      End If
      If bNoCongelate Then strSQL &= " AND COALESCE(rev_status, '') <> 'C'"
    End If
    strSQL &= " ORDER BY pbt_codgrua, pbt_tipork, pbt_escompg, pbt_rev"
    If bBudget Then strSQL &= ", bu_codcena, bu_codcfam, bu_commeca, bu_coddivi, bu_codstab, bu_codart, bu_fase, bu_codcli, bu_coddicv"
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lst.ToArray)
    dtt.TableName = "CASCHEBUT"
    If dsOut Is Nothing Then dsOut = New DataSet
    If dsOut.Tables.Contains("CASCHEBUT") Then dsOut.Tables.Remove("CASCHEBUT")
    dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The rows of the schema (CASCHEBUD), with their section, item and driver descriptions, in section and row order.</summary>
  Public Overridable Function GetRigheSchema(ByVal strTipork As String, ByVal nCodgrua As Integer, ByVal nEscompg As Integer, ByVal nRev As Integer, _
                                             ByVal nCodtcdc As Integer, ByVal strCoddica As String) As DataTable
    Dim dtt As DataTable = OpenRecordsetPar("SELECT caschebud.*, sez.tb_ordin AS xx_ordin, sez.tb_desscbg AS xx_codscbg, " & _
        "voc.tb_desscbg AS xx_codvoca, tabdriv.tb_desdriv AS xx_coddriv FROM caschebud" & _
        " LEFT JOIN tabscbg sez ON sez.tb_codscbg = pb_codscbg LEFT JOIN tabscbg voc ON voc.tb_codscbg = pb_codvoca" & _
        " LEFT JOIN tabdriv ON tabdriv.tb_coddriv = pb_coddriv" & _
        " WHERE pb_tipork = @p0 AND pb_codgrua = @p1 AND pb_escompg = @p2 AND pb_rev = @p3 AND pb_codtcdc = @p4 AND pb_coddica = @p5" & _
        " ORDER BY sez.tb_ordin, pb_ordin, pb_riga", CLE__APP.DBTIPO.DBAZI, strTipork, nCodgrua, nEscompg, nRev, nCodtcdc, strCoddica)
    dtt.TableName = "CASCHEBUD"
    Return dtt
  End Function

  ''' <summary>The status of the revision (carevis rev_status), "" when there is none.</summary>
  Public Overridable Function GetStatoRevisione(ByVal nCodgrua As Integer, ByVal nEscompg As Integer, ByVal nRev As Integer) As String
    Dim dtt As DataTable = OpenRecordsetPar("SELECT rev_status FROM carevis WHERE rev_codgrua = @p0 AND rev_escompg = @p1 AND rev_rev = @p2", _
                                            CLE__APP.DBTIPO.DBAZI, nCodgrua, nEscompg, nRev)
    If dtt.Rows.Count = 0 Then Return ""
    Return CLN__STD.NTSCStr(dtt.Rows(0)!rev_status).Trim
  End Function

  ''' <summary>The fiscal year nEscomp of the company (tabesco), no rows when it has none.</summary>
  Public Overridable Function GetEsercizio(ByVal strDitta As String, ByVal nEscomp As Integer) As DataTable
    Return OpenRecordsetPar("SELECT * FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nEscomp)
  End Function

  ''' <summary>The rows of the budget (all its schema rows and months), or of its schema row nRiga only when nRiga is not -1.</summary>
  Public Overridable Function GetBudget(ByVal strDitta As String, ByVal oChiave() As Object, Optional ByVal nRiga As Integer = -1) As DataTable
    Dim strSQL As String = "SELECT cabudget.* FROM cabudget" & WhereBudget()
    Dim oVal() As Object = Valori(strDitta, oChiave)
    If nRiga <> -1 Then
      strSQL &= " AND bu_riga = @p16"
      oVal = Valori(strDitta, oChiave, nRiga)
    End If
    Dim dttLetta As DataTable = OpenRecordsetPar(strSQL & " ORDER BY bu_riga, bu_anno, bu_mese", CLE__APP.DBTIPO.DBAZI, oVal)
    ' The codes, years and months as whole numbers (the table keeps them as decimals).
    Dim dtt As DataTable = dttLetta.Clone
    For Each strCampo As String In New String() {"bu_codgrua", "bu_escompg", "bu_rev", "bu_codtcdc", "bu_codcena", "bu_commeca", "bu_coddivi", _
                                                 "bu_codstab", "bu_fase", "bu_codcli", "bu_riga", "bu_escomp", "bu_anno", "bu_mese"}
      dtt.Columns(strCampo).DataType = GetType(Integer)
    Next
    For Each dtr As DataRow In dttLetta.Rows
      dtt.ImportRow(dtr)
    Next
    dtt.TableName = "CABUDGET"
    Return dtt
  End Function

  ''' <summary>How many rows the budget has.</summary>
  Public Overridable Function ContaBudget(ByVal strDitta As String, ByVal oChiave() As Object) As Integer
    Return CLN__STD.NTSCInt(OpenRecordsetPar("SELECT COUNT(*) FROM cabudget" & WhereBudget(), CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave)).Rows(0)(0))
  End Function

  ''' <summary>Writes one month of a schema row of the budget.</summary>
  Public Overridable Function InserisciMese(ByVal strDitta As String, ByVal oChiave() As Object, ByVal nRiga As Integer, ByVal nEscomp As Integer, _
                                            ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strTipovoc As String, ByVal strCoddriv As String, _
                                            ByVal dVal As Decimal, ByVal dQta As Decimal) As Integer
    Dim strSQL As String = "INSERT INTO cabudget (codditt, " & String.Join(", ", CampiChiave) & _
                           ", bu_riga, bu_escomp, bu_anno, bu_mese, bu_tipovoc, bu_coddriv, bu_val, bu_qta, bu_valcon, bu_qtacon, bu_note) VALUES (@p0"
    For i As Integer = 1 To 23
      strSQL &= ", @p" & i.ToString
    Next
    strSQL &= ", 0, 0, '')"
    Return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave, nRiga, nEscomp, nAnno, nMese, strTipovoc, strCoddriv, dVal, dQta))
  End Function

  ''' <summary>Writes the budget values (value, quantity) of one month row back (its key read from the row itself).</summary>
  Public Overridable Function AggiornaMese(ByVal dtr As DataRow) As Integer
    Dim oChiave As New List(Of Object)
    For Each strCampo As String In CampiChiave
      oChiave.Add(dtr(strCampo))
    Next
    Return ExecutePar("UPDATE cabudget SET bu_val = @p16, bu_qta = @p17" & WhereBudget() & " AND bu_riga = @p18 AND bu_anno = @p19 AND bu_mese = @p20", _
                      CLE__APP.DBTIPO.DBAZI, Valori(CLN__STD.NTSCStr(dtr!codditt), oChiave.ToArray, CLN__STD.NTSCDec(dtr!bu_val), CLN__STD.NTSCDec(dtr!bu_qta), _
                                                    dtr!bu_riga, dtr!bu_anno, dtr!bu_mese))
  End Function

  ''' <summary>Sets a computed value (and, unless strCampoData is "", the time of the computation in that column) on one month of a schema row.</summary>
  Public Overridable Function AggiornaCalcolo(ByVal strDitta As String, ByVal oChiave() As Object, ByVal nRiga As Integer, ByVal nAnno As Integer, ByVal nMese As Integer, _
                                              ByVal dVal As Decimal, ByVal dQta As Decimal, ByVal strCampoData As String) As Integer
    Dim strSQL As String = "UPDATE cabudget SET bu_val = @p16, bu_qta = @p17"
    If strCampoData <> "" Then strSQL &= ", " & strCampoData & " = @p21"
    strSQL &= WhereBudget() & " AND bu_riga = @p18 AND bu_anno = @p19 AND bu_mese = @p20"
    If strCampoData = "" Then Return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave, dVal, dQta, nRiga, nAnno, nMese))
    Return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave, dVal, dQta, nRiga, nAnno, nMese, Date.Now))
  End Function

  ''' <summary>The note of a schema row of the budget (on all its months).</summary>
  Public Overridable Function AggiornaNote(ByVal strDitta As String, ByVal oChiave() As Object, ByVal nRiga As Integer, ByVal strNote As String) As Integer
    Return ExecutePar("UPDATE cabudget SET bu_note = @p16" & WhereBudget() & " AND bu_riga = @p17", CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave, strNote, nRiga))
  End Function

  ''' <summary>Deletes the whole budget.</summary>
  Public Overridable Function CancellaBudget(ByVal strDitta As String, ByVal oChiave() As Object) As Integer
    Return ExecutePar("DELETE FROM cabudget" & WhereBudget(), CLE__APP.DBTIPO.DBAZI, Valori(strDitta, oChiave))
  End Function

  ''' <summary>The accounts (ANAGCA2) and the allocation drivers (TABDRIV) linked to a schema row.</summary>
  Public Overridable Function ApriCollegati(ByVal strDitta As String, ByVal strTipork As String, ByVal nCodgrua As Integer, ByVal nEscompg As Integer, _
                                            ByVal nRev As Integer, ByVal nCodtcdc As Integer, ByVal strCoddica As String, ByVal nRiga As Integer, _
                                            ByRef dsOut As DataSet) As Boolean
    Dim oVal() As Object = {strTipork, nCodgrua, nEscompg, nRev, nCodtcdc, strCoddica, nRiga, strDitta}
    Dim dttConti As DataTable = OpenRecordsetPar("SELECT pbc_contoca AS ac_conto, anagca.ac_descr1 FROM calinkpcon" & _
        " LEFT JOIN anagca ON anagca.codditt = @p7 AND anagca.ac_codpcca = pbc_codpcca AND anagca.ac_conto = pbc_contoca" & _
        " WHERE pbc_tipork = @p0 AND pbc_codgrua = @p1 AND pbc_escompg = @p2 AND pbc_rev = @p3 AND pbc_codtcdc = @p4" & _
        " AND pbc_coddica = @p5 AND pbc_riga = @p6 ORDER BY pbc_contoca", CLE__APP.DBTIPO.DBAZI, oVal)
    dttConti.TableName = "ANAGCA2"
    Dim dttDriv As DataTable = OpenRecordsetPar("SELECT pbr_coddriv AS tb_coddriv, tabdriv.tb_desdriv FROM caschebur" & _
        " LEFT JOIN tabdriv ON tabdriv.tb_coddriv = pbr_coddriv" & _
        " WHERE pbr_tipork = @p0 AND pbr_codgrua = @p1 AND pbr_escompg = @p2 AND pbr_rev = @p3 AND pbr_codtcdc = @p4" & _
        " AND pbr_coddica = @p5 AND pbr_riga = @p6 ORDER BY pbr_coddriv", CLE__APP.DBTIPO.DBAZI, strTipork, nCodgrua, nEscompg, nRev, nCodtcdc, strCoddica, nRiga)
    dttDriv.TableName = "TABDRIV"
    dsOut = New DataSet
    dsOut.Tables.Add(dttConti)
    dsOut.Tables.Add(dttDriv)
    Return True
  End Function
End Class
