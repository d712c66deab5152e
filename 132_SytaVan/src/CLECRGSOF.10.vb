Option Strict Off
Option Explicit On

Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLDOrconf

Partial Public Class CLECRGSOF
	Inherits CLE__BASN
	
    '################ DICHIARAZIONI VARIABILI DI LIVELLO CLASSE ################
	
    'Programma standard che estende il CLE__xxxx specifico
    'Definizione del DataSet di livello classe che contiene
    'in UNA tabella tutte le tabelle di lookup utili su questa maschera.
    'Il DataSet viene caricato all'inizio in LoadAll e i Controls dinamici
    'della maschera (inseriti su dsShared.Tables("TABELLA") devono utilizzare lo stesso
    'valore di ".TableName"
    'Moduli acquistati
    Public Overloads ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public Overloads ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    'Opzione: Riporta misura da ARTICOLI
    'OPZIONE DI CONF: vecchia settaprezzo
    'OPZIONE DI CONF: vecchia settasconti
    'Blocchi preodefiniti

    Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        'IMPORTANTISSIMO!
        'NON PERDERE TALE ISTRUZIONE, SPECIE NEI CLE MULTITABELLA!!!
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCRGSOF"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        'In caso di Multitabella, è consentita la ValorizzaCampoRelativo.
        'Per un corretto funzionamento, occorre aver implementato correttamente
        'un CLE da cui ereditare nel file BDNOMEDAL.VB
        'Ad esempio un CLE__TABELLE che gestisce due tabelle di tipo HEADER/DETAIL
        oCldGsof = ocldBase
        oCldGsof.Init(oApp)

        'Inserire qui il codice di Init specifico del programma derivato
        strMsgCambioDatiTestata = oApp.Tr(Me, 130427224228397596, "Il cambio della data, del LEAD, degli agenti, del listino, del tipo operazione con righe inserite nel corpo del documento, " & vbCrLf & "può comportare incongruità nel prezzo di listino, negli sconti e nelle provvigioni applicate.")

        'Cerco di capire se ho agganciato il mio
        'Setta prezzi o lo standard
        Me.VerificaUsoSettaCondCommerciali()

        Return True
    End Function

    ''' <summary>
    ''' Returns tb_decpaga from the first payment row found, or 0 when the code is not found.
    ''' </summary>
    Public Overridable Function GetTipoPag(ByVal strCodpaga As String) As Integer
        Dim bInDb As Boolean
        Dim strMsg As String = ""

        Dim dttPag As New DataTable

        Try
            'Ricerca in pagamenti
            bInDb = oCldGsof.ValCodiceDb(strCodpaga, strDittaCorrente, "PAGA", "N", strMsg, dttPag, "", "", "")
            If dttPag.Rows.Count > 0 Then
                GetTipoPag = NTSCInt(dttPag.Rows(0).Item("tb_decpaga"))
            End If
        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                ' When the error is raised as a remote event instead, execution continues and the
                ' function returns its default value (0, False or Nothing).
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    'Questa routine viene chiamata da psctipor.vbs --> Get__descrizione_tabella
    Public Overridable Function GetDescrTabella(ByVal strCod As String, ByVal strTabella As String, ByVal strChiave As String) As String
        Dim strDescr As String = ""
        GetDescrTabella = ""
        Try
            ' Returns whatever ValCodiceDb leaves in strDescr. It starts as an empty string.
            oCldGsof.ValCodiceDb(strCod, strDittaCorrente, strTabella, strChiave, strDescr, Nothing, "", "", "")
            GetDescrTabella = strDescr
        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    Public Overridable Function CalcolaPrezzoDaCosti(ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim curCosto As Decimal
        Dim curRicar As Decimal
        Dim curAliq As Decimal
        Dim curPrezzo As Decimal
        Dim dttCodici As New DataTable
        Dim strMsgErr As String = ""
        Try
            ' During a column change the new value is not yet in the row, so the column being
            ' edited is read from ProposedValue and every other column from the row.
            If e.Column.ColumnName = "ec_costo" Then
                curCosto = NTSCDec(e.ProposedValue)
            Else
                curCosto = NTSCDec(e.Row.Item("ec_costo"))
            End If

            ' Zero or negative cost returns False and leaves the row untouched.
            If curCosto <= 0 Then
                CalcolaPrezzoDaCosti = False
                Exit Function
            End If
            If e.Column.ColumnName = "ec_perrica" Then
                curRicar = NTSCDec(e.ProposedValue)
            Else
                curRicar = NTSCDec(e.Row.Item("ec_perrica"))
            End If

            'Leggo l'aliquota Iva
            curAliq = 0
            ' VAT is looked up only when the header has et_scorpo = "S" and the line has a
            ' non-zero ec_codiva. dttET must hold at least one row. An unknown VAT code gives a
            ' rate of 0.
            If NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" And NTSCInt(e.Row.Item("ec_codiva")) <> 0 Then
                If oCldGsof.ValCodiceDb(NTSCStr(e.Row.Item("ec_codiva")), strDittaCorrente, "TABCIVA", "S", strMsgErr, dttCodici, "", "", "") = False Then
                    curAliq = 0
                Else
                    curAliq = NTSCDec(dttCodici.Rows(0).Item("tb_aliq"))
                End If
            End If

            ' Rounding to TrovaNdecSuPrzUn(0) decimals applies only to each increment. Example:
            ' cost 100 with markup 25 gives 100 + 25 = 125 in ec_prezzo.
            curPrezzo = curCosto
            If curRicar <> 0 Then
                curPrezzo += ArrDbl((curPrezzo * curRicar / 100), oCldGsof.TrovaNdecSuPrzUn(0))
            End If
            e.Row.Item("ec_prezzo") = curPrezzo

            ' VAT is applied to the marked-up price. Example: 125 at 22% gives 125 + 27.5 = 152.5
            ' in ec_preziva. When no VAT applies, ec_preziva is left as it was.
            If NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" And curAliq <> 0 Then
                curPrezzo += ArrDbl((curPrezzo * curAliq / 100), oCldGsof.TrovaNdecSuPrzUn(0))
                e.Row.Item("ec_preziva") = curPrezzo
            End If

            CalcolaPrezzoDaCosti = True
        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function RicostruisciPath(ByVal strNomedoc As String, ByVal strCartella As String) As String
        Dim strPath As String = ""

        Try
            ' A name counts as a full path when it has a drive colon in the second character or
            ' starts with "\\" (UNC). A full name is returned unchanged and the folder is ignored.
            If Mid(strNomedoc, 2, 1) = ":" Or Mid(strNomedoc, 1, 2) = "\\" Then
                'nomedoc completo
                strPath = strNomedoc
            Else
                'nomedoc senza path
                If strCartella <> "" Then
                    'Ho la cartella esatta
                    If Mid(strCartella, 2, 1) = ":" Or Mid(strCartella, 1, 2) = "\\" Then
                        'Cartella completa
                        If Right(strCartella, 1) <> "\" Then
                            strPath = strCartella & "\" & strNomedoc
                        Else
                            strPath = strCartella & strNomedoc
                        End If
                    Else
                        'Cartella + cartella standard
                        If Right(strCartella, 1) <> "\" Then
                            strPath = strCartella & "\" & strNomedoc
                        Else
                            strPath = strCartella & strNomedoc
                        End If
                        If Right(strCartella_per_documenti, 1) <> "\" Then
                            strPath = strCartella_per_documenti & "\" & strPath
                        Else
                            strPath = strCartella_per_documenti & strPath
                        End If
                    End If
                Else
                    'Cartella standard
                    If Right(strCartella_per_documenti, 1) <> "\" Then
                        strPath = strCartella_per_documenti & "\" & strNomedoc
                    Else
                        strPath = strCartella_per_documenti & strNomedoc
                    End If
                End If
            End If

        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        ' After an error handled by event, this returns whatever was built so far, possibly an
        ' empty string.
        Return strPath
    End Function

    ''' <summary>
    ''' Returns True for a missing row, for a newly added row, and for a row with ec_flevas "C"
    ''' whose ec_flkit is a single space. Every other row gives False.
    ''' </summary>
    Public Overridable Function AbilitaDisabilitaRigaNum(ByRef dtrIn As DataRow) As Boolean
        Try
            If dtrIn Is Nothing Then
                AbilitaDisabilitaRigaNum = True
                Exit Function
            End If

            If dtrIn.RowState = DataRowState.Added Then
                AbilitaDisabilitaRigaNum = True
                Exit Function
            End If

            ' ec_flkit is compared with one space, not with an empty string.
            If NTSCStr(dtrIn.Item("ec_flevas")) = "C" And NTSCStr(dtrIn.Item("ec_flkit")) = " " Then
                AbilitaDisabilitaRigaNum = True
                Exit Function
            End If

            AbilitaDisabilitaRigaNum = False

        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Each of the three measures is filled independently under its own option value.
    ''' </summary>
    Public Overridable Sub RiportaMisuraDaArtico(ByVal dtrEc As DataRow, ByVal bDaUnMis As Boolean)
        Try
            RiportaMisuraDaArtico_ImpostaMisura(dtrEc, lRiportaMisura1DaArtico, 1, bDaUnMis)
            RiportaMisuraDaArtico_ImpostaMisura(dtrEc, lRiportaMisura2DaArtico, 2, bDaUnMis)
            RiportaMisuraDaArtico_ImpostaMisura(dtrEc, lRiportaMisura3DaArtico, 3, bDaUnMis)

        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub RiportaMisuraDaArtico_ImpostaMisura(ByVal dtrEc As DataRow, ByVal lRiportaMisuraDaArtico As Integer, ByVal lNumMisura As Integer, ByVal bDaUnMis As Boolean)
        Dim dttArti As DataTable = Nothing
        Dim lProgOK As Integer
        Try
            'Uscita anticipata
            'Se non è stata richiesta nessuna politica evidentemente la scelta è lasciata all'operatore
            If lRiportaMisuraDaArtico = 0 Then
                Exit Sub
            End If
            'Uscita anticipata
            'Se la misura del rigo del documento è stata ad mano
            If NTSCDec(dtrEc("ec_misura" & lNumMisura)) <> 0 Then
                Exit Sub
            End If

            ' Row 0 of the item table is read in both copying policies.
            dttArti = GetMemDttArti(NTSCStr(dtrEc("ec_codart")))

            'Ora devo aggiornare le misure con il valore presente sull'articolo
            'a seconda della politica scelta
            Select Case lRiportaMisuraDaArtico
                 'Da UNA misura
                Case 1
                    '/////Perdo l'impostazione. Reimposto il valore di default e rieseguo il calcolo
                    If NTSCStr(dtrEc("ec_unmis")) = NTSCStr(dttArti.Rows(0).Item("ar_um4")) Then dtrEc("ec_misura" & lNumMisura) = dttArti.Rows(0).Item("ar_misura" & lNumMisura)
                    'Da TUTTE le misure
                Case -1
                    '/////Perdo l'impostazione. Reimposto il valore di default e rieseguo il calcolo
                    If Not bDaUnMis Then dtrEc("ec_misura" & lNumMisura) = dttArti.Rows(0).Item("ar_misura" & lNumMisura)
                Case Else      'Non importante. Non cambiare le misure
            End Select

        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The backcolor columns are added to CORPO on the first call. They are created without a type,
    ''' so the ARGB integers are stored as strings.
    ''' </summary>
    Public Overridable Function ColoraCelle(ByVal dtrRow As System.Data.DataRow) As Boolean
        Dim lColor As Integer = Color.LightBlue.ToArgb
        Dim strFlKit, strTipoRiga As String

        Try
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_row") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_row")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_prezzo") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_prezzo")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_preziva") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_preziva")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_prezvalc") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_prezvalc")
            End If

            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont1") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont1")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont2") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont2")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont3") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont3")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont4") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont4")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont5") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont5")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_scont6") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_scont6")
            End If

            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_provv") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_provv")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_vprovv") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_vprovv")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_provv2") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_provv2")
            End If
            If Not dsShared.Tables("CORPO").Columns.Contains("backcolor_ec_vprovv2") Then
                dsShared.Tables("CORPO").Columns.Add("backcolor_ec_vprovv2")
            End If

            strFlKit = NTSCStr(dtrRow.Item("ec_flkit"))
            Select Case strFlKit
                Case "B", "T"
                    ' Kit rows of type B or T get a fixed highlight colour, and all other rows
                    ' start out white.
                    dtrRow.Item("backcolor_row") = Color.FromArgb(-3604536).ToArgb
                Case Else
                    dtrRow.Item("backcolor_row") = Color.White.ToArgb
            End Select

            ' Row types M, S and O are assigned after the kit colour, so they take precedence over
            ' it.
            strTipoRiga = NTSCStr(dtrRow.Item("ec_tiporiga"))
            If strTipoRiga = "M" Then
                dtrRow.Item("backcolor_row") = Color.LightGreen.ToArgb
            ElseIf strTipoRiga = "S" Then
                dtrRow.Item("backcolor_row") = Color.DodgerBlue.ToArgb
            ElseIf strTipoRiga = "O" Then
                dtrRow.Item("backcolor_row") = Color.MediumSeaGreen.ToArgb
            End If

            'Prezzo modificabile
            If NTSCStr(dtrRow.Item("ec_flprzmod")) = "S" Then
                dtrRow.Item("backcolor_ec_prezzo") = lColor
                dtrRow.Item("backcolor_ec_preziva") = lColor
                dtrRow.Item("backcolor_ec_prezvalc") = lColor
            Else
                dtrRow.Item("backcolor_ec_prezzo") = Color.White.ToArgb
                dtrRow.Item("backcolor_ec_preziva") = Color.White.ToArgb
                dtrRow.Item("backcolor_ec_prezvalc") = Color.White.ToArgb
            End If

            'Sconti modificabili
            If NTSCStr(dtrRow.Item("ec_flsc1mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont1") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont1") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flsc2mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont2") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont2") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flsc3mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont3") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont3") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flsc4mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont4") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont4") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flsc5mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont5") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont5") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flsc6mod")) = "S" Then
                dtrRow.Item("backcolor_ec_scont6") = lColor
            Else
                dtrRow.Item("backcolor_ec_scont6") = Color.White.ToArgb
            End If

            'Provvigione modificabile
            If NTSCStr(dtrRow.Item("ec_flprov1mod")) = "S" Then
                dtrRow.Item("backcolor_ec_provv") = lColor
                dtrRow.Item("backcolor_ec_vprovv") = lColor
            Else
                dtrRow.Item("backcolor_ec_provv") = Color.White.ToArgb
                dtrRow.Item("backcolor_ec_vprovv") = Color.White.ToArgb
            End If

            If NTSCStr(dtrRow.Item("ec_flprov2mod")) = "S" Then
                dtrRow.Item("backcolor_ec_provv2") = lColor
                dtrRow.Item("backcolor_ec_vprovv2") = lColor
            Else
                dtrRow.Item("backcolor_ec_provv2") = Color.White.ToArgb
                dtrRow.Item("backcolor_ec_vprovv2") = Color.White.ToArgb
            End If

            ColoraCelle = True

        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    Public Overridable Sub ModificaRigaImpostaColoriPromozioni(ByVal dtrEc As DataRow)
        Dim dtrPrms As DataRow()
        Dim lProgPrms, lCod As Integer

        Try
            'Uscita anticipata. Se non devo modificare esco subito
            If Not bModCCC Then Exit Sub

            'Controllo
            For lProgPrms = 1 To 6
                ' The Current version is read, so the row must not be in the Deleted state. Slots
                ' 1 to 6 are checked, and a code of 0 means the slot is empty.
                lCod = NTSCInt(dtrEc("ec_codrepr" & lProgPrms, DataRowVersion.Current))
                If lCod = 0 Then
                    Continue For
                End If
                ' Only the first matching promotion row is used, and a code that is no longer in
                ' the table is skipped.
                dtrPrms = dttPromozioni.Select("tb_codrepr = " & lCod)
                'Dovrebbe finire qui. Ho risolto il problema alla radice
                'ed ho bloccato con PK l'ana promozioni
                'Invece il controllo è stato effettuato appositamente
                'in quanto ci potrebbero essere ancora righe documenti con codrepr
                'cancellati dalla tabella repricing(performance).
                If dtrPrms.Length > 0 Then
                    dtrPrms(0).Item("backcolor_row") = Color.MistyRose.ToArgb
                End If
            Next
        Catch ex As Exception
            'Personalizzare la proprietà
            'InfoError in questo oggetto prima del throw
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    Public Overridable Sub VerificaUsoSettaCondCommerciali()
        Dim strName As String
        Dim miInfo As System.Reflection.MethodInfo
        Dim strMsgErr As String
        Try
            ' The check is skipped for any type whose full name starts with SytaVan.CLE, so only a
            ' subclass outside that naming is inspected.
            If Not Me.GetType.ToString.StartsWith("SytaVan.CLE") Then

                ' DeclaredOnly limits the search to public instance methods declared on the most
                ' derived type. A SettaPrezzo or SettaSconti inherited from an intermediate class
                ' is not detected.
                For Each miInfo In Me.GetType.GetMethods(Reflection.BindingFlags.DeclaredOnly _
                                                     Or Reflection.BindingFlags.Instance _
                                                     Or Reflection.BindingFlags.Public)

                    'Salvo il nome della routine
                    strName = miInfo.Name.ToLower

                    'Bisogna inserire il nome setta prezzo perchè l'esistenza de prz_settaprezzo
                    'invaliderebbe questo controllo
                    Select Case strName
                        Case "settaprezzo"
                            ' The flags are only ever set to True here and are never reset.
                            ' Matching uses the lower-cased name, so any casing of the method name
                            ' counts.
                            bUsaVecchiaSettaPrezzo = True
                        Case "settasconti"
                            bUsaVecchiaSettaSconti = True
                        Case Else
                    End Select

                Next

            End If
        Catch ex As Exception
            ' The error is only logged and not rethrown, so Init still completes and returns True.
            strMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
