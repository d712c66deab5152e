Option Strict Off
Option Explicit On

''' <summary>
''' The picking note of a customer commitment (CreaNotaDaImpCli), which the orders screen (074
''' FRMORGSOR) makes on saving an order whose rows have quantities assigned: the rows the order
''' wrote to motrans under one instance (CLEORGSOR.ScriviMotransPerCreaNota) become the rows of a
''' new note of prelievo (type W) through the documents entity CLEVEBOLL, headed with the order's
''' data (the one-row table the screen gives), each row tied to its order row; the note's key goes
''' back into that row (nota_tipork, nota_anno, nota_serie, nota_numdoc) for its print.
''' </summary>
Public Class CLEORGNNO
  Inherits CLE__BASN

  ''' <summary>The document type of the note made.</summary>
  Public strTiporkNota As String = "W"
  Protected oCleBoll As CLEVEBOLL = Nothing

  ''' <summary>The documents entity's messages are this entity's.</summary>
  Protected Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
    ThrowRemoteEvent(e)
  End Sub

  ''' <summary>
  ''' Makes the note of the order described by dttGnno's row (conto, anno, serie, numord, tipobf,
  ''' codpaga, magaz, liimotrans ...): False, with a message, when no row has a quantity to pick or
  ''' the note can't be saved.
  ''' </summary>
  Public Overridable Function CreaNotaDaImpCli(ByRef dttGnno As DataTable) As Boolean
    Dim dtrG As DataRow = dttGnno.Rows(0)
    Dim nInst As Integer = NTSCInt(dtrG!liimotrans)
    ' The company: the one the caller's application works on, unless set.
    If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
    Try
      Dim dttRighe As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM motrans WHERE codditt = @p0 AND instid = @p1 AND mo_qtadaass > 0 ORDER BY mo_rigaor",
                                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nInst)
      If dttRighe.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 646000000000000001, "Nessuna riga dell'impegno ha quantità assegnate: nota di prelievo non creata.")))
        Return False
      End If

      If oCleBoll Is Nothing Then
        Dim obj As Object = Nothing, strErr As String = ""
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEORGNNO", "BEVEBOLL", obj, strErr, False, "", "") Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 646000000000000002, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|")))
          Return False
        End If
        oCleBoll = CType(obj, CLEVEBOLL)
        AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
        If Not oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") Then Return False
        oCleBoll.strDittaCorrente = strDittaCorrente
        If Not oCleBoll.InitExt() Then Return False
      End If

      Dim nAnno As Integer = NTSCInt(dtrG!anno)
      Dim strSerie As String = NTSCStr(dtrG!serie)
      Dim ds As New DataSet
      If Not oCleBoll.ApriDoc(strDittaCorrente, True, strTiporkNota, 0, " ", 0, ds) Then Return False
      oCleBoll.ResetVar()
      oCleBoll.strProgChiamante = "BEORGNNO"
      If Not oCleBoll.NuovoDocumento(strDittaCorrente, strTiporkNota, nAnno, strSerie, 0) Then Return False
      oCleBoll.bInNuovoDocSilent = True
      oCleBoll.bInCreaDocDaGnor = True
      oCleBoll.bDisabilitaMsgPrezzoZero = True
      oCleBoll.bDisabilitaMsgQuantZero = True

      ' The head: the order's columns of the same name (et_<name>) that the note has, when given.
      Dim dtrT As DataRow = oCleBoll.dttET.Rows(0)
      For Each strCol As String In New String() {"conto", "tipobf", "codpaga", "magaz", "magaz2", "riferim", "coddest", "coddest2", "listino", "codagen",
                                                 "codagen2", "controp", "scont1", "scont2", "scopag", "valuta", "cambio", "scorpo", "acuradi", "vettor",
                                                 "caustra", "porto", "codese", "codaspe", "aspetto", "commeca", "subcommeca", "codcena", "coddivi", "abi",
                                                 "cab", "banc1", "banc2", "note", "cup", "cig", "riferimpa"}
        If dttGnno.Columns.Contains(strCol) AndAlso oCleBoll.dttET.Columns.Contains("et_" & strCol) AndAlso Not IsDBNull(dtrG(strCol)) _
           AndAlso NTSCStr(dtrG(strCol)).Trim <> "" Then
          dtrT("et_" & strCol) = dtrG(strCol)
        End If
      Next
      If oCleBoll.dttET.Columns.Contains("et_datcons") AndAlso Not IsDBNull(dtrG!datcons) Then dtrT!et_datcons = dtrG!datcons
      ' The stock causal (and the store, when the order has none) of the note's B/F type.
      If NTSCInt(dtrT!et_tipobf) <> 0 AndAlso NTSCInt(dtrT!et_causale) = 0 Then
        Dim dttTpbf As DataTable = ocldBase.OpenRecordsetPar("SELECT tb_tcaumag, tb_tmagazz FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1",
                                                             CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dtrT!et_tipobf))
        If dttTpbf.Rows.Count > 0 Then
          dtrT!et_causale = NTSCInt(dttTpbf.Rows(0)!tb_tcaumag)
          If NTSCInt(dtrT!et_magaz) = 0 Then dtrT!et_magaz = NTSCInt(dttTpbf.Rows(0)!tb_tmagazz)
        End If
      End If

      ' The rows: the quantity assigned of each order row, tied to it.
      For Each dtrR As DataRow In dttRighe.Rows
        If Not oCleBoll.AggiungiRigaCorpo(True, NTSCStr(dtrR!mo_codart), NTSCInt(dtrR!mo_fase), 0, 0, NTSCInt(dtrR!mo_magaz)) Then Return False
        Dim n As Integer = oCleBoll.dttEC.Rows.Count - 1
        Dim dtrC As DataRow = oCleBoll.dttEC.Rows(n)
        If NTSCInt(dtrR!mo_magaz) <> 0 Then dtrC!ec_magaz = dtrR!mo_magaz
        dtrC!ec_quant = dtrR!mo_qtadaass
        For Each strCol As String In New String() {"descr", "unmis", "prezzo", "codiva", "controp", "scont1", "scont2", "scont3"}
          If oCleBoll.dttEC.Columns.Contains("ec_" & strCol) AndAlso dttRighe.Columns.Contains("mo_" & strCol) AndAlso Not IsDBNull(dtrR("mo_" & strCol)) Then
            dtrC("ec_" & strCol) = dtrR("mo_" & strCol)
          End If
        Next
        If oCleBoll.dttEC.Columns.Contains("ec_ortipo") Then
          ' The order row's stamp the documents entity reads when a row is tied to an order (none kept here: 01/01/1900, as it stores an empty one).
          If Not oCleBoll.dttEC.Columns.Contains("xxo_orultagg") Then oCleBoll.dttEC.Columns.Add("xxo_orultagg", GetType(Date))
          dtrC!xxo_orultagg = NTSCDate(IntSetDate("01/01/1900"))
          dtrC!ec_ortipo = dtrR!mo_tiporkor
          dtrC!ec_oranno = dtrR!mo_annoor
          dtrC!ec_orserie = dtrR!mo_serieor
          dtrC!ec_ornum = dtrR!mo_numordor
          dtrC!ec_orriga = dtrR!mo_rigaor
        End If
        If Not oCleBoll.RecordSalva(n, False, Nothing) Then Return False
      Next

      If Not oCleBoll.SalvaDocumento("N") Then Return False

      dtrG!nota_tipork = NTSCStr(dtrT!et_tipork)
      dtrG!nota_anno = NTSCStr(dtrT!et_anno)
      dtrG!nota_serie = NTSCStr(dtrT!et_serie)
      dtrG!nota_numdoc = NTSCInt(dtrT!et_numdoc)
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Return False
    Finally
      Try
        ocldBase.ExecutePar("DELETE FROM motrans WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nInst)
      Catch
      End Try
    End Try
  End Function
End Class
