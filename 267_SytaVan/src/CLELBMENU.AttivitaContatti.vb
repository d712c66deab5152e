Option Strict Off
Option Explicit On

''' <summary>
''' What the leads entity (083, CLECRLEAD) calls on the common entity: the activities (cract) made
''' by themselves when a lead or a contact changes commercial status or a contact changes
''' organization, and the person (contatti) behind a contact of the organization chart (organig).
''' </summary>
Partial Public Class CLELBMENU

#Region " Attività automatiche "
  ''' <summary>
  ''' Makes the activity that commercial status lCodstco asks for (tabstco.tb_codtaco, none when 0)
  ''' for lead lCodlead / contact lOrganig: to do from today, in charge of the operator.
  ''' </summary>
  Protected Overridable Function CreaAttivitaAutomatica(ByVal strDitta As String, ByVal lCodtaco As Integer, ByVal lCodlead As Integer, ByVal lOrganig As Integer, ByVal strOggetto As String) As Integer
    If lCodtaco = 0 Then Return 0
    Dim lCodcrac As Integer = oCldLbme.LegNuma(strDitta, "C7", " ", 0, True)
    lCodcrac = oCldLbme.AggNuma(strDitta, "C7", " ", 0, lCodcrac, True, True, "", Nothing)
    oCldLbme.ExecutePar("INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_organig, ca_codtaco, ca_oggetto, ca_dataprev, ca_status, ca_opnome, ca_opnomeinc, ca_ultagg)" &
                        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, 'D', @p7, @p7, @p8)", CLE__APP.DBTIPO.DBAZI,
                        strDitta, lCodcrac, lCodlead, lOrganig, lCodtaco, Left(strOggetto, 100), Today, oApp.User.Nome.ToUpper, Now)
    Return lCodcrac
  End Function

  ''' <summary>The description and the activity type of commercial status lCodstco (tabstco).</summary>
  Protected Overridable Function LeggiStatusCommerciale(ByVal strDitta As String, ByVal lCodstco As Integer, ByRef strDescr As String) As Integer
    Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT tb_desstco, tb_codtaco FROM tabstco WHERE codditt = @p0 AND tb_codstco = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodstco)
    strDescr = ""
    If dtt.Rows.Count = 0 Then Return 0
    strDescr = NTSCStr(dtt.Rows(0)!tb_desstco)
    Return NTSCInt(dtt.Rows(0)!tb_codtaco)
  End Function

  ''' <summary>The row of dttOld with the same og_progr as dtr (Nothing for a contact that is new).</summary>
  Private Shared Function RigaPrecedente(ByVal dttOld As DataTable, ByVal dtr As DataRow) As DataRow
    If dttOld Is Nothing Then Return Nothing
    For Each dtrOld As DataRow In dttOld.Rows
      If dtrOld.RowState <> DataRowState.Deleted AndAlso NTSCInt(dtrOld!og_progr) = NTSCInt(dtr!og_progr) Then Return dtrOld
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' When the lead being saved enters a commercial status (le_codstco other than the one it was
  ''' read with) whose table row names an activity type, that activity is made for the lead.
  ''' </summary>
  Public Overridable Function CreazioneAutomaticaAttivita_CambioStatusCommercialeLead(ByVal strDitta As String, ByVal dtrLead As DataRow) As Boolean
    Try
      Dim lNuovo As Integer = NTSCInt(dtrLead!le_codstco)
      Dim lVecchio As Integer = 0
      If dtrLead.HasVersion(DataRowVersion.Original) Then lVecchio = NTSCInt(dtrLead("le_codstco", DataRowVersion.Original))
      If lNuovo = 0 OrElse lNuovo = lVecchio Then Return True
      Dim strDescr As String = ""
      Dim lCodtaco As Integer = LeggiStatusCommerciale(strDitta, lNuovo, strDescr)
      CreaAttivitaAutomatica(strDitta, lCodtaco, NTSCInt(dtrLead!le_codlead), 0, oApp.Tr(Me, 130467834737930060, "Cambio status commerciale lead: ") & strDescr)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The same for the contacts of the organization chart being saved (og_codstco against the
  ''' value in dttOrgaOld, as read); a table without the column has no status to follow.
  ''' </summary>
  Public Overridable Function CreazioneAutomaticaAttivita_CambioStatusCommercialeOrganizzazione(ByVal strDitta As String, ByVal dttOrganig As DataTable, ByVal dttOrgaOld As DataTable) As Boolean
    Try
      If Not dttOrganig.Columns.Contains("og_codstco") Then Return True
      For Each dtr As DataRow In dttOrganig.Rows
        If dtr.RowState = DataRowState.Deleted OrElse dtr.RowState = DataRowState.Unchanged Then Continue For
        Dim dtrOld As DataRow = RigaPrecedente(dttOrgaOld, dtr)
        Dim lNuovo As Integer = NTSCInt(dtr!og_codstco)
        If lNuovo = 0 OrElse (dtrOld IsNot Nothing AndAlso NTSCInt(dtrOld!og_codstco) = lNuovo) Then Continue For
        Dim strDescr As String = ""
        Dim lCodtaco As Integer = LeggiStatusCommerciale(strDitta, lNuovo, strDescr)
        CreaAttivitaAutomatica(strDitta, lCodtaco, NTSCInt(dtr!og_codlead), NTSCInt(dtr!og_progr), oApp.Tr(Me, 130467834737930061, "Cambio status commerciale contatto: ") & strDescr)
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' When a contact moves to another lead or account (og_codlead, og_conto against dttOrgaOld),
  ''' the activity type of the leads' option CodtacoCambioOrganizzazione (none when 0) is made for
  ''' the contact under its new organization.
  ''' </summary>
  Public Overridable Function CreazioneAutomaticaAttivita_CambioOrganizzazione(ByVal strDitta As String, ByVal dttOrganig As DataTable, ByVal dttOrgaOld As DataTable) As Boolean
    Try
      Dim lCodtaco As Integer = NTSCInt(oCldLbme.GetSettingBus("BSCRLEAD", "OPZIONI", ".", "CodtacoCambioOrganizzazione", "0", " ", "0"))
      If lCodtaco = 0 Then Return True
      For Each dtr As DataRow In dttOrganig.Rows
        If dtr.RowState = DataRowState.Deleted OrElse dtr.RowState = DataRowState.Unchanged Then Continue For
        Dim dtrOld As DataRow = RigaPrecedente(dttOrgaOld, dtr)
        If dtrOld Is Nothing Then Continue For
        If NTSCInt(dtrOld!og_codlead) = NTSCInt(dtr!og_codlead) AndAlso NTSCInt(dtrOld!og_conto) = NTSCInt(dtr!og_conto) Then Continue For
        CreaAttivitaAutomatica(strDitta, lCodtaco, NTSCInt(dtr!og_codlead), NTSCInt(dtr!og_progr),
                               oApp.Tr(Me, 130467834737930062, "Cambio organizzazione contatto: ") & (NTSCStr(dtr!og_descont) & " " & NTSCStr(dtr!og_descont2)).Trim)
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region

