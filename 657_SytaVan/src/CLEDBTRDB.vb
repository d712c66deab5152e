Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The bill-of-materials explosion that the costing and planning entities inherit (CLEDBSTDB).
''' Trattadb walks the bill of an article level by level; for each node it calls the members the
''' heir overrides to do its work: TrattaFase3 for each work phase of the bill, TrattaMp3 for a
''' material that is not exploded further, TrattaSl3prima / TrattaSl3dopo around a semi-finished
''' component (one with a bill of its own) that is exploded in turn.
''' </summary>
Public Class CLEDBTRDB
  Inherits CLE__BASN

  Public oCldDbtr As CLDDBTRDB
  ''' <summary>Components' order: 0 by row of the bill, 1 by kind of component, 2 by component code.</summary>
  Public nSortTipoFiglio As Integer = 0
  ''' <summary>With a level limit (nEsplos), compare the component's low-level code (ar_livmindb) instead of its depth.</summary>
  Public bFinoaLivDinamico As Boolean = False
  ''' <summary>Explode also below the rows that interrupt the tree (md_interr other than N).</summary>
  Public bIgnoraIntAlb As Boolean = False
  ''' <summary>Leave out the materials the subcontractor provides (md_proven T).</summary>
  Public bEscludiFornitoDaTerz As Boolean = False
  ''' <summary>Take every row of the bills whatever its validity dates.</summary>
  Public bNoFiltroDataVal As Boolean = False
  ''' <summary>The company has the extension modules (set by the screen).</summary>
  Public bModLEX As Boolean = False
  ''' <summary>Decimals of quantities (the application's).</summary>
  Public nDecSuQta As Integer = 0
  ''' <summary>The program the heir serves (its settings key).</summary>
  Public strProgName As String = ""

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDDBTRDB"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldDbtr = CType(ocldBase, CLDDBTRDB)
    nDecSuQta = oApp.NDecQta
    ' The bills are exploded on the application's company (no Apri sets another one).
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>The explosion has no registry options of its own; the heirs read theirs after calling this.</summary>
  Public Overridable Function LeggiOpzioniRegitro() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Explodes the bill of strCodart (level nLiv, 0 for the article asked for) for dQuant in
  ''' strUnmis / dQuantump in strUMP: its phases (nConsid 1 or 2; with bGesfasi only those up to
  ''' phase nFase when given), then its materials, each multiplied by the quantity of the article.
  ''' A component with a bill of its own is exploded unless its row interrupts the tree
  ''' (md_interr, see bIgnoraIntAlb) or the level limit nEsplos (-1 none) is reached; materials
  ''' are handed on only with nConsid 0 or 2. Past nMaxLiv levels (a bill that contains itself)
  ''' it stops with a message. The arguments the walk does not read are kept for the callers.
  ''' </summary>
  Public Overridable Function Trattadb(ByVal strCodart As String, ByVal strCodroot As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer,
      ByVal nMagimp As Integer, ByVal nCodlavo As Integer, ByVal dRiga As Decimal, ByVal dtDatval As Date, ByVal lCommeca As Integer,
      ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal dtDatacons As Date, ByVal strUnmis As String, ByVal strUMP As String,
      ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal dMisura1 As Decimal, ByVal dMisura2 As Decimal, ByVal dMisura3 As Decimal,
      ByVal nLiv As Integer, ByVal nMaxLiv As Integer, ByVal nEsplos As Integer, ByVal nConsid As Integer, ByVal nTipoVal As Integer,
      ByVal strTipoopz As String, ByVal strTipoopzPadre As String, ByVal bOpzionale As Boolean, ByVal nOpzDett As Integer,
      ByVal strOpz1 As String, ByVal nOpz1 As Integer, ByVal strOpz2 As String, ByVal nOpz2 As Integer, ByVal nOpz3 As Integer,
      ByVal nOpz4 As Integer, ByVal nOpz5 As Integer, ByVal strOpz3 As String, ByVal strTipoval As String, ByVal nOpz6 As Integer,
      ByVal nOpz7 As Integer, ByVal nOpz8 As Integer, ByVal dtDaData As Date, ByVal strOpz4 As String, ByVal strOpz5 As String,
      ByVal strOpz6 As String, ByVal nOpz9 As Integer, ByVal nOpz10 As Integer, ByVal dtAData As Date, ByVal bOpz1 As Boolean,
      ByVal nOpz11 As Integer, ByVal bOpz2 As Boolean, ByVal bGesfasi As Boolean, ByVal nFase As Integer, ByVal strDescrTaglia As String,
      ByVal strDescrTagliaPadre As String, ByVal nIndiceTaglia As Integer, ByVal nIndiceTagliaPadre As Integer, ByVal strColore As String,
      ByVal strColorePadre As String) As Boolean
    Try
      If nMaxLiv > 0 AndAlso nLiv >= nMaxLiv Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129990000000000001, "Raggiunto il numero massimo di livelli di esplosione (|" & nMaxLiv & "|) sull'articolo |" &
                                                      strCodart & "|: la distinta base potrebbe contenere se stessa.")))
        Return False
      End If
      If Trim(strUMP) = "" Then strUMP = strUnmis

      Dim strCoddb As String = oCldDbtr.CodiceDistinta(strDittaCorrente, strCodart)
      Dim strDatval As String = NTSCStr(dtDatval)
      Dim strDatacons As String = NTSCStr(dtDatacons)

      If nConsid <> 0 Then
        For Each dtrCic As DataRow In oCldDbtr.LeggiCiclo(strDittaCorrente, strCoddb, dtDatval, bNoFiltroDataVal, lCommeca, lCodclie).Rows
          If bGesfasi AndAlso nFase <> 0 AndAlso NTSCInt(dtrCic!dd_fase) > nFase Then Continue For
          If Not TrattaFase3(dtrCic, NTSCInt(dtrCic!dd_codcent), strCodart, nCodmaga, NTSCInt(dtrCic!dd_fase), NTSCInt(dtrCic!dd_codlavo), strDatval,
                             lCommeca, lCodclie, lLotto, dQuant, nLiv + 1, 0, dQuantump, strUMP, strUnmis, strDescrTaglia, nIndiceTaglia,
                             strColore, strColorePadre) Then Return False
        Next
      End If

      For Each dtrFig As DataRow In oCldDbtr.LeggiFigli(strDittaCorrente, strCoddb, dtDatval, bNoFiltroDataVal, lCommeca, lCodclie, nSortTipoFiglio).Rows
        If bEscludiFornitoDaTerz AndAlso NTSCStr(dtrFig!md_proven) = "T" Then Continue For
        Dim strFiglio As String = NTSCStr(dtrFig!md_codfigli)
        Dim dQtaUmp As Decimal = NTSCDec(dtrFig!md_quantump)
        If dQtaUmp = 0 Then dQtaUmp = NTSCDec(dtrFig!md_quant)
        Dim dQuantFig As Decimal = Math.Round(NTSCDec(dtrFig!md_quant) * dQuantump, nDecSuQta)
        Dim dQuantumpFig As Decimal = Math.Round(dQtaUmp * dQuantump, nDecSuQta)
        Dim strUnmisFig As String = NTSCStr(dtrFig!md_unmis)
        Dim strUmpFig As String = NTSCStr(dtrFig!md_ump)
        If Trim(strUmpFig) = "" Then strUmpFig = strUnmisFig
        Dim nMagFig As Integer = If(NTSCInt(dtrFig!md_codmaga) <> 0, NTSCInt(dtrFig!md_codmaga), nCodmaga)
        Dim nLivFig As Integer = If(bFinoaLivDinamico, NTSCInt(dtrFig!ar_livmindb), nLiv + 1)

        Dim bEsplodi As Boolean = NTSCInt(dtrFig!xx_haddb) = 1 _
          AndAlso (bIgnoraIntAlb OrElse NTSCStr(dtrFig!md_interr).Trim = "" OrElse NTSCStr(dtrFig!md_interr) = "N") _
          AndAlso (nEsplos < 0 OrElse nLivFig < nEsplos)

        If bEsplodi Then
          If Not TrattaSl3prima(strFiglio, strCodart, nMagFig, NTSCInt(dtrFig!md_ultmaga), nMagimp, strDatval, lCommeca, lCodclie, lLotto, strDatacons,
                                strUnmisFig, strUmpFig, dQuantFig, dQuantumpFig, NTSCStr(dtrFig!md_proven), "", nLiv + 1, "", 0, 0,
                                NTSCStr(dtrFig!md_note), NTSCDec(dtrFig!md_riga), NTSCInt(dtrFig!md_fasefigli), strDescrTaglia, nIndiceTaglia,
                                strColore, strColorePadre) Then Return False
          If Not Trattadb(strFiglio, strCodroot, nMagFig, NTSCInt(dtrFig!md_ultmaga), nMagimp, 0, NTSCDec(dtrFig!md_riga), dtDatval, lCommeca,
                          lCodclie, lLotto, dtDatacons, strUnmisFig, strUmpFig, dQuantFig, dQuantumpFig, dMisura1, dMisura2, dMisura3,
                          nLiv + 1, nMaxLiv, nEsplos, nConsid, nTipoVal, strTipoopz, strTipoopzPadre, bOpzionale, nOpzDett, strOpz1, nOpz1,
                          strOpz2, nOpz2, nOpz3, nOpz4, nOpz5, strOpz3, strTipoval, nOpz6, nOpz7, nOpz8, dtDaData, strOpz4, strOpz5, strOpz6,
                          nOpz9, nOpz10, dtAData, bOpz1, nOpz11, bOpz2, False, 0, strDescrTaglia, strDescrTagliaPadre, nIndiceTaglia,
                          nIndiceTagliaPadre, strColore, strColorePadre) Then Return False
          If Not TrattaSl3dopo() Then Return False
        ElseIf nConsid <> 1 Then
          If Not TrattaMp3(strFiglio, strCodart, nMagFig, NTSCInt(dtrFig!md_ultmaga), nMagimp, strDatval, lCommeca, lCodclie, lLotto, strDatacons,
                           strUnmisFig, strUmpFig, dQuantFig, dQuantumpFig, NTSCStr(dtrFig!md_proven), "", NTSCStr(dtrFig!md_note), nLiv + 1, "",
                           0, 0, NTSCDec(dtrFig!md_riga), NTSCInt(dtrFig!md_fasefigli), strDescrTaglia, nIndiceTaglia, strColore,
                           strColorePadre) Then Return False
        End If
      Next

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>A material that is not exploded further (the heir writes it); the base takes it as done.</summary>
  Public Overridable Overloads Function TrattaMp3(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nImpmag As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUMP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal strNote As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal dMovdisRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String) As Boolean
    Return TrattaMp3(strCodart, strCodpadre, nCodmaga, nUltmaga, nImpmag, strDatval, lCommeca, lCodclie, lLotto, strDatacons, strMdunmis, strUMP, dQuant, dQuantump, strProven, strSubc, strNote, nLiv, strDataordi, dValore, nGiorni, dMovdisRiga, nFaseFigli, strDescrTagliaPadre, nIndiceTagliaPadre, strColorePadre, "")
  End Function

  Public Overridable Overloads Function TrattaMp3(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nImpmag As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUMP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal strNote As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal dMovdisRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
    Return True
  End Function

  ''' <summary>Before a semi-finished component is exploded (the heir writes it); the base takes it as done.</summary>
  Public Overridable Overloads Function TrattaSl3prima(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nMagimp As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUNP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal strNote As String, ByVal dRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String) As Boolean
    Return TrattaSl3prima(strCodart, strCodpadre, nCodmaga, nUltmaga, nMagimp, strDatval, lCommeca, lCodclie, lLotto, strDatacons, strMdunmis, strUNP, dQuant, dQuantump, strProven, strSubc, nLiv, strDataordi, dValore, nGiorni, strNote, dRiga, nFaseFigli, strDescrTagliaPadre, nIndiceTagliaPadre, strColorePadre, "")
  End Function

  Public Overridable Overloads Function TrattaSl3prima(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nMagimp As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUNP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal strNote As String, ByVal dRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
    Return True
  End Function

  ''' <summary>After a semi-finished component has been exploded; the base has nothing to close.</summary>
  Public Overridable Function TrattaSl3dopo() As Boolean
    Return True
  End Function

  ''' <summary>A work phase of the bill being exploded (the heir values and writes it); the base takes it as done.</summary>
  Public Overridable Overloads Function TrattaFase3(ByVal dtrCic As DataRow, ByVal lCodcent As Integer, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nFase As Integer, ByVal nCodlavo As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal dQuant As Decimal, ByVal nLiv As Integer, ByVal dValore As Decimal, ByVal dQuantump As Decimal, ByVal strUMP As String, ByVal strUnmis As String) As Boolean
    Return TrattaFase3(dtrCic, lCodcent, strCodpadre, nCodmaga, nFase, nCodlavo, strDatval, lCommeca, lCodclie, lLotto, dQuant, nLiv, dValore, dQuantump, strUMP, strUnmis, "", 0, "", "")
  End Function

  Public Overridable Overloads Function TrattaFase3(ByVal dtrCic As DataRow, ByVal lCodcent As Integer, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nFase As Integer, ByVal nCodlavo As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal dQuant As Decimal, ByVal nLiv As Integer, ByVal dValore As Decimal, ByVal dQuantump As Decimal, ByVal strUMP As String, ByVal strUnmis As String, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
    Return True
  End Function
End Class
