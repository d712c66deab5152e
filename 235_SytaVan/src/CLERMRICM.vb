' Builds and loads a picking list (the MOVPIC table) from a supplier document, and holds the
' settings that steer it. Init binds the data layer oCldRicm. InitExt checks that both preference
' tables exist, then creates two child entities whose events are passed upward. TrovaForn and
' TrovaDocu look up suppliers and documents, and bAncheOrdForn switches each between order-based
' and plain queries. NuovoRicm numbers and saves a new list and then reloads it through LeggiRicm;
' LeggiDati reopens an existing list. LeggiRicm adds status and colour columns to every row and
' keeps the header row in dtrEstremi.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Collections
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLDatiManager

Partial Public Class CLERMRICM
    Inherits CLE__BASE
    '
    '
    Public oCldRicm As CLDRMRICM
    ''' <summary>
    ''' Created and initialised in InitExt through NTSIstanziaDll; its RemoteEvent is relayed by
    ''' GestisciEventiEntityBoll.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL
    ''' <summary>
    ''' Created in InitExt like oCleBoll, but only its Init is called, not InitExt; its events go
    ''' through GestisciEventiEntityStuc.
    ''' </summary>
    Public oCleStuc As CLERMSTUC
    '
    Public lUdC As Integer
    ''' <summary>
    ''' When True, NuovoRicm writes a single space into mp_idpall on every row of dtt2 before the
    ''' list is saved.
    ''' </summary>
    Public bGeneriche As Boolean
    Public bUsaUbicConFigli As Boolean
    Public bUsaMagaRice As Boolean
    Public bInDuplica As Boolean
    Public bAggArticoli As Boolean
    Public bExtended As Boolean = False
    ''' <summary>
    ''' LeggiRicm declares a local variable with this same name inside its loop, so that loop never
    ''' writes to this field.
    ''' </summary>
    Public dtrCurrent As DataRow
    '
    Public dtrEstremi As DataRow
    Public bInValida As Boolean = False
    Public bSpezzaDopoRiscontro As Boolean = False
    ''' <summary>
    ''' Read by TrovaForn and TrovaDocu to choose between the order-based queries (True) and the
    ''' plain ones (False); the caller must set it before searching.
    ''' </summary>
    Public bAncheOrdForn As Boolean = False
    Public strControllaMatricoleInCarico As String = Nothing
    Public bConsideraMovInCorso As Boolean = False
    'per gestione barcode EAN128
    Public strEAN128Barcode As String = "" '= codice articolo + ubicazione
    Public nFaseArticoloDaBarcode As Integer = -1
    Public strUnMisDaBarcode As String = "" 'per codice articolo NON PESO
    Public dColliDaBarcode As Decimal 'per codice articolo A PESO
    Public dQuantDaBarcode As Decimal 'per codice articolo A PESO
    Public strLottoXDaAnalotti As String = "" 'per gestione analizzare per lotti
    Public strEAN128Lotto As String = "" 'per EAN128 con lotto
    Public strEAN128Matric As String = "" 'per EAN128 con matricola
    Public strEAN128DtProd As String = "" 'per EAN128 data produzione
    Public strEAN128DtScad As String = "" 'per EAN128 data scadenza
    Public dEAN128Qta As Decimal = 0 'per EAN128 quantita' da barcode
    '
    '
    '
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 4 'collaudo + perizia + calcista + tutti
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    '
    Public ReadOnly Property Moduli() As Integer
        Get
            ' Each Moduli*_P field is exposed only through a read-only property named without the
            ' _P suffix, so outside code can read the values but only this class can assign them.
            Return Moduli_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    '
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    '
    '
    '
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As SytaVan.INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        '
        strNomeDal = "BDRMRICM"
        ' The base Init builds ocldBase from strNomeDal, so the name must be set before this call.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        '
        oCldRicm = CType(ocldBase, CLDRMRICM)
        ' The cast works only if the base class built a CLDRMRICM from the name BDRMRICM. oCldRicm
        ' must be ready before InitExt or any lookup runs, because they all call it.
        oCldRicm.Init(oApp)
        '
        Return True
    End Function
    '
    Public Overridable Function InitExt() As Boolean
        Dim oTrovato As Object
        Dim strErr As String
        Dim odttOut As System.Data.DataTable
        Dim oTrovatoEx As Object
        Dim NTSEvent As NTSEventArgs


        ' Both preference tables are checked before any child entity is created. A missing record
        ' for code "1" in the current company stops initialisation with nothing loaded.
        Try
            'seleziono 1 preferenze vendite e acquisti
            If oCldRicm.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", , Nothing, "", "", "") = False Then
                ' A missing table is reported to listeners as an event, not thrown, and InitExt
                ' returns False at once.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))

                Return False
            End If
            '
            If oCldRicm.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", , Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))

                Return False
            End If

            strErr = ""
            oTrovato = Nothing
            ' NTSIstanziaDll returns the new entity in oTrovato and puts any failure text in
            ' strErr. That text is wrapped into the exception, which the Catch below then handles
            ' like any other error.
            If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BERMRICM", "BEVEBOLL", oTrovato, strErr) = False Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, _
                "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            ' The handler is attached before oCleBoll.Init, so events raised during the child's
            ' own initialisation already reach this entity's listeners.
            oCleBoll = CType(oTrovato, CLEVEBOLL)
            '
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
            '
            If oCleBoll.Init(oApp, oScript, oCleComm, "") = False Then
                Return False
            End If
            '
            If oCleBoll.InitExt() = False Then
                Return False
            End If
            '
            oCleBoll.strProgChiamante = "BERMRICM"
            oCleBoll.bModuloCRM = False
            oCleBoll.bIsCRMUser = False
            '
            strErr = ""
            oTrovato = Nothing
            If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BERMRICM", "BERMSTUC", oTrovato, strErr) = False Then
                Throw New NTSException(oApp.Tr(Me, 130126479848339582, _
                "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            ' Same creation steps as for oCleBoll, but with BERMSTUC. If its Init fails, InitExt
            ' returns False after oCleBoll is already set up.
            oCleStuc = CType(oTrovato, CLERMSTUC)
            '
            AddHandler oCleStuc.RemoteEvent, AddressOf GestisciEventiEntityStuc
            '
            If oCleStuc.Init(oApp, oScript, oCleComm, "") = False Then
                Return False
            End If
            '
            Return True
            '
        Catch ex As Exception

            ' GestErrorCallThrow picks the error path. Either the error is rethrown, or it is sent
            ' as an event and the function falls through and returns False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If

        Finally

        End Try
    End Function
    '
    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, _
                                      ByRef e As NTSEventArgs)
        '
        Try
            ' Events from the child entity are forwarded unchanged to whoever listens to this
            ' entity.
            ThrowRemoteEvent(e)
            Exit Sub
        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If

        Finally
        End Try
    End Sub
    '
    Public Overridable Sub GestisciEventiEntityStuc(ByVal sender As Object, _
                                      ByRef e As NTSEventArgs)
        '
        Try
            ' Same relay as GestisciEventiEntityBoll, here for events raised by oCleStuc.
            ThrowRemoteEvent(e)
            Exit Sub
        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If

        Finally
        End Try
    End Sub
    '
    Public Overridable Sub PassaDitta(ByVal strDitta As String)

        Try
            ' strDittaCorrente is passed as the company to every oCldRicm lookup and save in this
            ' class. It should therefore be set before searching whenever the company changes.
            strDittaCorrente = strDitta
            Exit Sub
        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If

        Finally
        End Try

    End Sub
    '
    Public Overridable Function TrovaForn(ByVal strForn As String, _
                                                ByRef dttOut As System.Data.DataTable) As Boolean
        Try
            ' The supplier search uses the same order or delivery note source as TrovaDocu.
            If bAncheOrdForn = True Then
                Return oCldRicm.TrovaFornDocOrd(strDittaCorrente, strForn, dttOut)
            Else
                ' On a handled error the Catch exits without a Return, so the function gives its
                ' default False.
                Return oCldRicm.TrovaForn(strDittaCorrente, strForn, dttOut)
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try
    End Function
    '
    Public Overridable Function TrovaDocu(ByVal strConto As String, _
                                          ByVal bDdt As Boolean, _
                                          ByRef dttOut As System.Data.DataTable) As Boolean
        Try
            ' Delegates to the two-argument overload. Any custom function registered for that
            ' overload therefore also applies to calls made through this one.
            Return TrovaDocu(strConto, dttOut)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try
    End Function
    '
    Public Overridable Function TrovaDocu(ByVal strConto As String, _
                                                ByRef dttOut As System.Data.DataTable) As Boolean
        Dim oPar As ArrayList
        Dim oRet As Object


        Try
            oRet = Nothing
            ' The list order matters: item 0 is the account code and item 1 the output table,
            ' which is read back from index 1 after a custom call.
            oPar = New ArrayList(New Object() {strConto, dttOut})
            ' A custom function can replace this lookup. dttOut travels inside oPar, so the table
            ' is read back from item 1.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), oPar, oRet) Then
                dttOut = CType(oPar.Item(1), DataTable)
                Return CType(oRet, Boolean)
            End If
            'se arriviamo da bermord e non da bermfor
            If bAncheOrdForn = True Then
                ' The account code arrives as a string and is converted to an integer with NTSCInt
                ' before it reaches either query.
                If oCldRicm.TrovaDocuOrdini(strDittaCorrente, CLN__STD.NTSCInt(strConto), dttOut) = False Then
                    Return False
                End If
            Else
                If oCldRicm.TrovaDocu(strDittaCorrente, CLN__STD.NTSCInt(strConto), "", dttOut) = False Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try
    End Function
    '
    Public Overridable Function NuovoRicm(ByVal dtrRow As DataRow, ByRef dsRicm As DataSet) As Boolean
        ' nMaxtabpick becomes the new list's number. dtt1 and dtt2 receive the data LeggiDati
        ' reads for dtrRow, and they are saved with that number and the current user's name. The
        ' list is then reloaded through LeggiRicm with bNuovo True, so locations are assigned only
        ' on this path.
        Dim nMaxtabpick As Integer
        Dim dttMaxtabpick As New DataTable
        Dim dtt1 As New DataTable
        Dim dtt2 As New DataTable
        Dim i As Integer
        '
        Try

            ' A supplier order (tm_tipork "O") is first turned into a delivery note, and the list
            ' is then built from that.
            If NTSCStr(dtrRow("tm_tipork")) = "O" Then
                If GeneraDDTDaOrdineForn(dtrRow) = False Then Return False
            End If
            '
            If oCldRicm.Maxtabpick(strDittaCorrente, dttMaxtabpick) = False Then
                ' Each step returns False as soon as one fails, so nothing is saved if the number
                ' cannot be read. A delivery note already generated from an order stays in place,
                ' though.
                Return False
            End If
            ' The next picking number is the highest one plus one, or 1 when the query returns no
            ' row. Example: xx_maxpick 41 gives 42.
            If dttMaxtabpick.Rows.Count <> 0 Then
                nMaxtabpick = NTSCInt(dttMaxtabpick.Rows(0)("xx_maxpick")) + 1
            Else
                ' An empty result means no list exists yet for this company, so numbering starts
                ' at 1.
                nMaxtabpick = 1
            End If
            '
            If oCldRicm.LeggiDati(strDittaCorrente, dtrRow, dtt1, dtt2) = False Then Return False
            '
            If bGeneriche = True Then
                '
                For i = 0 To dtt2.Rows.Count - 1
                    ' With bGeneriche the pallet id is set to a single space on every detail row
                    ' before saving.
                    dtt2.Rows(i)("mp_idpall") = " "
                Next i
                '
            End If
            '
            If oCldRicm.NuovoRicm(strDittaCorrente, nMaxtabpick, oApp.User.Nome, dtt1, dtt2) = False Then Return False
            '
            'popolo memeory table movpic
            If LeggiRicm(dtrRow, "T", dsRicm, True) = False Then Return False
            '
            Return True
            '
        Catch ex As Exception
            ' Any exception in the generate, number, read, save or reload steps ends up here. The
            ' function then rethrows or returns False, depending on GestErrorCallThrow.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try
    End Function
    '
    Public Overridable Function LeggiDati(ByVal strWhere As String, _
                                          ByVal dtrRow As DataRow, _
                                          ByRef dsRicm As DataSet) As Boolean
        ' The open state is updated on the header row only after the rows load successfully, so a
        ' failed read leaves that state untouched.
        Dim strOutIdPall As String = ""
        '
        Try
            '
            If LeggiRicm(dtrRow, strWhere, dsRicm) = False Then Return False
            '
            If oCldRicm.AggiornaStatoAperto(strDittaCorrente, dtrRow) = False Then Return False
            '
            Return True
            '
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try
    End Function
    '
    Public Overridable Function LeggiRicm(ByVal dtrRow As DataRow, ByVal strWhere As String, ByRef dsRicm As DataSet, Optional ByRef bNuovo As Boolean = False) As Boolean
        ' The list must arrive without the xx_status and backcolor_row columns.
        ' DataColumnCollection.Add throws when a column name already exists, so the same loaded
        ' dataset cannot be passed here twice.
        Dim i As Integer = 0
        '
        Try

            If oCldRicm.LeggiRicm(strDittaCorrente, strWhere, dtrRow, dsRicm) = False Then Return False
            '
            'gestisco colore stato riga
            dsRicm.Tables("MOVPIC").Columns.Add("xx_status")
            dsRicm.Tables("MOVPIC").Columns.Add("backcolor_row")

            ' Worked example: mp_quant 10 with mp_quantriscr 10 gives V and green, with 4 gives N
            ' and white, and with 0 gives G and linen. When mp_flcompl is S the row is V whatever
            ' the quantities.
            For i = 0 To dsRicm.Tables("MOVPIC").Rows.Count - 1
                Dim dtrCurrent As DataRow
                dtrCurrent = dsRicm.Tables("MOVPIC").Rows(i)

                ' A row already marked C gets no status or colour, but it still receives the
                ' location defaults and the location assignment below.
                If NTSCStr(dtrCurrent("xx_status")) <> "C" Then
                    ' The perizia flag is tested before the quantities, so such a row shows as
                    ' checked even when mp_quantriscr is below mp_quant.
                    If NTSCStr(dtrCurrent("mp_flcompl")) = "S" Then 'derivante da perizia
                        dtrCurrent("xx_status") = "V"
                        ' The same light green (RGB 136,255,136) is stored as an ARGB integer for
                        ' both ways a row counts as checked, so the colour alone does not show
                        ' which branch set it.
                        dtrCurrent("backcolor_row") = Drawing.Color.FromArgb(136, 255, 136).ToArgb
                    ElseIf NTSCDec(dtrCurrent("mp_quant")) <= NTSCDec(dtrCurrent("mp_quantriscr")) Then
                        dtrCurrent("xx_status") = "V"
                        dtrCurrent("backcolor_row") = Drawing.Color.FromArgb(136, 255, 136).ToArgb
                    Else
                        ' Nothing checked yet gives untouched (G, linen); any partial quantity
                        ' gives N on white.
                        If NTSCDec(dtrCurrent("mp_quantriscr")) = 0 Then
                            dtrCurrent("xx_status") = "G"
                            dtrCurrent("backcolor_row") = Drawing.Color.Linen.ToArgb
                        Else
                            dtrCurrent("xx_status") = "N"
                            dtrCurrent("backcolor_row") = Drawing.Color.White.ToArgb
                        End If
                    End If
                End If

                ' The article's default locations fill xx_ubic and xx_ubicst only when they are
                ' blank, so a location already on the row is kept.
                If NTSCStr(dtrCurrent("xx_ubic")).Trim = "" Then dtrCurrent("xx_ubic") = dtrCurrent("ar_ubicaz")
                If NTSCStr(dtrCurrent("xx_ubicst")).Trim = "" Then dtrCurrent("xx_ubicst") = dtrCurrent("ar_ubicst")

                ' Locations are assigned only when the list has just been created, not when an
                ' existing list is reopened.
                If bNuovo = True Then
                    AssegnaUbicazione(dsRicm.Tables("MOVPIC").Rows(i))
                End If

                ' After the loop the table gets its default values from the database, mp_tctaglia
                ' is made non-nullable, the header row is kept in dtrEstremi, and AcceptChanges
                ' marks every row as unchanged. Only edits made after loading therefore count as
                ' pending.
                dtrCurrent = Nothing

            Next i
            '
            'crea tabella default movpic
            oCldRicm.SetTableDefaultValueFromDB("MOVPIC", dsRicm)
            '
            dsRicm.Tables("MOVPIC").Columns("mp_tctaglia").AllowDBNull = False
            '
            dtrEstremi = dtrRow
            '
            dsRicm.AcceptChanges()
            '
            Return True
            '
        Catch ex As Exception
            ' An error here can leave dsRicm half prepared: the new columns may already exist,
            ' some rows may be coloured, and AcceptChanges has not run.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
                Exit Try
            End If
        End Try

    End Function
End Class
