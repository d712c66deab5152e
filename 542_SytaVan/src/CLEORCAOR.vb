Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the purge of evaded orders (FRMORCAOR_F, 193): deletes, through CLDORCAOR (032), the
''' evaded orders of the chosen types dated up to a date (in a series, number range and year), and
''' the quotes up to that date that no delivery note still to invoice and no job order come from.
''' Progress goes to the form as "LABEL" events.
''' </summary>
Public Class CLEORCAOR
  Inherits CLE__BASN

  Public oCldCaor As CLDORCAOR

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDORCAOR"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldCaor = CType(ocldBase, CLDORCAOR)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  ''' <summary>True when the number range is in order (start not above end).</summary>
  Public Overridable Function ControllaMaggioreNum(ByVal lDanum As Integer, ByVal lAnum As Integer) As Boolean
    Return lDanum <= lAnum
  End Function

  ''' <summary>
  ''' Turns the order-type check boxes into the condition on td_tipork of the evaded orders
  ''' (strWhere; quotes are purged apart, see Esegui). False when no type is chosen.
  ''' </summary>
  Public Overridable Function ComponiTestoDaCk(ByVal bOrdcliAperti As Boolean, ByVal bOrdfor As Boolean, ByVal bOrdforAperti As Boolean, _
      ByVal bImpcli As Boolean, ByVal bImpprod As Boolean, ByVal bOrdprod As Boolean, ByVal bPreven As Boolean, ByRef strWhere As String) As Boolean
    Dim strTipi As String = ""
    Try
      Dim tipi(,) As Object = {{bOrdcliAperti, "#"}, {bOrdfor, "O"}, {bOrdforAperti, "$"}, {bImpcli, "R"}, {bImpprod, "Y"}, {bOrdprod, "H"}}
      For i As Integer = 0 To tipi.GetUpperBound(0)
        If CBool(tipi(i, 0)) Then strTipi &= If(strTipi = "", "", ", ") & CStrSQL(tipi(i, 1))
      Next
      strWhere = If(strTipi = "", "", "testord.td_tipork IN (" & strTipi & ")")
      If strTipi = "" AndAlso Not bPreven Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130542000000000001, "Selezionare almeno un tipo di ordine da cancellare.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>Without the series check every series is taken (""); with it, the series typed (blank: the series " ").</summary>
  Public Overridable Sub ElaboraSerie(ByVal bSerie As Boolean, ByRef strSerie As String)
    If Not bSerie Then
      strSerie = ""
    ElseIf NTSCStr(strSerie).Trim = "" Then
      strSerie = " "
    End If
  End Sub

  ''' <summary>
  ''' Deletes the evaded orders of the types in strWhere (with bFattur only those whose delivery
  ''' notes are invoiced) and, with bPreven, the quotes, dated up to strDatord, in the series
  ''' strSerie ("" any), numbers lDanum to lAnum, year nAnno (0 any).
  ''' </summary>
  Public Overridable Function Esegui(ByVal bOrdcliAperti As Boolean, ByVal bOrdfor As Boolean, ByVal bOrdforAperti As Boolean, _
      ByVal bImpcli As Boolean, ByVal bImpprod As Boolean, ByVal bOrdprod As Boolean, ByVal bPreven As Boolean, ByVal bFattur As Boolean, _
      ByVal nAnno As Integer, ByVal strDatord As String, ByVal lDanum As Integer, ByVal lAnum As Integer, ByVal strWhere As String, ByVal strSerie As String) As Boolean
    Dim ds As DataSet = Nothing
    Dim dsCollegati As DataSet = Nothing
    Dim dt As Date
    Try
      If NTSCStr(strDatord).Trim = "" OrElse Not Date.TryParseExact(NTSCStr(strDatord).Trim, New String() {"dd/MM/yyyy", "d/M/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130542000000000002, "Indicare una data ordine valida.")))
        Return False
      End If
      If Not ControllaMaggioreNum(lDanum, lAnum) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130542000000000003, "Il numero ordine iniziale non può essere maggiore di quello finale.")))
        Return False
      End If
      Dim bModuloTCO As Boolean = (ModuliExtDittaDitt(strDittaCorrente) And 4) <> 0

      If strWhere <> "" Then
        ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 130542000000000004, "Selezione ordini in corso...")))
        oCldCaor.SelezionaOrdini(strDittaCorrente, bFattur, strWhere, strSerie, strDatord, lDanum, lAnum, nAnno, ds)
        ' With bFattur an order comes once per linked row: it is deleted once.
        Dim lstFatti As New List(Of String)
        For i As Integer = 0 To ds.Tables("TESTORD").Rows.Count - 1
          With ds.Tables("TESTORD").Rows(i)
            Dim strChiave As String = NTSCStr(!td_tipork) & "/" & NTSCStr(!td_anno) & "/" & NTSCStr(!td_serie) & "/" & NTSCStr(!td_numord)
            If lstFatti.Contains(strChiave) Then Continue For
            lstFatti.Add(strChiave)
            ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 130542000000000005, "Cancellazione ordine |" & strChiave & "| in corso...")))
            oCldCaor.ElabNoPreventivo(strDittaCorrente, ds, i, NTSCStr(!td_tipork), bModuloTCO)
          End With
        Next
      End If

      If bPreven Then
        ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 130542000000000006, "Selezione preventivi in corso...")))
        oCldCaor.SelezionaPreventivi(strDittaCorrente, strDatord, strSerie, lDanum, lAnum, nAnno, ds)
        For i As Integer = 0 To ds.Tables("TESTORD").Rows.Count - 1
          ' A quote that a delivery note still to invoice, or a job order, comes from is kept.
          oCldCaor.SelezionaDatiPrev(strDittaCorrente, "Q", ds, i, dsCollegati)
          If dsCollegati.Tables("TESTMAG").Rows.Count > 0 Then Continue For
          oCldCaor.SelezionaDatiHY(strDittaCorrente, ds, i, dsCollegati)
          If dsCollegati.Tables("TESTORD").Rows.Count > 0 Then Continue For
          ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 130542000000000007, "Cancellazione preventivo |" & NTSCStr(ds.Tables("TESTORD").Rows(i)!td_numord) & "| in corso...")))
          oCldCaor.ElabPreventivo(strDittaCorrente, ds, i, "Q", bModuloTCO)
        Next
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function
End Class
