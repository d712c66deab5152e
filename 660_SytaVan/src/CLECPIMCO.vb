Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' The set-up of a product configurator (screen 152 FRMCPIMCO and its dialogs FRMCPSE2P, FRMCPDACO,
''' FRMCPIMPO, FRMCPALLI, FRMCPLINC, FRMCPLISC): the configurator of an article (artconf) and its
''' caselle (casellx), a tree of up to six levels (0-5) of questions (ca_summary "S") and answers.
''' A casella's node key is its ancestors' ids (ca_uid0..ca_uid5, 9 digits each, 0 below its
''' level) followed by its own id (ca_casid, characters 55-63); its children have ca_uidpadre =
''' its ca_casid. The caselle are edited in memory (CASELLX of dsShared) and written by Aggiorna.
''' </summary>
Public Class CLECPIMCO
    Inherits CLE__BASE

    Public oCldImco As CLDCPIMCO

#Region " Stato (dialogs and screen) "
    ' FRMCPSE2P: the configurator chosen (new, opened, duplicated) and its head.
    Public strSe2pCod As String = ""
    Public strSe2pCodconf As String = ""
    Public strSe2pDescr As String = ""
    Public strSe2pTipins As String = "O"
    Public strSe2pCodins As String = ""
    Public lSe2pFormgencod As Integer = 0
    Public lSe2pFormgendes As Integer = 0
    Public lSe2pValconf As Integer = 0
    Public lSe2pInizconf As Integer = 0
    Public lSe2pPostcreaz As Integer = 0
    Public strSe2pUltagg As String = ""
    Public strSe2pOpnome As String = " "
    Public strSe2pDesformgencod As String = ""
    Public strSe2pDesformgendes As String = ""
    Public strSe2pDesinizconf As String = ""
    Public strSe2pDesvalconf As String = ""
    Public strSe2pDespostcreaz As String = ""
    Public bSe2pNuovo As Boolean = False
    Public bSe2pDuplica As Boolean = False
    Public bSe2pDuplicaListini As Boolean = False
    Public bSe2pDuplicaDescrLingua As Boolean = False
    Public strConfIniziale As String = ""
    Public bDuplicaListini As Boolean = False
    Public bDuplicaDescrlingua As Boolean = False
    ' FRMCPDACO
    Public bDacoAnnullato As Boolean = True
    ' FRMCPIMPO
    Public strImpoCodconf As String = ""
    Public strImpoTipoImpo As String = "1"
    Public strImpoPrefsuf As String = ""
    Public nImpoLivello As Integer = 0
    Public bImpoListini As Boolean = False
    Public bImpoLingue As Boolean = False
    ' FRMCPLISC / FRMCPLINC
    Public strLiscCodcas As String = ""
    Public strLiscDescas As String = ""
    Public lLincCasid As Integer = 0
    Public strLincCodcas As String = ""
    Public strLincDescas As String = ""
    Public dsLinc As DataSet
    ' FRMCPALLI: the alignment of the other configurators.
    Public bAbilitaGestioneAllineamenti As Boolean = False
    Public dsAlli2 As DataSet
    Public nAlliOperaz As Integer = 0
    Public strAlliTesto As String = ""

    ' The node selected in the screen's tree and the casella it stands for (SetDatiPadre).
    Public SelNode As TreeNode
    Public strCodice As String = ""
    Public strDescrizione As String = ""
    Public strLivello As String = ""
    Public strPos0, strPos1, strPos2, strPos3, strPos4, strPos5 As String
    Public strCodins0, strCodins1, strCodins2, strCodins3, strCodins4, strCodins5 As String
    Public lUid0, lUid1, lUid2, lUid3, lUid4, lUid5, lCasid, lUidPadre As Integer
    Public strCodcasPadre As String = ""
    Public strCodcasCorr As String = ""

    ' The casella written by the last Salva.
    Public bNuovaCasella As Boolean = False
    Public lLiv1, lLiv2, lLiv3, lLiv4, lLiv5, lLiv6, lIdCase As Integer
    Public strLiv As String = ""
    Public strCodCas As String = ""
    Public strDesCase As String = ""
    Public strCodCasCorrFiglio As String = ""
    Public bInsieme As Boolean = False
    Public strSum As String = "N"
    Public strInsobb As String = ""
    Public strOldValue_ca_codcas As String = ""
    Public strOldValue_ca_codcascorr As String = ""
    Public strOldValue_ca_insobbcas As String = ""
    Public bChanged_ca_posiz, bChanged_ca_grupr, bChanged_ca_summary, bChanged_ca_codcas, bChanged_ca_descase, bChanged_ca_desridot As Boolean
    Public bChanged_ca_quotaz, bChanged_ca_indtesto, bChanged_ca_indnum, bChanged_ca_default, bChanged_ca_mispred, bChanged_ca_dtinval As Boolean
    Public bChanged_ca_dtfival, bChanged_ca_note, bChanged_ca_codcascorr, bChanged_ca_fvalcas, bChanged_ca_insobbcas, bChanged_ca_casobbcas As Boolean
    Public bChanged_ca_conssel, bChanged_ca_consmis, bChanged_ca_fprezzo As Boolean
