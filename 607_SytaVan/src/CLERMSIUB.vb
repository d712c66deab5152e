Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the location situation FRMRMSIUB (109): the locations of a warehouse (anaubic,
''' au_ubicaz: 12 characters, zone 2, rack 2, position 3, floor 3, cell 2; a segment not given is
''' dashes) and how full they are (the stock of movubic against au_capacita). Its SQL runs on the
''' base data class (strNomeDal stays BD__BASE).
''' </summary>
Public Class CLERMSIUB
  Inherits CLE__BASN

  ''' <summary>Start and length of the five segments of a location code.</summary>
  Private ReadOnly aSeg(,) As Integer = {{0, 2}, {2, 2}, {4, 3}, {7, 3}, {10, 2}}

  ''' <summary>The customer's extension of the entity (its CustomClass) starts here; the base one has nothing to add.</summary>
  Public Overridable Function InitExt() As Boolean
    Return True
  End Function

  ''' <summary>The segments given (not dashes) of strUbicaz; -1 when a segment is given after one left out.</summary>
  Private Function Livello(ByVal strUbicaz As String) As Integer
    Dim n As Integer = 0
    For i As Integer = 0 To 4
      Dim strSeg As String = strUbicaz.Substring(aSeg(i, 0), aSeg(i, 1))
      If strSeg.Trim("-"c) = "" Then Continue For
      If n <> i Then Return -1
      n += 1
    Next
    Return n
  End Function

  ''' <summary>The characters of strUbicaz up to the end of its nLivello-th segment.</summary>
  Private Function Prefisso(ByVal strUbicaz As String, ByVal nLivello As Integer) As String
    If nLivello = 0 Then Return ""
    Return strUbicaz.Substring(0, aSeg(nLivello - 1, 0) + aSeg(nLivello - 1, 1))
  End Function

  ''' <summary>The article strCodart (artico) with its description in strDescr; False with a message when it does not exist.</summary>
  Public Overridable Function VerificaArticolo(ByVal strCodart As String, ByRef strDescr As String) As Boolean
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT ar_descr FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, DittaEntity(), strCodart.Trim)
    If dtt.Rows.Count = 0 Then
      strDescr = ""
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859000000000001, "Articolo '" & strCodart.Trim & "' inesistente.")))
      Return False
    End If
    strDescr = NTSCStr(dtt.Rows(0)!ar_descr)
    Return True
  End Function

  ''' <summary>
  ''' Brings the typed location to its stored form (upper case, 12 characters, dashes for what is
  ''' left out) and checks it: its segments must be given from the first on, and warehouse nMaga
  ''' must have a location under it. False with a message otherwise.
  ''' </summary>
  Public Overridable Function TrascoUbicaz(ByRef strUbicaz As String, ByVal nMaga As Integer) As Boolean
    strUbicaz = strUbicaz.Replace(" "c, "-"c).ToUpper.PadRight(12, "-"c).Substring(0, 12)
    Dim nLiv As Integer = Livello(strUbicaz)
    If nLiv < 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859000000000002, "Ubicazione '" & strUbicaz & "' non valida: indicare i livelli in ordine.")))
      Return False
    End If
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT COUNT(*) AS quante FROM anaubic WHERE codditt = @p0 AND au_magaz = @p1 AND au_ubicaz LIKE @p2",
                                                     CLE__APP.DBTIPO.DBAZI, DittaEntity(), nMaga, Prefisso(strUbicaz, nLiv) & "%")
    If NTSCInt(dtt.Rows(0)!quante) = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859000000000003, "Nessuna ubicazione '" & strUbicaz & "' nel magazzino " & nMaga & ".")))
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' The situation under location strUbicaz of warehouse nMaga, one level down: a row (xx_nome) for
  ''' each value of the next segment, a column for each value of the one after (a single column
  ''' "cella" on the last but one level). A cell is how full that part is: its stock (movubic) as a
  ''' percentage of its capacity (au_capacita), "N.C." when it has no capacity, "MONO " and the
  ''' article when it is a single-article location (au_tipo "M") holding another article than
  ''' strCodart, blank when there is no such location. False with a message on the last level.
  ''' </summary>
  Public Overridable Function SituazioneUbic(ByVal strDitta As String, ByVal strCodart As String, ByVal strUbicaz As String, ByVal nMaga As Integer, ByRef dttSiub As DataTable) As Boolean
    Dim nLiv As Integer = Livello(strUbicaz)
    If nLiv < 0 OrElse nLiv >= 5 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859000000000004, "L'ubicazione '" & strUbicaz & "' non ha livelli inferiori.")))
      Return False
    End If
    Dim strPref As String = Prefisso(strUbicaz, nLiv)
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT u.au_ubicaz, u.au_tipo, COALESCE(u.au_capacita, 0) AS capacita," &
      " (SELECT COALESCE(SUM(m.mu_quant), 0) FROM movubic m WHERE m.codditt = u.codditt AND m.mu_magaz = u.au_magaz AND m.mu_ubicaz = u.au_ubicaz) AS giacenza," &
      " (SELECT MIN(x.mu_codart) FROM (SELECT m.mu_codart FROM movubic m WHERE m.codditt = u.codditt AND m.mu_magaz = u.au_magaz AND m.mu_ubicaz = u.au_ubicaz" &
      " AND m.mu_codart <> @p3 GROUP BY m.mu_codart HAVING SUM(m.mu_quant) <> 0) x) AS altroart" &
      " FROM anaubic u WHERE u.codditt = @p0 AND u.au_magaz = @p1 AND u.au_ubicaz LIKE @p2 ORDER BY u.au_ubicaz",
      CLE__APP.DBTIPO.DBAZI, strDitta, nMaga, strPref & "%", strCodart.Trim)
    If dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859000000000003, "Nessuna ubicazione '" & strUbicaz & "' nel magazzino " & nMaga & ".")))
      Return False
    End If

    ' The parts: row = next segment, column = the one after (or "cella" on level 4).
    Dim dicParti As New Dictionary(Of String, Decimal())
    Dim dicMono As New Dictionary(Of String, String)
    Dim lstRighe As New List(Of String), lstColonne As New List(Of String)
    For Each dtr As DataRow In dtt.Rows
      Dim strUb As String = NTSCStr(dtr!au_ubicaz).PadRight(12, "-"c)
      Dim strRiga As String = strUb.Substring(aSeg(nLiv, 0), aSeg(nLiv, 1))
      Dim strCol As String = If(nLiv < 4, strUb.Substring(aSeg(nLiv + 1, 0), aSeg(nLiv + 1, 1)), "cella")
      If Not lstRighe.Contains(strRiga) Then lstRighe.Add(strRiga)
      If Not lstColonne.Contains(strCol) Then lstColonne.Add(strCol)
      Dim strKey As String = strRiga & "|" & strCol
      If Not dicParti.ContainsKey(strKey) Then dicParti(strKey) = New Decimal() {0, 0}
      dicParti(strKey)(0) += NTSCDec(dtr!giacenza)
      dicParti(strKey)(1) += NTSCDec(dtr!capacita)
      If NTSCStr(dtr!au_tipo) = "M" AndAlso NTSCStr(dtr!altroart) <> "" AndAlso strCodart.Trim <> "" AndAlso Not dicMono.ContainsKey(strKey) Then
        dicMono(strKey) = NTSCStr(dtr!altroart)
      End If
    Next
    lstRighe.Sort()
    lstColonne.Sort()

    dttSiub = New DataTable("SIUB")
    dttSiub.Columns.Add("xx_nome", GetType(String))
    For Each strCol As String In lstColonne
      Dim dc As DataColumn = dttSiub.Columns.Add(strCol.ToLower, GetType(String))
      dc.Caption = strCol.ToLower
    Next
    For Each strRiga As String In lstRighe
      Dim dtrOut As DataRow = dttSiub.NewRow
      dtrOut!xx_nome = strRiga
      For Each strCol As String In lstColonne
        Dim strKey As String = strRiga & "|" & strCol
        If Not dicParti.ContainsKey(strKey) Then
          dtrOut(strCol.ToLower) = ""
        ElseIf dicMono.ContainsKey(strKey) Then
          dtrOut(strCol.ToLower) = "MONO " & dicMono(strKey)
        ElseIf dicParti(strKey)(1) = 0 Then
          dtrOut(strCol.ToLower) = "N.C."
        Else
          dtrOut(strCol.ToLower) = Math.Round(dicParti(strKey)(0) * 100D / dicParti(strKey)(1), 0).ToString
        End If
      Next
      dttSiub.Rows.Add(dtrOut)
    Next
    Return True
  End Function

  ''' <summary>
  ''' The articles in stock (movubic: mu_codart, giacenza) in the part strRiga under location
  ''' strUbicaz of warehouse nMaga (as the box holds it while typed: dashes for what is not given yet);
  ''' only article strCodart when given.
  ''' </summary>
  Public Overridable Function UbicSupGiacenza(ByVal strDitta As String, ByVal strRiga As String, ByVal strUbicaz As String, ByVal nMaga As Integer,
                                              ByVal strCodart As String, ByRef dttGiac As DataTable) As Boolean
    strUbicaz = strUbicaz.PadRight(12, "-"c)
    Dim nLiv As Integer = Livello(strUbicaz)
    If nLiv < 0 OrElse nLiv >= 5 Then Return False
    dttGiac = ocldBase.OpenRecordsetPar("SELECT mu_codart, SUM(mu_quant) AS giacenza FROM movubic WHERE codditt = @p0 AND mu_magaz = @p1 AND mu_ubicaz LIKE @p2" &
                                        " AND (@p3 = '' OR mu_codart = @p3) GROUP BY mu_codart HAVING SUM(mu_quant) <> 0 ORDER BY mu_codart",
                                        CLE__APP.DBTIPO.DBAZI, strDitta, nMaga, Prefisso(strUbicaz, nLiv) & NTSCStr(strRiga) & "%", strCodart.Trim)
    Return True
  End Function

  ''' <summary>The location one level up (its last segment given turned to dashes); False on the top level.</summary>
  Public Overridable Function UbicPrec(ByRef strUbicaz As String) As Boolean
    strUbicaz = strUbicaz.PadRight(12, "-"c).Substring(0, 12)
    Dim nLiv As Integer = Livello(strUbicaz)
    If nLiv <= 0 Then Return False
    strUbicaz = Prefisso(strUbicaz, nLiv - 1).PadRight(12, "-"c)
    Return True
  End Function

  ''' <summary>The company the entity works on.</summary>
  Private Function DittaEntity() As String
    Return If(Me.strDittaCorrente = "", oApp.Ditta, Me.strDittaCorrente)
  End Function
End Class