#Region " Contatti "
  ''' <summary>The columns of the person (contatti) kept from the contact of the organization chart (organig), in pairs.</summary>
  Protected Shared ReadOnly aCampiContatto As String()() = {
    New String() {"co_descont", "og_descont"}, New String() {"co_descont2", "og_descont2"}, New String() {"co_titolo", "og_titolo"},
    New String() {"co_indir", "og_indir"}, New String() {"co_cap", "og_cap"}, New String() {"co_citta", "og_citta"}, New String() {"co_prov", "og_prov"},
    New String() {"co_stato", "og_stato"}, New String() {"co_telef", "og_telef"}, New String() {"co_fax", "og_fax"}, New String() {"co_email", "og_email"},
    New String() {"co_cell", "og_cell"}}

  ''' <summary>The contacts of the organization chart (of the current company) that stand for the person lContatto.</summary>
  Public Overridable Function RitornaOrganizzazioniCollegateAContatto(ByVal lContatto As Integer, ByRef dttOut As DataTable) As Boolean
    Try
      dttOut = oCldLbme.OpenRecordsetPar("SELECT * FROM organig WHERE codditt = @p0 AND og_contatto = @p1 ORDER BY og_progr", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, lContatto)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Function LeggiOrganig(ByVal strDitta As String, ByVal lProgr As Integer) As DataRow
    Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT * FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
    If dtt.Rows.Count = 0 Then Return Nothing
    Return dtt.Rows(0)
  End Function

  ''' <summary>Makes the person (contatti, next co_progr) of contact lProgr from its data and links the contact to it (og_contatto).</summary>
  Public Overridable Function CreaNuovoContattoDaOrganig(ByVal strDitta As String, ByVal lProgr As Integer) As Boolean
    Try
      Dim dtr As DataRow = LeggiOrganig(strDitta, lProgr)
      If dtr Is Nothing Then Return False
      Dim lContatto As Integer = NTSCInt(oCldLbme.OpenRecordsetPar("SELECT MAX(co_progr) FROM contatti WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)) + 1
      Dim lstCol As New List(Of String), lstPar As New List(Of String), lstVal As New List(Of Object)
      lstCol.Add("codditt") : lstCol.Add("co_progr") : lstVal.Add(strDitta) : lstVal.Add(lContatto)
      For Each a As String() In aCampiContatto
        lstCol.Add(a(0)) : lstVal.Add(NTSCStr(dtr(a(1))))
      Next
      For i As Integer = 0 To lstVal.Count - 1
        lstPar.Add("@p" & i)
      Next
      oCldLbme.ExecutePar("INSERT INTO contatti (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      oCldLbme.ExecutePar("UPDATE organig SET og_contatto = @p0 WHERE codditt = @p1 AND og_progr = @p2", CLE__APP.DBTIPO.DBAZI, lContatto, strDitta, lProgr)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Brings the person that contact lProgr stands for (og_contatto) up to the contact's data.</summary>
  Public Overridable Function AggiornaContattoDaOrganig(ByVal strDitta As String, ByVal lProgr As Integer) As Boolean
    Try
      Dim dtr As DataRow = LeggiOrganig(strDitta, lProgr)
      If dtr Is Nothing OrElse NTSCInt(dtr!og_contatto) = 0 Then Return False
      Dim lstSet As New List(Of String), lstVal As New List(Of Object)
      For Each a As String() In aCampiContatto
        lstSet.Add(a(0) & " = @p" & lstVal.Count) : lstVal.Add(NTSCStr(dtr(a(1))))
      Next
      lstVal.Add(strDitta) : lstVal.Add(NTSCInt(dtr!og_contatto))
      oCldLbme.ExecutePar("UPDATE contatti SET " & String.Join(", ", lstSet) & " WHERE codditt = @p" & (lstVal.Count - 2) & " AND co_progr = @p" & (lstVal.Count - 1), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
#End Region
End Class