#End Region

    Private bRigaSalvata As Boolean = True
    Private dtrAlliSorg As DataRow
    Private nAlliLivello As Integer
    ' Copies to make when the configurator is written: descriptions by language (conf, casid -> casid) and price lists (conf, code -> code).
    Private lstCopieLingue As New List(Of Object())
    Private lstCopieListini As New List(Of Object())
    Private ReadOnly strColonneAlli As String() = {"ca_posiz", "ca_grupr", "ca_summary", "ca_codcas", "ca_descase", "ca_desridot", "ca_quotaz", "ca_indtesto", "ca_indnum", "ca_default",
                                                     "ca_mispred", "ca_dtinval", "ca_dtfival", "ca_note", "ca_codcascorr", "ca_fvalcas", "ca_insobbcas", "ca_casobbcas", "ca_conssel", "ca_consmis", "ca_fprezzo"}

    ''' <summary>The dialogs Init the entity again with it: the configurator's state stays.</summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If oCldImco IsNot Nothing Then Return True
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCPIMCO"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldImco = CType(ocldBase, CLDCPIMCO)
        If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
        Return True
    End Function

    Private Sub Errore(ByVal ex As Exception)
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
    End Sub

    Private Sub Messaggio(ByVal nId As Long, ByVal strMsg As String)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, nId, strMsg)))
    End Sub

    Public Overridable Function LeggiRegistro() As Boolean
        Try
            bAbilitaGestioneAllineamenti = NTSCStr(oCldImco.GetSettingBus("BSCPIMCO", "OPZIONI", ".", "AbilitaGestioneAllineamenti", "0", " ", "0")) <> "0"
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

#Region " Scelta del configuratore (FRMCPSE2P, FRMCPIMPO, FRMCPDACO) "
    ''' <summary>
    ''' Checks the code typed in the choice dialog: an article (dttTmp) and, to open one, its
    ''' configurator (dttTmp2); a new configurator needs an article without one.
    ''' </summary>
    Public Overridable Function edConfiguratore_Validated(ByVal strCodice As String, ByVal bNuovo As Boolean, ByRef strErr As String, ByRef dttTmp As DataTable, ByRef dttTmp2 As DataTable) As Boolean
        Try
            strErr = ""
            dttTmp = oCldImco.LeggiArtico(strDittaCorrente, strCodice.Trim)
            If dttTmp.Rows.Count = 0 Then
                strErr = oApp.Tr(Me, 130990467064246701, "Articolo |" & strCodice.Trim & "| inesistente.")
                Return False
            End If
            dttTmp2 = oCldImco.LeggiArtconf(strDittaCorrente, strCodice.Trim)
            If bNuovo AndAlso dttTmp2.Rows.Count > 0 Then
                strErr = oApp.Tr(Me, 130990467064246702, "Per l'articolo |" & strCodice.Trim & "| esiste già un configuratore.")
                Return False
            End If
            If Not bNuovo AndAlso dttTmp2.Rows.Count = 0 Then
                strErr = oApp.Tr(Me, 130990467064246703, "Configuratore |" & strCodice.Trim & "| inesistente.")
                Return False
            End If
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>The script nCodice of the company (no row when it is missing).</summary>
    Public Overridable Function ValidaProcedura(ByVal nCodice As Integer, ByRef dtAp As DataTable) As Boolean
        Try
            dtAp = oCldImco.LeggiProcedura(strDittaCorrente, nCodice)
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>The configurator to import: LunghezzaMax (its longest casella code) and LivelloMax (its levels).</summary>
    Public Overridable Function LeggiDatiConf(ByVal strCodice As String, ByRef strErr As String, ByRef dtt As DataTable) As Boolean
        Try
            strErr = ""
            If strCodice.Trim = strSe2pCodconf.Trim Then
                strErr = oApp.Tr(Me, 130990467064246704, "Non è possibile importare un configuratore in se stesso.")
                Return False
            End If
            dtt = oCldImco.LeggiDatiImport(strDittaCorrente, strCodice.Trim)
            If NTSCInt(dtt.Rows(0)("NumCaselle")) = 0 Then
                strErr = oApp.Tr(Me, 130990467064246705, "Il configuratore |" & strCodice.Trim & "| non ha caselle da importare.")
                Return False
            End If
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
#End Region

#Region " Chiavi dei nodi "
    Public Overridable Function RicostruisciChiave(ByVal nUid0 As Integer, ByVal nUid1 As Integer, ByVal nUid2 As Integer, ByVal nUid3 As Integer, ByVal nUid4 As Integer, ByVal nUid5 As Integer, ByVal nCasid As Integer) As String
        Return nUid0.ToString("000000000") & nUid1.ToString("000000000") & nUid2.ToString("000000000") & nUid3.ToString("000000000") &
               nUid4.ToString("000000000") & nUid5.ToString("000000000") & nCasid.ToString("000000000")
    End Function

    ''' <summary>
    ''' The keys of the ancestors of a casella of level nLivello: str0 its parent, str1 the
    ''' grandparent ... up to "Root" (str(nLivello)); the others empty.
    ''' </summary>
    Public Overridable Sub TrovaChiaveAntenati(ByVal nLivello As Integer, ByVal nUid0 As Integer, ByVal nUid1 As Integer, ByVal nUid2 As Integer, ByVal nUid3 As Integer, ByVal nUid4 As Integer, ByVal nUid5 As Integer,
                                               ByVal strChiave As String, ByRef str0 As String, ByRef str1 As String, ByRef str2 As String, ByRef str3 As String, ByRef str4 As String, ByRef str5 As String)
        Dim nUid() As Integer = {nUid0, nUid1, nUid2, nUid3, nUid4, nUid5}
        Dim strOut(5) As String
        For i As Integer = 0 To 5
            strOut(i) = ""
        Next
        If nLivello < 0 Then nLivello = 0
        If nLivello > 5 Then nLivello = 5
        ' The ancestor of level k has the ids of the levels above it and its own, nUid(k).
        For k As Integer = 0 To nLivello - 1
            Dim nAnc(5) As Integer
            For j As Integer = 0 To k - 1
                nAnc(j) = nUid(j)
            Next
            strOut(nLivello - 1 - k) = RicostruisciChiave(nAnc(0), nAnc(1), nAnc(2), nAnc(3), nAnc(4), nAnc(5), nUid(k))
        Next
        strOut(nLivello) = "Root"
        str0 = strOut(0) : str1 = strOut(1) : str2 = strOut(2) : str3 = strOut(3) : str4 = strOut(4) : str5 = strOut(5)
    End Sub

    ''' <summary>The key of the parent of node strChiave (of level strLivello, parent id strUidPadre): "Root" for level 0.</summary>
    Public Overridable Function TrovaChiavePadre(ByVal strChiave As String, ByVal strUidPadre As String, ByVal strLivello As String) As String
        Dim nLiv As Integer = NTSCInt(strLivello)
        If nLiv <= 0 OrElse strChiave = "Root" Then Return "Root"
        Dim nUid(5) As Integer
        For k As Integer = 0 To nLiv - 2
            nUid(k) = NTSCInt(Mid(strChiave, k * 9 + 1, 9))
        Next
        Return RicostruisciChiave(nUid(0), nUid(1), nUid(2), nUid(3), nUid(4), nUid(5), NTSCInt(strUidPadre))
    End Function

    Private Function ChiaveRiga(ByVal dtr As DataRow) As String
        Return RicostruisciChiave(NTSCInt(dtr("ca_uid0")), NTSCInt(dtr("ca_uid1")), NTSCInt(dtr("ca_uid2")), NTSCInt(dtr("ca_uid3")), NTSCInt(dtr("ca_uid4")), NTSCInt(dtr("ca_uid5")), NTSCInt(dtr("ca_casid")))
    End Function

    ''' <summary>The tree columns of a casella: level, ancestors, key, text and node images.</summary>
    Private Sub CompilaXX(ByVal dtr As DataRow)
        dtr("xx_livellonodo") = NTSCInt(dtr("ca_livello"))
        For k As Integer = 0 To 5
            dtr("xx_idcasella" & (k + 1)) = NTSCInt(dtr("ca_uid" & k))
        Next
        dtr("xx_chiave") = ChiaveRiga(dtr)
        dtr("xx_descrizione") = If(NTSCStr(dtr("ca_codcas")).Trim = "", "- " & NTSCStr(dtr("ca_descase")), NTSCStr(dtr("ca_codcas")).Trim & " - " & NTSCStr(dtr("ca_descase")))
        dtr("xx_tiponodo") = If(NTSCStr(dtr("ca_summary")) = "S", "Ramo Chiuso", "Foglia")
        dtr("xx_tiponodoaperto") = If(NTSCStr(dtr("ca_summary")) = "S", "Ramo Aperto", "Foglia")
        dtr("xx_posiz") = NTSCInt(dtr("ca_posiz"))
        dtr("xx_casid") = NTSCInt(dtr("ca_casid"))
    End Sub

    Private Sub AggiungiColonneXX(ByVal dtt As DataTable)
        For Each strCol As String In {"xx_chiave", "xx_descrizione", "xx_tiponodo", "xx_tiponodoaperto", "xx_fvalcas", "xx_fprezzo"}
            If Not dtt.Columns.Contains(strCol) Then dtt.Columns.Add(strCol, GetType(String))
        Next
        For Each strCol As String In {"xx_livellonodo", "xx_idcasella1", "xx_idcasella2", "xx_idcasella3", "xx_idcasella4", "xx_idcasella5", "xx_idcasella6", "xx_posiz", "xx_casid"}
            If Not dtt.Columns.Contains(strCol) Then dtt.Columns.Add(strCol, GetType(Integer))
        Next
    End Sub

    ''' <summary>Places dtr under dtrPadre (Nothing: the root): level, ancestors' ids, positions and codes.</summary>
    Private Sub ImpostaGerarchia(ByVal dtr As DataRow, ByVal dtrPadre As DataRow)
        Dim nLiv As Integer = If(dtrPadre Is Nothing, 0, NTSCInt(dtrPadre("ca_livello")) + 1)
        dtr("ca_livello") = nLiv
        dtr("ca_uidpadre") = If(dtrPadre Is Nothing, 0, NTSCInt(dtrPadre("ca_casid")))
        dtr("ca_codins") = If(dtrPadre Is Nothing, " ", NTSCStr(dtrPadre("ca_codcas")))
        For k As Integer = 0 To 5
            If dtrPadre IsNot Nothing AndAlso k < nLiv - 1 Then
                dtr("ca_uid" & k) = dtrPadre("ca_uid" & k)
                dtr("ca_posiz" & k) = dtrPadre("ca_posiz" & k)
                dtr("ca_codins" & k) = dtrPadre("ca_codins" & k)
            ElseIf dtrPadre IsNot Nothing AndAlso k = nLiv - 1 Then
                dtr("ca_uid" & k) = NTSCInt(dtrPadre("ca_casid"))
                dtr("ca_posiz" & k) = NTSCInt(dtrPadre("ca_posiz"))
                dtr("ca_codins" & k) = NTSCStr(dtrPadre("ca_codcas"))
            ElseIf k = nLiv Then
                dtr("ca_uid" & k) = 0
                dtr("ca_posiz" & k) = NTSCInt(dtr("ca_posiz"))
                dtr("ca_codins" & k) = " "
            Else
                dtr("ca_uid" & k) = 0
                dtr("ca_posiz" & k) = 0
                dtr("ca_codins" & k) = " "
            End If
        Next
        CompilaXX(dtr)
    End Sub

    ''' <summary>Sets again level and ancestors of every casella from ca_uidpadre, from the root down.</summary>
    Private Sub RicalcolaGerarchia(ByVal dtt As DataTable, ByVal nPadre As Integer, ByVal dtrPadre As DataRow)
        For Each dtr As DataRow In dtt.Select("ca_uidpadre = " & nPadre)
            ImpostaGerarchia(dtr, dtrPadre)
            RicalcolaGerarchia(dtt, NTSCInt(dtr("ca_casid")), dtr)
        Next
    End Sub

    Private Function RigaDelNodo() As DataRow
        If SelNode Is Nothing OrElse SelNode.Name = "Root" Then Return Nothing
        Dim rec() As DataRow = dsShared.Tables("CASELLX").Select("ca_casid = " & NTSCInt(Mid(SelNode.Name, 55, 9)))
        Return If(rec.Length > 0, rec(0), Nothing)
    End Function

    Private Function Discendenti(ByVal dtr As DataRow) As DataRow()
        Dim nLiv As Integer = NTSCInt(dtr("ca_livello"))
        If nLiv > 5 Then Return New DataRow() {}
        Return dtr.Table.Select("ca_livello > " & nLiv & " AND ca_uid" & nLiv & " = " & NTSCInt(dtr("ca_casid")))
    End Function
#End Region

#Region " Apertura e scrittura del configuratore "
    ''' <summary>
    ''' Loads the caselle (CASELLX) and the price lists (LISTINI) of the configurator chosen; a new
    ''' duplicate starts from those of strConfIniziale.
    ''' </summary>
    Public Overridable Overloads Function Apri(ByRef ds As DataSet) As Boolean
        Try
            Dim bCopia As Boolean = bSe2pNuovo AndAlso bSe2pDuplica AndAlso strConfIniziale <> ""
            Dim strDa As String = If(bCopia, strConfIniziale, strSe2pCodconf)
            lstCopieLingue.Clear()
            lstCopieListini.Clear()
            ds = New DataSet
            Dim dtt As DataTable = oCldImco.LeggiCasellx(strDittaCorrente, strDa)
            dtt.TableName = "CASELLX"
            ds.Tables.Add(dtt)
            Dim dttList As DataTable = If(bSe2pNuovo AndAlso Not bCopia, oCldImco.LeggiListiniConf(strDittaCorrente, ""), oCldImco.LeggiListiniConf(strDittaCorrente, strDa))
            dttList.TableName = "LISTINI"
            ' the progressive by which the price lists control hands its rows back (NTSXXLIST.ApriListiniConfiguratore)
            dttList.Columns.Add("xx_progr", GetType(Integer))
            ds.Tables.Add(dttList)
            AggiungiColonneXX(dtt)
            For Each dtr As DataRow In dtt.Rows
                If bCopia Then
                    dtr("ca_codconf") = strSe2pCodconf
                    If bDuplicaDescrlingua Then lstCopieLingue.Add(New Object() {strConfIniziale, NTSCInt(dtr("ca_casid")), NTSCInt(dtr("ca_casid"))})
                End If
                CompilaXX(dtr)
            Next
            If bCopia Then
                For Each dtr As DataRow In dttList.Select()
                    If bDuplicaListini Then dtr("lc_codart") = strSe2pCodconf Else dtr.Delete()
                Next
            End If
            ds.AcceptChanges()
            SetDefaultValue(ds)
            dsShared = ds
            AddHandler dtt.ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dtt.ColumnChanged, AddressOf AfterColUpdate
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            With ds.Tables("CASELLX")
                For Each dc As DataColumn In .Columns
                    If Not dc.ColumnName.StartsWith("ca_") Then Continue For
                    If dc.DataType Is GetType(String) Then
                        dc.DefaultValue = " "
                    ElseIf dc.DataType IsNot GetType(Date) Then
                        dc.DefaultValue = 0
                    End If
                Next
                .Columns("codditt").DefaultValue = strDittaCorrente
                .Columns("ca_codconf").DefaultValue = strSe2pCodconf
                For Each strCol As String In {"ca_summary", "ca_casobbcas", "ca_default", "ca_indnum", "ca_indtesto", "ca_quotaz", "ca_conssel"}
                    .Columns(strCol).DefaultValue = "N"
                Next
                .Columns("ca_insobbcas").DefaultValue = "A"
                .Columns("ca_dtinval").DefaultValue = NTSCDate("01/01/1900")
                .Columns("ca_dtfival").DefaultValue = NTSCDate("31/12/2099")
            End With
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.Column.ColumnName.StartsWith("xx_") OrElse e.Column.ColumnName = "backcolor_row" Then Exit Sub
            If bRigaSalvata Then
                ' The first change after a save starts the record of what changes in this one.
                bRigaSalvata = False
                For Each strCol As String In strColonneAlli
                    Me.GetType.GetField("bChanged_" & strCol).SetValue(Me, False)
                Next
                strOldValue_ca_codcas = NTSCStr(e.Row("ca_codcas"))
                strOldValue_ca_codcascorr = NTSCStr(e.Row("ca_codcascorr"))
                strOldValue_ca_insobbcas = NTSCStr(e.Row("ca_insobbcas"))
            End If
            If e.Column.ColumnName = "ca_codcas" Then
                Dim strCod As String = NTSCStr(e.ProposedValue).Trim
                For Each c As Char In strCod
                    If Not (Char.IsLetterOrDigit(c) AndAlso AscW(c) < 128) AndAlso c <> "_"c Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        Messaggio(130990467064246706, "Il 'Cod. Casella' può essere composto solo da lettere, numeri ed il carattere '_'.")
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.Column.ColumnName.StartsWith("xx_") OrElse e.Column.ColumnName = "backcolor_row" Then Exit Sub
            bHasChanges = True
            Dim fi As FieldInfo = Me.GetType.GetField("bChanged_" & e.Column.ColumnName.ToLower)
            If fi IsNot Nothing Then fi.SetValue(Me, True)
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the edited caselle into the configurator: a new one gets its id and its place under
    ''' the node selected; each needs a description and a code unique in the configurator.
    ''' bAllineaConfAttuale tells the screen that a casella was taken (its data in strCodCas ...).
    ''' </summary>
    Public Overridable Shadows Function Salva(ByRef bAllineaConfAttuale As Boolean) As Boolean
        bAllineaConfAttuale = False
        Try
            Dim dtt As DataTable = dsShared.Tables("CASELLX")
            Dim rec() As DataRow = dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For Each dtr As DataRow In rec
                If NTSCStr(dtr("ca_descase")).Trim = "" Then
                    Messaggio(130990467064246707, "Descrizione casella obbligatoria.")
                    Return False
                End If
                Dim strCod As String = NTSCStr(dtr("ca_codcas")).Trim
                If strCod <> "" AndAlso dtt.Select("ca_codcas = " & CStrSQL(strCod)).Length > 1 Then
                    Messaggio(130990467064246708, "Il 'Cod. Casella' |" & strCod & "| non è univoco all'interno del configuratore.")
                    Return False
                End If
                If NTSCDate(dtr("ca_dtinval")) > NTSCDate(dtr("ca_dtfival")) Then
                    Messaggio(130990467064246709, "La data di inizio validità non può seguire quella di fine validità.")
                    Return False
                End If
            Next
            Dim dtrPadre As DataRow = RigaDelNodo()
            If rec.Length > 0 AndAlso dtrPadre IsNot Nothing AndAlso NTSCInt(dtrPadre("ca_livello")) >= 5 Then
                For Each dtr As DataRow In rec
                    If dtr.RowState = DataRowState.Added AndAlso NTSCInt(dtr("ca_casid")) = 0 Then
                        Messaggio(130990467064246710, "La casella selezionata è di ultimo livello: non è possibile inserire caselle sotto di essa.")
                        Return False
                    End If
                Next
            End If
            Dim nCasid As Integer = 0
            For Each dtr As DataRow In dtt.Select()
                nCasid = Math.Max(nCasid, NTSCInt(dtr("ca_casid")))
            Next
            nCasid = Math.Max(nCasid, oCldImco.UltimoCasid(strDittaCorrente, strSe2pCodconf))
            For Each dtr As DataRow In rec
                bNuovaCasella = dtr.RowState = DataRowState.Added AndAlso NTSCInt(dtr("ca_casid")) = 0
                If bNuovaCasella Then
                    nCasid += 1
                    dtr("ca_casid") = nCasid
                    dtr("ca_codconf") = strSe2pCodconf
                    dtr("ca_datins") = Now
                    dtr("ca_opnomeo") = oApp.User.Nome
                    ImpostaGerarchia(dtr, dtrPadre)
                Else
                    CompilaXX(dtr)
                End If
                dtr("ca_ultagg") = Now
                dtr("ca_opnome") = oApp.User.Nome
                lLiv1 = NTSCInt(dtr("ca_uid0")) : lLiv2 = NTSCInt(dtr("ca_uid1")) : lLiv3 = NTSCInt(dtr("ca_uid2"))
                lLiv4 = NTSCInt(dtr("ca_uid3")) : lLiv5 = NTSCInt(dtr("ca_uid4")) : lLiv6 = NTSCInt(dtr("ca_uid5"))
                lIdCase = NTSCInt(dtr("ca_casid"))
                strLiv = NTSCStr(dtr("ca_livello"))
                strCodCas = NTSCStr(dtr("ca_codcas")).Trim
                strDesCase = NTSCStr(dtr("ca_descase"))
                strCodCasCorrFiglio = NTSCStr(dtr("ca_codcascorr")).Trim
                bInsieme = NTSCStr(dtr("ca_summary")) = "S"
                strSum = NTSCStr(dtr("ca_summary"))
                strInsobb = NTSCStr(dtr("ca_insobbcas"))
                dtr.AcceptChanges()
                bAllineaConfAttuale = True
            Next
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Undoes the edits of row nRow of those that strFilter shows (in the grid's order).</summary>
    Public Overridable Overloads Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("CASELLX").Select(strFilter, "xx_posiz, xx_casid")(nRow).RejectChanges()
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' bTrovato: the configurator can be written, that is a new one still has no configurator
    ''' stored under its code, and one opened was not written by somebody else meanwhile.
    ''' </summary>
    Public Overridable Function CheckTimeStamp(ByRef bTrovato As Boolean) As Boolean
        Try
            Dim dtt As DataTable = oCldImco.LeggiArtconf(strDittaCorrente, strSe2pCodconf)
            If bSe2pNuovo Then
                bTrovato = dtt.Rows.Count = 0
            Else
                bTrovato = dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ac_ultagg")) = strSe2pUltagg
            End If
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>bBool: no configured article was generated by this configurator.</summary>
    Public Overridable Function ControllaConfigurazioni(ByRef bBool As Boolean) As Boolean
        Try
            bBool = oCldImco.ContaConfigurati(strDittaCorrente, strSe2pCodconf) = 0
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes ("N" new, "U" update) or deletes ("D") the configurator; strUltagg/strOpnome get
    ''' the time and operator written.
    ''' </summary>
    Public Overridable Function Aggiorna(ByVal strTipo As String, ByRef strUltagg As String, ByRef strOpnome As String) As Boolean
        Try
            If strTipo = "D" Then
                oCldImco.CancellaConfiguratore(strDittaCorrente, strSe2pCodconf)
                Return True
            End If
            Dim dtAgg As Date = Now
            dtAgg = New Date(dtAgg.Year, dtAgg.Month, dtAgg.Day, dtAgg.Hour, dtAgg.Minute, dtAgg.Second)
            strOpnome = oApp.User.Nome
            oCldImco.ScriviConfiguratore(strDittaCorrente, strSe2pCodconf, If(strSe2pTipins.Trim = "", "O", strSe2pTipins), strSe2pCodins, lSe2pFormgencod, lSe2pFormgendes, lSe2pValconf, lSe2pInizconf, lSe2pPostcreaz,
                                         dtAgg, strOpnome, dsShared.Tables("CASELLX"), dsShared.Tables("LISTINI"))
            For Each o As Object() In lstCopieLingue
                oCldImco.CopiaCaseling(strDittaCorrente, NTSCStr(o(0)), NTSCInt(o(1)), strSe2pCodconf, NTSCInt(o(2)))
            Next
            For Each o As Object() In lstCopieListini
                oCldImco.CopiaListiniCasella(strDittaCorrente, NTSCStr(o(0)), NTSCStr(o(1)), strSe2pCodconf, NTSCStr(o(2)))
            Next
            lstCopieLingue.Clear()
            lstCopieListini.Clear()
            dsShared.Tables("CASELLX").AcceptChanges()
            If dsShared.Tables.Contains("LISTINI") Then
                dsShared.Tables("LISTINI").Clear()
                dsShared.Tables("LISTINI").Merge(oCldImco.LeggiListiniConf(strDittaCorrente, strSe2pCodconf))
                dsShared.Tables("LISTINI").AcceptChanges()
            End If
            strUltagg = NTSCStr(oCldImco.LeggiArtconf(strDittaCorrente, strSe2pCodconf).Rows(0)("ac_ultagg"))
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
#End Region

#Region " Operazioni sulle caselle "
    ''' <summary>A question with answers under it is not deleted: its answers go first.</summary>
    Public Overridable Function TestPreCancella(ByRef dtr As DataRow) As Boolean
        Try
            If Discendenti(dtr).Length > 0 Then
                Messaggio(130990467064246711, "La casella |" & NTSCStr(dtr("ca_descase")).Trim & "| ha delle risposte: cancellarle prima di eliminarla.")
                Return False
            End If
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>The casella deleted from the grid (dtr, a copy) leaves the configurator when it is written.</summary>
    Public Overridable Function Cancella(ByRef dtr As DataRow) As Boolean
        Try
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Deletes the answers (all the caselle) under question dtr, which becomes an answer.</summary>
    Public Overridable Function CancellaSottoCaselle(ByVal dtr As DataRow) As Boolean
        Try
            For Each dtrF As DataRow In Discendenti(dtr)
                dtrF.Delete()
            Next
            dtr("ca_summary") = "N"
            CompilaXX(dtr)
            dtr.AcceptChanges()
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Answer dtr becomes a question (answers can then be put under it).</summary>
    Public Overridable Function NuovaDomanda(ByVal dtr As DataRow) As Boolean
        Try
            dtr("ca_summary") = "S"
            If NTSCStr(dtr("ca_insobbcas")).Trim = "" Then dtr("ca_insobbcas") = "A"
            CompilaXX(dtr)
            dtr.AcceptChanges()
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>The casella selected (lCasid), under which caselle were imported, becomes a question.</summary>
    Public Overridable Function NuovaDomandaTreeview() As Boolean
        Try
            Dim rec() As DataRow = dsShared.Tables("CASELLX").Select("ca_casid = " & lCasid)
            If rec.Length = 0 Then Return True
            Return NuovaDomanda(rec(0))
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Imports the caselle of configurator strImpoCodconf under the node selected (lLiv the level
    ''' they start from): those that would go below level 5 are left out; their codes as
    ''' strImpoTipoImpo says ("1" none, "2" prefix + code, "3" code + suffix).
    ''' </summary>
    Public Overridable Function Importa(ByVal lLiv As Integer) As Boolean
        Try
            Dim dtt As DataTable = dsShared.Tables("CASELLX")
            Dim dttDa As DataTable = oCldImco.LeggiCasellx(strDittaCorrente, strImpoCodconf)
            Dim dtrPadre As DataRow = RigaDelNodo()
            Dim nCasid As Integer = oCldImco.UltimoCasid(strDittaCorrente, strSe2pCodconf)
            For Each dtr As DataRow In dtt.Select()
                nCasid = Math.Max(nCasid, NTSCInt(dtr("ca_casid")))
            Next
            Dim dicNuovi As New Dictionary(Of Integer, Integer)
            For Each dtrDa As DataRow In dttDa.Select("", "ca_livello, ca_posiz, ca_casid")
                If lLiv + NTSCInt(dtrDa("ca_livello")) > 5 Then Continue For
                Dim nPadreDa As Integer = NTSCInt(dtrDa("ca_uidpadre"))
                If nPadreDa <> 0 AndAlso Not dicNuovi.ContainsKey(nPadreDa) Then Continue For
                Dim dtr As DataRow = dtt.NewRow
                For Each dc As DataColumn In dttDa.Columns
                    If dc.ColumnName.StartsWith("ca_") AndAlso dtt.Columns.Contains(dc.ColumnName) Then dtr(dc.ColumnName) = dtrDa(dc)
                Next
                nCasid += 1
                dicNuovi(NTSCInt(dtrDa("ca_casid"))) = nCasid
                dtr("codditt") = strDittaCorrente
                dtr("ca_codconf") = strSe2pCodconf
                dtr("ca_casid") = nCasid
                dtr("ca_uidpadre") = If(nPadreDa = 0, If(dtrPadre Is Nothing, 0, NTSCInt(dtrPadre("ca_casid"))), dicNuovi(nPadreDa))
                Dim strCod As String = NTSCStr(dtrDa("ca_codcas")).Trim
                Dim strNuovo As String = " "
                If strCod <> "" Then
                    If strImpoTipoImpo = "2" Then strNuovo = strImpoPrefsuf & strCod
                    If strImpoTipoImpo = "3" Then strNuovo = strCod & strImpoPrefsuf
                    If strNuovo.Trim <> "" AndAlso dtt.Select("ca_codcas = " & CStrSQL(strNuovo)).Length > 0 Then strNuovo = " "
                End If
                dtr("ca_codcas") = strNuovo
                dtr("ca_codcascorr") = " "
                dtr("ca_datins") = Now
                dtr("ca_opnomeo") = oApp.User.Nome
                dtt.Rows.Add(dtr)
                If bImpoLingue Then lstCopieLingue.Add(New Object() {strImpoCodconf, NTSCInt(dtrDa("ca_casid")), nCasid})
                If bImpoListini AndAlso strCod <> "" AndAlso strNuovo.Trim <> "" Then lstCopieListini.Add(New Object() {strImpoCodconf, strCod, strNuovo})
            Next
            RicalcolaGerarchia(dtt, 0, Nothing)
            dtt.AcceptChanges()
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Cuts the level of the question selected: it leaves the tree and its caselle move up under its parent.</summary>
    Public Overridable Function Taglia() As Boolean
        Try
            Dim dtr As DataRow = RigaDelNodo()
            If dtr Is Nothing Then Return False
            Dim dtt As DataTable = dtr.Table
            For Each dtrF As DataRow In dtt.Select("ca_uidpadre = " & NTSCInt(dtr("ca_casid")))
                dtrF("ca_uidpadre") = dtr("ca_uidpadre")
            Next
            dtr.Delete()
            RicalcolaGerarchia(dtt, 0, Nothing)
            dtt.AcceptChanges()
            bHasChanges = False
            bRigaSalvata = True
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
#End Region

