Option Strict Off
Option Explicit On

''' <summary>
''' The rows of the document (CORPO, dttEC): adding one, its value (quantity x price with the row
''' discounts), saving or deleting it through the row hooks the heirs override, and the quantity
''' rounding by unit of measure.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>
  ''' Adds an empty row (the key of the head) with article strCodart of phase nFase: its number nRiga (0: the next one),
  ''' its warehouse nMagaz (0: the head's). The fifth argument, 0 or left out in every call, changes nothing.
  ''' </summary>
  Public Overridable Function AggiungiRigaCorpo(ByVal bSilent As Boolean, ByVal strCodart As String, Optional ByVal nFase As Integer = 0,
                                                Optional ByVal nRiga As Integer = 0, Optional ByVal p5 As Object = Nothing, Optional ByVal nMagaz As Integer = 0) As Boolean
    Try
      Dim dtr As DataRow = dttEC.NewRow
      Dim nUltima As Integer = 0
      For Each r As DataRow In dttEC.Rows
        If r.RowState <> DataRowState.Deleted AndAlso NTSCInt(r!ec_riga) > nUltima Then nUltima = NTSCInt(r!ec_riga)
      Next
      If nRiga = 0 Then nRiga = nUltima + 1
      nInSetFields += 1
      Try
        dtr!codditt = strDittaCorrente
        dtr!ec_tipork = dttET.Rows(0)!et_tipork
        dtr!ec_anno = dttET.Rows(0)!et_anno
        dtr!ec_serie = dttET.Rows(0)!et_serie
        dtr!ec_numdoc = dttET.Rows(0)!et_numdoc
        dtr!ec_riga = nRiga
        dttEC.Rows.Add(dtr)
      Finally
        nInSetFields -= 1
      End Try
      SettaDatiTestaRiga(dtr, nMagaz)
      If strCodart <> "" Then dtr!ec_codart = strCodart
      If nFase <> 0 AndAlso dttEC.Columns.Contains("ec_fase") Then dtr!ec_fase = nFase
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' A new row takes the head's warehouses and causal (their hooks fill the causal's columns of the row): warehouse nMagaz
  ''' (0: the head's); only what the row has not got yet. An order's head has no causal.
  ''' </summary>
  Protected Sub SettaDatiTestaRiga(ByVal dtr As DataRow, ByVal nMagaz As Integer)
    If dttET.Columns.Contains("et_causale") AndAlso NTSCInt(dttET.Rows(0)!et_causale) <> 0 AndAlso NTSCInt(dtr!ec_causale) = 0 Then dtr!ec_causale = dttET.Rows(0)!et_causale
    If nMagaz = 0 Then nMagaz = NTSCInt(dttET.Rows(0)!et_magaz)
    If nMagaz <> 0 AndAlso NTSCInt(dtr!ec_magaz) = 0 Then dtr!ec_magaz = nMagaz
    If dttET.Columns.Contains("et_magaz2") AndAlso NTSCInt(dttET.Rows(0)!et_magaz2) <> 0 AndAlso NTSCInt(dtr!ec_magaz2) = 0 Then dtr!ec_magaz2 = dttET.Rows(0)!et_magaz2
  End Sub

  ''' <summary>
  ''' A row added to the rows another way than AggiungiRigaCorpo (the grid's new row, a screen's Rows.Add) takes the head's
  ''' causal and warehouses too; with the sizes-and-colours module every row added has its row of quantities by size
  ''' (CORPOTC, same key), which the screens fill.
  ''' </summary>
  Protected Overridable Sub RigaAggiunta_CORPO(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
    If e.Action <> DataRowAction.Add Then Exit Sub
    If nInSetFields = 0 AndAlso dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then SettaDatiTestaRiga(e.Row, 0)
    If Not bModTCO OrElse dttECTC Is Nothing OrElse NTSCInt(e.Row!ec_riga) = 0 OrElse dttECTC.Select("ec_riga = " & NTSCInt(e.Row!ec_riga)).Length > 0 Then Exit Sub
    Dim dtrTc As DataRow = dttECTC.NewRow
    For Each strCol As String In New String() {"codditt", "ec_tipork", "ec_anno", "ec_serie", "ec_numdoc", "ec_riga"}
      If dttECTC.Columns.Contains(strCol) Then dtrTc(strCol) = e.Row(strCol)
    Next
    dttECTC.Rows.Add(dtrTc)
  End Sub

  ''' <summary>
  ''' A row added to CORPO with no number (Rows.Add raises no TableNewRow) takes the company, the key of the head and the
  ''' next row number when its company is set (the callers set codditt first on a new row), as NuovaRiga_CORPO gives a new
  ''' row, and then its CORPOTC row.
  ''' </summary>
  Public Overridable Function AfterColUpdate_CORPO_codditt(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    If NTSCInt(e.Row!ec_riga) <> 0 Then Return True
    NuovaRiga_CORPO(sender, New DataTableNewRowEventArgs(e.Row))
    nInSetFields += 1
    Try
      RigaAggiunta_CORPO(sender, New DataRowChangeEventArgs(e.Row, DataRowAction.Add))
    Finally
      nInSetFields -= 1
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Saves row nRow (its index in dttEC, or the row itself): with bDelete the row is checked
  ''' (CorpoTestPreCancella), deleted and CorpoAfterDelete runs, or, when the caller hands the row deleted
  ''' (dtrRiga: the grid has taken it out, or the caller deletes it after, as 132's RecordSalva), only
  ''' CorpoAfterDelete runs on it; otherwise it is checked
  ''' (CorpoBeforeUpdate), its value computed (SettaValoriRiga) and CorpoAfterInsert /
  ''' CorpoAfterUpdate run. The totals follow.
  ''' </summary>
  Public Overridable Function RecordSalva(ByVal nRow As Object, Optional ByVal bDelete As Boolean = False, Optional ByVal dtrRiga As Object = Nothing) As Boolean
    Dim dtr As DataRow
    Dim n As Integer
    Try
      If bDelete AndAlso TypeOf dtrRiga Is DataRow Then
        If Not CorpoAfterDelete(DirectCast(dtrRiga, DataRow)) Then Return False
        ' The row the grid deleted leaves the table, as 132's RecordSalva accepts it: the save writes the rows it finds.
        For Each dtrTolta As DataRow In dttEC.Select("", "", DataViewRowState.Deleted)
          dtrTolta.AcceptChanges()
        Next
        bHasChanges = True
        If Not bNoCalcolaTotali Then CalcolaTotali()
        Return True
      End If
      If TypeOf nRow Is DataRow Then
        dtr = DirectCast(nRow, DataRow)
        n = dttEC.Rows.IndexOf(dtr)
      Else
        n = NTSCInt(nRow)
        If n < 0 OrElse n >= dttEC.Rows.Count Then Return True
        dtr = dttEC.Rows(n)
      End If
      If dtr.RowState = DataRowState.Deleted OrElse dtr.RowState = DataRowState.Detached Then Return True

      If bDelete Then
        If Not CorpoTestPreCancella(n) Then Return False
        Dim dtrCopia As DataRow = dttEC.NewRow
        dtrCopia.ItemArray = dtr.ItemArray
        dtr.Delete()
        If Not CorpoAfterDelete(dtrCopia) Then Return False
      Else
        Dim bNuova As Boolean = (dtr.RowState = DataRowState.Added)
        If dtr.RowState = DataRowState.Unchanged Then Return True
        If Not CorpoBeforeUpdate(n) Then Return False
        SettaValoriRiga(dtr)
        If bNuova Then
          If Not CorpoAfterInsert(n) Then Return False
        Else
          If Not CorpoAfterUpdate(n) Then Return False
        End If
      End If
      bHasChanges = True
      If Not bNoCalcolaTotali Then CalcolaTotali()
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>Checks row nRow before it is saved: an article or a description, a unit factor not zero, its price not below cost (CorpoCheckRiga).</summary>
  Public Overridable Function CorpoBeforeUpdate(ByVal nRow As Integer) As Boolean
    Dim dtr As DataRow = dttEC.Rows(nRow)
    If NTSCStr(dtr!ec_codart).Trim = "" Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000001, "Riga |" & NTSCInt(dtr!ec_riga) & "|: indicare il codice articolo.")))
      Return False
    End If
    If dttEC.Columns.Contains("ec_perqta") AndAlso NTSCDec(dtr!ec_perqta) = 0 Then dtr!ec_perqta = 1
    ' Its price against its cost (as 132's rows): rows of a new document and new rows, the changed ones of a saved document
    ' when the type says so (TestSottoCostoModificaRigheEsist).
    If (bNew OrElse dtr.RowState = DataRowState.Added OrElse bTestSottoCostoModificaRigheEsist) AndAlso Not CorpoCheckRiga(3, dtr) Then Return False
    Return True
  End Function

  ''' <summary>
  ''' The value of a row: quantity x price / price unit (ec_perqta), less the discounts ec_scont1..6
  ''' in cascade and the value discount ec_scontv, rounded to the currency decimals (ec_valore).
  ''' </summary>
  Public Overridable Sub SettaValoriRiga(ByVal dtrEC As DataRow)
    nInSetFields += 1
    Try
      dtrEC!ec_valore = CalcolaValoreRiga(dtrEC, NTSCDec(dtrEC!ec_prezzo), NTSCDec(dtrEC!ec_quant), "")
    Finally
      nInSetFields -= 1
    End Try
  End Sub

  ''' <summary>The value of row dtrEC at price dPrezzo and quantity dQuant (strTipo "I": the VAT-inclusive price).</summary>
  Public Overridable Function CalcolaValoreRiga(ByVal dtrEC As DataRow, ByVal dPrezzo As Decimal, ByVal dQuant As Decimal, ByVal strTipo As String) As Decimal
    Dim dPerqta As Decimal = 1
    If dtrEC.Table.Columns.Contains("ec_perqta") AndAlso NTSCDec(dtrEC!ec_perqta) <> 0 Then dPerqta = NTSCDec(dtrEC!ec_perqta)
    Dim dVal As Decimal = dQuant * dPrezzo / dPerqta
    For i As Integer = 1 To 6
      If dtrEC.Table.Columns.Contains("ec_scont" & i) Then dVal = dVal * (100 - NTSCDec(dtrEC("ec_scont" & i))) / 100
    Next
    If dtrEC.Table.Columns.Contains("ec_scontv") Then dVal -= NTSCDec(dtrEC!ec_scontv)
    Return Math.Round(dVal, 2, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>The decimals of quantities in unit strUnmis: those of the program's quantity format.</summary>
  Public Overridable Function NDecSuQtaDaUnMis(ByVal strDitta As Object, ByVal strUnmis As Object) As Integer
    Dim strFmt As String = NTSCStr(oApp.FormatQta)
    Dim nPos As Integer = strFmt.IndexOf(".")
    If nPos < 0 Then Return 0
    Return strFmt.Length - nPos - 1
  End Function

  ''' <summary>Quantity dQuant rounded to the decimals of unit strUnmis.</summary>
  Public Overridable Function ArrQtaDaUM(ByVal strDitta As Object, ByVal strUnmis As Object, ByVal dQuant As Object) As Decimal
    Return Math.Round(NTSCDec(dQuant), NDecSuQtaDaUnMis(strDitta, strUnmis), MidpointRounding.AwayFromZero)
  End Function

  Private dicArti As New Dictionary(Of String, DataTable)

  ''' <summary>The article row of strCodart (artico), kept for the document; an empty table when unknown.</summary>
  Public Overridable Function GetMemDttArti(ByVal strCodart As Object) As DataTable
    Dim strCod As String = NTSCStr(strCodart)
    Dim dtt As DataTable = Nothing
    ' The article read last is also dttArti: the row hooks call this and then read dttArti.
    If dicArti.TryGetValue(strCod, dtt) Then
      dttArti = dtt
      Return dtt
    End If
    dtt = New DataTable
    If strCod.Trim <> "" Then ocldBase.ValCodiceDb(strCod, strDittaCorrente, "ARTICO", "S", "", dtt, "", "", "")
    If dtt Is Nothing Then dtt = New DataTable
    dicArti(strCod) = dtt
    dttArti = dtt
    Return dtt
  End Function
End Class
