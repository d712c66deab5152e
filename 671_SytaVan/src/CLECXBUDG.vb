Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the budgets of the management control (241 FRMCXBUDG and its dialogs), on CLDCXBUDG.
''' A budget is a schema (caschebut: group, type, entity tipology, aggregation, group year, revision)
''' filled, for one entity of the schema's type (a centre, a line, an article and phase ...) and one
''' fiscal year of the company, with a value and a quantity per schema row and month (cabudget).
''' The revision's status in carevis "B" (locked) or "C" (frozen) leaves the budget read-only
''' (bNoModifica). Totals: a "S" row sums the other rows of its section, a "T" row those before it
''' (both signed by Dare/Avere: D adds, A subtracts, and given on the total's own side). A formula
''' ("F") names other rows of the schema as R followed by their row number, e.g. "R10 - R20 * 0.5".
''' </summary>
Public Class CLECXBUDG
  Inherits CLE__BASN

  Public oCldBudg As CLDCXBUDG
  ''' <summary>The budget open: read-only (its revision locked or frozen).</summary>
  Public bNoModifica As Boolean = False
  ''' <summary>The budget to copy from, as the schema picker gave it (FRMCXBUDG.tlbNuovoDaPrec).</summary>
  Public dtrSchema As DataRow

  ''' <summary>The key of the budget open (the values of CLDCXBUDG.CampiChiave), its schema rows and the months of the schema row shown.</summary>
  Public oChiave() As Object
  Public dsBudg As DataSet
  Public dsMesi As DataSet

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCXBUDG"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldBudg = CType(ocldBase, CLDCXBUDG)
    Return True
  End Function

  Private Function Ditta() As String
    If strDittaCorrente <> "" Then Return strDittaCorrente
    Return oApp.Ditta
  End Function

  Private Sub Errore(ByVal strMsg As String)
    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
  End Sub

  ''' <summary>The key of the budget of schema dtrRow (its pbt_ columns) for the entity lNum/strString, as the schema's type names it.</summary>
  Public Overridable Function Chiave(ByVal dtrRow As DataRow, ByVal lNum As Integer, ByVal strString As String) As Object()
    Dim strTipork As String = NTSCStr(dtrRow!pbt_tipork)
    Dim nCodcena As Integer = 0, strCodcfam As String = "", nCommeca As Integer = 0, nCoddivi As Integer = 0, nCodstab As Integer = 0
    Dim strCodart As String = "", nFase As Integer = 0, nCodcli As Integer = 0, strCoddicv As String = ""
    Select Case strTipork
      Case "E" : nCodcena = lNum
      Case "L" : strCodcfam = strString
      Case "C" : nCommeca = lNum
      Case "D" : nCoddivi = lNum
      Case "S" : nCodstab = lNum
      Case "A" : strCodart = strString : nFase = lNum
      Case "K" : nCodcli = lNum
      Case "Z" : strCoddicv = strString
    End Select
    Return New Object() {strTipork, NTSCInt(dtrRow!pbt_codgrua), NTSCInt(dtrRow!pbt_escompg), NTSCInt(dtrRow!pbt_rev), NTSCInt(dtrRow!pbt_codtcdc), _
                         NTSCStr(dtrRow!pbt_coddica), nCodcena, strCodcfam, nCommeca, nCoddivi, nCodstab, strCodart, nFase, nCodcli, strCoddicv}
  End Function

  ''' <summary>The key of a budget as the budget list gives it (schema and entity codes in the row).</summary>
  Public Overridable Function ChiaveDaRiga(ByVal dtrRow As DataRow) As Object()
    Dim lNum As Integer = 0, strString As String = ""
    Select Case NTSCStr(dtrRow!pbt_tipork)
      Case "E" : lNum = NTSCInt(dtrRow!bu_codcena)
      Case "L" : strString = NTSCStr(dtrRow!bu_codcfam)
      Case "C" : lNum = NTSCInt(dtrRow!bu_commeca)
      Case "D" : lNum = NTSCInt(dtrRow!bu_coddivi)
      Case "S" : lNum = NTSCInt(dtrRow!bu_codstab)
      Case "A" : strString = NTSCStr(dtrRow!bu_codart) : lNum = NTSCInt(dtrRow!bu_fase)
      Case "K" : lNum = NTSCInt(dtrRow!bu_codcli)
      Case "Z" : strString = NTSCStr(dtrRow!bu_coddicv)
    End Select
    Return Chiave(dtrRow, lNum, strString)
  End Function

  Private Function RevisioneBloccata(ByVal oKey() As Object) As Boolean
    Dim strStato As String = oCldBudg.GetStatoRevisione(NTSCInt(oKey(1)), NTSCInt(oKey(2)), NTSCInt(oKey(3)))
    Return strStato = "B" Or strStato = "C"
  End Function

  ''' <summary>The schemas, or with bBudget the budgets of the company, that fit the filters (table CASCHEBUT of dsOut).</summary>
  Public Overridable Function ListaSchema(ByVal nCodgrua As Integer, ByVal strTipork As String, ByVal nCodtcdc As Integer, ByVal nEscompg As Integer, _
                                          ByVal strCoddica As String, ByVal bRevisione As Boolean, ByVal nRev As Integer, ByVal strDescr As String, _
                                          ByVal strDitta As String, ByVal bBudget As Boolean, ByVal lNum As Integer, ByVal strString As String, _
                                          ByVal bNoCongelate As Boolean, ByRef dsOut As DataSet) As Boolean
    Try
      Return oCldBudg.ListaSchema(nCodgrua, NTSCStr(strTipork), nCodtcdc, nEscompg, NTSCStr(strCoddica), bRevisione, nRev, NTSCStr(strDescr), _
                                  strDitta, bBudget, lNum, NTSCStr(strString), bNoCongelate, dsOut)
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>A new budget of schema dtrRow for the entity lNum/strString and the fiscal year lEsercizio of the company, all values 0.</summary>
  Public Overridable Function NuovoBudget(ByVal dtrRow As DataRow, ByVal lEsercizio As Integer, ByVal lNum As Integer, ByVal strString As String) As Boolean
    Try
      Return CreaBudget(dtrRow, lEsercizio, lNum, strString, Nothing, False)
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' A new budget of schema dtrRow for the entity lNum/strString and the fiscal year lEsercizio, its
  ''' values and quantities taken from the budget dtrSchema (its budget figures with bPreventivo, else
  ''' its actual ones): row by row (same item, else same row number), month by month in the order of the year.
  ''' </summary>
  Public Overridable Function NuovoBudgetDaPrecedente(ByVal dtrRow As DataRow, ByVal lEsercizio As Integer, ByVal lNum As Integer, _
                                                      ByVal strString As String, ByVal bPreventivo As Boolean) As Boolean
    Try
      If dtrSchema Is Nothing Then
        Errore(oApp.Tr(Me, 134100000000000001, "Indicare il budget da cui copiare."))
        Return False
      End If
      Return CreaBudget(dtrRow, lEsercizio, lNum, strString, dtrSchema, bPreventivo)
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  Private Function CreaBudget(ByVal dtrRow As DataRow, ByVal lEsercizio As Integer, ByVal lNum As Integer, ByVal strString As String, _
                              ByVal dtrOrig As DataRow, ByVal bPreventivo As Boolean) As Boolean
    Dim oKey() As Object = Chiave(dtrRow, lNum, strString)
    If RevisioneBloccata(oKey) Then
      Errore(oApp.Tr(Me, 134100000000000002, "Impossibile creare budget su revisioni bloccate\congelate."))
      Return False
    End If
    Dim dttEsco As DataTable = oCldBudg.GetEsercizio(Ditta, lEsercizio)
    If dttEsco.Rows.Count = 0 Then
      Errore(oApp.Tr(Me, 134100000000000003, "Esercizio |" & lEsercizio.ToString & "| inesistente."))
      Return False
    End If
    Dim dttRighe As DataTable = oCldBudg.GetRigheSchema(NTSCStr(oKey(0)), NTSCInt(oKey(1)), NTSCInt(oKey(2)), NTSCInt(oKey(3)), NTSCInt(oKey(4)), NTSCStr(oKey(5)))
    If dttRighe.Rows.Count = 0 Then
      Errore(oApp.Tr(Me, 134100000000000004, "Lo schema budget non ha righe."))
      Return False
    End If
    If oCldBudg.ContaBudget(Ditta, oKey) > 0 Then
      Errore(oApp.Tr(Me, 134100000000000005, "Il budget indicato esiste già."))
      Return False
    End If

    ' The months of the fiscal year (its calendar year when it has no dates).
    Dim lstMesi As New List(Of Date)
    Dim dtInizio As Date = New Date(lEsercizio, 1, 1), dtFine As Date = New Date(lEsercizio, 12, 1)
    If Not IsDBNull(dttEsco.Rows(0)!tb_dtineser) And Not IsDBNull(dttEsco.Rows(0)!tb_dtfieser) Then
      dtInizio = NTSCDate(dttEsco.Rows(0)!tb_dtineser)
      dtFine = NTSCDate(dttEsco.Rows(0)!tb_dtfieser)
    End If
    Dim dtMese As New Date(dtInizio.Year, dtInizio.Month, 1)
    While dtMese <= dtFine
      lstMesi.Add(dtMese)
      dtMese = dtMese.AddMonths(1)
    End While

    ' The figures to copy: by item (else row number) and the month's place in its year.
    Dim dicOrig As New Dictionary(Of String, Decimal())
    If dtrOrig IsNot Nothing Then
      Dim oKeyOrig() As Object = ChiaveDaRiga(dtrOrig)
      Dim dttRigheOrig As DataTable = oCldBudg.GetRigheSchema(NTSCStr(oKeyOrig(0)), NTSCInt(oKeyOrig(1)), NTSCInt(oKeyOrig(2)), NTSCInt(oKeyOrig(3)), NTSCInt(oKeyOrig(4)), NTSCStr(oKeyOrig(5)))
      Dim dicVoce As New Dictionary(Of Integer, String)
      For Each dtrR As DataRow In dttRigheOrig.Rows
        dicVoce(NTSCInt(dtrR!pb_riga)) = VoceRiga(dtrR)
      Next
      Dim dttOrig As DataTable = oCldBudg.GetBudget(Ditta, oKeyOrig)
      If dttOrig.Rows.Count = 0 Then
        Errore(oApp.Tr(Me, 134100000000000006, "Il budget da cui copiare non ha righe."))
        Return False
      End If
      Dim lstPeriodi As New List(Of Integer)
      For Each dtrB As DataRow In dttOrig.Rows
        Dim nPeriodo As Integer = NTSCInt(dtrB!bu_anno) * 100 + NTSCInt(dtrB!bu_mese)
        If Not lstPeriodi.Contains(nPeriodo) Then lstPeriodi.Add(nPeriodo)
      Next
      lstPeriodi.Sort()
      For Each dtrB As DataRow In dttOrig.Rows
        Dim strVoce As String = ""
        If Not dicVoce.TryGetValue(NTSCInt(dtrB!bu_riga), strVoce) Then Continue For
        Dim nIndice As Integer = lstPeriodi.IndexOf(NTSCInt(dtrB!bu_anno) * 100 + NTSCInt(dtrB!bu_mese))
        If bPreventivo Then
          dicOrig(strVoce & "|" & nIndice.ToString) = New Decimal() {NTSCDec(dtrB!bu_val), NTSCDec(dtrB!bu_qta)}
        Else
          dicOrig(strVoce & "|" & nIndice.ToString) = New Decimal() {NTSCDec(dtrB!bu_valcon), NTSCDec(dtrB!bu_qtacon)}
        End If
      Next
    End If

    For Each dtrR As DataRow In dttRighe.Rows
      For i As Integer = 0 To lstMesi.Count - 1
        Dim dValori() As Decimal = {0D, 0D}
        If dicOrig.ContainsKey(VoceRiga(dtrR) & "|" & i.ToString) Then dValori = dicOrig(VoceRiga(dtrR) & "|" & i.ToString)
        oCldBudg.InserisciMese(Ditta, oKey, NTSCInt(dtrR!pb_riga), lEsercizio, lstMesi(i).Year, lstMesi(i).Month, NTSCStr(dtrR!pb_tipovoc), _
                               NTSCStr(dtrR!pb_coddriv), dValori(0), dValori(1))
      Next
    Next
    Return True
  End Function

  Private Function VoceRiga(ByVal dtrR As DataRow) As String
    If NTSCStr(dtrR!pb_codvoca).Trim <> "" Then Return "V" & NTSCStr(dtrR!pb_codvoca).Trim
    Return "R" & NTSCInt(dtrR!pb_riga).ToString
  End Function

  ''' <summary>Opens the budget of schema dtrRow for the entity lNum/strString: its schema rows in table CASCHEBUD of dsOut.</summary>
  Public Overridable Function ApriBudget(ByVal dtrRow As DataRow, ByVal lNum As Integer, ByVal strString As String, ByRef dsOut As DataSet) As Boolean
    Try
      Dim oKey() As Object = Chiave(dtrRow, lNum, strString)
      If oCldBudg.ContaBudget(Ditta, oKey) = 0 Then
        Errore(oApp.Tr(Me, 134100000000000007, "Budget inesistente."))
        Return False
      End If
      oChiave = oKey
      bNoModifica = RevisioneBloccata(oKey)
      dsBudg = New DataSet
      dsBudg.Tables.Add(oCldBudg.GetRigheSchema(NTSCStr(oKey(0)), NTSCInt(oKey(1)), NTSCInt(oKey(2)), NTSCInt(oKey(3)), NTSCInt(oKey(4)), NTSCStr(oKey(5))))
      dsMesi = Nothing
      dsOut = dsBudg
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>The months of schema row nRiga of the budget open (table CABUDGET of dsOut, xx_mese the month's name and year).</summary>
  Public Overridable Function ApriMesi(ByVal nRiga As Integer, ByVal lNum As Integer, ByVal strString As String, ByRef dsOut As DataSet) As Boolean
    Try
      If oChiave Is Nothing Then Return False
      Dim dtt As DataTable = oCldBudg.GetBudget(Ditta, oChiave, nRiga)
      dtt.Columns.Add("xx_mese", GetType(String))
      Dim oCult As New Globalization.CultureInfo("it-IT")
      For Each dtr As DataRow In dtt.Rows
        dtr!xx_mese = oCult.DateTimeFormat.GetMonthName(NTSCInt(dtr!bu_mese)) & " " & NTSCInt(dtr!bu_anno).ToString
      Next
      dtt.AcceptChanges()
      dsMesi = New DataSet
      dsMesi.Tables.Add(dtt)
      dsOut = dsMesi
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>Writes the months changed of the schema row shown.</summary>
  Public Overridable Function SalvaMesi() As Boolean
    Try
      If dsMesi Is Nothing OrElse Not dsMesi.Tables.Contains("CABUDGET") Then Return True
      Dim dttMod As DataTable = dsMesi.Tables("CABUDGET").GetChanges(DataRowState.Modified)
      If dttMod Is Nothing Then Return True
      If bNoModifica Then
        Errore(oApp.Tr(Me, 134100000000000008, "Impossibile salvare i budget di revisioni bloccata\congelata."))
        Return False
      End If
      For Each dtr As DataRow In dttMod.Rows
        oCldBudg.AggiornaMese(dtr)
      Next
      dsMesi.Tables("CABUDGET").AcceptChanges()
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>The note of schema row nRiga of the budget open.</summary>
  Public Overridable Function SalvaNoteMesi(ByVal nRiga As Integer, ByVal strNote As String) As Boolean
    Try
      If oChiave Is Nothing Then Return True
      oCldBudg.AggiornaNote(Ditta, oChiave, nRiga, strNote)
      If dsMesi IsNot Nothing AndAlso dsMesi.Tables.Contains("CABUDGET") Then
        For Each dtr As DataRow In dsMesi.Tables("CABUDGET").Rows
          If NTSCInt(dtr!bu_riga) = nRiga Then dtr!bu_note = strNote : dtr.AcceptChanges()
        Next
      End If
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  Private Function Segno(ByVal dtrR As DataRow) As Decimal
    If NTSCStr(dtrR!pb_darave) = "A" Then Return -1D
    Return 1D
  End Function

  ''' <summary>The rows of the budget open by schema row and period (year * 100 + month): {value, quantity}.</summary>
  Private Function LeggiValori(ByRef lstPeriodi As List(Of Integer)) As Dictionary(Of String, Decimal())
    Dim dic As New Dictionary(Of String, Decimal())
    lstPeriodi = New List(Of Integer)
    For Each dtrB As DataRow In oCldBudg.GetBudget(Ditta, oChiave).Rows
      Dim nPeriodo As Integer = NTSCInt(dtrB!bu_anno) * 100 + NTSCInt(dtrB!bu_mese)
      If Not lstPeriodi.Contains(nPeriodo) Then lstPeriodi.Add(nPeriodo)
      dic(NTSCInt(dtrB!bu_riga).ToString & "|" & nPeriodo.ToString) = New Decimal() {NTSCDec(dtrB!bu_val), NTSCDec(dtrB!bu_qta)}
    Next
    Return dic
  End Function

  ''' <summary>Computes the totals of the budget open: section ("S") and progressive ("T") rows, month by month.</summary>
  Public Overridable Function RicalcolaTotali() As Boolean
    Try
      If oChiave Is Nothing Then Return True
      If bNoModifica Then
        Errore(oApp.Tr(Me, 134100000000000009, "Impossibile ricalcolare i totali nei budget di revisioni bloccata\congelata."))
        Return False
      End If
      Dim lstPeriodi As List(Of Integer) = Nothing
      Dim dic As Dictionary(Of String, Decimal()) = LeggiValori(lstPeriodi)
      Dim dttRighe As DataTable = dsBudg.Tables("CASCHEBUD")
      For Each nPeriodo As Integer In lstPeriodi
        Dim dicSezione As New Dictionary(Of String, Decimal())
        For Each dtrR As DataRow In dttRighe.Rows
          Dim strTipo As String = NTSCStr(dtrR!pb_tipovoc)
          If strTipo = "S" Or strTipo = "T" Then Continue For
          Dim dV() As Decimal = Nothing
          If Not dic.TryGetValue(NTSCInt(dtrR!pb_riga).ToString & "|" & nPeriodo.ToString, dV) Then Continue For
          Dim strSez As String = NTSCStr(dtrR!pb_codscbg)
          If Not dicSezione.ContainsKey(strSez) Then dicSezione(strSez) = New Decimal() {0D, 0D}
          dicSezione(strSez)(0) += dV(0) * Segno(dtrR)
          dicSezione(strSez)(1) += dV(1) * Segno(dtrR)
        Next
        Dim dProgVal As Decimal = 0D, dProgQta As Decimal = 0D
        For Each dtrR As DataRow In dttRighe.Rows
          Dim strTipo As String = NTSCStr(dtrR!pb_tipovoc)
          Dim strChiave As String = NTSCInt(dtrR!pb_riga).ToString & "|" & nPeriodo.ToString
          If Not dic.ContainsKey(strChiave) Then Continue For
          Select Case strTipo
            Case "S"
              Dim dSez() As Decimal = {0D, 0D}
              If dicSezione.ContainsKey(NTSCStr(dtrR!pb_codscbg)) Then dSez = dicSezione(NTSCStr(dtrR!pb_codscbg))
              oCldBudg.AggiornaCalcolo(Ditta, oChiave, NTSCInt(dtrR!pb_riga), nPeriodo \ 100, nPeriodo Mod 100, dSez(0) * Segno(dtrR), dSez(1) * Segno(dtrR), "")
            Case "T"
              oCldBudg.AggiornaCalcolo(Ditta, oChiave, NTSCInt(dtrR!pb_riga), nPeriodo \ 100, nPeriodo Mod 100, dProgVal * Segno(dtrR), dProgQta * Segno(dtrR), "")
            Case Else
              dProgVal += dic(strChiave)(0) * Segno(dtrR)
              dProgQta += dic(strChiave)(1) * Segno(dtrR)
          End Select
        Next
      Next
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>Computes the value of the formula rows ("F") of the budget open, month by month, in schema order (a formula may use one before it).</summary>
  Public Overridable Function CalcolaFormule() As Boolean
    Try
      If oChiave Is Nothing Then Return True
      If bNoModifica Then
        Errore(oApp.Tr(Me, 134100000000000010, "Impossibile ricalcolare le formule nei budget di revisioni bloccata\congelata."))
        Return False
      End If
      Dim lstPeriodi As List(Of Integer) = Nothing
      Dim dic As Dictionary(Of String, Decimal()) = LeggiValori(lstPeriodi)
      Dim dttCalc As New DataTable
      For Each dtrR As DataRow In dsBudg.Tables("CASCHEBUD").Rows
        If NTSCStr(dtrR!pb_tipovoc) <> "F" OrElse NTSCStr(dtrR!pb_formula).Trim = "" Then Continue For
        For Each nPeriodo As Integer In lstPeriodi
          Dim strChiave As String = NTSCInt(dtrR!pb_riga).ToString & "|" & nPeriodo.ToString
          If Not dic.ContainsKey(strChiave) Then Continue For
          Dim nP As Integer = nPeriodo
          Dim strEspr As String = Text.RegularExpressions.Regex.Replace(NTSCStr(dtrR!pb_formula), "[Rr](\d+)", _
            Function(m As Text.RegularExpressions.Match)
              Dim dV() As Decimal = Nothing
              If dic.TryGetValue(m.Groups(1).Value & "|" & nP.ToString, dV) Then Return "(" & dV(0).ToString(Globalization.CultureInfo.InvariantCulture) & ")"
              Return "0"
            End Function)
          Dim dRis As Decimal = 0D
          Try
            dRis = Math.Round(Convert.ToDecimal(dttCalc.Compute(strEspr, "")), 6)
          Catch exDiv As DivideByZeroException
            dRis = 0D
          Catch exOver As OverflowException
            dRis = 0D
          End Try
          dic(strChiave)(0) = dRis
          oCldBudg.AggiornaCalcolo(Ditta, oChiave, NTSCInt(dtrR!pb_riga), nPeriodo \ 100, nPeriodo Mod 100, dRis, dic(strChiave)(1), "bu_dtoracalfp")
        Next
      Next
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>Deletes the budget open.</summary>
  Public Overridable Function CancellaTutto() As Boolean
    Try
      If oChiave Is Nothing Then Return True
      If bNoModifica Then
        Errore(oApp.Tr(Me, 134100000000000011, "Impossibile cancellare i budget di revisioni bloccata\congelata."))
        Return False
      End If
      oCldBudg.CancellaBudget(Ditta, oChiave)
      oChiave = Nothing
      dsMesi = Nothing
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>Takes back the changes of the month at nPosizione of the months shown (with the filter strFiltro).</summary>
  Public Overridable Function Ripristina(ByVal nPosizione As Integer, ByVal strFiltro As String) As Boolean
    Try
      If dsMesi Is Nothing OrElse Not dsMesi.Tables.Contains("CABUDGET") Then Return True
      Dim dv As New DataView(dsMesi.Tables("CABUDGET"))
      If NTSCStr(strFiltro) <> "" Then dv.RowFilter = strFiltro
      If nPosizione >= 0 And nPosizione < dv.Count Then dv(nPosizione).Row.RejectChanges()
      Return True
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function

  ''' <summary>The accounts (ANAGCA2) and allocation drivers (TABDRIV) linked to the schema row dtrRow.</summary>
  Public Overridable Function ApriCollegati(ByVal dtrRow As DataRow, ByRef dsOut As DataSet) As Boolean
    Try
      Return oCldBudg.ApriCollegati(Ditta, NTSCStr(dtrRow!pb_tipork), NTSCInt(dtrRow!pb_codgrua), NTSCInt(dtrRow!pb_escompg), NTSCInt(dtrRow!pb_rev), _
                                    NTSCInt(dtrRow!pb_codtcdc), NTSCStr(dtrRow!pb_coddica), NTSCInt(dtrRow!pb_riga), dsOut)
    Catch ex As Exception
      Errore(GestError(ex, Me, "", oApp.InfoError, "", False))
      Return False
    End Try
  End Function
End Class