#Region " Allineamenti fra configuratori (FRMCPALLI) "
    ''' <summary>
    ''' Finds in the other configurators the caselle that an operation on a casella of this one
    ''' concerns (nOperaz 1 insert: those with the code of the parent, or every configurator for
    ''' level 0; 2 update and 3 delete: those with its code before the change; level "-1" the
    ''' configurators' heads with that root code) into dsAlli2 (CASELLX, ca_default "S" the chosen
    ''' ones); nConta counts this configurator too.
    ''' </summary>
    Public Overridable Function Allinea(ByRef nConta As Integer, ByVal nOperaz As Integer, ByVal strCodcas As String, ByVal strCodcascorr As String, ByVal strDescase As String,
                                        ByVal strSummary As String, ByVal strLivelloCas As String, ByVal strOldCodcas As String, ByVal strOldCodcascorr As String) As Boolean
        Try
            nConta = 0
            nAlliOperaz = nOperaz
            nAlliLivello = NTSCInt(strLivelloCas)
            Dim dtt As DataTable
            If nAlliLivello = -1 Then
                dtt = oCldImco.AltriConf(strDittaCorrente, strSe2pCodconf)
                dtt.Columns.Add("ca_codcas", GetType(String))
                For Each dtr As DataRow In dtt.Select()
                    Dim dttH As DataTable = oCldImco.LeggiArtconf(strDittaCorrente, NTSCStr(dtr("ca_codconf")))
                    If strOldCodcas.Trim = "" OrElse dttH.Rows.Count = 0 OrElse NTSCStr(dttH.Rows(0)("ac_codcas")).Trim <> strOldCodcas.Trim Then dtr.Delete() Else dtr("ca_codcas") = strOldCodcas
                Next
                dtt.AcceptChanges()
            ElseIf nOperaz = 1 AndAlso nAlliLivello = 0 Then
                dtt = oCldImco.AltriConf(strDittaCorrente, strSe2pCodconf)
            ElseIf nOperaz = 1 Then
                If strCodice.Trim = "" Then Return True
                dtt = oCldImco.CaselleAltriConf(strDittaCorrente, strSe2pCodconf, strCodice.Trim)
            Else
                Dim strCerca As String = If(nOperaz = 2, strOldCodcas, strCodcas).Trim
                If strCerca = "" Then Return True
                dtt = oCldImco.CaselleAltriConf(strDittaCorrente, strSe2pCodconf, strCerca)
            End If
            For Each strCol As String In {"ca_codins", "ca_codcas", "ca_descase"}
                If Not dtt.Columns.Contains(strCol) Then dtt.Columns.Add(strCol, GetType(String))
            Next
            For Each strCol As String In {"ca_casid", "ca_livello"}
                If Not dtt.Columns.Contains(strCol) Then dtt.Columns.Add(strCol, GetType(Integer))
            Next
            If Not dtt.Columns.Contains("ca_default") Then dtt.Columns.Add("ca_default", GetType(String))
            For Each dtr As DataRow In dtt.Rows
                dtr("ca_default") = "N"
            Next
            dtt.TableName = "CASELLX"
            dtt.AcceptChanges()
            dsAlli2 = New DataSet
            dsAlli2.Tables.Add(dtt)
            AddHandler dtt.ColumnChanged, AddressOf AfterColUpdateAlli
            ' The casella of this configurator that the others are aligned to.
            Dim rec() As DataRow = If(dsShared Is Nothing, New DataRow() {}, dsShared.Tables("CASELLX").Select("ca_codcas = " & CStrSQL(strCodcas.Trim)))
            dtrAlliSorg = If(rec.Length > 0 AndAlso strCodcas.Trim <> "", rec(0), Nothing)
            nConta = dtt.Rows.Count + 1
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Private Sub AfterColUpdateAlli(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        bHasChanges = True
    End Sub

    ''' <summary>
    ''' Aligns this configurator: when a casella's code changed, the caselle that named it as
    ''' their corresponding one (ca_codcascorr) take the new code. bAggiorna: some casella changed.
    ''' </summary>
    Public Overridable Function AllineaConfAttuale(ByVal bDaCancRisposte As Boolean, ByRef bAggiorna As Boolean, ByRef bTrovato As Boolean, ByRef strLog As String) As Boolean
        Try
            bAggiorna = False
            If bChanged_ca_codcas AndAlso strOldValue_ca_codcas.Trim <> "" AndAlso strOldValue_ca_codcas.Trim <> strCodCas.Trim Then
                For Each dtr As DataRow In dsShared.Tables("CASELLX").Select("ca_codcascorr = " & CStrSQL(strOldValue_ca_codcas.Trim))
                    dtr("ca_codcascorr") = strCodCas
                    dtr.AcceptChanges()
                    bAggiorna = True
                    strLog &= "Configuratore " & strSe2pCodconf.Trim & ": casella " & NTSCStr(dtr("ca_codcas")).Trim & " corrisponde ora a " & strCodCas.Trim & vbCrLf
                Next
            End If
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Applies to the caselle chosen in dsAlli2 (ca_default "S") the operation of Allinea: 1 a
    ''' copy of the new casella under them, 2 the columns changed (bChanged_...), 3 their deletion
    ''' with all under them. strLog gets a line each; bTrovato: something was aligned.
    ''' </summary>
    Public Overridable Function AllineaAltriConf(ByVal bDaCancRisposte As Boolean, ByRef bTrovato As Boolean, ByRef strLog As String) As Boolean
        Try
            bTrovato = False
            If dsAlli2 Is Nothing Then Return True
            For Each dtrA As DataRow In dsAlli2.Tables("CASELLX").Select("ca_default = 'S'")
                Dim strConf As String = NTSCStr(dtrA("ca_codconf")).Trim
                Dim nCasid As Integer = NTSCInt(dtrA("ca_casid"))
                Select Case nAlliOperaz
                    Case 1
                        If dtrAlliSorg Is Nothing Then Continue For
                        Dim dttDest As DataTable = oCldImco.LeggiCasellx(strDittaCorrente, strConf)
                        Dim rec() As DataRow = dttDest.Select("ca_casid = " & nCasid)
                        Dim dtrPadre As DataRow = If(rec.Length > 0, rec(0), Nothing)
                        If dtrPadre IsNot Nothing AndAlso NTSCInt(dtrPadre("ca_livello")) >= 5 Then
                            strLog &= "Configuratore " & strConf & ": la casella " & NTSCStr(dtrPadre("ca_codcas")).Trim & " è di ultimo livello, inserimento non eseguito." & vbCrLf
                            Continue For
                        End If
                        If NTSCStr(dtrAlliSorg("ca_codcas")).Trim <> "" AndAlso dttDest.Select("ca_codcas = " & CStrSQL(NTSCStr(dtrAlliSorg("ca_codcas")).Trim)).Length > 0 Then
                            strLog &= "Configuratore " & strConf & ": la casella " & NTSCStr(dtrAlliSorg("ca_codcas")).Trim & " esiste già, inserimento non eseguito." & vbCrLf
                            Continue For
                        End If
                        Dim dtr As DataRow = dttDest.NewRow
                        For Each dc As DataColumn In dttDest.Columns
                            If dc.ColumnName.StartsWith("ca_") AndAlso dtrAlliSorg.Table.Columns.Contains(dc.ColumnName) Then dtr(dc.ColumnName) = dtrAlliSorg(dc.ColumnName)
                        Next
                        dtr("codditt") = strDittaCorrente
                        dtr("ca_codconf") = strConf
                        dtr("ca_casid") = oCldImco.UltimoCasid(strDittaCorrente, strConf) + 1
                        dttDest.Rows.Add(dtr)
                        If Not dttDest.Columns.Contains("xx_chiave") Then AggiungiColonneXX(dttDest)
                        ImpostaGerarchia(dtr, dtrPadre)
                        oCldImco.InserisciCasella(dttDest, dtr)
                        strLog &= "Configuratore " & strConf & ": inserita la casella " & NTSCStr(dtr("ca_codcas")).Trim & " - " & NTSCStr(dtr("ca_descase")).Trim & vbCrLf
                        bTrovato = True
                    Case 2
                        If nAlliLivello = -1 Then
                            oCldImco.ExecutePar("UPDATE artconf SET ac_codcas = @p0, ac_insobbcas = @p1 WHERE codditt = @p2 AND ac_codart = @p3", CLE__APP.DBTIPO.DBAZI,
                                                NTSCStr(strSe2pCodins), NTSCStr(strSe2pTipins), strDittaCorrente, strConf)
                            strLog &= "Configuratore " & strConf & ": aggiornati i dati della domanda iniziale" & vbCrLf
                            bTrovato = True
                            Continue For
                        End If
                        Dim lstSet As New List(Of String)
                        Dim lstVal As New List(Of Object)
                        For Each strCol As String In strColonneAlli
                            If Not CBool(Me.GetType.GetField("bChanged_" & strCol).GetValue(Me)) Then Continue For
                            Dim oVal As Object
                            Select Case strCol
                                Case "ca_codcas" : oVal = strCodCas
                                Case "ca_summary" : oVal = strSum
                                Case "ca_insobbcas" : oVal = strInsobb
                                Case Else
                                    If dtrAlliSorg Is Nothing Then Continue For
                                    oVal = dtrAlliSorg(strCol)
                            End Select
                            lstSet.Add(strCol & " = @p" & (lstVal.Count + 3))
                            lstVal.Add(oVal)
                        Next
                        If lstSet.Count = 0 Then Continue For
                        oCldImco.AggiornaCasella(strDittaCorrente, strConf, nCasid, String.Join(", ", lstSet), lstVal.ToArray())
                        strLog &= "Configuratore " & strConf & ": aggiornata la casella " & NTSCStr(dtrA("ca_codcas")).Trim & vbCrLf
                        bTrovato = True
                    Case 3
                        oCldImco.CancellaRamo(strDittaCorrente, strConf, nCasid, NTSCInt(dtrA("ca_livello")))
                        strLog &= "Configuratore " & strConf & ": cancellata la casella " & NTSCStr(dtrA("ca_codcas")).Trim & vbCrLf
                        bTrovato = True
                End Select
            Next
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Ticks (bSeleziona) or unticks every casella of the alignment.</summary>
    Public Overridable Sub Seleziona(ByVal bSeleziona As Boolean)
        Try
            For Each dtr As DataRow In dsAlli2.Tables("CASELLX").Rows
                dtr("ca_default") = If(bSeleziona, "S", "N")
            Next
            dsAlli2.AcceptChanges()
            bHasChanges = False
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overridable Function AlliSalva(ByVal bDelete As Boolean) As Boolean
        Try
            dsAlli2.AcceptChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Public Overridable Function AlliRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsAlli2.Tables("CASELLX").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
