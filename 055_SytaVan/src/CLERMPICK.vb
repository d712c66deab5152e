' Entity layer for picking documents. Init attaches the picking data-access object (oCldPick), and
' InitExt checks the sales and purchase customization tables before creating a document entity
' whose events are relayed to this entity's listeners. The list and open methods pass
' strDittaCorrente (set by PassaDitta) to oCldPick and then adjust what it returns. ApriUdC orders
' and relabels the unit-of-load combo rows. ApriPick loads a pick into a DataSet, shares it
' through dsShared, tags each row by picked quantity and formats its location code, optionally
' through CaricaUbicazioneUltimoCarico.
Imports SytaVan.CLN__STD
Partial Public Class CLERMPICK
    Inherits CLE__BASE

    Public oCldPick As CLDRMPICK
    Public oCleBoll As CLEVEBOLL
    ''' <summary>
    ''' Set by ApriPick: True when the loaded MOVPIC row count does not exceed lRefresh.
    ''' </summary>
    Public bPocheRighe As Boolean
    Public lRefresh As Integer
    Public lUdC As Integer
    Public strUdC As String
    Public lUbicaz As Integer
    Public lMaga As Integer
    Public bAvvisato As Boolean
    Public bUsaNumeroPacchiComeColli As Boolean
    Public bCambioAutoLotto As Boolean
    Public bConsideraMovInCorso As Boolean
    Public bControllaEsistenzaUbic As Boolean
    Public bUltimoCarico As Boolean
    Public bCreaDocumento As Boolean
    Public bStampaDoc As Boolean
    Public strSerieDDT As String
    Public strSerieFattura As String
    Public strSerieCorrispettivo As String
    ''' <summary>
    ''' Copies of the last strPacco and strWhere passed to ApriPick.
    ''' </summary>
    Public strPaccoGlob As String
    Public strWhereGlob As String
    Public bExtended As Boolean
    Public bDaMultiUdC As Boolean
    Public dttNextUdC As New DataTable
    Public strArtNoTrovati As String = ""
    Public bResocontoDopoRiscontro As Boolean
    Public bResocontoPrimaRiscontro As Boolean
    Public bCompletaResiduoMinoreDi1SeRiscontratoQta1 As Boolean
    Public bConsentiModificaQtaArtUbic As Boolean
    Public bRiportaPesoColliNota As Boolean = False
    Public dttMaga As DataTable = Nothing
    Public bProponiUbicStock As Boolean
    Public bAssegnaPerRiga As Boolean

    ' Dati attinenti al barcode
    Public strEAN128Barcode As String = ""              ' eventualmente EAN codificato presente nel barcode
    Public nFaseArticoloDaBarcode As Integer = -1
    Public strUnMisDaBarcode As String = ""             ' eventualmente UnMis codificata presente nel barcode
    Public dColliDaBarcode As Decimal                   ' eventualmente Colli codificati nel barcode
    Public dQuantDaBarcode As Decimal                   ' eventualmente Quant codificata presente nel barcode
    Public strLottoXDaAnalotti As String = ""
    Public strEAN128Lotto As String = ""                ' eventualmente Lotto presente nel barcode
    Public strEAN128Matric As String = ""               ' eventualmente Matricola presente nel barcode
    Public strEAN128DtProd As String = ""               ' eventualmente Data Produzione presente nel barcode
    Public strEAN128DtScad As String = ""               ' eventualmente Data Scadenza presente nel barcode

    ''' <summary>
    ''' Backing fields for the read-only Moduli* properties; ModuliSup_P starts at 4 and the others
    ''' at 0, and no code here changes them.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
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

    ''' <summary>
    ''' strNomeDal is assigned before MyBase.Init runs, so the value is already set during base
    ''' initialization; oCldPick is then taken from ocldBase and initialized with the application
    ''' object.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        strNomeDal = "BDRMPICK"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        oCldPick = ocldBase
        oCldPick.Init(Me.oApp)
        Return True
    End Function

    ''' <summary>
    ''' Meant to run after Init, since it uses oCldPick. Returns False when a required table is
    ''' missing or the document entity fails to initialize; on an exception that is not rethrown,
    ''' the error goes out as a remote event and the function ends with the Boolean default, False.
    ''' </summary>
    Public Overridable Function InitExt() As Boolean
        Try

            ' ------------------ CLASSE DOCUMENTALE ----------------------------
            Dim strErr As String = ""
            Dim oBoll As Object = Nothing

            ' Validates code "1" of TABPEVE for the current company; a failed check raises a
            ' message event and stops initialization.
            If Not oCldPick.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N") Then
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127791222101093750, "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            If Not oCldPick.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N") Then
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127791222101250000, "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            ' Creates the BEVEBOLL entity at run time; if that fails, the error text is thrown
            ' wrapped between pipe characters.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BERMPICK", "BEVEBOLL", oBoll, strErr) Then
                Throw New NTSException(Me.oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & ControlChars.CrLf & "|" & strErr & "|"))
            Else
                oCleBoll = oBoll
                ' The handler is attached before oCleBoll.Init so that events raised during its
                ' initialization are already relayed.
                AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll

                If Not oCleBoll.Init(oApp, oScript, oCleComm) Then Return False

                If Not oCleBoll.InitExt() Then Return False
                ' These properties are set only after both Init and InitExt of the document entity
                ' have succeeded.
                oCleBoll.strProgChiamante = "BERMPICK"
                oCleBoll.bModuloCRM = False
                oCleBoll.bIsCRMUser = False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

    ''' <summary>
    ''' Forwards every event of the document entity unchanged to this entity's listeners.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As System.Object, ByRef e As SytaVan.NTSEventArgs)
        Try
            ThrowRemoteEvent(e)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the company code that the methods below pass to oCldPick.
    ''' </summary>
    Public Overridable Sub PassaDitta(ByVal strDitta As String)
        Try
            strDittaCorrente = strDitta
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Sub

    '
    ' Lista dei documenti non collegati rimasti aperti
    '
    Public Overridable Function ListaNuovo(ByRef dttNuovo As DataTable) As Boolean
        Try
            Return oCldPick.ListaNuovo(strDittaCorrente, dttNuovo)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

    '
    ' Lista dei pick aperti di un utente
    '
    Public Overridable Function ListaApri(ByVal bTuttiOp As Boolean, ByRef dttApri As DataTable) As Boolean
        Try
            Return oCldPick.ListaApri(strDittaCorrente, NTSCStr(IIf(bTuttiOp, "", oApp.User.Nome)), dttApri)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

    '
    ' Lista delle udc di un pick
    '
    Public Overridable Function ApriUdC(ByVal lIdPick As Integer, ByRef dttCmb As DataTable) As Boolean
        Dim dttPick As New DataTable
        Dim bFileVuoto As Boolean = False
        Try

            If Not oCldPick.ApriUdC(strDittaCorrente, lIdPick, dttCmb, dttPick) Then Return False
            ' Gestione combo al fondo
            If dttCmb.Rows.Count = 0 Then
                ' Creazione udc al fondo
                CreaNuovoPacco(strUdC)
                ' When no unit exists, one new row is added with strUdC as both values, after
                ' CreaNuovoPacco has been called with it.
                dttCmb.Rows.Add(New Object() {strUdC, strUdC})
            End If


            Dim strUdCTop As String

            For i As Integer = 0 To dttCmb.Rows.Count - 1

                ' Labels without a leading "-" keep their last three characters after "..", for
                ' example "000123" becomes "..123"; this branch needs at least three characters,
                ' or Substring throws.
                If Not NTSCStr(dttCmb.Rows(i)("val")).StartsWith("-") Then
                    dttCmb.Rows(i)("val") = ".." & NTSCStr(dttCmb.Rows(i)("val")).Substring(NTSCStr(dttCmb.Rows(i)("val")).Length - 3, 3)
                    If NTSCStr(dttCmb.Rows(i)("tp_despall")).Trim() <> "" Then _
                        dttCmb.Rows(i)("val") = NTSCStr(dttCmb.Rows(i)("val")) & " " & NTSCStr(dttCmb.Rows(i)("tp_despall"))
                Else

                    If NTSCStr(dttCmb.Rows(i)("val")).Length > 4 Then
                        ' Labels with a leading "-" and more than four characters lose their first
                        ' and last character, then keep the last three behind "-": "-ABC12X" gives
                        ' "ABC12", then "C12", then "-C12".
                        dttCmb.Rows(i)("val") = NTSCStr(dttCmb.Rows(i)("val")).Substring(1, NTSCStr(dttCmb.Rows(i)("val")).Length - 2)
                        dttCmb.Rows(i)("val") = NTSCStr(dttCmb.Rows(i)("val")).Substring(NTSCStr(dttCmb.Rows(i)("val")).Length - 3, 3)
                        dttCmb.Rows(i)("val") = "-" & NTSCStr(dttCmb.Rows(i)("val"))
                    End If

                    ' In this branch the description is appended only when IsPalmare is False,
                    ' whereas the branch above always appends it.
                    If NTSCStr(dttCmb.Rows(i)("tp_despall")).Trim() <> "" And Not IsPalmare Then _
                        dttCmb.Rows(i)("val") = NTSCStr(dttCmb.Rows(i)("val")) & " " & NTSCStr(dttCmb.Rows(i)("tp_despall"))
                    ' Any "-" label found sets this flag, which stops the pick row from being
                    ' moved to the top below.
                    bFileVuoto = True

                End If
            Next

            ' Moves the pick row to the top. With rows [r0, r1], importing P and adding an empty E
            ' gives [r0, r1, P, E]. The backward shift gives [r0, r0, r1, P], row 0 then takes P,
            ' and the last row is deleted, leaving [P, r0, r1]. Only val, cod and tp_despall are
            ' copied.
            If dttPick.Rows.Count <> 0 And Not bFileVuoto Then

                dttCmb.ImportRow(dttPick.Rows(0))

                dttCmb.Rows.Add(New Object() {})

                ' Gestione spostamenti
                For i As Integer = dttCmb.Rows.Count - 2 To 0 Step -1
                    dttCmb.Rows(i + 1)("val") = dttCmb.Rows(i)("val")
                    dttCmb.Rows(i + 1)("cod") = dttCmb.Rows(i)("cod")
                    dttCmb.Rows(i + 1)("tp_despall") = dttCmb.Rows(i)("tp_despall")
                Next

                dttCmb.Rows(0)("val") = dttCmb.Rows(dttCmb.Rows.Count - 1)("val")
                dttCmb.Rows(0)("cod") = dttCmb.Rows(dttCmb.Rows.Count - 1)("cod")
                dttCmb.Rows(0)("tp_despall") = dttCmb.Rows(dttCmb.Rows.Count - 1)("tp_despall")

                'gestisco valore al top(chiusura parentesi)
                If NTSCStr(dttCmb.Rows(0)("val")).Length > 4 Then
                    strUdCTop = NTSCStr(dttCmb.Rows(0)("val")).Substring(1, NTSCStr(dttCmb.Rows(0)("val")).Length - 2)
                    strUdCTop = strUdCTop.Substring(strUdCTop.Length - 3, 3)
                    strUdCTop = "-" & strUdCTop
                    dttCmb.Rows(0)("val") = strUdCTop

                End If


                If NTSCStr(dttCmb.Rows(0)("tp_despall")).Trim() <> "" And Not IsPalmare Then _
                    dttCmb.Rows(0)("val") = NTSCStr(dttCmb.Rows(0)("val")) & " " & NTSCStr(dttCmb.Rows(0)("tp_despall"))

                dttCmb.Rows(dttCmb.Rows.Count - 1).Delete()
                ' AcceptChanges physically removes the deleted last row, so it does not stay in
                ' the table as a Deleted row.
                dttCmb.AcceptChanges()
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

    '
    ' Apre un pick, anagrafica e righe
    '
    Public Overridable Function ApriPick(ByVal lIdPick As Integer, ByVal strWhere As String, ByVal strPacco As String, ByRef dsPick As DataSet) As Boolean
        Try

            strPaccoGlob = strPacco
            strWhereGlob = strWhere
            If Not oCldPick.ApriPick(strDittaCorrente, lIdPick, strWhere, oApp.User.Nome, strPacco, dsPick) Then Return False

            dsShared = dsPick
            GeneraPercorso(strPacco, strWhere)


            dsPick.Tables("MOVPIC").Columns.Add("xx_status", GetType(String))
            dsPick.Tables("MOVPIC").Columns.Add("backcolor_row", GetType(String))
            For Each dtrRow As DataRow In dsPick.Tables("MOVPIC").Rows
                With dtrRow
                    ' Status by picked quantity: quant 10 with quantriscr 10 or more gives "V"
                    ' (light green), quantriscr 0 gives "G" (linen), and quantriscr 4 gives "N"
                    ' (white). A row with quant 0 and quantriscr 0 takes "V", because this test
                    ' comes first.
                    If NTSCDec(.Item("mp_quant")) <= NTSCDec(.Item("mp_quantriscr")) Then
                        .Item("xx_status") = "V"
                        .Item("backcolor_row") = System.Drawing.Color.FromArgb(CType(136, Byte), CType(255, Byte), CType(136, Byte)).ToArgb
                    Else
                        If NTSCDec(.Item("mp_quantriscr")) = 0 Then
                            .Item("xx_status") = "G"
                            .Item("backcolor_row") = System.Drawing.Color.Linen.ToArgb
                        Else
                            .Item("xx_status") = "N"
                            .Item("backcolor_row") = System.Drawing.Color.White.ToArgb
                        End If
                    End If

                    ' ********************** Trovare l'ultima ubicazione di carico *****************
                    If bUltimoCarico Then
                        ' In this mode xx_ubica is replaced by the location chosen from past
                        ' loads. It becomes blank when none qualifies, and it is left unchanged
                        ' only when the article does not manage locations.
                        CaricaUbicazioneUltimoCarico(dtrRow, lIdPick)

                    Else

                        If NTSCStr(.Item("xx_ubica")).Trim = "" Then
                            ' Otherwise a blank xx_ubica falls back to the article's own location.
                            .Item("xx_ubica") = .Item("ar_ubicaz")
                        End If

                    End If

                    Dim strXU As String
                    strXU = NTSCStr(.Item("xx_ubica"))

                    ' Codes that are blank or shorter than 12 characters are left as they are;
                    ' longer codes are split 2-2-3-3-2, so "AB01CCCDDDEE" becomes "AB 01 CCC DDD
                    ' EE", and characters after the twelfth are dropped.
                    If strXU.Trim = "" Or strXU.Length < 12 Then
                    Else

                        .Item("xx_ubica") = strXU.Substring(0, 2) & " " & _
                                            strXU.Substring(2, 2) & " " & _
                                            strXU.Substring(4, 3) & " " & _
                                            strXU.Substring(7, 3) & " " & _
                                            strXU.Substring(10, 2)
                    End If

                End With

            Next

            bPocheRighe = (dsPick.Tables("MOVPIC").Rows.Count <= lRefresh)


            oCldPick.SetTableDefaultValueFromDB("MOVPIC", dsPick)
            oCldPick.SetTableDefaultValueFromDB("TESTPIC", dsPick)

            SetDefaultValue(dsPick)
            ' AcceptChanges runs after the status, colour and location values are written, so
            ' those values are not reported as pending row changes.
            dsShared.Tables("MOVPIC").AcceptChanges()

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

    ''' <summary>
    ''' Picks, among the locations returned by TrovaEsistUbic, the one whose stock is covered by the
    ''' earliest load date and writes it into xx_ubica. Returns True without changing the row when
    ''' the article has ar_gesubic "N", and False when a lookup fails.
    ''' </summary>
    Public Overridable Function CaricaUbicazioneUltimoCarico(ByVal dtrRow As DataRow, ByVal lIdPick As Integer) As Boolean
        Dim dttEUbicaz As New DataTable
        Dim dttCarichi As New DataTable
        Dim dttArti As New DataTable
        ' The far-future start date lets the first qualifying load date always win the first
        ' comparison.
        Dim dtmDataCarico As Date = #12/31/2099#
        Dim strUbic As String = ""
        Dim decQuantCaricata As Decimal
        Dim dtmDataCaricoAppo As Date
        Try

            If Not oCldPick.ValCodiceDb(NTSCStr(dtrRow("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti) Then _
                Return False

            ' Reads the first row of dttArti, so it relies on ValCodiceDb having returned the
            ' article row.
            If NTSCStr(dttArti.Rows(0)("ar_gesubic")) = "N" Then Return True

            ' torvo le ubicazioni disponibili 
            If Not TrovaEsistUbic(dtrRow, dttEUbicaz) Then Return False

            If dttEUbicaz.Rows.Count > 0 Then

                ' Trovo il magazzino
                oCldPick.TrovaEstremi(strDittaCorrente, lIdPick, 1, dttArti, New DataTable, "N")

                ' The warehouse is read from the first row of dttArti after TrovaEstremi has been
                ' called with that table.
                Dim lMagaCorr As Integer = NTSCInt(dttArti.Rows(0)("tm_magaz"))


                ' Trovo l'uimo carico per articolo e ubicazione
                If Not oCldPick.TrovaCarichiUbicazione(strDittaCorrente, NTSCStr(dtrRow("mp_codart")), lMagaCorr, dttEUbicaz, dttCarichi) Then Return False

                For i As Integer = 0 To dttEUbicaz.Rows.Count - 1

                    ' Locations with a blank code or with zero or negative stock are never
                    ' candidates.
                    If NTSCStr(dttEUbicaz.Rows(i)("xx_ubicaz")).Trim = "" _
                       Or NTSCDec(dttEUbicaz.Rows(i)("xx_quant")) <= 0 Then Continue For

                    decQuantCaricata = 0

                    For j As Integer = 0 To dttCarichi.Rows.Count - 1
                        If NTSCStr(dttCarichi.Rows(j)("mm_ubicaz")) = _
                           NTSCStr(dttEUbicaz.Rows(i)("xx_ubicaz")) Then
                            ' Load quantities at the location are added in dttCarichi row order
                            ' until they reach its stock. For example, with stock 5 and loads of 3
                            ' and then 4, the sum reaches 7 at the second load, and that load's
                            ' date is the one compared.
                            decQuantCaricata = decQuantCaricata + NTSCDec(dttCarichi.Rows(j)("mm_quant"))

                            If decQuantCaricata >= NTSCDec(dttEUbicaz.Rows(i)("xx_quant")) Then

                                dtmDataCaricoAppo = NTSCDate(dttCarichi.Rows(j)("tm_datdoc"))

                                ' The strict comparison keeps the earlier location when two dates
                                ' are equal. The inner loop exits only when a new minimum is
                                ' found; otherwise it keeps adding, and later loads can still be
                                ' compared.
                                If dtmDataCarico > dtmDataCaricoAppo Then

                                    dtmDataCarico = dtmDataCaricoAppo
                                    strUbic = NTSCStr(dttEUbicaz.Rows(i)("xx_ubicaz"))
                                    Exit For

                                End If

                            End If

                        End If

                    Next

                Next

            End If

            ' When no location qualifies, strUbic is still empty and xx_ubica is cleared.
            dtrRow("xx_ubica") = strUbic

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, ""))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "")))
        End Try
    End Function

End Class
