' Drives an inventory count list on top of the data layer held in oCldInve: it creates or reopens
' a numbered list, turns each scanned or typed code into a filled-in candidate row, merges that
' row into the shared LISTSAR table, and finally saves, suspends or closes the list, optionally
' writing a text export. A code is resolved through ValUdC, GS1-128 decoding, the BARCODE table
' and finally ARTICO. The state shared across calls is lLista, the number of the open list, and
' dsShared, the dataset bound by ApriInve. Most methods read both, so ApriInve, called directly or
' through CreaLista, must run first, and InitExt must run before anything that uses oCleDocu. Most
' methods send unexpected exceptions through GestError, then either rethrow them or raise a remote
' event, as GestErrorCallThrow decides.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Public Class CLERMINVE
	Inherits CLE__BASE

	' Dichiarazioni delle variabili di Classe
	Public oCldInve As CLDRMINVE
  ''' <summary>
  ''' Document entity created by InitExt; only TrascoUbicaz uses it, so it stays Nothing until
  ''' InitExt succeeds.
  ''' </summary>
  Public oCleDocu As CLEMGDOCU

  Public bChiediQta As Boolean
  Public bAggiungi As Boolean
  ''' <summary>
  ''' Number of the list currently open. ApriInve sets it, and VerificaArticolo, AggiungiNuovaRiga,
  ''' Sospendi, Cancella, CancellaInve and Spezza use it as the key.
  ''' </summary>
  Public lLista As Integer
  ''' <summary>
  ''' When False, VerificaArticolo refuses any article whose ar_gesubic is "S".
  ''' </summary>
  Public bExtended As Boolean = False
  ''' <summary>
  ''' When True, TrovaEsistArt and TrovaEsistUbic subtract the quantities of movements in progress
  ''' from the stock they return.
  ''' </summary>
  Public bConsideraMovInCorso As Boolean = False

  ''' <summary>
  ''' Raw barcode text passed to the GS1-128 decoder; TrovaArticoloEAN128 replaces it with
  ''' oApp.IS_BarcodeRead when IsBis() is True.
  ''' </summary>
  Public strEAN128Barcode As String = ""

  ''' <summary>
  ''' The fields from here down hold the parts decoded from the last GS1-128 read. VerificaArticolo
  ''' resets them to these initial values (phase -1, texts empty, numbers 0) before each lookup, and
  ''' TrovaArticoloEAN128 fills them.
  ''' </summary>
  Public nFaseArticoloDaBarcode As Integer = -1
  Public strUnMisDaBarcode As String = ""
  Public dColliDaBarcode As Decimal
  Public dQuantDaBarcode As Decimal
  Public strLottoXDaAnalotti As String = ""
  Public strEAN128Lotto As String = ""
  Public strEAN128Matric As String = ""
  Public strEAN128DtProd As String = ""
  Public strEAN128DtScad As String = ""

#Region " Custom Property "

  Private Moduli_P As Integer = 0
  Private ModuliExt_P As Integer = 0
  ''' <summary>
  ''' ModuliSup_P starts at 4 and the other five start at 0. Nothing in this class assigns them
  ''' again, so the read-only properties below always return these values.
  ''' </summary>
  Private ModuliSup_P As Integer = 4
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  Public ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

#End Region

