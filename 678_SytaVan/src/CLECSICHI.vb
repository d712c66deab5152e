Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the service call entry (183): a new call (Nuovo, numbered by counter "C3" as the
''' call management numbers them), opened (Apri, the call picked in FRMCSSELC), saved, deleted and
''' restored on nnchiam; the lookups the window makes (call type 9999, customer service and general
''' settings, the activities and spare parts that lock a call, leads and serial numbers). Its flags
''' are what FRMCSICHI sets on loading and reads back.
''' </summary>
Public Class CLECSICHI
  Inherits CLE__BASN

  Public oCldIchi As CLDCSICHI
  ''' <summary>True when the selection was closed without picking a call.</summary>
  Public bSelcAnnullato As Boolean = True
  ''' <summary>The ID of the call picked in the selection.</summary>
  Public lSelcCodchia As Integer = 0
  ''' <summary>A new call not yet saved (Nuovo), against one opened (Apri: bAperto).</summary>
  Public bNew As Boolean = False
  Public bAperto As Boolean = False
  ''' <summary>The company has the CRM module: the lead's access rights of the operator count.</summary>
  Public bModuloCRM As Boolean = False
  Public bAccvis As Boolean = True
  Public bAccmod As Boolean = True
  Public bIgnoraRecentResp As Boolean = False
  Public bPartiDaMatricola As Boolean = False
  Public nFocusInNuovaChiamata As Integer = 0
  ''' <summary>The days of conciliation (tabpeve.tb_conclpriv), the operator's organisation and its agent code.</summary>
  Public lConclpriv As Integer = 0
  Public lCodorgaoperat As Integer = 0
  Public nCodcageoperat As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSICHI"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldIchi = CType(ocldBase, CLDCSICHI)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
    End If
  End Sub

  ''' <summary>The call of ID strCodchia (as typed) into the table NNCHIAM of ds, empty when there is none.</summary>
  Public Overridable Function GetNnchiam(ByVal strCodchia As String, ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetNnchiam(strDittaCorrente, NTSCInt(strCodchia), ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The ID of the call on screen: the new one's, else the one picked.</summary>
  Public Overridable Function CodchiaCorrente() As Integer
    If bNew AndAlso dsShared IsNot Nothing AndAlso dsShared.Tables("NNCHIAM").Rows.Count > 0 Then Return NTSCInt(dsShared.Tables("NNCHIAM").Rows(0)!op_codchia)
    Return lSelcCodchia
  End Function

  Private Sub Collega(ByVal ds As DataSet)
    strNomeTabella = "NNCHIAM"
    dsShared = ds
    AddHandler dsShared.Tables("NNCHIAM").ColumnChanged, AddressOf AfterColUpdate
    bHasChanges = False
  End Sub

  ''' <summary>A lead typed or picked shows its name beside it (xx_codlead, blank for no lead), as the call opened gives it.</summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    MyBase.AfterColUpdate(sender, e)
    If e.Column.ColumnName <> "op_codlead" Then Return
    Dim dtt As DataTable = Nothing
    oCldIchi.ValCodiceDb(NTSCStr(e.Row!op_codlead), strDittaCorrente, "LEADS", "N", "", dtt)
    e.Row!xx_codlead = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!le_descr1), "")
  End Sub

  ''' <summary>
  ''' A new call into ds: the next number of counter "C3", the call type 9999 and the status "D" (to
  ''' check) with which the entry makes its calls, the date and time of now, normal priority, the
  ''' operator as receiver. The number is taken for good when the call is saved.
  ''' </summary>
  Public Overridable Function Nuovo(ByRef ds As DataSet) As Boolean
    Try
      oCldIchi.ApriNnchiam(strDittaCorrente, -1, ds)
      Dim dtr As DataRow = ds.Tables("NNCHIAM").NewRow
      For Each dc As DataColumn In ds.Tables("NNCHIAM").Columns
        If dc.DataType Is GetType(String) Then
          dtr(dc) = ""
        ElseIf dc.DataType Is GetType(Decimal) OrElse dc.DataType Is GetType(Integer) OrElse dc.DataType Is GetType(Double) Then
          dtr(dc) = 0
        End If
      Next
      dtr!codditt = strDittaCorrente
      dtr!op_codchia = oCldIchi.LegNuma(strDittaCorrente, "C3", " ", 0, True)
      dtr!op_codtchi = 9999
      dtr!op_status = "D"
      dtr!op_prior = 1
      dtr!op_assegnato = "N"
      dtr!op_datchia = Now.Date
      dtr!op_orachia = ConvOra60Ora100(Now.Hour + Now.Minute / 100, 2)
      dtr!xx_orachia = Now.Hour + Now.Minute / 100
      dtr!op_opnome = oApp.User.Nome
      dtr!op_opricc = lCodorgaoperat
      ds.Tables("NNCHIAM").Rows.Add(dtr)
      Collega(ds)
      bNew = True
      bAperto = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The call picked in the selection (lSelcCodchia) into ds.</summary>
  Public Overloads Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldIchi.ApriNnchiam(strDitta, lSelcCodchia, ds) Then Return False
      For Each dtr As DataRow In ds.Tables("NNCHIAM").Rows
        dtr!xx_orachia = ConvOra100Ora60(NTSCDec(dtr!op_orachia), 2)
      Next
      ds.Tables("NNCHIAM").AcceptChanges()
      Collega(ds)
      bNew = False
      bAperto = ds.Tables("NNCHIAM").Rows.Count > 0
      Return bAperto
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  Public Overrides ReadOnly Property RecordIsChanged() As Boolean
    Get
      Return bHasChanges
    End Get
  End Property

  ''' <summary>
  ''' Saves the call on screen (bDelete: deletes it instead). A new one takes its number for good
  ''' (the counter's next when another took this one); a lead that exists and the subject are required.
  ''' </summary>
  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
    Try
      If dsShared Is Nothing OrElse dsShared.Tables("NNCHIAM").Rows.Count = 0 Then Return False
      Dim dtr As DataRow = dsShared.Tables("NNCHIAM").Rows(0)
      If bDelete Then
        If Not bNew Then oCldIchi.CancellaNnchiam(strDittaCorrente, NTSCInt(dtr!op_codchia))
        dsShared.Tables("NNCHIAM").Rows.Clear()
        bHasChanges = False
        Return True
      End If
      If NTSCInt(dtr!op_codlead) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130678000000000001, "Indicare il lead della chiamata")))
        Return False
      End If
      If Not oCldIchi.ValCodiceDb(NTSCStr(dtr!op_codlead), strDittaCorrente, "LEADS", "N") Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130678000000000003, "Codice lead |" & NTSCInt(dtr!op_codlead) & "| inesistente")))
        Return False
      End If
      If NTSCStr(dtr!op_oggetto).Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130678000000000002, "Indicare l'oggetto della chiamata")))
        Return False
      End If
      dtr!op_orachia = ConvOra60Ora100(NTSCDec(dtr!xx_orachia), 2)
      dtr!op_ultagg = Now
      If bNew Then
        Dim lNum As Integer = oCldIchi.AggNuma(strDittaCorrente, "C3", " ", 0, NTSCInt(dtr!op_codchia), True, True, "", Nothing)
        If lNum <> NTSCInt(dtr!op_codchia) Then
          lNum = oCldIchi.AggNuma(strDittaCorrente, "C3", " ", 0, lNum + 1, True, True, "", Nothing)
          dtr!op_codchia = lNum
        End If
      End If
      oCldIchi.SalvaNnchiam(strDittaCorrente, dtr, bNew)
      dsShared.Tables("NNCHIAM").AcceptChanges()
      If bNew Then
        lSelcCodchia = NTSCInt(dtr!op_codchia)
        bNew = False
        bAperto = True
      End If
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>Deletes the call on screen.</summary>
  Public Overridable Function Cancella(ByRef ds As DataSet) As Boolean
    Return Salva(True)
  End Function

  ''' <summary>Drops the unsaved edits of the call on screen.</summary>
  Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsShared.Tables("NNCHIAM").RejectChanges()
      bHasChanges = False
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The call type 9999 (the entry's type) into TABTCHI of ds.</summary>
  Public Overridable Function GetTabtchi(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe(strDittaCorrente, "tabtchi", "tb_codtchi", 9999, "TABTCHI", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The customer service settings (tabpecs 1) into TABPECS of ds.</summary>
  Public Overridable Function GetTabpecs(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe(strDittaCorrente, "tabpecs", "tb_codpecs", 1, "TABPECS", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The general settings (tabpeve 1, of no company) into TABPEVE of ds.</summary>
  Public Overridable Function GetTabpeve(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe("", "tabpeve", "tb_codpeve", 1, "TABPEVE", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The planned activities of the call on screen into ATTPREVC of ds.</summary>
  Public Overridable Function GetAttprevc(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe(strDittaCorrente, "attprevc", "ap_codchia", CodchiaCorrente(), "ATTPREVC", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The activities done of the call on screen into ATTCONSC of ds.</summary>
  Public Overridable Function GetAttconsc(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe(strDittaCorrente, "attconsc", "ac_codchia", CodchiaCorrente(), "ATTCONSC", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The spare parts of the call on screen into NNRICAMBI of ds.</summary>
  Public Overridable Function GetNnricambi(ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetRighe(strDittaCorrente, "nnricambi", "ri_codchia", CodchiaCorrente(), "NNRICAMBI", ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The customer and destination of lead strCodlead into LEADS of ds.</summary>
  Public Overridable Function GetLeads(ByVal strCodlead As String, ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetLeads(strDittaCorrente, strCodlead, ds)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The serial numbers strMatric of the installed base (nnmatrics, with customer and article descriptions) into dttOut; False when none.</summary>
  Public Overridable Function RitornaNNMATRICSDaMatricola(ByVal strMatric As String, ByRef dttOut As DataTable) As Boolean
    Try
      Return oCldIchi.RitornaNNMATRICSDaMatricola(strDittaCorrente, 1, strMatric, "", dttOut)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The lead of the customer and destination of serial number row dtr into dttOut; False when none.</summary>
  Public Overridable Function RitornaLeads(ByVal dtr As DataRow, ByRef dttOut As DataTable) As Boolean
    Try
      Return oCldIchi.RitornaLeads(strDittaCorrente, dtr, dttOut)
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function
End Class
