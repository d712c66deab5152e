Option Strict Off
Option Explicit On

''' <summary>
''' The interactive deferred invoice (BEVEFDIN), on CLDVEFDIN: it opens an invoice with the
''' delivery notes it invoices (TESTMAG, TESTMAGC, ELENCODDT), takes delivery notes off it and adds
''' them again, keeping the invoice's totals in step with its notes, and saves it (the notes are
''' linked to it again on save). The sales documents use it when a delivery note already invoiced
''' is changed (bVeboll).
''' </summary>
Public Class CLEVEFDIN
  Inherits CLE__BASN

  Public oCldFdin As CLDVEFDIN
  ''' <summary>Set when the caller is the sales documents program rather than the invoice's own screen.</summary>
  Public bVeboll As Boolean = False
  ''' <summary>The company's sales (tabpeve) and purchase (tabpeac) settings, read by LeggePevePeac.</summary>
  Public dttPeve As New DataTable
  Public dttPeac As New DataTable
  ''' <summary>The invoice open (ApriDoc).</summary>
  Public dsFdin As DataSet

  ''' <summary>The totals of a delivery note that the invoice carries as the sum of its notes.</summary>
  Private ReadOnly arTotali() As String = {"tm_totdoc", "tm_totomag", "tm_speimb", "tm_speacc", "tm_speinc", "tm_bolli", "tm_abbuono",
                                           "tm_pagato", "tm_totcoll", "tm_peso", "tm_pesonetto", "tm_impprov", "tm_totprov"}

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEFDIN"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldFdin = CType(ocldBase, CLDVEFDIN)
    Return True
  End Function

  ''' <summary>Init as the callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
  End Sub

  ''' <summary>Reads the company's sales and purchase settings (tabpeve, tabpeac).</summary>
  Public Overridable Function LeggePevePeac() As Boolean
    Try
      Dim strDitta As String = If(strDittaCorrente <> "", strDittaCorrente, oApp.Ditta)
      Dim ds As New DataSet
      oCldFdin.LeggiTabellaSemplice(strDitta, "tabpeve", ds)
      oCldFdin.LeggiTabellaSemplice(strDitta, "tabpeac", ds)
      dttPeve = ds.Tables("TABPEVE")
      dttPeac = ds.Tables("TABPEAC")
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Opens invoice strTipoDoc/nAnno/strSerie/lNumdoc of strDitta (bNew: an empty one to fill) into
  ''' ds. False, with a message, when the invoice asked for doesn't exist.
  ''' </summary>
  Public Overridable Function ApriDoc(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer,
                                      ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      Dim dsDoc As DataSet = Nothing
      oCldFdin.ApriDocumento(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, dsDoc)
      If Not bNew AndAlso dsDoc.Tables("TESTMAG").Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134012000000000001, "Fattura differita |" & strTipoDoc & "| |" & nAnno & "/" & strSerie & "/" & lNumdoc & "| inesistente.")))
        Return False
      End If
      dsFdin = dsDoc
      dsShared = dsDoc
      ds = dsDoc
      If dsDoc.Tables("TESTMAG").Rows.Count > 0 Then MemorizzaProprio()
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' What the invoice's totals carry beyond its notes (its own charges), per total, as it was opened:
  ''' the header's total less the sum of its notes'.
  ''' </summary>
  Private dicProprio As New Dictionary(Of String, Decimal)

  Private Sub MemorizzaProprio()
    dicProprio.Clear()
    Dim dtrT As DataRow = dsFdin.Tables("TESTMAG").Rows(0)
    For Each strCampo As String In arTotali
      If Not dtrT.Table.Columns.Contains(strCampo) OrElse Not dsFdin.Tables("ELENCODDT").Columns.Contains(strCampo) Then Continue For
      Dim dSomma As Decimal = 0
      For Each dtr As DataRow In dsFdin.Tables("ELENCODDT").Rows
        dSomma += NTSCDec(dtr(strCampo))
      Next
      dicProprio(strCampo) = NTSCDec(dtrT(strCampo)) - dSomma
    Next
  End Sub

  ''' <summary>Sets the invoice's totals to its own charges plus the sum of the notes it now has.</summary>
  Private Sub RicalcolaTotali()
    Dim dtrT As DataRow = dsFdin.Tables("TESTMAG").Rows(0)
    For Each strCampo As String In dicProprio.Keys
      Dim dSomma As Decimal = dicProprio(strCampo)
      For Each dtr As DataRow In dsFdin.Tables("ELENCODDT").Rows
        dSomma += NTSCDec(dtr(strCampo))
      Next
      dtrT(strCampo) = dSomma
    Next
  End Sub

  ''' <summary>
  ''' Takes delivery note dtrDDT (a row of ELENCODDT) off the open invoice; bAggiornaTotali also
  ''' takes its totals off the invoice's (else they stay until notes are added again).
  ''' </summary>
  Public Overridable Function DDTScollega(ByVal dtrDDT As DataRow, ByVal bAggiornaTotali As Boolean) As Boolean
    Try
      If dsFdin Is Nothing OrElse dtrDDT Is Nothing Then Return False
      dsFdin.Tables("ELENCODDT").Rows.Remove(dtrDDT)
      If bAggiornaTotali Then RicalcolaTotali()
      bHasChanges = True
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Adds the delivery notes of dttDDT (headers with tm_ columns) to the open invoice, each once
  ''' (a note already on it takes the new values), and sets the invoice's totals to its own charges
  ''' plus its notes': a note added again unchanged leaves them as they were.
  ''' </summary>
  Public Overridable Function DDTAggiungi(ByVal dttDDT As DataTable) As Boolean
    Try
      If dsFdin Is Nothing Then Return False
      Dim dttEl As DataTable = dsFdin.Tables("ELENCODDT")
      For Each dtrIn As DataRow In dttDDT.Rows
        If dtrIn.RowState = DataRowState.Deleted Then Continue For
        Dim dtrOld() As DataRow = dttEl.Select("tm_tipork = " & CStrSQL(dtrIn("tm_tipork")) & " AND tm_anno = " & NTSCInt(dtrIn("tm_anno")) &
                                               " AND tm_serie = " & CStrSQL(dtrIn("tm_serie")) & " AND tm_numdoc = " & NTSCInt(dtrIn("tm_numdoc")))
        For Each dtr As DataRow In dtrOld
          dttEl.Rows.Remove(dtr)
        Next
        Dim dtrNew As DataRow = dttEl.NewRow
        For Each dc As DataColumn In dttEl.Columns
          If dttDDT.Columns.Contains(dc.ColumnName) AndAlso Not IsDBNull(dtrIn(dc.ColumnName)) Then dtrNew(dc.ColumnName) = dtrIn(dc.ColumnName)
        Next
        dttEl.Rows.Add(dtrNew)
      Next
      RicalcolaTotali()
      bHasChanges = True
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Saves the open invoice with state strState ("N" new, "U" changed, "D" deleted): its header,
  ''' its counterparts and the links of its delivery notes. False, with the reason as a message,
  ''' when nothing is open or the save is refused.
  ''' </summary>
  Public Overridable Function SalvaDocumento(ByVal strState As String) As Boolean
    Dim strError As String = ""
    Try
      If dsFdin Is Nothing OrElse dsFdin.Tables("TESTMAG").Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134012000000000002, "Nessuna fattura differita aperta: salvataggio non eseguito.")))
        Return False
      End If
      If Not oCldFdin.Salvadocumento(dsFdin, strState, strState <> "N", False, False, False, strError) Then
        If strError <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strError))
        Return False
      End If
      If strError <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strError))
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function
End Class
