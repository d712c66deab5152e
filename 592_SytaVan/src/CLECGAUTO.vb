Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' The authorisation batches of due dates (097 FRMCGAUTO): on the bank batches' entity (238
''' CLECGDIST, whose settings, bank checks, totals, row edits and bank files it shares), a batch is
''' the due dates of one payment type marked authorised (sc_fldis "S") under a year and number
''' (sc_anndist, sc_numdist; numbered by the counter "DA" of the type) with the date and operator of
''' the authorisation. It posts nothing to the journal. Its data class is CLDCGAUTO (593).
''' </summary>
Public Class CLECGAUTO
  Inherits CLECGDIST

  Public oCldAuto As CLDCGAUTO
  ''' <summary>The currency reason proposed on foreign transfers (option CausaleValutariaPredef).</summary>
  Public strCausaleValutariaPredef As String = ""
  ''' <summary>The batch's bank as Nuovo or Apri gave it (or Salva last wrote it): Salva writes no bank (nBanca 0) on the rows only when this differs.</summary>
  Private nBancaLetta As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, _
                                 bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGAUTO"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldAuto = CType(ocldBase, CLDCGAUTO)
    Return True
  End Function

  Private Sub Collega(ByVal ds As DataSet)
    dsShared = ds
    RemoveHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
    RemoveHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate
    AddHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
    AddHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate
  End Sub

  ''' <summary>
  ''' A new batch of payment type strTippag, year nAnno and number nNumero (the next of the counter
  ''' when 0): the open, not yet authorised due dates that strWhere picks (conditions joined by "§",
  ''' as the selection screen gives them; in the currency of dValuta), all proposed as authorised.
  ''' </summary>
  Public Overridable Overloads Function Nuovo(ByVal strWhere As String, ByVal dValuta As Decimal, ByVal strTippag As String, ByVal nAnno As Integer, _
                                              ByVal nNumero As Integer, ByRef ds As DataSet) As Boolean
    Try
      If strWhere.ToUpper.IndexOf("SC_DARAVE =") = -1 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869366266000, "Non possibile scadenze attive e passive insieme!")))
        Return False
      End If
      strTipoScadenze = If(strWhere.ToUpper.IndexOf("SC_DARAVE = 'A'") > -1, "P", "A")
      nValuta = NTSCInt(dValuta)
      nBanca = 0
      nBancaLetta = 0
      dttTabbanc.Clear()
      If nAnno = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000001, "Indicare l'anno della distinta")))
        Return False
      End If
      strDistTipo = strTippag
      nDistAnno = nAnno
      If nNumero = 0 Then
        lDistNum = GenNewNumDist(strDistTipo, nDistAnno)
      Else
        Dim dsEsiste As DataSet = Nothing
        oCldAuto.GetScadenAuto(strDittaCorrente, strPnint, "sc_tippaga = @p2§sc_anndist = @p3§sc_numdist = @p4§sc_fldis = 'S'", dsEsiste, NTSCInt(strTippag), nAnno, nNumero)
        If dsEsiste.Tables("SCADEN").Rows.Count > 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000002, "Distinta |" & nAnno & "|/|" & nNumero & "| già esistente")))
          Return False
        End If
        lDistNum = nNumero
      End If
      If Not oCldAuto.GetScadenAuto(strDittaCorrente, strPnint, strWhere & "§sc_fldis <> 'S'§sc_flsaldato = 'N'§sc_codvalu = @p2", ds, nValuta) Then Return False
      If ds.Tables("SCADEN").Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237768696816800, "Nessuna scadenza trovata!")))
        Return False
      End If
      For Each dtr As DataRow In ds.Tables("SCADEN").Rows
        dtr("sc_fldis") = "S"
      Next
      Collega(ds)
      bNew = True
      bOpen = True
      bHasChanged = True
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The due dates of the batch strTippag / nAnno / nNumero.</summary>
  Public Overridable Overloads Function Apri(ByVal strTippag As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef ds As DataSet) As Boolean
    Try
      If Not oCldAuto.GetScadenAuto(strDittaCorrente, strPnint, "sc_tippaga = @p2§sc_anndist = @p3§sc_numdist = @p4§sc_fldis = 'S'", ds, NTSCInt(strTippag), nAnno, nNumero) Then Return False
      If ds.Tables("SCADEN").Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000003, "Distinta |" & nAnno & "|/|" & nNumero & "| inesistente")))
        Return False
      End If
      strDistTipo = strTippag
      nDistAnno = nAnno
      lDistNum = nNumero
      nValuta = NTSCInt(ds.Tables("SCADEN").Rows(0)("sc_codvalu"))
      ' The batch's bank is the one its rows share; none when their banks differ.
      nBanca = NTSCInt(ds.Tables("SCADEN").Rows(0)("sc_codbanc"))
      For Each dtr As DataRow In ds.Tables("SCADEN").Rows
        If NTSCInt(dtr("sc_codbanc")) <> nBanca Then nBanca = 0
      Next
      nBancaLetta = nBanca
      ' No bank's row until the head's bank is validated (edBanca_Validated), as a bank typed.
      dttTabbanc.Clear()
      strTipoScadenze = If(NTSCStr(ds.Tables("SCADEN").Rows(0)("sc_darave")) = "A", "P", "A")
      Collega(ds)
      bNew = False
      bOpen = True
      bHasChanged = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The total of the authorised rows, in the company's currency and in currency.</summary>
  Public Overridable Overloads Function CalcolaTotali(ByRef dTotale As Decimal, ByRef dTotaleV As Decimal) As Boolean
    dTotale = 0
    dTotaleV = 0
    If dsShared Is Nothing OrElse Not dsShared.Tables.Contains("SCADEN") Then Return True
    For Each dtr As DataRow In dsShared.Tables("SCADEN").Select("sc_fldis = 'S'")
      dTotale += NTSCDec(dtr("sc_importoda"))
      dTotaleV += NTSCDec(dtr("sc_impvalda"))
    Next
    Return True
  End Function

  ''' <summary>A batch holds at least one authorised due date.</summary>
  Public Overridable Overloads Function TestPreSalva() As Boolean
    If dsShared Is Nothing OrElse Not dsShared.Tables.Contains("SCADEN") OrElse dsShared.Tables("SCADEN").Select("sc_fldis = 'S'").Length = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000004, "Nessuna scadenza autorizzata nella distinta")))
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Writes the batch: its authorised rows get its year, number, date (strDtdist, today when
  ''' empty), operator and bank (the batch's bank, when it has one; without one, a bank cleared since Nuovo or Apri is cleared on them, otherwise each due date keeps its own); the rows taken out lose all but the bank. A new batch records its number in the counter.
  ''' </summary>
  Public Overridable Overloads Function Salva(ByVal strOperat As String, ByVal strDtdist As String, ByRef strMsgout As String) As Boolean
    Try
      strMsgout = ""
      If Not TestPreSalva() Then Return False
      Dim dtData As Date = If(strDtdist.Trim = "", Date.Now.Date, NTSCDate(strDtdist))
      Dim dtt As DataTable = dsShared.Tables("SCADEN")
      For Each dtr As DataRow In dtt.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        If NTSCStr(dtr("sc_fldis")) = "S" Then
          dtr("sc_anndist") = nDistAnno
          dtr("sc_numdist") = lDistNum
          dtr("sc_dtdist") = dtData
          dtr("sc_opdist") = strOperat
          If nBanca <> 0 OrElse nBanca <> nBancaLetta Then dtr("sc_codbanc") = nBanca
        Else
          dtr("sc_fldis") = "N"
          dtr("sc_anndist") = 0
          dtr("sc_numdist") = 0
          dtr("sc_dtdist") = DBNull.Value
          dtr("sc_opdist") = ""
        End If
        If dtr.RowState = DataRowState.Unchanged Then dtr.SetModified()
      Next
      If Not oCldAuto.ScriviScadenAuto(dtt) Then Return False
      nBancaLetta = nBanca
      If bNew Then
        Dim strErr As String = ""
        oCldAuto.AggNuma(strDittaCorrente, "DA", strDistTipo, nDistAnno, lDistNum, True, True, strErr)
        strMsgout = oApp.Tr(Me, 130100000000000005, "Creata la distinta di autorizzazione |" & nDistAnno & "|/|" & lDistNum & "|")
        bNew = False
      End If
      bHasChanged = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Takes the authorisation off all the due dates of the open batch.</summary>
  Public Overrides Function Cancella() As Boolean
    Try
      If dsShared Is Nothing OrElse Not dsShared.Tables.Contains("SCADEN") Then Return True
      If Not bNew Then
        For Each dtr As DataRow In dsShared.Tables("SCADEN").Rows
          dtr.RejectChanges()
          dtr("sc_fldis") = "N"
          dtr("sc_anndist") = 0
          dtr("sc_numdist") = 0
          dtr("sc_dtdist") = DBNull.Value
          dtr("sc_opdist") = ""
        Next
        If Not oCldAuto.ScriviScadenAuto(dsShared.Tables("SCADEN")) Then Return False
      End If
      dsShared.Tables("SCADEN").Clear()
      bNew = False
      bOpen = False
      bHasChanged = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Drops the batch's unsaved edits.</summary>
  Public Overrides Function Ripristina() As Boolean
    If Not dsShared Is Nothing AndAlso dsShared.Tables.Contains("SCADEN") Then dsShared.Tables("SCADEN").Clear()
    dttTabbanc.Clear()
    bNew = False
    bOpen = False
    bHasChanged = False
    Return True
  End Function

  ''' <summary>Ticking a row in or out of the batch is a change to save.</summary>
  Public Overridable Sub AfterColUpdate_sc_fldis(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    bHasChanged = True
  End Sub

  ''' <summary>Fills the print work table (instance lIITTscaden2) with the authorised due dates of the saved batch.</summary>
  Public Overrides Function RiempiTTScaden2(lIITTscaden2 As Integer) As Boolean
    Try
      Return oCldAuto.RiempiTTScaden2Auto(strDittaCorrente, strPnint, NTSCInt(strDistTipo), nDistAnno, lDistNum, lIITTscaden2)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