#End Region

#Region " Descrizioni in lingua (FRMCPLINC) "
    ''' <summary>The descriptions by language (CASELING) of casella lLincCasid.</summary>
    Public Overridable Function LincApri(ByRef ds As DataSet) As Boolean
        Try
            ds = New DataSet
            Dim dtt As DataTable = oCldImco.LeggiCaseling(strDittaCorrente, strSe2pCodconf, lLincCasid)
            dtt.TableName = "CASELING"
            ds.Tables.Add(dtt)
            dtt.Columns("codditt").DefaultValue = strDittaCorrente
            dtt.Columns("cal_codconf").DefaultValue = strSe2pCodconf
            dtt.Columns("cal_casid").DefaultValue = lLincCasid
            dtt.Columns("cal_codling").DefaultValue = 0
            dtt.Columns("cal_descase").DefaultValue = " "
            dtt.Columns("cal_desridot").DefaultValue = " "
            dsLinc = ds
            AddHandler dtt.ColumnChanging, AddressOf BeforeColUpdateLinc
            AddHandler dtt.ColumnChanged, AddressOf AfterColUpdateAlli
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Private Sub BeforeColUpdateLinc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If e.Column.ColumnName <> "cal_codling" OrElse NTSCInt(e.ProposedValue) = NTSCInt(e.Row(e.Column)) Then Exit Sub
            Dim dtt As DataTable = oCldImco.LeggiLingua(NTSCInt(e.ProposedValue))
            If dtt.Rows.Count = 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Messaggio(130990467064246712, "Codice lingua inesistente.")
                Exit Sub
            End If
            If e.Row.Table.Select("cal_codling = " & NTSCInt(e.ProposedValue)).Length > 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Messaggio(130990467064246713, "Descrizione in questa lingua già presente.")
                Exit Sub
            End If
            e.Row("xx_codling") = NTSCStr(dtt.Rows(0)("tb_desling"))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overridable Function LincSalva() As Boolean
        Try
            Dim dtt As DataTable = dsLinc.Tables("CASELING")
            For Each dtr As DataRow In dtt.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                If NTSCInt(dtr("cal_codling")) = 0 Then
                    Messaggio(130990467064246714, "Indicare il codice lingua.")
                    Return False
                End If
                If NTSCStr(dtr("cal_descase")).Trim = "" Then
                    Messaggio(130990467064246707, "Descrizione casella obbligatoria.")
                    Return False
                End If
            Next
            If Not oCldImco.ScriviCaseling(strDittaCorrente, dtt) Then Return False
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Public Overridable Function LincRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsLinc.Tables("CASELING").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    Public Overridable Function LincTestPreCancella(ByVal dtr As DataRow) As Boolean
        Return True
    End Function

    ''' <summary>Writes the deletion of the description in a language taken out of the grid.</summary>
    Public Overridable Function LincCancella(ByVal dtr As DataRow) As Boolean
        Try
            If Not oCldImco.ScriviCaseling(strDittaCorrente, dsLinc.Tables("CASELING")) Then Return False
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
#End Region
End Class
