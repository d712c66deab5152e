Option Strict Off
Option Explicit On

''' <summary>
''' Data access of the message viewer (CLEXXVMAI): a stored message with its recipients and
''' attachments (emails, emaildes, emailall), its links to documents, orders, offers, instalments,
''' activities and contacts, and the organization contacts it refers to.
''' </summary>
Public Class CLDXXVMAI
  Inherits CLD__BASE

  Private Const SelContattoMitt As String = "SELECT em_tipomitt AS xx_tipo, em_contomitt AS xx_conto, em_leadmitt AS xx_lead, em_opmitt AS xx_operat, em_ogprogr AS xx_organig, em_nomemitt AS xx_nome, em_mitt AS xx_email FROM emails"

#Region "Messaggio"
  ''' <summary>The message lIdEmail of strDitta: EMAILS (with the descriptions the viewer shows), EMAILDES, EMAILALL.</summary>
  Public Overridable Function Apri(ByVal strDitta As String, ByVal lIdEmail As Integer, ByRef dsOut As DataSet) As Boolean
    If dsOut Is Nothing Then dsOut = New DataSet
    For Each strTab As String In New String() {"EMAILS", "EMAILDES", "EMAILALL"}
      If dsOut.Tables.Contains(strTab) Then dsOut.Tables.Remove(strTab)
    Next
    Dim dtt As DataTable = OpenRecordsetPar("SELECT emails.*, ISNULL(op_descr, '') AS xx_codoppo, ISNULL(ca_oggetto, '') AS xx_attivita, '' AS xx_offerta, '' AS xx_codcamp" &
      " FROM emails LEFT JOIN opportun ON opportun.codditt = emails.codditt AND op_codoppo = em_codoppo" &
      " LEFT JOIN cract ON cract.codditt = emails.codditt AND ca_codcrac = em_codcrac" &
      " WHERE emails.codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lIdEmail)
    dtt.TableName = "EMAILS" : dsOut.Tables.Add(dtt)
    dtt = OpenRecordsetPar("SELECT * FROM emaildes WHERE codditt = @p0 AND emd_id = @p1 ORDER BY emd_riga", CLE__APP.DBTIPO.DBAZI, strDitta, lIdEmail)
    dtt.TableName = "EMAILDES" : dsOut.Tables.Add(dtt)
    dtt = OpenRecordsetPar("SELECT * FROM emailall WHERE codditt = @p0 AND ema_id = @p1 ORDER BY ema_riga", CLE__APP.DBTIPO.DBAZI, strDitta, lIdEmail)
    dtt.TableName = "EMAILALL" : dsOut.Tables.Add(dtt)
    Return True
  End Function

  ''' <summary>The messages of the same account and folder after (bSucc) or before the one of dttEmails, by id.</summary>
  Public Overridable Function ProssimaMail(ByVal strDitta As String, ByVal bSucc As Boolean, ByVal dttEmails As DataTable, ByRef dttOut As DataTable) As Boolean
    Dim dtr As DataRow = dttEmails.Rows(0)
    dttOut = OpenRecordsetPar("SELECT em_id FROM emails WHERE codditt = @p0 AND em_mailserver = @p1 AND em_cartella = @p2 AND em_id " & If(bSucc, ">", "<") & " @p3 ORDER BY em_id",
      CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(dtr("em_mailserver")), NTSCStr(dtr("em_cartella")), NTSCInt(dtr("em_id")))
    Return True
  End Function

  ''' <summary>Writes the changed columns of the message row back to emails.</summary>
  Public Overridable Function Salva(ByVal strDitta As String, ByVal dttEmails As DataTable) As Boolean
    Dim dttStru As DataTable = OpenRecordset("SELECT * FROM emails WHERE 1 = 0")
    For Each dtr As DataRow In dttEmails.Rows
      If dtr.RowState <> DataRowState.Modified Then Continue For
      Dim lstSet As New List(Of String), lstVal As New List(Of Object)
      For Each dc As DataColumn In dttStru.Columns
        Dim n As String = dc.ColumnName
        If n = "em_id" OrElse n = "codditt" OrElse Not dttEmails.Columns.Contains(n) Then Continue For
        If Object.Equals(dtr(n, DataRowVersion.Current), dtr(n, DataRowVersion.Original)) Then Continue For
        lstSet.Add(n & " = @p" & lstVal.Count)
        lstVal.Add(dtr(n))
      Next
      If lstSet.Count = 0 Then Continue For
      lstVal.Add(strDitta) : lstVal.Add(NTSCInt(dtr("em_id")))
      ExecutePar("UPDATE emails SET " & String.Join(", ", lstSet) & " WHERE codditt = @p" & (lstVal.Count - 2) & " AND em_id = @p" & (lstVal.Count - 1), CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    Next
    Return True
  End Function

  ''' <summary>Deletes the message lId with its recipients and attachments; dttAll gets the attachments it had.</summary>
  Public Overridable Function Cancella(ByVal strDitta As String, ByVal lId As Integer, ByRef dttAll As DataTable) As Boolean
    dttAll = OpenRecordsetPar("SELECT ema_folder, ema_riga FROM emailall WHERE codditt = @p0 AND ema_id = @p1 ORDER BY ema_riga", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    ExecutePar("DELETE FROM emailall WHERE codditt = @p0 AND ema_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    ExecutePar("DELETE FROM emaildes WHERE codditt = @p0 AND emd_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    ExecutePar("DELETE FROM emails WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    Return True
  End Function

  Public Overridable Function SpostaNelCestino(ByVal strDitta As String, ByVal lId As Integer, ByVal strCestino As String) As Boolean
    ExecutePar("UPDATE emails SET em_cartella = @p0 WHERE codditt = @p1 AND em_id = @p2", CLE__APP.DBTIPO.DBAZI, strCestino, strDitta, lId)
    Return True
  End Function

  ''' <summary>The trash folder (ed_tipo "C") of the account strMailserver.</summary>
  Public Overridable Function GetEmaildirCestinoRk(ByVal strDitta As String, ByVal strMailserver As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT ed_cartella FROM emaildir WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_tipo = 'C'", CLE__APP.DBTIPO.DBAZI, strDitta, strMailserver)
    Return True
  End Function

  ''' <summary>The message with the server id strId (an e-mail attached to another).</summary>
  Public Overridable Function CreaEmailAllegata(ByVal strDitta As String, ByVal strId As String, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_id FROM emails WHERE codditt = @p0 AND em_idmsgserver = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strId)
    Return True
  End Function

  ''' <summary>The message lId when it still asks for a read receipt.</summary>
  Public Overridable Function VerificaNotificaLettura(ByVal strDitta As String, ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT em_id, em_richric, em_mailserver, em_oggetto FROM emails WHERE codditt = @p0 AND em_id = @p1 AND ISNULL(em_richric, ' ') <> ' '", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    Return True
  End Function

  ''' <summary>Clears the read receipt request of the message lId.</summary>
  Public Overridable Function RimuoviNotifica(ByVal strDitta As String, ByVal lId As Integer) As Boolean
    ExecutePar("UPDATE emails SET em_richric = ' ' WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    Return True
  End Function

  ''' <summary>The companies the operator can file a message under.</summary>
  Public Overridable Function DittePossibili(ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordset("SELECT codditt, tb_azrags1 FROM tabanaz ORDER BY codditt")
    Return True
  End Function
#End Region

#Region "Collegamenti"
  ''' <summary>The activity lCod: dttOpen when not done (ca_status "E"), dttClose when done.</summary>
  Public Overridable Function CercaCract(ByVal strDitta As String, ByVal lCod As Integer, ByRef dttOpen As DataTable, ByRef dttClose As DataTable) As Boolean
    dttOpen = OpenRecordsetPar("SELECT ca_codcrac, ca_oggetto, ca_codoppo FROM cract WHERE codditt = @p0 AND ca_codcrac = @p1 AND ISNULL(ca_status, ' ') <> 'E'", CLE__APP.DBTIPO.DBAZI, strDitta, lCod)
    dttClose = OpenRecordsetPar("SELECT ca_codcrac, ca_oggetto, ca_codoppo FROM cract WHERE codditt = @p0 AND ca_codcrac = @p1 AND ca_status = 'E'", CLE__APP.DBTIPO.DBAZI, strDitta, lCod)
    Return True
  End Function

  ''' <summary>Sets the status of the activity lCodCract, by strUser, and links the message lIdEmail to it.</summary>
  Public Overridable Function Conferma(ByVal strDitta As String, ByVal strUser As String, ByVal lCodCract As Integer, ByVal lIdEmail As Integer, ByVal strStatus As String) As Boolean
    If ExecutePar("UPDATE cract SET ca_status = @p0, ca_opnome = @p1 WHERE codditt = @p2 AND ca_codcrac = @p3", CLE__APP.DBTIPO.DBAZI, strStatus, strUser, strDitta, lCodCract) = 0 Then Return False
    ExecutePar("UPDATE emails SET em_codcrac = @p0 WHERE codditt = @p1 AND em_id = @p2", CLE__APP.DBTIPO.DBAZI, lCodCract, strDitta, lIdEmail)
    Return True
  End Function

  Public Overridable Function VerificaOfferta(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lVers As Integer, ByRef dtt As DataTable) As Boolean
    dtt = OpenRecordsetPar("SELECT td_oggetto FROM testoff WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2 AND td_numord = @p3 AND td_vers = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, lAnno, strSerie, lNum, lVers)
    Return True
  End Function

  Public Overridable Function VerificaDocumento(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dtt As DataTable) As Boolean
    dtt = OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, lAnno, strSerie, lNum)
    Return True
  End Function

  Public Overridable Function VerificaOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dtt As DataTable) As Boolean
    dtt = OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4", CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, lAnno, strSerie, lNum)
    Return True
  End Function

  ''' <summary>The instalment lRata of the item lAnno/strSerie/lNum of account lConto.</summary>
  Public Overridable Function VerificaScadenza(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRata As Integer, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT sc_datsca, sc_importo FROM scaden WHERE codditt = @p0 AND sc_annpar = @p1 AND sc_alfpar = @p2 AND sc_numpar = @p3 AND sc_numrata = @p4 AND sc_conto = @p5",
      CLE__APP.DBTIPO.DBAZI, strDitta, lAnno, strSerie, lNum, lRata, lConto)
    Return True
  End Function

  ''' <summary>The journal entry (sc_datreg, sc_numreg) of that instalment.</summary>
  Public Overridable Function CercaPrimaNotaDaScadenza(ByVal strDitta As String, ByVal lConto As Integer, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRata As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT sc_datreg, sc_numreg FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3 AND sc_numpar = @p4 AND sc_numrata = @p5 AND sc_numreg <> 0",
      CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lAnno, strSerie, lNum, lRata)
    Return True
  End Function

  ''' <summary>Orders of year nAnno / series strSerie within the ranges given (blank dates: no limit).</summary>
  Public Overridable Function ZoomSeor(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String,
                                       ByVal strDatConsDa As String, ByVal strDatConsA As String, ByVal strOggetto As String, ByVal strDitta As String) As DataSet
    Dim strSQL As String = "SELECT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_datcons FROM testord WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2 AND td_conto BETWEEN @p3 AND @p4" &
      " AND td_datord BETWEEN @p5 AND @p6 AND ISNULL(td_datcons, @p7) BETWEEN @p7 AND @p8 ORDER BY td_tipork, td_numord"
    Return Zoom(strSQL, "TESTORD", strDitta, nAnno, strSerie, lContoDa, lContoA, DataDa(strDataDa), DataA(strDataA), DataDa(strDatConsDa), DataA(strDatConsA))
  End Function

  ''' <summary>Documents of type strTipork, year nAnno, series strSerie within the ranges given.</summary>
  Public Overridable Function ZoomSedo(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String,
                                       ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, ByVal strEvaso As String, ByVal strRiferim As String, ByVal strDitta As String) As DataSet
    Dim strSQL As String = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_riferim FROM testmag WHERE codditt = @p0 AND tm_anno = @p1 AND tm_serie = @p2 AND tm_conto BETWEEN @p3 AND @p4" &
      " AND tm_datdoc BETWEEN @p5 AND @p6 AND (tm_tipork = @p7 OR @p7 = '')" & If(strRiferim.Trim = "", "", " AND tm_riferim LIKE @p8") & " ORDER BY tm_tipork, tm_numdoc"
    Return Zoom(strSQL, "TESTMAG", strDitta, nAnno, strSerie, lContoDa, lContoA, DataDa(strDataDa), DataA(strDataA), strTipork.Trim, "%" & strRiferim.Trim & "%")
  End Function

  ''' <summary>Instalments of the accounts and payment terms given, due within the dates given.</summary>
  Public Overridable Function ZoomSesc(ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal lPagDa As Integer, ByVal lPagA As Integer,
                                       ByVal lCodbanca As Integer, ByVal strDitta As String) As DataSet
    Dim strSQL As String = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_importo, sc_codpaga FROM scaden WHERE codditt = @p0 AND sc_conto BETWEEN @p1 AND @p2" &
      " AND sc_datsca BETWEEN @p3 AND @p4 AND sc_codpaga BETWEEN @p5 AND @p6" & If(lCodbanca = 0, "", " AND sc_codbanc = @p7") & " ORDER BY sc_datsca, sc_conto"
    Return Zoom(strSQL, "SCADEN", strDitta, lContoDa, lContoA, DataDa(strDataDa), DataA(strDataA), lPagDa, lPagA, lCodbanca)
  End Function

  Private Function Zoom(ByVal strSQL As String, ByVal strTab As String, ByVal ParamArray valori() As Object) As DataSet
    Dim ds As New DataSet
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori)
    dtt.TableName = strTab
    ds.Tables.Add(dtt)
    Return ds
  End Function

  Private Shared Function DataDa(ByVal strData As String) As Date
    Return If(strData.Trim = "", New Date(1900, 1, 1), NTSCDate(strData))
  End Function

  Private Shared Function DataA(ByVal strData As String) As Date
    Return If(strData.Trim = "", New Date(2099, 12, 31), NTSCDate(strData))
  End Function
#End Region

#Region "Contatti"
  ''' <summary>The sender of the message as a contact (xx_ columns).</summary>
  Public Overridable Function ApriContattoMitt(ByVal strDitta As String, ByVal lEmail As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar(SelContattoMitt & " WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lEmail)
    Return True
  End Function

  ''' <summary>An empty contact (the xx_ columns, no row).</summary>
  Public Overridable Function ApriContattoFitt(ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordset(SelContattoMitt & " WHERE 1 = 0")
    Return True
  End Function

  ''' <summary>The recipient row lContatto of the message as a contact.</summary>
  Public Overridable Function ApriContattoDest(ByVal strDitta As String, ByVal lEmail As Integer, ByVal lContatto As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT emd_tipodest AS xx_tipo, emd_contodest AS xx_conto, emd_leaddest AS xx_lead, emd_opdest AS xx_operat, emd_ogprogr AS xx_organig, emd_nomedest AS xx_nome, emd_dest AS xx_email" &
      " FROM emaildes WHERE codditt = @p0 AND emd_id = @p1 AND emd_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lEmail, lContatto)
    Return True
  End Function

  Public Overridable Function SalvaContattoMitt(ByVal strDitta As String, ByVal lEmail As Integer, ByVal dttContatto As DataTable) As Boolean
    Dim dtr As DataRow = dttContatto.Rows(0)
    ExecutePar("UPDATE emails SET em_tipomitt = @p0, em_contomitt = @p1, em_leadmitt = @p2, em_opmitt = @p3, em_ogprogr = @p4 WHERE codditt = @p5 AND em_id = @p6", CLE__APP.DBTIPO.DBAZI,
      NTSCStr(dtr("xx_tipo")), NTSCInt(dtr("xx_conto")), NTSCInt(dtr("xx_lead")), NTSCStr(dtr("xx_operat")), NTSCInt(dtr("xx_organig")), strDitta, lEmail)
    Return True
  End Function

  ''' <summary>xx_max: the highest recipient row of the message (0 when none).</summary>
  Public Overridable Function MaxRigaContatti(ByVal strDitta As String, ByVal lEmail As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT ISNULL(MAX(emd_riga), 0) AS xx_max FROM emaildes WHERE codditt = @p0 AND emd_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lEmail)
    Return True
  End Function

  ''' <summary>Adds the contact as a reference row (emd_tipodes "B") after row lMax.</summary>
  Public Overridable Function SalvaContattoFitt(ByVal strDitta As String, ByVal lEmail As Integer, ByVal lMax As Integer, ByVal dttContatto As DataTable) As Boolean
    Dim dtr As DataRow = dttContatto.Rows(0)
    ExecutePar("INSERT INTO emaildes (codditt, emd_id, emd_riga, emd_tipodes, emd_tipodest, emd_contodest, emd_leaddest, emd_opdest, emd_ogprogr, emd_dest, emd_nomedest)" &
      " VALUES (@p0, @p1, @p2, 'B', @p3, @p4, @p5, @p6, @p7, ' ', ' ')", CLE__APP.DBTIPO.DBAZI,
      strDitta, lEmail, lMax + 1, NTSCStr(dtr("xx_tipo")), NTSCInt(dtr("xx_conto")), NTSCInt(dtr("xx_lead")), NTSCStr(dtr("xx_operat")), NTSCInt(dtr("xx_organig")))
    Return True
  End Function

  Public Overridable Function SalvaContattoDest(ByVal strDitta As String, ByVal lEmail As Integer, ByVal lContatto As Integer, ByVal dttContatto As DataTable) As Boolean
    Dim dtr As DataRow = dttContatto.Rows(0)
    ExecutePar("UPDATE emaildes SET emd_tipodest = @p0, emd_contodest = @p1, emd_leaddest = @p2, emd_opdest = @p3, emd_ogprogr = @p4 WHERE codditt = @p5 AND emd_id = @p6 AND emd_riga = @p7", CLE__APP.DBTIPO.DBAZI,
      NTSCStr(dtr("xx_tipo")), NTSCInt(dtr("xx_conto")), NTSCInt(dtr("xx_lead")), NTSCStr(dtr("xx_operat")), NTSCInt(dtr("xx_organig")), strDitta, lEmail, lContatto)
    Return True
  End Function

  ''' <summary>Gives the contact to every message of the company sent from or to its address.</summary>
  Public Overridable Function ApplicaATutti(ByVal strDitta As String, ByVal dttContatto As DataTable) As Boolean
    Dim dtr As DataRow = dttContatto.Rows(0)
    Dim strEmail As String = NTSCStr(dtr("xx_email")).Trim
    If strEmail = "" Then Return False
    ExecutePar("UPDATE emails SET em_tipomitt = @p0, em_contomitt = @p1, em_leadmitt = @p2, em_opmitt = @p3, em_ogprogr = @p4 WHERE codditt = @p5 AND em_mitt = @p6", CLE__APP.DBTIPO.DBAZI,
      NTSCStr(dtr("xx_tipo")), NTSCInt(dtr("xx_conto")), NTSCInt(dtr("xx_lead")), NTSCStr(dtr("xx_operat")), NTSCInt(dtr("xx_organig")), strDitta, strEmail)
    ExecutePar("UPDATE emaildes SET emd_tipodest = @p0, emd_contodest = @p1, emd_leaddest = @p2, emd_opdest = @p3, emd_ogprogr = @p4 WHERE codditt = @p5 AND emd_dest = @p6", CLE__APP.DBTIPO.DBAZI,
      NTSCStr(dtr("xx_tipo")), NTSCInt(dtr("xx_conto")), NTSCInt(dtr("xx_lead")), NTSCStr(dtr("xx_operat")), NTSCInt(dtr("xx_organig")), strDitta, strEmail)
    Return True
  End Function

  ''' <summary>Takes off the link of the sender (lContatto -1) or of the recipient row lContatto.</summary>
  Public Overridable Function RimuoviRiferimento(ByVal strDitta As String, ByVal lId As Integer, ByVal lContatto As Integer) As Boolean
    If lContatto = -1 Then
      ExecutePar("UPDATE emails SET em_tipomitt = ' ', em_contomitt = 0, em_leadmitt = 0, em_ogprogr = 0 WHERE codditt = @p0 AND em_id = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lId)
    Else
      ExecutePar("UPDATE emaildes SET emd_tipodest = ' ', emd_contodest = 0, emd_leaddest = 0, emd_ogprogr = 0 WHERE codditt = @p0 AND emd_id = @p1 AND emd_riga = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lId, lContatto)
    End If
    Return True
  End Function
#End Region

#Region "Organizzazione"
  Public Overridable Function NomeOrganig(ByVal strDitta As String, ByVal lProg As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT og_descont, og_descont2 FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProg)
    Return True
  End Function

  Public Overridable Function OrganigGiaEsistente(ByVal strDitta As String, ByVal lProgr As Integer) As Boolean
    Return OpenRecordsetPar("SELECT og_progr FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr).Rows.Count > 0
  End Function

  ''' <summary>The names of the lead, of the account and of its destination (blank when not found).</summary>
  Public Overridable Function DecodificheOrganig(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal lConto As Integer, ByVal lCoddest As Integer,
                                                 ByRef strDeslead As String, ByRef strDesconto As String, ByRef strDesdest As String) As Boolean
    Dim dtt As DataTable
    If lCodlead <> 0 Then
      dtt = OpenRecordsetPar("SELECT le_descr1 FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lCodlead)
      If dtt.Rows.Count > 0 Then strDeslead = NTSCStr(dtt.Rows(0)("le_descr1"))
    End If
    If lConto <> 0 Then
      dtt = OpenRecordsetPar("SELECT an_descr1 FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
      If dtt.Rows.Count > 0 Then strDesconto = NTSCStr(dtt.Rows(0)("an_descr1"))
      If lCoddest <> 0 Then
        dtt = OpenRecordsetPar("SELECT dd_nomdest FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, lCoddest)
        If dtt.Rows.Count > 0 Then strDesdest = NTSCStr(dtt.Rows(0)("dd_nomdest"))
      End If
    End If
    Return True
  End Function
#End Region
End Class
