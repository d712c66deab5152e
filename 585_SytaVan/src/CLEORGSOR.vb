Option Strict Off
Option Explicit On

''' <summary>
''' The orders entity (customer commitments, supplier orders, quotations ...: testord / movord),
''' on the document base CLEMGDOCU: an order is opened (ApriOrdine) into TESTA / CORPO as a
''' document is, its head checked (OkTestata), its rows valued and kept (SettaValoriRiga,
''' RecordSalva) and saved (SalvaOrdine) through its data class CLDORGSOR (BDORGSOR). The
''' programs that make orders from other documents (051, 107, 198) drive it without a screen.
''' </summary>
<Serializable()>
Public Class CLEORGSOR
  Inherits CLEMGDOCU

  ''' <summary>The data class as CLDORGSOR.</summary>
  Public oCldGsor As CLDORGSOR

  ''' <summary>The phases (attivit) and the resources (assris) of the open order.</summary>
  Public dttATTIVIT As DataTable = New DataTable
  Public dttASSRIS As DataTable = New DataTable

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDORGSOR"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldGsor = CType(ocldBase, CLDORGSOR)
    lModuliDittaDitt = ModuliDittaDitt(App.Ditta)
    Return True
  End Function

  ''' <summary>Init without a remote server (as the generating programs call it).</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean) As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, "", "")
  End Function

  ''' <summary>Clears the state of the last order (the silent mode the caller chose stays).</summary>
  Public Overrides Function ResetVar() As Boolean
    MyBase.ResetVar()
    bInCreaDocDaGnor = False
    bInDuplicadoc = False
    bSaltaAfterInsert = False
    bProgrCambiato = False
    Return True
  End Function

  ''' <summary>A new row takes the head's key and the next number, and the head's delivery date where it has none.</summary>
  Protected Overrides Sub NuovaRiga_CORPO(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
    MyBase.NuovaRiga_CORPO(sender, e)
    If dttET Is Nothing OrElse dttET.Rows.Count = 0 OrElse Not dttET.Columns.Contains("et_datcons") OrElse Not IsDBNull(e.Row!ec_datcons) Then Exit Sub
    nInSetFields += 1
    Try
      e.Row!ec_datcons = dttET.Rows(0)!et_datcons
    Finally
      nInSetFields -= 1
    End Try
  End Sub

  ''' <summary>
  ''' Opens order strTipork/nAnno/strSerie/lNumord of strDitta into ds (TESTA, CORPO ... as
  ''' CLDORGSOR.ApriOrdine loads them) and binds it (dsShared, dttET, dttEC ...); the tables are
  ''' empty when the order isn't there.
  ''' </summary>
  Public Overridable Function ApriOrdine(ByVal strDitta As String, ByVal bNewOrd As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                         ByVal lNumord As Integer, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldGsor.ApriOrdine(strDitta, bNewOrd, strTipork, nAnno, strSerie, lNumord, ds) Then Return False
      bNew = bNewOrd
      If Not ApriDocumento(ds) Then Return False
      ' The order's account row, as the head's hook gives it to a typed account (the screen reads it on opening).
      If dttET.Rows.Count > 0 AndAlso NTSCInt(dttET.Rows(0)!et_conto) <> 0 Then
        ocldBase.ValCodiceDb(NTSCInt(dttET.Rows(0)!et_conto).ToString, strDittaCorrente, "ANAGRACF", "N", "", dttEt_conto, "", "", "")
        lContoCF = NTSCInt(dttET.Rows(0)!et_conto)
      End If
      dttECIMPTC = ds.Tables("CORPOIMPTC")
      dttATTIVIT = ds.Tables("ATTIVIT")
      dttASSRIS = ds.Tables("ASSRIS")
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Checks the head before rows go in or the order is saved: an account, an order date, the
  ''' exchange rate of a foreign currency, and for a new order a number not in use. The delivery
  ''' date defaults to the order date.
  ''' </summary>
  Public Overridable Function OkTestata() As Boolean
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000001, "Testata dell'ordine mancante.")))
        Return False
      End If
      Dim dtrT As DataRow = dttET.Rows(0)
      If NTSCInt(dtrT!et_conto) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000002, "Indicare il codice del cliente/fornitore dell'ordine.")))
        Return False
      End If
      If IsDBNull(dtrT!et_datdoc) OrElse Not IsDate(dtrT!et_datdoc) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000003, "Indicare la data dell'ordine.")))
        Return False
      End If
      If NTSCInt(dtrT!et_valuta) <> 0 AndAlso NTSCDec(dtrT!et_cambio) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000004, "Indicare il cambio della valuta |" & NTSCInt(dtrT!et_valuta).ToString & "|.")))
        Return False
      End If
      If bNew AndAlso oCldGsor.EsisteOrdine(strDittaCorrente, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc)) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000005, "L'ordine |" & NTSCInt(dtrT!et_numdoc).ToString & "/" & NTSCStr(dtrT!et_serie).Trim & "| del |" &
                                                                                NTSCInt(dtrT!et_anno).ToString & "| esiste già.")))
        Return False
      End If
      If dttET.Columns.Contains("et_datcons") AndAlso IsDBNull(dtrT!et_datcons) Then
        nInSetFields += 1
        Try
          dtrT!et_datcons = dtrT!et_datdoc
        Finally
          nInSetFields -= 1
        End Try
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Saves the open order: strState "N" a new one (its head checked, the numerator moved up to its
  ''' number), "U" a changed one, "D" deletes it. The totals are computed first; the operator's
  ''' locks and the licence's expiry (CheckExpireDate: a new order dated after the key's expiry)
  ''' are checked as a document's save checks them. False with a message when refused or when the
  ''' data class can't write it.
  ''' </summary>
  Public Overridable Function SalvaOrdine(ByVal strState As String) As Boolean
    Dim strErr As String = ""
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000001, "Testata dell'ordine mancante.")))
        Return False
      End If
      Dim dtrT As DataRow = dttET.Rows(0)
      If strState <> "D" Then
        If strState = "N" AndAlso Not OkTestata() Then Return False
        CalcolaTotali()
        If Not Accconf_CheckSalvaCancella(If(bNew, "INS", "MOD"), "") Then Return False
        'Testiamo la data di scadenza chiave
        If CheckExpireDate(NTSCDate(dtrT!et_datdoc).ToShortDateString) Then Return False
      ElseIf Not Accconf_CheckSalvaCancella("CANC", "") Then
        Return False
      End If
      If Not oCldGsor.SalvaOrdine(dsShared, strState, strErr) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 585000000000000006, "Errore nel salvataggio dell'ordine:" & vbCrLf & "|" & strErr & "|")))
        Return False
      End If
      If strState = "N" Then
        If Not AggNuma(TipoNuma(NTSCStr(dtrT!et_tipork)), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_anno), NTSCInt(dtrT!et_numdoc)) Then Return False
      End If
      dsShared.AcceptChanges()
      bNew = False
      bHasChangesET = False
      bHasChanges = False
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