#Region " Init "
  ''' <summary>
  ''' Assigns strNomeDal before the base Init call. It then takes oCldInve from ocldBase (the
  ''' implicit narrowing compiles under Option Strict Off) and initialises it with oApp.
  ''' </summary>
  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
      ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

    strNomeDal = "BDRMINVE"

    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

    oCldInve = ocldBase

    oCldInve.Init(oApp)

    Init = True

  End Function

#End Region

  ''' <summary>
  ''' Loads the BEMGDOCU entity dynamically through NTSIstanziaDll, relays its remote events to this
  ''' object's listeners, and runs its Init and then its InitExt; a False from either is returned as
  ''' it is. Must complete before TrascoUbicaz is called.
  ''' </summary>
  Overridable Function InitExt() As Boolean
    Try

      Dim strErr As String = ""

      Dim oObj As Object = Nothing

      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BERMINVE", "BEMGDOCU", oObj, strErr) Then
        Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strErr & "|"))
      Else
        oCleDocu = oObj

        ' The handler is attached before the entity's Init, so any message raised during its Init
        ' and InitExt already reaches this object's listeners.
        AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntityDocu

        If Not oCleDocu.Init(oApp, oScript, oCleComm, "", False, "", "") Then
          Return False
        End If

        If Not oCleDocu.InitExt() Then
          Return False
        End If
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Passes every event of the document entity on unchanged through ThrowRemoteEvent, so the caller
  ''' of this class receives it as if this class had raised it.
  ''' </summary>
  Overridable Sub GestisciEventiEntityDocu(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try

      ThrowRemoteEvent(e)

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Sub

#Region " CHIEDI CARICAMAGA "
  ''' <summary>
  ''' Fetches the warehouses from the data layer and rewrites each "val" in place into a fixed
  ''' 25-character label "[cod] val". For example, cod 3 with val "Main" becomes "[3] Main" padded
  ''' with spaces to 25 characters, and longer text is cut at 25.
  ''' </summary>
  Overridable Function CaricaMaga(ByRef dttMaga As DataTable) As Boolean
    Try

      If Not oCldInve.CaricaMaga(strDittaCorrente, dttMaga) Then
        Return False
      End If

      For liCont As Integer = 0 To dttMaga.Rows.Count - 1

        ' PadRight before Substring guarantees at least 25 characters, so Substring(0, 25) can
        ' never run past the end of the string.
        dttMaga.Rows(liCont)("val") = ("[" & NTSCInt(dttMaga.Rows(liCont)("cod")) & "] " & NTSCStr(dttMaga.Rows(liCont)("val"))).PadRight(25).Substring(0, 25)

      Next

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " CREAZIONE LISTA + APERTURA PER CARICAMENTO + PASSA DATASET "
  '***************************************************************************************************************
  ' Crea una nuova rettifica e passa alla pagina per la Creazione del Movimento/Articolo.
  '***************************************************************************************************************
  Overridable Function CreaLista(ByVal strDescr As String, ByVal lMaga As Integer, ByRef dsOut As DataSet) As Boolean
    ' Picks the lowest free list code from 1 to 9999 among those returned by TrovaCodLsar, creates
    ' the list for the current user and warehouse, then opens it with ApriInve, which sets lLista
    ' and dsShared. For example, with codes 1, 2 and 4 in use, code 3 is chosen.
    Try
      Dim dttTmp As New DataTable
      Dim lCont As Integer
      Dim lNewRet As Integer = 0

      If Not oCldInve.TrovaCodLsar(strDittaCorrente, dttTmp) Then
        Return False
      End If

      ' Linear scan: the first code with no matching tb_codlsar row wins, and the loop stops
      ' there.
      For lCont = 1 To 9999
        If dttTmp.Select("tb_codlsar = " & lCont).Length = 0 Then
          lNewRet = lCont
          Exit For
        End If
      Next

      ' lNewRet stays 0 only when all 9999 codes are taken; the user gets a message and nothing is
      ' created.
      If lNewRet = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", _
          oApp.Tr(Me, 128956667424968146, "Raggiunto il numero massimo di liste possibili." & vbNewLine & _
          "Per poter continuare procedere alla cancellazione delle liste non più usate " & _
          " dal programma di 'Liste Selezionate Articoli'")))
        Return False
      End If

      If Not oCldInve.CreaLista(strDittaCorrente, strDescr, lMaga, oApp.User.Nome, lNewRet, dttTmp) Then
        Return False
      End If

      If Not ApriInve(lNewRet, dsOut) Then
        Return False
      End If

      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " TrascoUbicaz "
  ''' <summary>
  ''' Delegates to the document entity, which may rewrite strUbicaz in place because it is passed
  ''' ByRef. Requires InitExt to have set oCleDocu.
  ''' </summary>
  Overridable Function TrascoUbicaz(ByRef strUbicaz As String, ByVal lMaga As Integer) As Boolean
    Try
      Return oCleDocu.TrascodificaUbicazione(lMaga, strUbicaz, True, False)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " VERIFICA ARTICOLO + PASSA "
  'Scritta in analogia con quella presente nella DOMOV
  Overridable Function VerificaArticolo(ByVal strArt As String, ByVal lMaga As Integer, _
  ByRef dttArtico As DataTable, _
  ByRef dttDati As DataTable, _
  ByRef dttUm As DataTable, _
  ByRef dttFase As DataTable, _
  ByRef dttTco As DataTable, _
  ByRef dttUdC As DataTable, _
  ByRef lUltFase As Integer) As Boolean
    ' Turns one code into a candidate row in dttDati.Rows(0), which must already exist, and fills
    ' the lookup tables the entry needs. A numeric code is first tried through ValUdC: a hit fills
    ' the row from that record and returns early, without building the phase, tco or unit tables.
    ' Any other code goes through GS1-128 decoding, then the BARCODE table, and must then exist in
    ' ARTICO.
    Try

      Dim dttTmp As New DataTable
      Dim dttMaga As New DataTable
      Dim dttBarcode As New DataTable

      Dim lFase As Integer = 0
      Dim lNewRiga As Integer

      Dim strTagl As String = ""
      Dim strUMP As String = ""
      Dim strTrovatoBC As String = ""

      Dim lIndTago As Integer = -1
      Dim bTrovatoBC As Boolean = False

      Dim strApp As String
      Dim dttApp As DataTable
      Dim lLottoOut As Integer

      ' The new row number is the highest xx_list returned for the current list plus one, so 41
      ' becomes 42; with no rows it is 0.
      If Not oCldInve.MaxIDListsar(strDittaCorrente, lLista, dttTmp) Then
        Return False
      End If

      If Not dttTmp.Rows.Count = 0 Then
        lNewRiga = NTSCInt(dttTmp.Rows(0)("xx_list")) + 1
      Else
        lNewRiga = 0
      End If

      If IsNumeric(strArt) Then

        ' Only a found row takes this branch; otherwise processing falls through to the barcode
        ' path below.
        If oCldInve.ValUdC(strDittaCorrente, strArt, 1, dttUdC) Then
          If Not dttUdC.Rows.Count = 0 Then
            With dttDati.Rows(0)
              .Item("codditt") = strDittaCorrente
              .Item("lsa_riga") = lNewRiga
              .Item("lsa_codlsar") = lLista
              .Item("lsa_codart") = dttUdC.Rows(0)("mp_codart")
              .Item("lsa_fase") = dttUdC.Rows(0)("mp_fase")
              .Item("lsa_matric") = dttUdC.Rows(0)("mp_matric")
              .Item("lsa_lotto") = dttUdC.Rows(0)("mp_lotto")
              .Item("xx_lottox") = dttUdC.Rows(0)("mp_codalflot")

              ' A numeric lot without an alphanumeric code gets its code looked up in ANALOTTI for
              ' that article. If nothing is found, xx_lottox keeps the blank value copied from
              ' mp_codalflot.
              If NTSCInt(dttUdC.Rows(0)("mp_lotto")) <> 0 AndAlso NTSCStr(dttUdC.Rows(0)("mp_codalflot")).Trim = "" Then
                Dim dttAppo As New DataTable
                oCldInve.ValCodiceDb(NTSCStr(dttUdC.Rows(0)("mp_lotto")), strDittaCorrente, "ANALOTTI", "N", _
                  "", dttAppo, NTSCStr(dttUdC.Rows(0)("mp_codart")))
                If dttAppo.Rows.Count > 0 Then .Item("xx_lottox") = dttAppo.Rows(0)("alo_lottox")
              End If

              .Item("lsa_commeca") = dttUdC.Rows(0)("mp_commeca")
              .Item("lsa_tctaglia") = dttUdC.Rows(0)("mp_tctaglia")
              .Item("lsa_tcindtagl") = dttUdC.Rows(0)("mp_tcindtagl")
              .Item("lsa_esist") = dttUdC.Rows(0)("mp_quant")

              ' The warehouse record read here supplies the defaults used below and the gesubic
              ' flag.
              If Not oCldInve.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", _
              "", dttMaga) Then
                Return False
              End If

              ' Warehouse defaults apply only where the warehouse does not manage that field and
              ' the row has no value yet, for lsa_ubicaz, lsa_matric and the lot in turn. The
              ' default alphanumeric lot is turned into its numeric lot through VerificaLotto.
              If NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" And NTSCStr(.Item("lsa_ubicaz")).Trim = "" Then
                .Item("lsa_ubicaz") = dttMaga.Rows(0).Item("tb_dubicaz")
              End If

              If NTSCStr(dttMaga.Rows(0)("tb_gestmat")) = "N" And NTSCStr(.Item("lsa_matric")).Trim = "" Then
                .Item("lsa_matric") = dttMaga.Rows(0).Item("tb_dmatric")
              End If

              If NTSCStr(dttMaga.Rows(0)("tb_gestlot")) = "N" And NTSCInt(.Item("lsa_lotto")) = 0 Then
                .Item("xx_lottox") = dttMaga.Rows(0).Item("tb_dlottox")

                VerificaLotto(NTSCStr(.Item("xx_lottox")), NTSCStr(.Item("lsa_codart")), lLottoOut)

                .Item("lsa_lotto") = lLottoOut
              End If

              .Item("gesubic") = dttMaga.Rows(0).Item("tb_gestubi")

              ' The article read here supplies the ar_gesubic check that follows.
              If Not oCldInve.ValCodiceDb(NTSCStr(.Item("lsa_codart")), strDittaCorrente, "ARTICO", _
              "S", "", dttArtico) Then
                Return False
              End If

              'Se non esiste il modulo della logistica avanzata non gestisco
              'gli articoli con ubicazione 
              If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" And Not bExtended Then
                ThrowRemoteEvent(New NTSEventArgs("", _
                  oApp.Tr(Me, 129296978660156250, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
                Return False
              End If

              If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then
                ' An article without location management gets the fixed placeholder of twelve
                ' dashes, which GestioneUbicazioni also treats as having no location.
                .Item("lsa_ubicaz") = "".PadLeft(12, "-")
              End If

              If Not oCldInve.ValCodiceDb(NTSCStr(.Item("lsa_codart")), strDittaCorrente, "ARTICO", _
              "S", "", dttArtico) Then
                Return False
              End If

              .Item("gesubicart") = dttArtico.Rows(0)("ar_gesubic")
            End With

            strArt = ""

            Return True
          End If

        End If

      End If

      ' Clears the values left by the previous GS1-128 read, so a plain barcode or article code
      ' does not inherit them.
      nFaseArticoloDaBarcode = -1
      strUnMisDaBarcode = ""
      dColliDaBarcode = 0
      dQuantDaBarcode = 0
      strLottoXDaAnalotti = ""
      strEAN128Lotto = ""
      strEAN128Matric = ""
      strEAN128DtProd = ""
      strEAN128DtScad = ""

      'Nuovo trattamento dei GS1-128
      strApp = ""
      ' When the GS1-128 decoder returns an article, its code replaces the input; otherwise the
      ' input is looked up as typed.
      If TrovaArticoloEAN128(strArt, strApp) = True Then
        If strApp <> "" Then strArt = strApp
      End If

      ' A BARCODE hit sets the article, phase, unit and tctaglia from the barcode record and keeps
      ' the scanned text in lsa_barcode; a blank tctaglia becomes a single space.
      If oCldInve.ValCodiceDb(strArt, strDittaCorrente, "BARCODE", "S", "", dttBarcode) Then

        dttDati.Rows(0).Item("lsa_barcode") = strArt

        lIndTago = NTSCInt(dttBarcode.Rows(0)("bc_fase"))

        strUMP = NTSCStr(dttBarcode.Rows(0)("bc_unmis"))

        strTagl = NTSCStr(dttBarcode.Rows(0)("bc_tagl"))

        If strTagl = "" Then
          strTagl = " "
        End If

        strArt = NTSCStr(dttBarcode.Rows(0)("bc_codart"))

        bTrovatoBC = True

      End If

      If Not oCldInve.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttArtico) Then
        Return False
      End If

      ' Only ar_tipoopz " " or "O" passes; any other value stops with a message.
      If dttArtico.Rows(0).Item("ar_tipoopz").ToString() = " " OrElse dttArtico.Rows(0).Item("ar_tipoopz").ToString() = "O" Then

      Else
        ThrowRemoteEvent(New NTSEventArgs("", _
         oApp.Tr(Me, 127791222093125000, _
                  "Impossibile movimentare articoli non reali")))
        Return False
      End If

      'Se non esiste il modulo della logistica avanzata non gestisco
      'gli articoli con ubicazione 
      If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" And Not bExtended Then
        ThrowRemoteEvent(New NTSEventArgs("", _
          oApp.Tr(Me, 129296988800312500, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
        Return False
      End If

      If Not oCldInve.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMaga) Then
        Return False
      End If

      With dttDati.Rows(0)
        .Item("codditt") = strDittaCorrente
        .Item("lsa_riga") = lNewRiga
        .Item("lsa_codlsar") = lLista
        .Item("lsa_codart") = strArt
        .Item("lsa_tcindtagl") = dttArtico.Rows(0).Item("ar_codtagl")

        If bTrovatoBC Then
          .Item("lsa_fase") = lIndTago
          .Item("lsa_tctaglia") = strTagl
          dttDati.Rows(0)("ump") = strUMP
        End If

        ' Location rules apply in order, and later ones override earlier ones. A warehouse without
        ' location management takes tb_dubicaz, and an article without it takes twelve dashes.
        ' When the warehouse lacks it but the article has it, tb_dubicaz is used, or ar_ubicaz if
        ' that is blank: with tb_dubicaz blank and ar_ubicaz "A1", the row gets "A1".
        If NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" Then
          .Item("lsa_ubicaz") = dttMaga.Rows(0).Item("tb_dubicaz")
        End If

        If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then
          .Item("lsa_ubicaz") = "".PadLeft(12, "-")
        End If

        If NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" Then
          .Item("lsa_ubicaz") = dttMaga.Rows(0).Item("tb_dubicaz")
          If NTSCStr(.Item("lsa_ubicaz")).Trim = "" Then .Item("lsa_ubicaz") = dttArtico.Rows(0).Item("ar_ubicaz")
        End If

        ' lsa_matric and the lot take the warehouse defaults only when the article manages them
        ' and the warehouse does not.
        If NTSCStr(dttMaga.Rows(0)("tb_gestmat")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gestmatr")) = "S" Then
          .Item("lsa_matric") = dttMaga.Rows(0).Item("tb_dmatric")
        End If

        If NTSCStr(dttMaga.Rows(0)("tb_gestlot")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_geslotti")) = "S" Then
          .Item("xx_lottox") = dttMaga.Rows(0).Item("tb_dlottox")

          VerificaLotto(NTSCStr(.Item("xx_lottox")), NTSCStr(.Item("lsa_codart")), lLottoOut)

          .Item("lsa_lotto") = lLottoOut
        End If

      End With

      With dttDati.Rows(0)

        ' Copies the article's management flags onto the row; PreparaDati reads gesfase and gestco
        ' from it.
        .Item("gescomm") = dttArtico.Rows(0).Item("ar_gescomm")

        .Item("geslotto") = dttArtico.Rows(0)("ar_geslotti")

        .Item("gesmatri") = dttArtico.Rows(0)("ar_gestmatr")

        ' A barcode already fixed the phase and tctaglia, so both flags are set to "N" and no
        ' choice lists are built for them.
        If Not bTrovatoBC Then
          .Item("gesfase") = dttArtico.Rows(0).Item("ar_gesfasi")
          .Item("gestco") = dttArtico.Rows(0).Item("ar_codtagl")
        Else
          .Item("gesfase") = "N"
          .Item("gestco") = "N"
        End If

        .Item("gesubicart") = dttArtico.Rows(0).Item("ar_gesubic")

        .Item("gesubic") = dttMaga.Rows(0).Item("tb_gestubi")

        ' A warehouse that does not manage lsa_matric or lots forces those flags to "N" after
        ' writing its defaults, so later steps treat them as not managed. A gescomm of "O" is
        ' likewise turned into "N".
        If NTSCStr(dttMaga.Rows(0)("tb_gestmat")) = "N" Then
          If NTSCStr(.Item("gesmatri")) = "S" Then
            .Item("lsa_matric") = dttMaga.Rows(0).Item("tb_dmatric")
          End If
          .Item("gesmatri") = "N"
        End If

        If NTSCStr(dttMaga.Rows(0)("tb_gestlot")) = "N" Then
          If NTSCStr(.Item("geslotto")) = "S" Then
            .Item("xx_lottox") = dttMaga.Rows(0).Item("tb_dlottox")

            VerificaLotto(NTSCStr(.Item("xx_lottox")), NTSCStr(.Item("lsa_codart")), lLottoOut)

            .Item("lsa_lotto") = lLottoOut
          End If
          .Item("geslotto") = "N"
        End If

        If NTSCStr(.Item("gescomm")) = "O" Then .Item("gescomm") = "N"
      End With

      ' Builds the phase and tco lists as the row's flags require, then the unit list, all from
      ' the article that was found.
      If Not PreparaDati(NTSCStr(dttArtico.Rows(0)("ar_codart")), dttDati.Rows(0), dttFase, lUltFase, _
      dttTco) Then
        Return False
      End If

      If Not PreparaUMP(dttArtico.Rows(0), dttUm) Then
        Return False
      End If

      dttUdC.Dispose()
      dttTmp.Dispose()
      dttBarcode.Dispose()
      dttMaga.Dispose()

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        ' When an error is reported rather than rethrown, pending edits in dsShared are undone.
        dsShared.RejectChanges()
      End If
    End Try
  End Function

  ''' <summary>
  ''' Recognises only GS1-128 strings with identifier 01 at position 0 and 10 at position 16, as in
  ''' "010801234567890110L123". The 13 characters from index 3 ("8012345678901") are looked up in
  ''' BARCODE, and the text from index 18 ("L123") is resolved as a lot of that article. Returns
  ''' False for strings that are shorter than 18 characters or laid out differently, and for unknown
  ''' barcodes.
  ''' </summary>
  Overridable Function VerificaGS1(ByVal strCode As String, ByRef strBarcodeOut As String, ByRef lLottoOut As Integer) As Boolean
    Try

      Dim dttTmp As New DataTable

      ' 18 characters is the minimum length that reaches the lot part starting at index 18.
      If strCode.Length < 18 Then
        Return False
      End If

      'Verifica codici a barre GS1-128 (solo applicazione 01 lotto 10) lettura automatica
      If strCode.IndexOf("01") = 0 And strCode.IndexOf("10", 16) = 16 Then
        strBarcodeOut = strCode.Substring(3, 13)
        If oCldInve.ValCodiceDb(strBarcodeOut, strDittaCorrente, "BARCODE", "S", "", dttTmp) Then
          Return VerificaLotto(strCode.Substring(18), NTSCStr(dttTmp.Rows(0).Item("bc_codart")), lLottoOut)
        End If
      End If

      Return False

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Fills dttUm with one row per unit of the article, with code and text equal: ar_unmis always,
  ''' then ar_unmis2 and ar_confez2 when they are not blank. dttUm must arrive without cod and val
  ''' columns, since adding a column name that already exists throws.
  ''' </summary>
  Overridable Function PreparaUMP(ByVal dtrArtico As DataRow, ByRef dttUm As DataTable) As Boolean
    Try

      dttUm.Columns.Add("cod")
      dttUm.Columns.Add("val")

      dttUm.Rows.Add()
      dttUm.Rows(0)("cod") = dtrArtico("ar_unmis")
      dttUm.Rows(0)("val") = dtrArtico("ar_unmis")

      If NTSCStr(dtrArtico.Item("ar_unmis2")).Trim <> "" Then
        dttUm.Rows.Add()
        dttUm.Rows(1)("cod") = dtrArtico("ar_unmis2")
        dttUm.Rows(1)("val") = dtrArtico("ar_unmis2")
      End If

      If NTSCStr(dtrArtico.Item("ar_confez2")).Trim <> "" Then
        dttUm.Rows.Add()
        ' Uses Count - 1 because this row is the second or the third, depending on whether
        ' ar_unmis2 was added.
        dttUm.Rows(dttUm.Rows.Count - 1)("cod") = dtrArtico("ar_confez2")
        dttUm.Rows(dttUm.Rows.Count - 1)("val") = dtrArtico("ar_confez2")
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Fills only the lists the row's flags call for. The phase list is built when gesfase is "S",
  ''' and lFase then gets its value from PreparaFase. The tco list is built when gestco converts to
  ''' a non-zero number.
  ''' </summary>
  Overridable Function PreparaDati(ByVal strArt As String, ByVal dtrDati As DataRow, ByRef dttFase As DataTable, _
                                   ByRef lFase As Integer, ByRef dttTco As DataTable) As Boolean
    Try

      If NTSCStr(dtrDati("gesfase")) = "S" Then
        If Not oCldInve.PreparaFase(strDittaCorrente, strArt, dttFase, lFase) Then
          Return False
        End If
      End If

      If NTSCInt(dtrDati("gestco")) <> 0 Then
        If Not PreparaTco(strArt, dttTco) Then
          Return False
        End If
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Builds a tco choice list from columns tb_dest01 to tb_dest24 of the first row returned,
  ''' skipping blank ones, with code and text equal. Like PreparaUMP, it needs dttTco to have no cod
  ''' and val columns yet.
  ''' </summary>
  Overridable Function PreparaTco(ByVal strArt As String, ByRef dttTco As DataTable) As Boolean
    Try

      Dim dttApp As New DataTable
      Dim lTco As Integer

      If Not oCldInve.PreparaTco(strDittaCorrente, strArt, dttApp) Then
        Return False
      End If

      ' Columns are added only when the data layer returned a row; otherwise dttTco is left
      ' without any.
      If Not dttApp.Rows.Count = 0 Then
        dttTco.Columns.Add("cod")
        dttTco.Columns.Add("val")

        For lTco = 1 To 24
          ' lTco.ToString.PadLeft(2, "0") gives "01" to "24", matching the column names.
          If Not dttApp.Rows(0).Item("tb_dest" & lTco.ToString.PadLeft(2, "0")).ToString.Trim = "" Then
            dttTco.Rows.Add()
            dttTco.Rows(dttTco.Rows.Count - 1).Item("val") = dttApp.Rows(0).Item("tb_dest" & lTco.ToString.PadLeft(2, "0"))
            dttTco.Rows(dttTco.Rows.Count - 1).Item("cod") = dttApp.Rows(0).Item("tb_dest" & lTco.ToString.PadLeft(2, "0"))
          End If
        Next
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Loads the list into dsOut and makes it the current list by setting lLista and dsShared. It
  ''' then applies the database and class default values and hooks the column change handlers on
  ''' LISTSAR.
  ''' </summary>
  Overridable Function ApriInve(ByVal lApriLista As Integer, ByRef dsOut As DataSet) As Boolean
    Try

      If Not oCldInve.ApriInve(strDittaCorrente, lApriLista, dsOut) Then
        Return False
      End If

      lLista = lApriLista

      oCldInve.SetTableDefaultValueFromDB("LISTSAR", dsOut)

      SetDefaultValue(dsOut)

      dsShared = dsOut

      ' From here on, BeforeColUpdate and AfterColUpdate run for every edit to LISTSAR, including
      ' those made by CopiaDati.
      AddHandler dsShared.Tables("LISTSAR").ColumnChanging, AddressOf BeforeColUpdate
      AddHandler dsShared.Tables("LISTSAR").ColumnChanged, AddressOf AfterColUpdate

      ' AcceptChanges marks the loaded and defaulted data as unchanged, so only later edits count
      ' as changes for SalvaInve.
      dsShared.AcceptChanges()

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Writes the LISTSAR table through the data layer. Only after a successful write are its changes
  ''' accepted, so failed edits stay pending.
  ''' </summary>
  Overridable Function SalvaInve() As Boolean
    Try

      If Not oCldInve.SalvaInve(strDittaCorrente, dsShared.Tables("LISTSAR")) Then
        Return False
      End If

      dsShared.Tables("LISTSAR").AcceptChanges()

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Overridable Function CancellaInve() As Boolean
    Try

      ' Deletes by lLista, the list opened last.
      Return oCldInve.CancellaInve(strDittaCorrente, lLista)

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Closes the current list. Every row is marked lsa_trattato "S" and saved, a text file is
  ''' written when bGenera is True, and the state of the first row's lsa_codlsar is set to "C".
  ''' LISTSAR must therefore hold at least one row.
  ''' </summary>
  Overridable Function Completa(ByVal bGenera As Boolean, ByVal bBarcode As Boolean, ByRef strNomeFile As String) As Boolean
    Try

      Dim strApp As String = ""
      Dim strEsist As String = ""
      Dim dtrDati As DataRow
      Dim i As Integer

      ' The flag is set on dsShared before SalvaInve, so it is part of the save.
      For Each dtrDati In dsShared.Tables("LISTSAR").Rows
        dtrDati("lsa_trattato") = "S"
      Next

      If Not SalvaInve() Then
        Return False
      End If

      If bGenera Then
        For i = 0 To dsShared.Tables("LISTSAR").Rows.Count - 1
          dtrDati = dsShared.Tables("LISTSAR").Rows(i)

          ' Rows with zero quantity are left out of the file. Each line is a code padded to
          ' CodartMaxLen followed by an 18-character quantity with three decimals and a comma:
          ' 12.5 becomes "00000000000012,500" and -3.25 becomes "-0000000000003,250".
          If Not NTSCDec(dtrDati.Item("lsa_esist")) = 0 Then
            If NTSCDec(dtrDati.Item("lsa_esist")) > 0 Then
              ' ToString("0.000") follows the current culture; the Replace makes the separator a
              ' comma when the culture gives a dot.
              strEsist = NTSCDec(dtrDati.Item("lsa_esist")).ToString("0.000").PadLeft(18, "0").Replace(".", ",")
            Else
              strEsist = "-" & Math.Abs(NTSCDec(dtrDati.Item("lsa_esist"))).ToString("0.000").PadLeft(17, "0").Replace(".", ",")
            End If

            If bBarcode Then
              If Not NTSCStr(dtrDati.Item("lsa_barcode")).Trim = "" Then
                ' With bBarcode set, the scanned barcode is written when there is one. Otherwise
                ' the article, phase and tctaglia are joined, as in "ART1 - 2.M", then padded and
                ' cut to CodartMaxLen.
                strApp &= dtrDati.Item("lsa_barcode").ToString.PadRight(CodartMaxLen) & strEsist & vbNewLine
              Else
                strApp &= (dtrDati.Item("lsa_codart").ToString & " - " & dtrDati.Item("lsa_fase").ToString & "." & dtrDati.Item("lsa_tctaglia").ToString).PadRight(CodartMaxLen).Substring(0, CodartMaxLen) & strEsist & vbNewLine
              End If
            Else
              strApp &= dtrDati.Item("lsa_codart").ToString.PadRight(CodartMaxLen) & strEsist & vbNewLine
            End If
          End If

          dtrDati = Nothing
        Next

        ' Drops the last vbNewLine (two characters), so the file ends without an empty line.
        If strApp.Length > 0 Then strApp = strApp.Substring(0, strApp.Length - 2)

        ' The folder and extension come from the BSRMINVE settings, and an empty folder falls back
        ' to oApp.AscDir. File.Delete does nothing when the file is absent, and the StreamWriter
        ' then writes a new file.
        Dim strDir As String = NTSCStr(oCldInve.GetSettingBus("BSRMINVE", "OPZIONI", ".", "DirFile"))
        Dim strEst As String = NTSCStr(oCldInve.GetSettingBus("BSRMINVE", "OPZIONI", ".", "ExtFile"))

        If strDir = "" Then strDir = oApp.AscDir
        System.IO.File.Delete(strDir & "\" & strNomeFile & strEst)
        Using oWr As New System.IO.StreamWriter(strDir & "\" & strNomeFile & strEst)
          oWr.Write(strApp)
        End Using
      End If

      ' The state is keyed by the first row's list code, not by lLista.
      If Not oCldInve.AggiornaStatoSospeso(strDittaCorrente, NTSCInt(dsShared.Tables("LISTSAR").Rows(0)("lsa_codlsar")), "C") Then
        Return False
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Overridable Function ApriElencoListe(ByVal strNome As String, ByRef dttApri As DataTable) As Boolean
    Try

      Return oCldInve.ApriElencoListe(strDittaCorrente, strNome, dttApri)

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Turns an alphanumeric lot code into its numeric lot for the article through
  ''' VerificaLottoAlfanum. Returns False and leaves lLotto unchanged when no lot is found.
  ''' </summary>
  Overridable Function VerificaLotto(ByVal strLotto As String, ByVal strArt As String, ByRef lLotto As Integer) As Boolean
    Try

      Dim dttLotto As New DataTable

      If Not oCldInve.VerificaLottoAlfanum(strDittaCorrente, strLotto, strArt, dttLotto) Then
        Return False
      End If

      ' A query that succeeds but returns no rows also counts as no lot.
      If dttLotto.Rows.Count = 0 Then
        Return False
      End If

      lLotto = NTSCInt(dttLotto.Rows(0)("alo_lotto"))

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Converts a count in unit strUm into the article's main unit. The main unit is kept as it is,
  ''' ar_unmis2 is divided by ar_conver, and ar_confez2 is multiplied by ar_qtacon2. For example, 10
  ''' in ar_unmis2 with ar_conver 4 gives 2.5, and 10 in ar_confez2 with ar_qtacon2 6 gives 60. A
  ''' unit that matches none leaves dQta unchanged and still returns True.
  ''' </summary>
  Overridable Function CalcolaQta(ByVal strArt As String, ByVal dColli As Decimal, ByVal strUm As String, ByRef dQta As Decimal) As Boolean
    Try

      Dim dttTmp As New DataTable
      Dim dtrTmp As DataRow

      If Not oCldInve.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttTmp) Then
        Return False
      End If

      dtrTmp = dttTmp.Rows(0)

      ' Select Case takes the first Case that matches, so if two unit fields hold the same text,
      ' the earlier conversion wins.
      Select Case strUm
        Case NTSCStr(dtrTmp("ar_unmis"))
          dQta = dColli
        Case NTSCStr(dtrTmp("ar_unmis2"))
          dQta = dColli / NTSCDec(dtrTmp("ar_conver"))
        Case NTSCStr(dtrTmp("ar_confez2"))
          dQta = dColli * NTSCDec(dtrTmp("ar_qtacon2"))
      End Select

      dtrTmp = Nothing

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

#End Region

#Region " SOSPENDI "
  ''' <summary>
  ''' Saves pending edits first, then marks the current list with state "S"; if the save fails, the
  ''' state is not changed.
  ''' </summary>
  Overridable Function Sospendi() As Boolean
    Try

      If Not SalvaInve() Then
        Return False
      End If

      Return oCldInve.AggiornaStatoSospeso(strDittaCorrente, lLista, "S")

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " CANCELLA "
  ''' <summary>
  ''' Deletes through oCldInve.Cancella, using lLista as the key.
  ''' </summary>
  Overridable Function Cancella() As Boolean
    Try

      If Not oCldInve.Cancella(strDittaCorrente, lLista) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " Codici Barre Articolo "
  Overridable Function TrovaBC(ByVal strCodart As String, ByRef dttTmp As DataTable) As Boolean
    Try
      Return oCldInve.TrovaBC(strDittaCorrente, strCodart, dttTmp)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

#End Region

#Region " TROVA ESISTENZA ARTICOLO "
  ''' <summary>
  ''' Returns stock per warehouse for a row, or for strArt alone when dtrRow is Nothing; that path
  ''' returns at once, without the in-progress adjustment. With bConsideraMovInCorso, in-progress
  ''' quantities are subtracted per xx_maga: a warehouse with 100 and 30 in progress shows 70. A
  ''' warehouse found only among the in-progress rows is added with its quantity negated, for
  ''' example -15.
  ''' </summary>
  Overridable Function TrovaEsistArt(ByVal dtrRow As DataRow, ByRef dttTmp As DataTable, Optional ByVal strArt As String = "") As Boolean
    Try

      Dim arrDtrTmp() As DataRow
      Dim dttApp As New DataTable

      If dtrRow Is Nothing Then
        Return oCldInve.TrovaEsistArt(strDittaCorrente, strArt, dttTmp)
      Else
        If Not oCldInve.TrovaEsistArt(strDittaCorrente, dtrRow, dttTmp) Then
          Return False
        End If
      End If

      If bConsideraMovInCorso Then
        'ricerco anche qta in corso
        If Not oCldInve.TrovaEsistArtInCorso(strDittaCorrente, dtrRow, dttApp) Then
          Return False
        End If

        For lCont As Integer = 0 To dttApp.Rows.Count - 1
          arrDtrTmp = dttTmp.Select("xx_maga = " & NTSCInt(dttApp.Rows(lCont).Item("xx_maga")))

          If arrDtrTmp.Length = 0 Then
            dttTmp.Rows.Add()
            dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttApp.Rows(lCont).ItemArray
            ' The copied row's quantity is negated, so it reads as zero stock minus the
            ' in-progress quantity.
            dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant"))
          Else
            arrDtrTmp(0)("xx_quant") = NTSCDec(arrDtrTmp(0)("xx_quant")) - NTSCDec(dttApp.Rows(lCont)("xx_quant"))
          End If
        Next
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " TROVA ESISTENZA UBICAZIONE "
  ''' <summary>
  ''' Works like TrovaEsistArt but matches on warehouse and location together (xx_maga and
  ''' xx_ubicaz), with CStrSQL quoting the location in the Select filter.
  ''' </summary>
  Overridable Function TrovaEsistUbic(ByVal dtrRow As DataRow, ByRef dttTmp As DataTable, Optional ByVal strArt As String = "") As Boolean
    Try

      Dim arrDtrTmp() As DataRow
      Dim dttApp As New DataTable

      If dtrRow Is Nothing Then
        Return oCldInve.TrovaEsistUbic(strDittaCorrente, strArt, dttTmp)
      Else
        If Not oCldInve.TrovaEsistUbic(strDittaCorrente, dtrRow, dttTmp) Then
          Return False
        End If
      End If

      If bConsideraMovInCorso Then
        'ricerco anche qta in corso
        If Not oCldInve.TrovaEsistUbicInCorso(strDittaCorrente, dtrRow, dttApp) Then
          Return False
        End If

        For lCont As Integer = 0 To dttApp.Rows.Count - 1
          arrDtrTmp = dttTmp.Select("xx_maga = " & NTSCInt(dttApp.Rows(lCont).Item("xx_maga")) & _
           " AND xx_ubicaz = " & CStrSQL(dttApp.Rows(lCont).Item("xx_ubicaz")))

          If arrDtrTmp.Length = 0 Then
            dttTmp.Rows.Add()
            dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttApp.Rows(lCont).ItemArray
            dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant"))
          Else
            arrDtrTmp(0)("xx_quant") = NTSCDec(arrDtrTmp(0)("xx_quant")) - NTSCDec(dttApp.Rows(lCont)("xx_quant"))
          End If
        Next
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " VERIFICA BARCODE ARTICOLO "
  ''' <summary>
  ''' Resolves a code to an article and returns its description, stock texts and picture path. A
  ''' numeric code starting with "8" is first tried through ValUdC, then BARCODE is tried, and the
  ''' result must exist in ARTICO. Availability is ap_esist + ap_ordin - ap_impeg and the net figure
  ''' is ap_esist - ap_prenot: with 100, 20, 30 and 10, both texts show 90.
  ''' </summary>
  Overridable Function VerificaBarcodeArticolo(ByRef strArt As String, ByVal lMaga As Integer, ByRef strNomeArt As String, ByRef strDescr As String, ByRef strEsist As String, ByRef strDispo As String, ByRef strDispoNetta As String, ByRef strPath As String) As Boolean
    Try

      Dim dttTmp As New DataTable
      Dim dttApp As New DataTable

      ' Empty input returns False at once, which also keeps Substring(0, 1) below from failing on
      ' an empty string.
      If strArt = "" Then
        Return False
      End If

      If IsNumeric(strArt) And strArt.Substring(0, 1) = "8" Then

        If oCldInve.ValUdC(strDittaCorrente, strArt, 1, dttTmp) Then
          If Not dttTmp.Rows.Count = 0 Then
            strNomeArt = NTSCStr(dttTmp.Rows(0)("mp_codart"))
            strArt = strNomeArt
          End If
        End If

      End If

      If oCldInve.ValCodiceDb(strArt, strDittaCorrente, "BARCODE", "S", "", dttTmp) Then
        If Not dttTmp.Rows.Count = 0 Then
          strArt = NTSCStr(dttTmp.Rows(0)("bc_codart"))
          strNomeArt = strArt
        End If
      End If

      If Not oCldInve.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttApp) Then
        Return False
      End If

      strNomeArt = strArt

      If Not oCldInve.DettaglioArticolo(strDittaCorrente, strNomeArt, lMaga, dttTmp) Then
        Return False
      End If

      strDescr = NTSCStr(dttApp.Rows(0)("ar_descr"))

      If Not dttTmp.Rows.Count = 0 Then
        strEsist = oApp.Tr(Me, 128878169703257388, _
                    "Esistenza: ") & _
                        NTSCStr(dttTmp.Rows(0)("ap_esist"))

        strDispo = oApp.Tr(Me, 128878170003257388, _
                    "Disp.: ") & _
                        NTSCStr(NTSCDec(dttTmp.Rows(0)("ap_esist")) + _
                                NTSCDec(dttTmp.Rows(0)("ap_ordin")) - _
                                NTSCDec(dttTmp.Rows(0)("ap_impeg")))

        strDispoNetta = oApp.Tr(Me, 128878170018101138, _
                    "Netta: ") & _
                        NTSCStr(NTSCDec(dttTmp.Rows(0)("ap_esist")) - _
                                NTSCDec(dttTmp.Rows(0)("ap_prenot")))
      End If

      ' ar_gif2 comes first; ar_gif1 is used only when ar_gif2 is blank.
      strPath = NTSCStr(dttApp.Rows(0).Item("ar_gif2"))
      If strPath.Trim = "" Then strPath = NTSCStr(dttApp.Rows(0).Item("ar_gif1"))

      ' strArt is ByRef, so this empties the caller's variable once the lookup has succeeded.
      strArt = ""

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " SPEZZA "
  ''' <summary>
  ''' Splits row lRiga of list lIdLsar by dQta in the database, numbering the new part one above
  ''' that list's highest xx_list, then reloads the current list lLista. The dsShared parameter
  ''' hides the class field of the same name; ApriInve fills the parameter and also assigns the same
  ''' dataset to the field.
  ''' </summary>
  Overridable Function Spezza(ByVal lIdLsar As Integer, ByVal lRiga As Integer, ByVal dQta As Decimal, ByRef dsShared As DataSet) As Boolean
    Try

      Dim dttTmp As New DataTable

      If Not oCldInve.MaxIDListsar(strDittaCorrente, lIdLsar, dttTmp) Then
        Return False
      End If

      If Not oCldInve.Spezza(strDittaCorrente, lIdLsar, lRiga, dQta, NTSCInt(dttTmp.Rows(0)("xx_list")) + 1) Then
        Return False
      End If

      If Not ApriInve(lLista, dsShared) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " MemorizzaBC "
  ''' <summary>
  ''' Records a barcode for an article, unit and phase, together with today's date and the current
  ''' time packed as hhmmss into one integer. For example, 14:05:09 gives 9 + 5*100 + 14*10000 =
  ''' 140509.
  ''' </summary>
  Overridable Function MemorizzaBC(ByVal strBC As String, ByVal strCodart As String, ByVal strUnmis As String, ByVal lFase As Integer) As Boolean
    Try

      Dim dOrig As Date
      Dim lOrig As Integer = 0

      Dim dAdesso As Date = Now
      dOrig = dAdesso.Date
      lOrig = dAdesso.Second + (dAdesso.Minute * 100) + (dAdesso.Hour * 10000)

      If Not oCldInve.MemorizzaBC(strDittaCorrente, strBC, strCodart, lFase, strUnmis, lOrig, dOrig) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " CopiaDati "
  ''' <summary>
  ''' Merges the candidate row dttDati.Rows(0) into LISTSAR, after GestioneUbicazioni has filled a
  ''' missing location. With bAggiungi, it looks for a row with the same lsa_codart, lsa_fase,
  ''' lsa_lotto, lsa_commeca, lsa_tcindtagl and lsa_ubicaz, plus lsa_matric and lsa_tctaglia when
  ''' those are not blank. The first match is used; otherwise a new row is appended. Errors are
  ''' logged only, never rethrown.
  ''' </summary>
  Overridable Sub CopiaDati(ByVal dttDati As DataTable, ByVal lMaga As Integer, ByVal bAggiungi As Boolean)
    Dim dttTmp As New DataTable
    Dim dtrDati As DataRow
    Dim dtrRigaListsar As DataRow
    Dim arrDtrLst() As DataRow

    Try

      dtrDati = dttDati.Rows(0)

      GestioneUbicazioni(dttDati, lMaga)

      If bAggiungi Then
        arrDtrLst = dsShared.Tables("LISTSAR").Select("lsa_codart = " & CStrSQL(NTSCStr(dtrDati.Item("lsa_codart"))) & " AND " & _
                                                      "lsa_fase = " & NTSCInt(dtrDati.Item("lsa_fase")) & " AND " & _
                                                      "lsa_lotto = " & NTSCInt(dtrDati.Item("lsa_lotto")) & " AND " & _
                                                      "lsa_commeca = " & NTSCInt(dtrDati.Item("lsa_commeca")) & _
                                                      NTSCStr(IIf(NTSCStr(dtrDati.Item("lsa_matric")).Trim <> "", " AND lsa_matric = " & CStrSQL(NTSCStr(dtrDati.Item("lsa_matric"))), "")) & _
                                                      NTSCStr(IIf(NTSCStr(dtrDati.Item("lsa_tctaglia")).Trim <> "", " AND lsa_tctaglia = " & CStrSQL(NTSCStr(dtrDati.Item("lsa_tctaglia"))), "")) & _
                                                      " AND lsa_tcindtagl = " & NTSCInt(dtrDati.Item("lsa_tcindtagl")) & _
                                                      " AND lsa_ubicaz = " & CStrSQL(NTSCStr(dtrDati.Item("lsa_ubicaz"))))
        Select Case arrDtrLst.Length
          Case 0
            dtrRigaListsar = AggiungiNuovaRiga()
          Case Else
            dtrRigaListsar = arrDtrLst(0)
        End Select
      Else
        dtrRigaListsar = AggiungiNuovaRiga()
      End If

      ' The SELEZRIGA event carries the target row's lsa_riga, so listeners learn which row
      ' receives the data.
      ThrowRemoteEvent(New NTSEventArgs("SELEZRIGA", NTSCStr(dtrRigaListsar.Item("lsa_riga"))))

      If Not oCldInve.ValCodiceDb(NTSCStr(dtrDati.Item("lsa_codart")), strDittaCorrente, "ARTICO", "S", "", dttTmp) Then
        Exit Sub
      End If

      dtrDati = Nothing

      With dtrRigaListsar
        .Item("codditt") = dttDati.Rows(0).Item("codditt")
        .Item("lsa_codart") = dttDati.Rows(0).Item("lsa_codart")
        .Item("lsa_fase") = dttDati.Rows(0).Item("lsa_fase")
        .Item("lsa_lotto") = NTSCInt(dttDati.Rows(0).Item("lsa_lotto"))
        .Item("xx_lottox") = dttDati.Rows(0).Item("xx_lottox")
        .Item("lsa_commeca") = dttDati.Rows(0).Item("lsa_commeca")
        .Item("lsa_matric") = dttDati.Rows(0).Item("lsa_matric")
        ' The quantity is added rather than overwritten, so a matched row accumulates: 5 already
        ' there plus 3 scanned gives 8.
        .Item("lsa_esist") = NTSCDec(.Item("lsa_esist")) + NTSCDec(dttDati.Rows(0).Item("lsa_esist"))
        .Item("lsa_ubicaz") = dttDati.Rows(0).Item("lsa_ubicaz")
        .Item("lsa_tctaglia") = dttDati.Rows(0).Item("lsa_tctaglia")
        .Item("lsa_tcindtagl") = dttDati.Rows(0).Item("lsa_tcindtagl")
        .Item("lsa_barcode") = dttDati.Rows(0).Item("lsa_barcode")
        .Item("lsa_trattato") = "S"
        .Item("xx_ump") = dttTmp.Rows(0).Item("ar_unmis")
        .Item("xx_desart") = dttTmp.Rows(0).Item("ar_descr")
      End With
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region " GestioneUbicazioni "
  ''' <summary>
  ''' Fills a blank lsa_ubicaz for articles whose gesubicart is not "N". It tries ARTMAGA for
  ''' warehouse, article and phase first, then ar_ubicaz of ARTICO, then tb_ubicaz of TABMAGA. Each
  ''' value is uppercased and padded with dashes to 12, so "a1" becomes "A1----------", and twelve
  ''' dashes count as empty and move on to the next source. Returns True on completion; after a
  ''' logged exception it returns False.
  ''' </summary>
  Overridable Function GestioneUbicazioni(ByRef dttDati As DataTable, ByVal lMaga As Integer) As Boolean
    Dim dttTmp As New DataTable
    Dim dtrDati As DataRow

    Try

      dtrDati = dttDati.Rows(0)

      If NTSCStr(dtrDati.Item("gesubicart")) <> "N" Then

        If NTSCStr(dtrDati.Item("lsa_ubicaz")).Trim = "" Then
          'Se non è specificata l'ubicazione la ricerco nei dettagli di magazzino
          If oCldInve.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "ARTMAGA", "N", "", dttTmp, NTSCStr(dtrDati.Item("lsa_codart")), NTSCStr(dtrDati.Item("lsa_fase"))) Then
            If Not dttTmp.Rows.Count = 0 Then
              dtrDati.Item("lsa_ubicaz") = NTSCStr(dttTmp.Rows(0)("am_ubicaz")).ToUpper.PadRight(12, "-")
            End If
          End If

          If NTSCStr(dtrDati.Item("lsa_ubicaz")).Trim = "" OrElse NTSCStr(dtrDati.Item("lsa_ubicaz")) = "".PadRight(12, "-"c) Then
            'Se non è stata trovata l'ubicazione per codice articolo e fase
            'Ricerco l'ubicazione del codice articolo
            oCldInve.ValCodiceDb(NTSCStr(dtrDati.Item("lsa_codart")), strDittaCorrente, "ARTICO", "S", "", dttTmp)
            dtrDati.Item("lsa_ubicaz") = NTSCStr(dttTmp.Rows(0)("ar_ubicaz")).ToUpper.PadRight(12, "-")

            If NTSCStr(dtrDati.Item("lsa_ubicaz")).Trim = "" OrElse NTSCStr(dtrDati.Item("lsa_ubicaz")) = "".PadRight(12, "-"c) Then
              oCldInve.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttTmp)
              dtrDati.Item("lsa_ubicaz") = NTSCStr(dttTmp.Rows(0)("tb_ubicaz")).ToUpper.PadRight(12, "-")
            End If

          End If

        End If

      End If

      dtrDati = Nothing
      GestioneUbicazioni = True

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function
#End Region

#Region " AggiungiNuovaRiga "
  ''' <summary>
  ''' Appends a row to LISTSAR, numbers it one above the highest lsa_riga, tags it with lLista, and
  ''' returns the table's last row; with a highest value of 5, the new row gets 6. The row is added
  ''' before the MAX search, so the search covers it too.
  ''' </summary>
  Overridable Function AggiungiNuovaRiga() As DataRow
    Dim dtrApp() As DataRow

    Try

      dsShared.Tables("LISTSAR").Rows.Add()
      dtrApp = dsShared.Tables("LISTSAR").Select("lsa_riga = MAX(lsa_riga)")

      With dsShared.Tables("LISTSAR").Rows(dsShared.Tables("LISTSAR").Rows.Count - 1)
        .Item("lsa_riga") = NTSCInt(dtrApp(0).Item("lsa_riga")) + 1
        .Item("lsa_codlsar") = lLista
      End With

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
    Return dsShared.Tables("LISTSAR").Rows(dsShared.Tables("LISTSAR").Rows.Count - 1)
  End Function
#End Region

#Region " TrovaNuma "
  ''' <summary>
  ''' Reads the "IV" number through LegNuma, then stores it back through AggNuma, whose return value
  ''' lNum keeps. Any message from AggNuma is raised to the caller, and an exception is logged while
  ''' the function returns False.
  ''' </summary>
  Overridable Function TrovaNuma(ByRef lNum As Integer) As Boolean
    Dim strMess As String = ""
    Dim strErr As String = ""

    Try

      lNum = oCldInve.LegNuma(strDittaCorrente, "IV", " ", 0, True)

      lNum = oCldInve.AggNuma(strDittaCorrente, "IV", " ", 0, lNum, True, True, strMess)

      If Not strMess.Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", strMess))
      End If

      Return True

    Catch ex As Exception
      strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function
#End Region

#Region " SetImagesDir "
  ''' <summary>
  ''' Builds an Images folder next to the report folder by cutting oApp.RptDir at its last
  ''' backslash. "X:\A\Rpt" gives "X:\A\Images\", while "X:\A\Rpt\" gives "X:\A\Rpt\Images\". A path
  ''' without any backslash drives the index below zero, so Substring throws into the catch.
  ''' </summary>
  Overridable Function SetImagesDir() As String
    Try

      Dim lIndexChar As Integer = oApp.RptDir.Length - 1
      ' Walks back from the last character to the nearest backslash.
      Do While Not oApp.RptDir.Substring(lIndexChar, 1) = "\"
        lIndexChar -= 1
      Loop

      Return oApp.RptDir.Substring(0, lIndexChar) & "\Images\"

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Return ""
      End If
    End Try
  End Function
#End Region

#Region " Inserisci Dati Tts "
  Overridable Function InserisciTTSTMATS(ByVal lInstId As Integer, ByVal lItem As Integer, ByVal dtrRow() As DataRow) As Boolean
    Try
      Return oCldInve.InserisciTTSTMATS(strDittaCorrente, lInstId, lItem, dtrRow)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function
#End Region

#Region " Gestione EAN128 "
  ''' <summary>
  ''' Decodes a GS1-128 read through the menu entity's TrascodificaBarcodeEan128 with the BSRMINVE
  ''' settings. It returns the article in strCodartOut and stores the other decoded parts in the
  ''' class fields above. Each part is read by its tipo name, and a part that is not present comes
  ''' back as "" before conversion.
  ''' </summary>
  Overridable Function TrovaArticoloEAN128(ByVal strIn As String, ByRef strCodartOut As String) As Boolean
    Try

      Dim dttBarcode As DataTable = Nothing

      'parte solo in applicazioni IS e recupera i dati con strutture NON IS
      If IsBis() = True Then
        ' When IsBis() is True, the barcode read is taken from oApp.IS_BarcodeRead and cleared
        ' there, so the same read is consumed only once.
        strEAN128Barcode = oApp.IS_BarcodeRead
        oApp.IS_BarcodeRead = ""
      End If

      If Not DirectCast(oCleComm, CLELBMENU).TrascodificaBarcodeEan128(strDittaCorrente, "BSRMINVE", strIn, strEAN128Barcode, dttBarcode) Then
        Return False
      End If

      strCodartOut = TrovaArticoloEAN128_RitornaDato(dttBarcode, "Articolo")
      nFaseArticoloDaBarcode = NTSCInt(TrovaArticoloEAN128_RitornaDato(dttBarcode, "Fase"))
      strUnMisDaBarcode = TrovaArticoloEAN128_RitornaDato(dttBarcode, "UnitaMisura")
      dColliDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttBarcode, "Colli"))
      dQuantDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttBarcode, "Quantita"))
      strEAN128Lotto = TrovaArticoloEAN128_RitornaDato(dttBarcode, "Lotto")
      strEAN128DtProd = TrovaArticoloEAN128_RitornaDato(dttBarcode, "DataProduzione")
      strEAN128DtScad = TrovaArticoloEAN128_RitornaDato(dttBarcode, "DataScadenza")
      strEAN128Matric = TrovaArticoloEAN128_RitornaDato(dttBarcode, "Matricola")

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Returns the index of the first element from nStart that is "APPS", "MENU" or "F8" in any
  ''' letter case, or -1 when there is none. For example, {"01", "x", "apps"} searched from 0 gives
  ''' 2.
  ''' </summary>
  Overridable Function TrovaArticoloEAN128_TrovaFineMarcatore(ByVal strEAN128() As String, ByVal nStart As Integer) As Integer
    Try
      Dim nFine As Integer = 0
      For nFine = nStart To strEAN128.Length - 1
        If strEAN128(nFine).ToUpper = "APPS" Or strEAN128(nFine).ToUpper = "MENU" Or strEAN128(nFine).ToUpper = "F8" Then
          Return nFine
        End If
      Next
      Return -1
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Returns "valore" from the first row whose "tipo" equals strTipo, or "" when no row matches;
  ''' CStrSQL quotes strTipo for the Select filter.
  ''' </summary>
  Overridable Function TrovaArticoloEAN128_RitornaDato(ByVal dttDatiBarcode As DataTable, ByVal strTipo As String) As String
    Try
      Dim dtrTmp() As DataRow
      dtrTmp = dttDatiBarcode.Select("tipo = " & CStrSQL(strTipo))
      If dtrTmp.Length > 0 Then
        Return NTSCStr(dtrTmp(0)("valore"))
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
    Return ""
  End Function
#End Region

End Class
