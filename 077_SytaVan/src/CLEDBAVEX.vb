' Drives the production progress screen. It parses a work-line barcode into the current order key,
' validates operator, centre and quantities, and starts, completes, reassigns or undoes activity
' rows in the AVLAVP table. The class extends CLEDBAVST and sends each database read and write
' through oCldAvex, which Init takes from ocldBase. State is shared through public fields: the
' barcode parsers fill strTipork, nAnno, strSerie, lNumord, lRiga and nFase, and LeggiAttivit, the
' Check methods, Esegui and CompletaRiga then query with that key. The expected order is Init,
' LeggiRegistro for the options, Apri to load the grid into dsShared, then parsing, LeggiAttivit,
' the checks and Esegui, with Salva writing the grid back, while messages, prompts and
' screen-state changes reach the caller as NTSEventArgs through ThrowRemoteEvent.
Option Strict Off
Option Explicit On

Imports System.Data.Common

Public Class CLEDBAVEX
	Inherits CLEDBAVST


       ''' <summary>
       ''' Backing fields for the six read-only Moduli properties. Only this class can assign them
       ''' and no method here does, so the properties return these initial values for the life of
       ''' the object.
       ''' </summary>
       Private Moduli_P As Integer = 8192
       Private ModuliExt_P As Integer = 0
       Private ModuliSup_P As Integer = 0
       Private ModuliSupExt_P As Integer = 0
       Private ModuliPtn_P As Integer = 0
       Private ModuliPtnExt_P As Integer = 0
       Public ReadOnly Property Moduli As Integer
           Get
               Moduli = Moduli_P
           End Get
       End Property
       Public ReadOnly Property ModuliExt As Integer
           Get
               ModuliExt = ModuliExt_P
           End Get
       End Property
       Public ReadOnly Property ModuliSup As Integer
           Get
               ModuliSup = ModuliSup_P
           End Get
       End Property
       Public ReadOnly Property ModuliSupExt As Integer
           Get
               ModuliSupExt = ModuliSupExt_P
           End Get
       End Property
       Public ReadOnly Property ModuliPtn As Integer
           Get
               ModuliPtn = ModuliPtn_P
           End Get
       End Property
       Public ReadOnly Property ModuliPtnExt As Integer
           Get
               ModuliPtnExt = ModuliPtnExt_P
           End Get
       End Property

       'riferimento a classi esterne

       Public oCldAvex As CLDDBAVEX
       'variabili pubbliche per la gestione del log ActLog
       Public strActLog As String = ""
       ''' <summary>
       ''' The four strActLog fields are set in Apri. Salva hands the program, object and
       ''' description strings to ScriviTabellaSemplice only when strActLog is "-1"; for any other
       ''' value it passes empty strings instead.
       ''' </summary>
       Public strActLogProg As String = ""
       Public strActLogNomOggLog As String = ""
       Public strActLogDesLog As String = ""

       ''' <summary>
       ''' Set by AfterColUpdate on a real cell change and cleared by Ripristina, by Apri after
       ''' AcceptChanges and by Salva when the write succeeds; RecordIsChanged reports it.
       ''' </summary>
       Public bHasChanges As Boolean
       ''' <summary>
       ''' Grid dataset assigned in Apri. Its AVLAVP table is what Salva writes, what TestPreSalva
       ''' and VerificaConcorrenzaDaProgr search, and what RiempiColonneUnbound and CambiaSupporto
       ''' read, so those methods need Apri to have run first.
       ''' </summary>
       Public dsShared As DataSet
       Public dttAnaz As New DataTable

       ''' <summary>
       ''' Temporary-table ids handed unchanged to RecordVersa in Versa; no method of this class
       ''' assigns them.
       ''' </summary>
       Public lIITTTabcent As Integer
       Public lIITTStq As Integer
       Public lIITTnnmatr As Integer
       ''' <summary>
       ''' Progressive of the AVLAVP row being worked on. CompletaRiga and LeggiAttivit assign it
       ''' from rows they read, and CheckCentro2, AzioneGetAvlavp, TestVersabileEx and Versa use it
       ''' as their row key.
       ''' </summary>
       Public lProgr As Integer

       ''' <summary>
       ''' Article code of the current order row, taken from mo_codart when LeggiAttivit reads
       ''' MOVORD.
       ''' </summary>
       Public strCodarticolo As String
       Public bStatoVersamento As Boolean

       ''' <summary>
       ''' Residual quantity last computed by QuantitaResidua in CheckQtaBuona or CheckQtaScartata;
       ''' the saldo tick is derived from it, and AnnullaUltimoComando and Cancella pass it to the
       ''' data layer.
       ''' </summary>
       Public dQtaTemp As Decimal
       ''' <summary>
       ''' strTipork through nFase form the key of the current work line: type, year, series, order
       ''' number, row and phase. CheckIdRigaForma or CheckIdRigaFormaIdro fill them from a barcode
       ''' and nearly every query in this class reads them, so a parse that stops halfway leaves a
       ''' mix of new and earlier parts.
       ''' </summary>
       Public strTipork As String
       Public nAnno As Integer
       Public strSerie As String
       Public lNumord As Integer
       Public lRiga As Integer
       Public nFase As Integer
       ''' <summary>
       ''' dQtaPrec and nFaseprec are the outputs of QtaTotfaseprec, refreshed by the two quantity
       ''' checks: the quantity still available from the previous phase and that phase's number, 0
       ''' when there is none.
       ''' </summary>
       Public dQtaPrec As Decimal
       Public nFaseprec As Integer
       ''' <summary>
       ''' Residual quantity shown by LeggiAttivit and used there as the feasible quantity when
       ''' bCheckQtaFasiFinale is on.
       ''' </summary>
       Public dQtaAttivit As Decimal
       Public strFlAttrezzaggio As String


       Public bGestitoaMatricola As Boolean
       Public bArticoloCritico As Boolean
       ''' <summary>
       ''' Esegui and LeggiAttivit assign only "" or "A" to it.
       ''' </summary>
       Public strStatoTmp As String 'a -> lavorazione avviata - q -> lavorazione non avviata da versare - s -> lavorazione sospesa - c -> lavorazione completata/versata totalmente
       Public strIdentpezzo As String

       Public bEsegui As Boolean
       ''' <summary>
       ''' Progressive of the row last inserted by InserisciRiga or found by Esegui.
       ''' AnnullaUltimoComando refuses to run while it is 0 and zeroes it after a successful undo,
       ''' so one command can be undone only once.
       ''' </summary>
       Public lLastProgr As Integer
       ''' <summary>
       ''' Start time and worked time of the row being completed, both set in CompletaRiga; dTempo
       ''' is the converted elapsed time, or the manual time when bImpostazManuale is set.
       ''' </summary>
       Public dtStart As Date
       Public dTempo As Decimal
       ''' <summary>
       ''' Closing flag chosen in CompletaRiga: "S" closes the work line at saldo, "C" completes it
       ''' partially.
       ''' </summary>
       Public strFlevas As String
       Public lNum As Integer
       ''' <summary>
       ''' Filled through oCldAvex.ApriAttivit with the row's final-phase flag; in manual mode
       ''' LeggiAttivit sets bFaseFinale from whether it equals "S".
       ''' </summary>
       Public strFlfinale As String
       Public bedCodcopeEnabled As Boolean
       ''' <summary>
       ''' Work centre of the order row, read from MOVORD in LeggiAttivit. CheckCentro compares the
       ''' entered centre with it and may replace it, and InserisciRiga stores it in the new row.
       ''' </summary>
       Public dCentroLav As Integer

       ''' <summary>
       ''' Operator role from the user options; Apri passes it to GetData and Versa turns the value
       ''' 2 into a False argument for RecordVersa.
       ''' </summary>
       Public nRuoloOperatore As Integer
       ''' <summary>
       ''' Residual quantity against which CompletaRiga tests the entered quantities; CompletaRiga
       ''' zeroes it just before handing it to the data layer.
       ''' </summary>
       Public dQtaResidua As Decimal

       Public bFaseFinale As Boolean

       Public strSQLrecordVersati As String = ""

       ''' <summary>
       ''' Option Idro. It selects the dot-separated barcode parser in Esegui, forces
       ''' bCheckQtaFasiFinale in LeggiRegistro and, together with series "Z" or a type other than
       ''' "H", switches off several residual and completion checks.
       ''' </summary>
       Public bIdro As Boolean
       ''' <summary>
       ''' Option AvanzamentoUnico: CheckIdriga then refuses a line already run by another operator,
       ''' CompletaRiga skips the saldo check on other operators, and Esegui recomputes the
       ''' responsible operator after an insert with bopAzione0.
       ''' </summary>
       Public bAvanzamentoUnico As Boolean

       ''' <summary>
       ''' Percentage tolerance read from the Perc_tolleranza_Tempo option, 10 when unset, passed to
       ''' each expected-time calculation.
       ''' </summary>
       Public nTolleranza As Integer

       ''' <summary>
       ''' True only while RiempiColonneUnbound is recalculating; its Finally block puts it back to
       ''' False even when it exits early or fails.
       ''' </summary>
       Public bBloccaTimer As Boolean
       Public bGrigliaInRefresh As Boolean

       Public bVisualizzaSospensioni As Boolean

       ''' <summary>
       ''' Comma-separated list of enabled centres from the user options, passed to GetData in Apri
       ''' and to RecordVersa in Versa.
       ''' </summary>
       Public strElencoCentri As String = ""
       Public nModalitaOperativa As Integer
       Public nCodcope As Integer
       Public dIntervallo As Decimal

       ''' <summary>
       ''' strSerieDoc and nCheckEsistenzaU come from the options and are only passed on to
       ''' RecordVersa in Versa.
       ''' </summary>
       Public strSerieDoc As String
       Public nCheckEsistenzaU As Integer

       Public bPeldatraIdpezzo As Boolean
       Public bForzaQtaeTempo As Boolean
       Public bStampaEtichette As Boolean

       ''' <summary>
       ''' Option ConsigliaSupporto: CheckIdriga then shows, without blocking, advice to join as
       ''' support when another operator holds the line.
       ''' </summary>
       Public bConsigliaSupporto As Boolean

       Public bVersato As Boolean

       Public strQyerySelect As String = ""
       Public strLavorazioni As String = ""
       Public strCentriAbil As String
       Public strBarcode As String
       ''' <summary>
       ''' Instance id of the TTATTZOOM temporary table; TtatApri resets it and both Ttat methods
       ''' query with it.
       ''' </summary>
       Public lIITTatt As Integer
       ''' <summary>
       ''' Comma-separated operator codes from the OperaiTeam option; CompletaRiga records a nominal
       ''' time of 0.0001 for an operator found in this list.
       ''' </summary>
       Public strOperaiTeam As String = ""
       ''' <summary>
       ''' ValidaCentroDiLavoro option read by CheckCentro: "0" refuses a centre different from the
       ''' order's, "1" asks for confirmation, "2" accepts it silently; any other value skips the
       ''' mismatch handling.
       ''' </summary>
       Public strValidaCentroDiLavoro As String = ""
       ''' <summary>
       ''' Option NoPiuAttivitaSuStessoIdRiga, also passed to the CheckIdriga query; when set,
       ''' CheckIdriga judges a matching line by its operator and record count instead of refusing
       ''' any operator with more than one running row.
       ''' </summary>
       Public bNoPiuAttivitaSuStessoIdRiga As Boolean = False
       ''' <summary>
       ''' Compared with 2 and 3 in CheckCentro to skip the centre comparison when
       ''' bNoControlloCentroAttivita2e3 is set; callers assign it.
       ''' </summary>
       Public nAzione As Integer = 0
       Public bNoControlloCentroAttivita2e3 As Boolean = False
       ''' <summary>
       ''' Output of oCldAvex.CercaAvanzamenti in CompletaRiga; cleared before each call.
       ''' </summary>
       Public bIncorso As Boolean = False
       ''' <summary>
       ''' When set, CompletaRiga takes the passed time instead of the elapsed time and LeggiAttivit
       ''' moves the screen to state 3 instead of 1.
       ''' </summary>
       Public bImpostazManuale As Boolean = False
       ''' <summary>
       ''' Last id for which CheckIdriga evaluated the support advice, so re-entering the same line
       ''' does not repeat it.
       ''' </summary>
       Public stredIdRigaCheckSupporto As String = ""

       ''' <summary>
       ''' Replaces the default data-layer name before the base initialisation, then keeps ocldBase
       ''' as oCldAvex and initialises it with the application object. The base Init's result is not
       ''' inspected: the method returns True whenever no exception occurs.
       ''' </summary>
       Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
           ' The value "BD__BASE" is swapped for "BDDBAVEX" only when it is still the default, so
           ' a name already set to something else is kept.
           If strNomeDal = "BD__BASE" Then
               strNomeDal = "BDDBAVEX"
           End If
           MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
           ' Under Option Strict Off this assignment is a runtime conversion, so ocldBase must be
           ' a CLDDBAVEX at this point.
           Me.oCldAvex = ocldBase
           oCldAvex.Init(oApp)
           'inserire qui tutto il codice di inizializzazione

           'ATTENZIONE
           ' Il parametro "strTabella" viene utilizzano dal BDxxxxxx (sia in versione 50, sia in versione 60).
           ' Il parametro "strNomeDal" NON viene più utilizzato dal BDxxxxxx quindi va inizializzato nel metodo
           ' sopra "Init" utilizzando l'oggetto "oCldxxxxxxx": esempio nConfEurValues = oCldConfEur.GetSetting()
           Return True
       End Function
       ''' <summary>
       ''' Hook called by Apri after the database defaults for AVLAVP are applied; this class leaves
       ''' it empty so an override can set further defaults on the loaded dataset.
       ''' </summary>
       Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
           'SETTA I VALORI DI DEFAULT DI UN RECORD APPENA CREATO
           Try
               'INSERIRE QUI TUTTO IL CODICE PER SETTARE LE VARIE PROPRIETA'
           Catch ex As Exception
               ' When GestErrorCallThrow is set the exception is rethrown as an NTSException with
               ' the text from GestError; otherwise the same text goes to the caller as a remote
               ' event and the method ends normally, returning whatever its name holds, so False,
               ' 0 or Nothing if unassigned. Most methods here end with this same handler.
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Sub

	''' <summary>
	''' Rolls one AVLAVP row back to its values at the last AcceptChanges. nRow indexes the rows
	''' matching strFilter in the order Select returns them, which need not match the grid's sort.
	''' Any exception, including an index past the end, returns False without a message and leaves
	''' bHasChanges untouched.
	''' </summary>
	Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
		'Ripristina il record corrente ad inizio transazione
		'nRow crea problemi con gli ordinamenti...
		Try
			dsShared.Tables("AVLAVP").Select(strFilter)(nRow).RejectChanges()
			bHasChanges = False
			Ripristina = True
		Catch myEx As System.Exception
			Exit Function
		End Try
	End Function
       ''' <summary>
       ''' Reports bHasChanges: true after any real cell edit since Apri, the last successful Salva
       ''' or the last Ripristina.
       ''' </summary>
       Public ReadOnly Property RecordIsChanged() As Boolean
           'controlla se il record corrente e` cambiato
           Get
               RecordIsChanged = bHasChanges
           End Get
       End Property


       ''' <summary>
       ''' Handler for ColumnChanging on the AVLAVP grid table, attached in Apri. An edit that keeps
       ''' the same value is marked in strPrevCelValue so AfterColUpdate ignores it; otherwise the
       ''' text length is checked and a public method named BeforeColUpdate_ plus the lower-case
       ''' column name is invoked by reflection when one exists. This class defines no such method,
       ''' so column rules of this kind come from derived classes.
       ''' </summary>
       Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

           'routine generica per la validazione delle colonne delle griglie unbound, sia del dato
           'immesso (modifica) che di quello immesso da keyboard


           Dim strErr As String = ""
           Dim strNomeFunzione As String
           Try

               ' Compares the string forms, so a value re-entered unchanged counts as no change.
               If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                   ' The marker is the upper-case column name plus ";", and it replaces any
                   ' earlier marker rather than being appended.
                   strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                   Exit Sub
               End If

               'controllo lunghezza di eventuali elementi stringa
               If Not CLN__STD.CheckCellaShort(e, strErr) Then
                   Throw New NTSException(strErr)
               End If

               'innesco codice customizzato; ricerca Before coi vari if
               strNomeFunzione = "BeforeColUpdate_" + e.Column.ColumnName.ToLower()
               ' GetMethod with only a name finds public methods with exactly that case, which is
               ' why the name is built with ToLower(); a handler must be public and lower case
               ' after the prefix.
               Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeFunzione)
               If mi IsNot Nothing Then
                   mi.Invoke(Me, New Object() {sender, e})
               End If

           Catch ex As Exception

               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If

           End Try

       End Sub


       ''' <summary>
       ''' Handler for ColumnChanged, paired with BeforeColUpdate. If Before marked this column as
       ''' unchanged, the marker is removed and nothing else happens; otherwise the row is flagged
       ''' as changed, the caller is told to refresh the cell with a GRIAGG event, the edit is ended
       ''' and a public AfterColUpdate_ method for the column is invoked if present. For lce_start
       ''' and lce_tempese that method recalculates lce_stop.
       ''' </summary>
       Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

           'routine generica per la validazione delle colonne delle griglie unbound, sia del dato
           'immesso (modifica) che di quello immesso da keyboard


           Dim strErr As String = ""
           Dim strNomeFunzione As String
           Dim mi As System.Reflection.MethodInfo
           Try

               ' Example: after Before stores "LCE_START;", editing lce_start finds it at index 0
               ' and removes 10 characters, leaving an empty marker for the next edit.
               If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                   strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), CType(e.Column.ColumnName.ToUpper.Length + 1, Integer))
                   Exit Sub
               End If

               bHasChanges = True
               ' The payload is table and column joined by "§", for instance "AVLAVP§lce_tempese".
               ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
               e.Row.EndEdit()

               e.Row.EndEdit()


               'innesco codice customizzato; ricerca After coi vari if


               strNomeFunzione = "AfterColUpdate_" + e.Column.ColumnName.ToLower()
               mi = Me.GetType().GetMethod(strNomeFunzione)
               If mi IsNot Nothing Then
                   mi.Invoke(Me, New Object() {sender, e})
               End If


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If

           End Try

       End Sub

       ''' <summary>
       ''' Changing the duration moves lce_stop so that stop stays start plus duration. Writing
       ''' lce_stop raises the column events again for that column, but no lce_stop handler exists
       ''' here, so the chain ends there.
       ''' </summary>
       Public Overridable Sub AfterColUpdate_lce_tempese(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

           Try
               Me.CalcolaStop(e.Row)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If

           End Try
       End Sub
       ''' <summary>
       ''' Changing the start moves lce_stop by the same rule as a change of duration.
       ''' </summary>
       Public Overridable Sub AfterColUpdate_lce_start(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

           Try
               Me.CalcolaStop(e.Row)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

       End Sub


       ''' <summary>
       ''' Reads lce_tempese as hours, then two digits of minutes and two of seconds after the
       ''' decimal separator, and sets lce_stop to lce_start plus that many seconds. Example:
       ''' "1.3045" gives 1 hour and "3045", which becomes 30.45, so 30 minutes and 45 seconds: 5445
       ''' seconds are added. "2.5" pads to "5000", which becomes 50, so 2 hours and 50 minutes.
       ''' </summary>
       Public Overridable Function CalcolaStop(ByVal dtrRow As DataRow) As Boolean
           Dim strApp() As String
           Dim nOre As Integer
           Dim nMin As Integer
           Dim nSec As Integer

           Try
               Dim strlce_tempese As String
               strlce_tempese = CLN__STD.NTSCStr(dtrRow("lce_tempese"))
               ' Chr(44) and Chr(46) are comma and dot, so the text splits the same way whichever
               ' separator was typed.
               strApp = strlce_tempese.Split(New Char() {Chr(44), Chr(46)})
               nOre = CLN__STD.NTSCInt(strApp(0))
               If strApp.Length = 1 Then
                   nMin = 0
                   nSec = 0
               Else
                   ' Padding to four digits makes a short fraction mean the leading minute digits:
                   ' "5" becomes 5000, that is 50 minutes, not 5.
                   nMin = CLN__STD.NTSCInt(strApp(1).PadRight(4, "0"c))
                   ' Dividing by 100 separates minutes from seconds; the string form of the
                   ' quotient uses the culture's separator, hence the second split on both
                   ' characters.
                   strApp = CLN__STD.NTSCStr(nMin / 100).Split(New Char() {Chr(44), Chr(46)})
                   nMin = CLN__STD.NTSCInt(strApp(0))
                   If strApp.Length = 1 Then
                       nSec = 0
                   Else
                       ' The quotient drops trailing zeros, so 3040 / 100 prints as 30.4; padding
                       ' the second part back to two digits turns "4" into 40 seconds.
                       nSec = CLN__STD.NTSCInt(strApp(1).PadRight(2, "0"c))
                   End If
               End If

               ' Example: 5445 seconds put lce_stop one hour, thirty minutes and forty-five
               ' seconds after lce_start.
               dtrRow("lce_stop") = CLN__STD.NTSCDate(dtrRow("lce_start")).AddSeconds((nOre * 3600) + (nMin * 60) + (nSec))
               CalcolaStop = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If

           End Try

       End Function

       ''' <summary>
       ''' Runs VerificaConcorrenza on each added or modified AVLAVP row before Salva writes the
       ''' table and stops at the first row that fails, whose message VerificaConcorrenza has
       ''' already raised. With no pending rows it returns True.
       ''' </summary>
       Public Overridable Function TestPreSalva() As Boolean

           'effettua test di coerenza prima della scrittura dell'intero rowset
           'verificando la concorrenza sulle righe aggiunte o modificate
           Dim chRows() As System.Data.DataRow
           Dim dt As DataTable = Nothing
           Try
               ' Select with no filter and no sort, restricted by row state, returns only added
               ' rows and the current version of modified ones.
               chRows = dsShared.Tables("AVLAVP").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
               Dim i As Integer = 0
               For i = 0 To chRows.Length - 1
                   If Not VerificaConcorrenza(chRows(i)) Then
                       TestPreSalva = False
                       'end creato perchè è inutile continuare visto che
                       'la concorrenza non è verificata
                       Exit Function
                   End If
               Next i


               TestPreSalva = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

       End Function


       ''' <summary>
       ''' Returns what is left to do on the current phase: the activity's total quantity minus the
       ''' quantity already recorded in AVLAVP, with the total also returned through dQtaTotOrdine.
       ''' Example: QtaTot 100 and QtaFatta 30 give 70; QtaFatta 120 gives -20, which is clamped to
       ''' 0 only for Idro with series "Z". An empty QtaFatta leaves the full total.
       ''' </summary>
       Public Overridable Function QuantitaResidua(ByRef dQtaTotOrdine As Decimal) As Decimal

           Dim ds As DataSet
           ds = Nothing

           Try

               QuantitaResidua = 0

               ' For Idro documents of a type other than "H" the result is 0 at once, and
               ' dQtaTotOrdine keeps whatever the caller passed in.
               If bIdro AndAlso strTipork <> "H" Then
                   QuantitaResidua = 0
                   Exit Function
               Else
                   oCldAvex.QuantitaResiduaGetAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)
                   ' Rows(0) requires the query to return a row; with none, the error handling
                   ' below takes over.
                   QuantitaResidua = CLN__STD.NTSCDec(ds.Tables("ATTIVIT").Rows(0).Item("QtaTot"))
               End If

               dQtaTotOrdine = QuantitaResidua

               ' The same ds variable is reused, so this call replaces its content with the AVLAVP
               ' aggregate.
               oCldAvex.QuantitaResiduaGetAvlavp(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)

               ' An empty string form means no quantity came back, so the total stays unreduced.
               If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("QtaFatta")) = "" Then
                   QuantitaResidua = QuantitaResidua - CLN__STD.NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("QtaFatta"))
                   If bIdro And strSerie = "Z" And QuantitaResidua < 0 Then
                       QuantitaResidua = 0
                   End If
               End If

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If

           End Try


       End Function

       ''' <summary>
       ''' Loads the MOVORD record of the current key and returns its first row through dtrTmp;
       ''' bLeggiFlfinale and the strFlfinale field go to the data layer with it. InserisciRiga uses
       ''' this row to build the new AVLAVP record; with no row, Rows(0) fails and dtrTmp stays as
       ''' passed.
       ''' </summary>
       Public Overridable Sub ApriAttivit(ByVal bLeggiFlfinale As Boolean, ByRef dtrTmp As DataRow)

           Dim ds As DataSet
           ds = Nothing
           Try
               oCldAvex.ApriAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, bLeggiFlfinale, strFlfinale, ds)
               dtrTmp = ds.Tables("MOVORD").Rows(0)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

       End Sub

       ''' <summary>
       ''' Undoes the command that produced lLastProgr. It refuses when nothing is recorded, when
       ''' the grid copy of that row no longer matches the database, when the row is gone, or when
       ''' its lce_stato is "V", which the message describes as already loaded into a production
       ''' receipt. Otherwise the data layer reverts it using the row's state, start and stop plus
       ''' dQtaTemp, and lLastProgr is zeroed so a second call is refused by the first check.
       ''' </summary>
       Public Overridable Function AnnullaUltimoComando() As Boolean

           Dim ds As DataSet
           ds = Nothing
           Try

               If lLastProgr = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128805738520114507, "Non è possibile annullare l'ultimo comando eseguito. Probabilmente il programma è stato chiuso e riaperto dopo l'ultima sessione di lavoro, oppure questa funzione è già stata utilizzata")))
                   AnnullaUltimoComando = False
                   Exit Function
               End If

               ' VerificaConcorrenzaDaProgr returns True when the row is not in the grid, so the
               ' concurrency test applies only to rows currently loaded.
               If Not VerificaConcorrenzaDaProgr(lLastProgr) Then
                   AnnullaUltimoComando = False
                   Exit Function
               End If

               oCldAvex.AnnullaUltimoComandoGetAvlavp(strDittaCorrente, lLastProgr, ds)
               If ds.Tables("AVLAVP").Rows.Count = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128805738541989227, "Non è stata trovata nessuna attività con progressivo numero |" & lLastProgr & "|, non è possibile ripristinare l'ultima operazione!")))
                   AnnullaUltimoComando = False
                   Exit Function
               End If

               If CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_stato")) = "V" Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832255696380687, "L'ultima operazione eseguita è già stata versata in un carico da produzione: non è possibile annullarla")))
                   AnnullaUltimoComando = False
                   Exit Function
               End If

               ' State, start and stop are read from the freshly loaded row, not from the grid,
               ' and are passed as their string forms.
               oCldAvex.AnnullaUltimoComandoGetAttivit(strDittaCorrente, lLastProgr, CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_stato")), CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_start")), CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_stop")), dQtaTemp)

               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128805741820853507, "Ultimo comando annullato.")))
               lLastProgr = 0
               AnnullaUltimoComando = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Fills the TTATTZOOM temporary table for the activity zoom: the instance lIITTatt is
       ''' reset, the data layer returns the rows matching the filters, and each row gets
       ''' descriptions for its article, processing and centre codes plus converted times. The final
       ''' AcceptChanges makes these computed values the baseline, so they do not count as pending
       ''' edits.
       ''' </summary>
       Public Overridable Function TtatApri(ByVal stredCodcentini As String, ByVal stredCodcentfin As String, ByVal stredCodlavoini As String, ByVal stredCodlavofin As String, ByVal stredFaseini As String, ByVal stredFasefin As String, ByVal stredDatconsini As String, ByVal stredDatconsfin As String, ByVal stredCodartini As String, ByVal bopTipo0 As Boolean, ByVal stredAnno As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, ByRef ds As DataSet) As Boolean

           Dim strAppo As String = ""
           Dim i As Integer
           Dim dtrTmp As DataRow
           Dim dtTmp As DataTable

           Try

               ' Resetting first keeps rows from an earlier search out of this one.
               oCldAvex.ResetTblInstId("TTATTZOOM", False, lIITTatt)

               oCldAvex.TtatGetData(strDittaCorrente, lIITTatt, stredCodcentini, stredCodcentfin, stredCodlavoini, stredCodlavofin, stredFaseini, stredFasefin, stredDatconsini, stredDatconsfin, stredCodartini, bopTipo0, stredAnno, stredSerie, stredNumordini, stredNumordfin, ds)

               For i = 0 To ds.Tables("TTATTZOOM").Rows.Count - 1

                   dtrTmp = ds.Tables("TTATTZOOM").Rows(i)

                   'verifica la presenza del codice della ditta associata
                   If Not Trim(CLN__STD.NTSCStr(dtrTmp("at_coddb"))) = "" Then
                       ocldBase.ValCodiceDb(CLN__STD.NTSCStr(dtrTmp("at_coddb")), strDittaCorrente, "ARTICO", "S", strAppo, Nothing, "", "", "")
                       dtrTmp("xx_coddb") = strAppo
                   End If

                   'verifica la presenza del codice di lavorazione associata
                   If Not CLN__STD.NTSCInt(dtrTmp("at_codlavo")) = 0 Then
                       ocldBase.ValCodiceDb(CLN__STD.NTSCStr(dtrTmp("at_codlavo")), strDittaCorrente, "TABLAVO", "N", strAppo, Nothing, "", "", "")
                       dtrTmp("xx_codlavo") = strAppo
                   End If

                   ' The planned setup and run times get converted copies in xx_ columns, while
                   ' at_tempesees is converted in place; it is the same ConvOra100Ora60 conversion
                   ' that CompletaRiga applies to elapsed decimal hours.
                   dtrTmp("xx_tempattpr") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrTmp("at_tempattpr")))
                   dtrTmp("xx_tempesepr") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrTmp("at_tempesepr")))
                   dtrTmp("at_tempesees") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrTmp("at_tempesees")))

                   'verifica la presenza del codice centri di lavoro associata
                   If Not CLN__STD.NTSCInt(dtrTmp("as_codcent")) = 0 Then
                       ocldBase.ValCodiceDb(CLN__STD.NTSCStr(dtrTmp("as_codcent")), strDittaCorrente, "TABCENT", "N", strAppo, Nothing, "", "", "")
                       dtrTmp("xx_codcent") = strAppo
                   End If

                   dtrTmp = Nothing

               Next

               ds.Tables("TTATTZOOM").AcceptChanges()

               TtatApri = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Runs the data layer's check with the same filters as TtatApri plus bopTipo1, and raises a
       ''' message and returns False when its ATTIVIT result is empty.
       ''' </summary>
       Public Overridable Function TtatCheckSelection(ByVal stredCodcentini As String, ByVal stredCodcentfin As String, ByVal stredCodlavoini As String, ByVal stredCodlavofin As String, ByVal stredFaseini As String, ByVal stredFasefin As String, ByVal stredDatconsini As String, ByVal stredDatconsfin As String, ByVal stredCodartini As String, ByVal bopTipo0 As Boolean, ByVal stredAnno As String, ByVal stredSerie As String, ByVal stredNumordini As String, ByVal stredNumordfin As String, ByVal bopTipo1 As Boolean) As Boolean
           Dim ds As DataSet
           ds = Nothing
           Try
               oCldAvex.TtatCheckSelection(strDittaCorrente, lIITTatt, stredCodcentini, stredCodcentfin, stredCodlavoini, stredCodlavofin, stredFaseini, stredFasefin, stredDatconsini, stredDatconsfin, stredCodartini, bopTipo0, stredAnno, stredSerie, stredNumordini, stredNumordfin, bopTipo1, ds)

               If ds.Tables("ATTIVIT").Rows.Count = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128819438635168749, "Non esistono dati con queste caratteristiche.")))
                   TtatCheckSelection = False
                   Exit Function
               End If

               TtatCheckSelection = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Returns True when the data layer's AVLAVP query for the current company gives at least
       ''' one row, False when it gives none.
       ''' </summary>
       Public Overridable Function AfterDelete() As Boolean

           Dim ds As DataSet
           ds = Nothing
           Try
               oCldAvex.AfterDelete(strDittaCorrente, ds)
               If ds.Tables("AVLAVP").Rows.Count = 0 Then
                   AfterDelete = False
               Else
                   AfterDelete = True
               End If
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

       End Function

       ''' <summary>
       ''' Thin wrappers for the multi-start feature: each passes the current company, and for the
       ''' GetAttivit variant the current key without the type, to the matching data-layer query,
       ''' and returns True unless an error is reported.
       ''' </summary>
       Public Overridable Function AvviaLavorazioniMultipleGetAvlavp(ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.AvviaLavorazioniMultipleGetAvlavp(strDittaCorrente, stredCodcope, ds)
               AvviaLavorazioniMultipleGetAvlavp = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       Public Overridable Function AvviaLavorazioniMultipleGetAttivit(ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.AvviaLavorazioniMultipleGetAttivit(strDittaCorrente, nAnno, strSerie, lNumord, lRiga, nFase, ds)
               AvviaLavorazioniMultipleGetAttivit = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       Public Overridable Function AvviaLavorazioniMultipleGetAvlavp2(ByVal strBarcode As String, ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.AvviaLavorazioniMultipleGetAvlavp2(strDittaCorrente, strBarcode, ds)
               AvviaLavorazioniMultipleGetAvlavp2 = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Writes the whole AVLAVP grid table in one call. Unless the call is for a delete,
       ''' TestPreSalva first compares each pending row with the database and aborts on the first
       ''' conflict. bHasChanges is cleared only when the write reports success, so a failed save
       ''' keeps the record flagged as changed.
       ''' </summary>
       Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
           'INSERIRE QUI IL CODICE PER SALVARE TUTTE LE TABELLE RELATIVE AI RECORDSETS
           'INSERIRE QUI IL CODICE PER LANCIARE EVENTUALI STORED PROCEDURE DI SALVATAGGIO DATI
           Dim bRet As Boolean = False
           Try
               If Not bDelete Then
                   If Not TestPreSalva() Then
                       Salva = False
                       Exit Function
                   End If
               End If
               ' Only the value "-1", set in Apri, turns on activity logging with the program,
               ' object and description.
               If strActLog <> "-1" Then
                   bRet = oCldAvex.ScriviTabellaSemplice(strDittaCorrente, "AVLAVP", dsShared.Tables("AVLAVP"), "", "", "")
               Else
                   bRet = oCldAvex.ScriviTabellaSemplice(strDittaCorrente, "AVLAVP", dsShared.Tables("AVLAVP"), strActLogProg, strActLogNomOggLog, strActLogDesLog)
               End If

               If bRet Then bHasChanges = False
               Salva = bRet

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Loads the grid for company strDitta and makes it the shared dataset. The order matters:
       ''' database and custom defaults are applied and unbound columns are filled before the column
       ''' handlers are attached and the changes accepted, so those writes neither run the edit
       ''' handlers nor count as user changes. The activity-log switch is read last. LeggiRegistro
       ''' should have run already, since GetData receives the centres, the suspension flag and the
       ''' operator role it loads.
       ''' </summary>
       Public Overridable Function Apri(ByVal strDitta As String, ByVal btlbVisVersato As Boolean, ByVal btmTimer As Boolean, ByRef ds As DataSet) As Boolean

           Dim bRet As Boolean = False

           Try

               'Salvo in chiaro la ditta su cui si è lavorato
               strDittaCorrente = strDitta

               'inserire qui il codice per inizializzare uno o piu' recorsdsets
               bRet = oCldAvex.GetData(strDitta, strElencoCentri, bVisualizzaSospensioni, btlbVisVersato, strSQLrecordVersati, nRuoloOperatore, ds)
               ' When GetData fails, the previous dsShared is left in place and False is returned.
               If Not bRet Then
                   Apri = False
                   Exit Function
               End If

               oCldAvex.SetTableDefaultValueFromDB("AVLAVP", ds)
               SetDefaultValue(ds)

               dsShared = ds

               'gestione della griglia bloccata o da aggiornare
               RiempiColonneUnbound(btlbVisVersato, btmTimer)
               ' Handlers are attached to the table of this dataset only; calling Apri again
               ' attaches them to the new dataset, while the old table keeps its own.
               AddHandler dsShared.Tables("AVLAVP").ColumnChanging, AddressOf BeforeColUpdate
               AddHandler dsShared.Tables("AVLAVP").ColumnChanged, AddressOf AfterColUpdate

               dsShared.Tables("AVLAVP").AcceptChanges()
               bHasChanges = False


               ' When the value read is a single space and oApp.ScriviActlogD is set, strActLog
               ' becomes "-1", which enables logging in Salva.
               strActLog = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
               If strActLog = " " AndAlso oApp.ScriviActlogD Then
                   strActLog = "-1"
               End If
               strActLogProg = "BSDBAVEX"
               strActLogNomOggLog = "AVLAVP"
               strActLogDesLog = oApp.Tr(Me, 128739135475979505, "Avanzamenti e versamenti di produzione")

               Apri = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

       End Function

       ''' <summary>
       ''' Decides whether operator stredCodcope may start the line stredIdRiga, raising a message
       ''' and returning False when not. The first query returns the operator's running activities
       ''' with barcode, operator, user and record count; depending on bNoPiuAttivitaSuStessoIdRiga
       ''' it refuses a line held by someone else, a second running activity, or a barcode other
       ''' than the one in progress. With bAvanzamentoUnico a line running under another operator is
       ''' refused; otherwise bConsigliaSupporto may only show advice.
       ''' </summary>
       Public Overridable Function CheckIdriga(ByVal stredIdRiga As String, ByVal stredCodcope As String) As Boolean
           Dim ds As DataSet
           ds = Nothing
           Try

               oCldAvex.CheckIdriga(strDittaCorrente, stredCodcope, ds, bNoPiuAttivitaSuStessoIdRiga)

               If Not ds.Tables("AVLAVP").Rows.Count = 0 Then

                   If bNoPiuAttivitaSuStessoIdRiga AndAlso CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode")) = stredIdRiga Then
                       ' And binds tighter than Or, so this reads: same operator with more than
                       ' one record, or a different operator. Example: operat equal to the entered
                       ' code with NREC 1 passes on to the next checks and, with the option set,
                       ' on to the mode-specific checks.
                       If CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("operat")) = CLN__STD.NTSCInt(stredCodcope) And CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("NREC")) > 1 Or Not CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("operat")) = CLN__STD.NTSCInt(stredCodcope) Then
                           ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129978761008298184, "Attenzione!" & vbNewLine & "La lavorazione selezionata risulta già" & ChrW(160) & " avviata da '|" & CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("utente")) & "|'" & vbNewLine & "Chiudere prima le attività" & ChrW(160) & " precedentemente avviate.")))
                           Return False
                       End If
                   End If

                   ' Without the option, any operator with more than one running row is refused.
                   If ds.Tables("AVLAVP").Rows.Count > 1 AndAlso Not bNoPiuAttivitaSuStessoIdRiga Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834776821055490, "L'operatore selezionato ha già altre lavorazioni in corso: chiudere prima le attività precedentemente avviate")))
                       CheckIdriga = False
                       Exit Function
                   End If

                   ' The running row must carry this very barcode; a different one means the
                   ' operator is busy elsewhere or, as the message says, this is a secondary line
                   ' of a multi-start set.
                   If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode")) = stredIdRiga Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834777042747121, "L'operatore selezionato ha già altre lavorazioni in corso " & vbNewLine & "(oppure la indicata appartiene ad un set di lavorazioni avviate in contemporanea, ma non è la lavorazione principale): chiudere prima le attività precedentemente avviate")))

                       CheckIdriga = False
                       Exit Function
                   End If

                   ' NREC must be exactly 1; then CheckIdriga2 reloads ds for that barcode,
                   ' replacing the first result.
                   If Not bNoPiuAttivitaSuStessoIdRiga Then
                       If Not CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("NREC")) = 1 Then
                           ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834777063808606, "L'operatore selezionato ha già altre lavorazioni in corso: chiudere prima le attività precedentemente avviate")))
                           CheckIdriga = False
                           Exit Function
                       Else
                           oCldAvex.CheckIdriga2(strDittaCorrente, CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode")), ds)
                       End If
                   End If
               End If

               If bAvanzamentoUnico Then
                   oCldAvex.CheckIdriga3(strDittaCorrente, stredIdRiga, stredCodcope, ds)
                   If ds.Tables("AVLAVP").Rows.Count > 0 Then
                       'se il ragazzo che la vuole far partire non ha una attività in corso
                       'e se la lavorazione la sta gia' facendo qualcun altro, non glielo
                       'devo permettere ed impedire che avvii la scheda.
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834783105580668, "La lavorazione è in corso di esecuzione dall'operaio |" & CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_codcope")) & "|")))
                       CheckIdriga = False
                       Exit Function
                   End If
               Else
                   If bConsigliaSupporto Then
                       ' stredIdRigaCheckSupporto is updated before the checks, so re-entering the
                       ' same id stays silent even when no advice was shown the first time.
                       If Not stredIdRiga = stredIdRigaCheckSupporto Then
                           stredIdRigaCheckSupporto = stredIdRiga
                           If Not oCldAvex.VerificaLavorazioneMiaInCorso(strDittaCorrente, stredIdRiga, stredCodcope) Then
                               oCldAvex.VerificaLavorazioneSuAltroOperatore(strDittaCorrente, stredIdRiga, stredCodcope, ds)
                               If ds.Tables("AVLAVP").Rows.Count > 0 Then
                                   ' MSG_INFO is only informational; the method still returns
                                   ' True.
                                   ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130958517363455422, "La lavorazione è in corso o è stata sospesa dall'operaio |" & CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_codcope")) & "|. Si consiglia di entrare in supporto.")))
                               End If
                           End If
                       End If
                   End If
               End If
               CheckIdriga = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function


       ''' <summary>
       ''' Parses a fixed-width production barcode into the key fields: position 1 type "H",
       ''' positions 2 to 5 the year, then a series whose length is the total length minus 19, then
       ''' 6 digits of order number, 4 of row and 4 of phase. Example: a 20-character id has a
       ''' 1-character series at position 6, order at 7 to 12, row at 13 to 16 and phase at 17 to
       ''' 20; with 21 characters the series takes positions 6 and 7 and the rest shifts by one.
       ''' </summary>
       Public Overridable Function CheckIdRigaForma(ByVal strTmp As String) As Boolean

           Try
               ' The accepted length runs from 20, a one-character series, to 19 plus
               ' CLN__STD.SerieMaxLen, the longest series.
               If Len(strTmp) < 20 Or Len(strTmp) > 20 + (CLN__STD.SerieMaxLen - 1) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834770188774090, "Identificativo riga di lavorazione non valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If

               If Not Mid(strTmp, 1, 1) = "H" Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834852248144637, "Il tipo ordine indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If

               strTipork = Mid(strTmp, 1, 1)

               If Not IsNumeric(Mid(strTmp, 2, 4)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834770221334618, "L'anno indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If
               nAnno = CType(Mid(strTmp, 2, 4), Integer)
               If Not (nAnno >= 1900 And nAnno <= 2099) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834770238554128, "L'anno indicato nell'identificativo riga di lavorazione deve essere compreso fra 1900 e 2099." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If

               ' 19 is the fixed part: 1 type, 4 year, 6 order, 4 row and 4 phase characters.
               strSerie = Mid(strTmp, 6, Len(strTmp) - 19)

               If Not IsNumeric(Mid(strTmp, 6 + strSerie.Length, 6)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804626799624196, "Il numero ordine indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If
               ' Each field is stored as soon as it is validated, so a later failure leaves
               ' earlier fields already overwritten; the offsets add the series length, so they
               ' hold for any series width.
               lNumord = CLN__STD.NTSCInt(Mid(strTmp, 6 + strSerie.Length, 6))

               If Not IsNumeric(Mid(strTmp, 12 + strSerie.Length, 4)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804626816968279, "La riga ordine indicata nell'identificativo riga di lavorazione non è valida." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If
               lRiga = CLN__STD.NTSCInt(Mid(strTmp, 12 + strSerie.Length, 4))

               If Not IsNumeric(Mid(strTmp, 16 + strSerie.Length, 4)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804626832906085, "La fase ordine indicata nell'identificativo riga di lavorazione non è valida." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaForma = False
                   Exit Function
               End If
               nFase = CType(Mid(strTmp, 16 + strSerie.Length, 4), Integer)

               CheckIdRigaForma = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       Public Overridable Function CheckIdRigaFormaIdro(ByVal strTmp As String) As Boolean

           Try
               Dim bTipoNonProduzione As Boolean = False

               '-------------------------Tipo ordine--------------------------
               Dim strTipoOrdine As String
               strTipoOrdine = Mid(strTmp, 1, 1)

               ' Type "H" is production; the types listed next are accepted as non-production
               ' documents and anything else is refused.
               If strTipoOrdine = "H" Then
                   strTipork = Mid(strTmp, 1, 1)
               ElseIf strTipoOrdine = "Q" OrElse strTipoOrdine = "O" OrElse strTipoOrdine = "R" OrElse strTipoOrdine = "B" _
                   OrElse strTipoOrdine = "M" OrElse _
                     strTipoOrdine = "A" OrElse strTipoOrdine = "L" _
                     OrElse strTipoOrdine = "D" OrElse _
                      strTipoOrdine = "K" OrElse _
                      strTipoOrdine = "N" OrElse _
                       strTipoOrdine = "J" OrElse strTipoOrdine = "£" OrElse _
                       strTipoOrdine = "(" OrElse _
                       strTipoOrdine = "E" OrElse strTipoOrdine = "Z" OrElse strTipoOrdine = "X" Then
                   strTipork = Mid(strTmp, 1, 1)
                   bTipoNonProduzione = True
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834770204428190, "Il tipo ordine indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If

               '--------------------------Anno-----------------------------------
               If Not IsNumeric(Mid(strTmp, 3, 4)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834852450490977, "L'anno indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If
               nAnno = CType(Mid(strTmp, 3, 4), Integer)

               If Not (nAnno >= 1900 And nAnno <= 2099) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834852473147517, "L'anno indicato nell'identificativo riga di lavorazione deve essere compreso fra 1900 e 2099." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If
               '-----------------------------------------------------------------

               '--------------------------Serie----------------------------------
               strSerie = Mid(strTmp, 8, 1)

               '-----------------------------------------------------------------

               Dim nPosInizioStacco, nPosFineStacco As Integer
               nPosInizioStacco = 10
               ' InStr returns 0 when no further dot exists, which is treated as an unreadable
               ' barcode.
               nPosFineStacco = InStr(nPosInizioStacco, strTmp, ".")

               '-------------------------Numero Ordine-----------------------------
               If nPosFineStacco = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834791499583839, "Il barcode inserito non è stato letto correttamente o non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If


               ' The field length is the distance to the dot: with "123." starting at position 10
               ' the dot is at 13 and the length is 3.
               If Not IsNumeric(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834791435992938, "Il numero ordine indicato nell'identificativo riga di lavorazione non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If
               lNumord = CLN__STD.NTSCInt(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco))

               '--------------------------Riga-----------------------------------

               nPosInizioStacco = nPosFineStacco + 1
               nPosFineStacco = InStr(nPosInizioStacco, strTmp, ".")

               If nPosFineStacco = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834792176292900, "Il barcode inserito non è stato letto correttamente o non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If

               If Not IsNumeric(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834792284575536, "La riga ordine indicata nell'identificativo riga di lavorazione non è valida." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If

               ' The row must still be numeric, but for non-production types it is stored as 0.
               If bTipoNonProduzione Then
                   lRiga = 0
               Else
                   lRiga = CLN__STD.NTSCInt(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco))
               End If

               '----------------------------Fase-----------------------------------
               nPosInizioStacco = nPosFineStacco + 1
               nPosFineStacco = InStr(nPosInizioStacco, strTmp, ".")

               If nPosFineStacco = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834792591766968, "Il barcode inserito non è stato letto correttamente o non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If

               If Not IsNumeric(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco)) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834792707862204, "La fase ordine indicata nell'identificativo riga di lavorazione non è valida." & vbNewLine & "Ripetere l'inserimento.")))
                   CheckIdRigaFormaIdro = False
                   Exit Function
               End If
               nFase = CType(Mid(strTmp, nPosInizioStacco, nPosFineStacco - nPosInizioStacco), Integer)


               Dim strDesdoc As String
               Dim dtTAERR As DataTable 'Tabelle di ritorno fn ValCodiceDb
               '-----------------------------------------------------------------

               '----------------------------Centro-----------------------------------
               nPosInizioStacco = nPosFineStacco + 1

               ' Non-production documents are validated by looking up the order document itself;
               ' the text after the third dot is then ignored.
               If bTipoNonProduzione Then
                   If Not oCldAvex.VerificaDocumentoOrdineEsistente(New NTSDoc(strDittaCorrente, strTipork, nAnno, strSerie, lNumord)) Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130976012230776969, "Il documento selezionato non esiste.")))
                       Return False
                   End If
               Else
                   ' Mid without a length takes everything after the third dot as the centre; a
                   ' result of 0 is refused.
                   Dim nCentro As Integer = CLN__STD.NTSCInt(Mid(strTmp, nPosInizioStacco))
                   If nCentro = 0 Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834793055835408, "Il barcode inserito non è stato letto correttamente o non è valido." & vbNewLine & "Ripetere l'inserimento.")))
                       CheckIdRigaFormaIdro = False
                       Exit Function
                   End If
                   'controllo presenza codice centro di lavoro associato
                   strDesdoc = ""
                   dtTAERR = Nothing
                   ' The centre must exist in TABCENT; its description lands in strDesdoc and is
                   ' not used further.
                   If Not ocldBase.ValCodiceDb(nCentro.ToString, strDittaCorrente, "TABCENT", "N", strDesdoc, dtTAERR, "", "", "") Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131021660524479576, "Il centro |" & nCentro & "| non esiste.")))
                       CheckIdRigaFormaIdro = False
                       Exit Function
                   End If
               End If

               CheckIdRigaFormaIdro = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Validates the operator code against TABCOPE, returns its description through
       ''' strlbxx_Codcope and stores the code in nCodcope. A zero code returns False, with a
       ''' message only when an id riga has already been entered, so an empty form stays silent.
       ''' </summary>
       Public Overridable Function CheckCodcope(ByVal stredCodcope As String, ByRef strlbxx_Codcope As String, ByVal stredIdRiga As String) As Boolean
           Dim strDesdoc As String = ""
           Dim dtTAERR As DataTable 'Tabelle di ritorno fn ValCodiceDb
           Try
               If CLN__STD.NTSCInt(stredCodcope) = 0 Then

                   If Not Trim(stredIdRiga) = "" Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804633835966162, "Indicare il codice responsabile lavorazione.")))
                   End If

                   CheckCodcope = False
                   Exit Function
               End If

               'controllo presenza codice responsabile lavorazione associato 
               dtTAERR = Nothing
               If Not ocldBase.ValCodiceDb(stredCodcope, strDittaCorrente, "TABCOPE", "N", strDesdoc, dtTAERR, "", "", "") Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804634312014207, "Codice responsabile lavorazione inesistente.")))
                   CheckCodcope = False
                   Exit Function
               End If

               'Riportato in maschera
               strlbxx_Codcope = strDesdoc
               If Not CLN__STD.NTSCInt(stredCodcope) = 0 Then nCodcope = CLN__STD.NTSCInt(stredCodcope)

               CheckCodcope = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Validates the good quantity against the previous phase and updates the editable
       ''' quantities and the total label. Both residuals are recomputed first: dQtaTemp for this
       ''' phase and dQtaPrec for what the previous phase left. With bAggiorna False the saldo tick
       ''' is derived from the total; with bAggiorna True and saldo ticked, scrap is adjusted so
       ''' that the total matches the previous phase.
       ''' </summary>
       Public Overridable Function CheckQtaBuona(ByVal bAggiorna As Boolean, ByRef stredQtaBuona As String, ByRef stredQtaScartata As String, ByRef strlbQtaTotale As String, ByRef bckASaldo As Boolean) As Boolean
           Try
               Dim dQtaFattibile As Decimal
               Dim dDeltaQtaPrec As Decimal
               dQtaTemp = QuantitaResidua(dQtaFattibile)
               dQtaPrec = QtaTotfaseprec(nFaseprec, dDeltaQtaPrec)

               'Inserimento attivita non finale. Se qta buona + qta scartata e' maggiore della qta della fase precedente non permette il salvataggio
               'Se bCheckQtaFasiFinale e' True controlla solo tra le fasi (che e' la gestione della prima versione)
               If (Not bCheckQtaFasiFinale) AndAlso CLN__STD.NTSCDec(stredQtaBuona) <> 0 AndAlso CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata) > dQtaPrec And nFaseprec > 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804749062327129, "La somma delle quantità buona e scartata non può essere superiore alla quantità totale " & vbNewLine & "eseguita nella fase precedente (|" & nFaseprec & "|) |" & Format(dQtaPrec + dDeltaQtaPrec, oApp.FormatQta) & "|" & vbNewLine & "diminuita della quantità già avanzata in questa fase  (|" & nFase & "|) |" & Format(dDeltaQtaPrec, oApp.FormatQta) & "|." & vbNewLine & "Quantità residua: |" & Format(dQtaPrec, oApp.FormatQta) & "|. Ripetere l'inserimento.")))
                   stredQtaBuona = Format(dQtaPrec, oApp.FormatQta)
                   stredQtaScartata = "0"
                   strlbQtaTotale = Format(CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata), oApp.FormatQta)
                   CheckQtaBuona = False
                   Exit Function
               End If

               'Inserimento attivita TERMINE. Se selezionato di SALDO modifica la qtascarta
               'in modo che la qta+qtascartata corrisponde alla qta della fase precedente
               If bckASaldo And nFaseprec > 0 And bAggiorna Then
                   If ((CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata)) <> dQtaPrec) And nFaseprec > 0 Then
                       stredQtaScartata = (dQtaPrec - CLN__STD.NTSCDec(stredQtaBuona)).ToString
                   End If
               End If

               ' With Option Strict Off the string is converted to a number for this comparison.
               If stredQtaScartata < 0 Then
                   stredQtaScartata = "0"
               End If
               strlbQtaTotale = Format(CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata), oApp.FormatQta)

               ' Example with dQtaTemp 70: a total of 70 or more ticks saldo, 69 clears it.
               If Not bAggiorna Then
                   If CLN__STD.NTSCDec(strlbQtaTotale) >= dQtaTemp Then
                       bckASaldo = True
                   Else
                       bckASaldo = False
                   End If
               End If

               CheckQtaBuona = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Same rules as CheckQtaBuona for the scrap field, except that the previous-phase test also
       ''' applies when good is 0, only scrap is reset on failure, and scrap is never adjusted for
       ''' saldo.
       ''' </summary>
       Public Overridable Function CheckQtaScartata(ByVal bAggiorna As Boolean, ByRef stredQtaBuona As String, ByRef stredQtaScartata As String, ByRef strlbQtaTotale As String, ByRef bckASaldo As Boolean) As Boolean
           Try
               Dim dQtaFattibile As Decimal
               Dim dDeltaQtaPrec As Decimal
               dQtaTemp = QuantitaResidua(dQtaFattibile)
               dQtaPrec = QtaTotfaseprec(nFaseprec, dDeltaQtaPrec)

               'Inserimento attivita non finale. Se qta buona + qta scartata e' maggiore della qta della fase precedente non permette il salvataggio
               'Se bCheckQtaFasiFinale e' True controlla solo tra le fasi (che e' la gestione della prima versione)
               If (Not bCheckQtaFasiFinale) AndAlso CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata) > dQtaPrec And nFaseprec > 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804765708669429, "La somma delle quantità buona e scartata non può essere superiore alla quantità totale eseguita nella fase precedente (|" & nFaseprec & "|) |" & Format(dQtaPrec + dDeltaQtaPrec, oApp.FormatQta) & "| diminuita della quantità già avanzata in questa fase  (|" & nFase & "|) '|" & Format(dDeltaQtaPrec, oApp.FormatQta) & "|'." & vbNewLine & "Quantità residua: |" & Format(dQtaPrec, oApp.FormatQta) & "|. Ripetere l'inserimento.")))
                   stredQtaScartata = Format("0", oApp.FormatQta)
                   strlbQtaTotale = Format(CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata), oApp.FormatQta)
                   CheckQtaScartata = False
                   Exit Function
               End If

               strlbQtaTotale = Format(CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata), oApp.FormatQta)

               If Not bAggiorna Then
                   If CLN__STD.NTSCDec(strlbQtaTotale) >= dQtaTemp Then
                       bckASaldo = True
                   Else
                       bckASaldo = False
                   End If
               End If

               CheckQtaScartata = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Validates the entered work centre against TABCENT, returns its description, and for "H"
       ''' orders compares it with dCentroLav, the centre read from the order.
       ''' strValidaCentroDiLavoro decides what a mismatch does; accepting one copies the entered
       ''' centre into dCentroLav, so InserisciRiga stores it and a later check with the same centre
       ''' passes.
       ''' </summary>
       Public Overridable Function CheckCentro(ByVal stredCentro As String, ByRef strlbxx_Centro As String) As Boolean

           Dim strDesdoc As String = ""
           Dim o As NTSEventArgs = Nothing
           Dim dtTAERR As DataTable 'Tabelle di ritorno fn ValCodiceDb

           Try
               If CLN__STD.NTSCInt(stredCentro) = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832456712638387, "Indicare il codice del centro di lavoro")))

                   CheckCentro = False
                   Exit Function
               End If

               'controllo presenza codice centro di lavoro associato 
               dtTAERR = Nothing
               If Not ocldBase.ValCodiceDb(stredCentro, strDittaCorrente, "TABCENT", "N", strDesdoc, dtTAERR, "", "", "") Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832456746386443, "Centro di lavoro inesistente")))

                   CheckCentro = False
                   Exit Function
               End If

               'riportato in maschera
               strlbxx_Centro = strDesdoc

               ' The empty branch skips the comparison for actions 2 and 3 when the option is on.
               If (nAzione = 2 Or nAzione = 3) AndAlso bNoControlloCentroAttivita2e3 Then
                   'Non controllare il centro di lavoro
               ElseIf ((strTipork = "H")) AndAlso Not (CLN__STD.NTSCInt(stredCentro) = dCentroLav) Then
                   Select Case strValidaCentroDiLavoro
                       Case "0"
                           ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832459808085079, "Attenzione!" & vbNewLine & "Il centro di lavoro selezionato è diverso da quello indicato nell'ordine.")))
                           CheckCentro = False
                           Exit Function
                       Case "1"
                           o = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129978170194848346, "Attenzione!" & vbNewLine & "Il centro di lavoro selezionato è diverso da quello indicato nell'ordine." & vbNewLine & "Confermare ugualmente?"))
                           ThrowRemoteEvent(o)

                           ' Only an explicit "NO" refuses; any other reply accepts the centre.
                           If o.RetValue = "NO" Then
                               CheckCentro = False
                               Exit Function
                           Else
                               dCentroLav = CLN__STD.NTSCInt(stredCentro)
                           End If
                       Case "2"
                           dCentroLav = CLN__STD.NTSCInt(stredCentro)
                   End Select

               End If

               CheckCentro = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Passes lProgr to the data layer and returns its dataset through dsTmp; True unless an
       ''' error is reported.
       ''' </summary>
       Public Overridable Function CheckCentro2(ByRef dsTmp As DataSet) As Boolean
           Try
               oCldAvex.CheckCentro2(strDittaCorrente, lProgr, dsTmp)
               CheckCentro2 = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function


       ''' <summary>
       ''' Overload that does not accept suspended activities.
       ''' </summary>
       Public Overridable Function CheckCodcopeSupp(ByVal stredCodcopeSupp As String, ByRef strlbxx_CodcopeSupp As String, ByVal stredIdRiga As String) As Boolean
           Try
               CheckCodcopeSupp = CheckCodcopeSupp(stredCodcopeSupp, strlbxx_CodcopeSupp, stredIdRiga, False)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Validates the main responsible operator for a support start. A custom function found by
       ''' CheckInvokeCustomFunction replaces the whole check, with the description copied back from
       ''' args(1). Otherwise a zero code fails, the code must exist in TABCOPE, and the data layer
       ''' must find an activity for that barcode and operator: running only, or running or
       ''' suspended when bAnchesospese is True.
       ''' </summary>
       Public Overridable Function CheckCodcopeSupp(ByVal stredCodcopeSupp As String, ByRef strlbxx_CodcopeSupp As String, ByVal stredIdRiga As String, ByVal bAnchesospese As Boolean) As Boolean
           Dim strDesdoc As String = ""
           Dim dtTAERR As DataTable 'Tabelle di ritorno fn ValCodiceDb
           Dim ds As DataSet = Nothing
           Try
               Dim result As Object = Nothing
               Dim args As New System.Collections.ArrayList(New Object() {stredCodcopeSupp, strlbxx_CodcopeSupp, stredIdRiga, bAnchesospese})
               If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, result) Then
                   ' args is the list handed to the custom function, so ByRef outputs are read
                   ' back from it by position.
                   strlbxx_CodcopeSupp = CType(args(1), String)
                   CheckCodcopeSupp = CType(result, Boolean)
                   Exit Function
               End If

               If CLN__STD.NTSCInt(stredCodcopeSupp) = 0 Then
                   If Not Trim(stredIdRiga) = "" Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832486905951670, "Indicare il codice del responsabile principale della lavorazione.")))
                   End If

                   CheckCodcopeSupp = False
                   Exit Function
               End If

               'controllo presenza responsabile principale della lavorazione associato 
               dtTAERR = Nothing
               If Not ocldBase.ValCodiceDb(stredCodcopeSupp, strDittaCorrente, "TABCOPE", "N", strDesdoc, dtTAERR, "", "", "") Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832486894209070, "Codice responsabile principale della lavorazione inesistente.")))
                   CheckCodcopeSupp = False
                   Exit Function
               End If

               'riportato in maschera
               strlbxx_CodcopeSupp = strDesdoc

               'controllo che la lavorazione concessa sia associata ad un attività avviata od eventualmente sospesa

               oCldAvex.CheckCodcopeSupp(strDittaCorrente, stredIdRiga, stredCodcopeSupp, ds, bAnchesospese)

               If ds.Tables("AVLAVP").Rows.Count = 0 Then
                   If bAnchesospese Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 138832486846142694, "Il codice responsabile principale della lavorazione non ha nessun attività avviata o sospesa con il barcode selezionato di cui è responsabile principale")))
                   Else
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128832486846142694, "Il codice responsabile principale della lavorazione non ha nessun attività avviata con il barcode selezionato")))
                   End If

                   CheckCodcopeSupp = False
                   Exit Function
               End If

               CheckCodcopeSupp = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Overload that passes 0 as the manual time; that value is used only when bImpostazManuale
       ''' is set.
       ''' </summary>
       Public Overridable Function CompletaRiga(ByRef dtrRiga As System.Data.DataRow, ByVal strAttrezzaggio As String, ByVal bckASaldo As Boolean, ByVal bopAzione1 As Boolean, ByVal stredQtaBuona As String, ByVal stredQtaScartata As String, ByVal btmTimer As Boolean, ByVal stredQtaTotale As String, ByVal stredNote As String, ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal bopAzione2 As Boolean, ByRef bedQtaBuonaFocus As Boolean) As Boolean
           Try
               CompletaRiga = CompletaRiga(dtrRiga, strAttrezzaggio, bckASaldo, bopAzione1, stredQtaBuona, stredQtaScartata, btmTimer, stredQtaTotale, stredNote, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, 0)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Closes the running activity dtrRiga with the entered quantities. It measures the worked
       ''' time, checks concurrency, picks the closing flag "S" or "C", then refuses saldo while
       ''' other operators still work the line, enforces the setup-phase quantity and asks before
       ''' exceeding the residual. Last it computes the released quantity and the expected time,
       ''' lets the data layer write everything, and sends SETSTATO0. A custom function for this
       ''' method replaces all of it, returning the row and the focus flag through args.
       ''' </summary>
       Public Overridable Function CompletaRiga(ByRef dtrRiga As System.Data.DataRow, ByVal strAttrezzaggio As String, ByVal bckASaldo As Boolean, ByVal bopAzione1 As Boolean, ByVal stredQtaBuona As String, ByVal stredQtaScartata As String, ByVal btmTimer As Boolean, ByVal stredQtaTotale As String, ByVal stredNote As String, ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal bopAzione2 As Boolean, ByRef bedQtaBuonaFocus As Boolean, ByVal dTempoImpiegato As Decimal) As Boolean
           Dim dQtaDisimpegnata As Decimal
           Dim dTempoteorico As Decimal
           Dim o As NTSEventArgs = Nothing
           Dim nIndex As Integer = 0
           Dim aTeam() As String = Nothing
           Try
               Dim result As Object = Nothing
               Dim args As New System.Collections.ArrayList(New Object() {dtrRiga, strAttrezzaggio, bckASaldo, bopAzione1, stredQtaBuona, stredQtaScartata, btmTimer, stredQtaTotale, stredNote, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, dTempoImpiegato})
               If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, result) Then
                   dtrRiga = CType(args(0), DataRow)
                   bedQtaBuonaFocus = CType(args(12), Boolean)
                   CompletaRiga = CType(result, Boolean)
                   Exit Function
               End If

               lProgr = CLN__STD.NTSCInt(dtrRiga("lce_progr"))
               dtStart = CLN__STD.NTSCDate(dtrRiga("LCE_START"))
               If bImpostazManuale Then
                   dTempo = dTempoImpiegato
               Else
                   ' Example: 5400 seconds of elapsed time give 1.5 hours, rounded to four
                   ' decimals with ArrDbl before the ConvOra100Ora60 conversion.
                   dTempo = Microsoft.VisualBasic.DateDiff("s", CLN__STD.NTSCDate(dtrRiga("LCE_START")), CLN__STD.NTSCDate(Microsoft.VisualBasic.Now))
                   dTempo = (dTempo / 60) / 60
                   dTempo = CLN__STD.ConvOra100Ora60(CLN__STD.ArrDbl(dTempo, 4))
               End If

               ' The time is measured before the concurrency check, so a refused row still leaves
               ' lProgr, dtStart and dTempo set.
               If Not VerificaConcorrenza(dtrRiga) Then
                   CompletaRiga = False
                   Exit Function
               End If

               ' Example: strOperaiTeam "12,15" with nCodcope 15 records 0.0001 instead of the
               ' elapsed time.
               If Not strOperaiTeam.Trim = "" Then
                   aTeam = strOperaiTeam.Split(CChar(","))
                   For nIndex = 0 To aTeam.Length - 1
                       If CLN__STD.NTSCInt(aTeam(nIndex)) = nCodcope Then
                           dTempo = CLN__STD.NTSCDec(0.0001)
                           Exit For
                       End If
                   Next
               End If

               'Se TRUE chiude a saldo la lavorazione
               If bckASaldo Then
                   ' A ticked saldo closes at saldo regardless of the quantities.
                   strFlevas = "S"
               Else
                   'evade a saldo la lavorazione ed intercetta la procedura di completamento modificando la chiusura con evadibile a parziale
                   If bCheckQtaFasiFinale Then
                       'In questo caso la quantita buona piu' quella scartata puo' essere maggiore della quantita da fare
                       strFlevas = "C"
                   Else
                       ' Example: dQtaResidua 50 and 40 good plus 10 scrap give 50, so a non-final
                       ' phase closes with "S"; on a final phase with lce_qtaresi 60 the same 50
                       ' gives "C". With bopAzione1 set and saldo not ticked the result is "C".
                       If ((CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata) >= CLN__STD.NTSCDec(dQtaResidua)) And Not bopAzione1) Then
                           If CLN__STD.NTSCStr(dtrRiga("lce_flfinale")) = "S" Then
                               'In questo caso se la quantita buona piu' quella scartata è maggiore della qta residua ok
                               'altrimenti la lavorazione viene completata a parziale
                               If (CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata)) >= CLN__STD.NTSCDec(dtrRiga("lce_qtaresi")) Then
                                   strFlevas = "S"
                               Else
                                   strFlevas = "C"
                               End If
                           Else
                               strFlevas = "S"
                           End If
                       Else
                           strFlevas = "C"
                       End If
                   End If
               End If


               'Controllo nel caso di evasione a saldo, se esite un altro operatore in corso non a saldo
               If Not bAvanzamentoUnico AndAlso strFlevas = "S" Then

                   ' The flag is cleared before the query so a value from an earlier call cannot
                   ' block this one.
                   bIncorso = False
                   oCldAvex.CercaAvanzamenti(strDittaCorrente, dtrRiga, bIncorso)

                   If bIncorso Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130089538809430001, "ATTENZIONE" & vbNewLine & "L'avanzamento registrato completerebbe a SALDO la lavorazione." & vbNewLine & "Ciò non è consentito, in quanto esistono altri operatori NON IN SUPPORTO che ci stanno lavorando." & vbNewLine & "L'evasione a saldo sarà consentita solo all'ultimo operatore che la ha in corso.")))
                       CompletaRiga = False
                       Exit Function
                   End If

               End If

               If strAttrezzaggio = "S" Then
                   'Nel caso di attrezzaggio blocca l'inserimento diverso dalla qta_residua
                   If Not bCheckQtaFasiFinale Then
                       ' Setup phases must report exactly the residual quantity unless bopAzione1
                       ' is set.
                       If Not bopAzione1 AndAlso CLN__STD.NTSCDec(stredQtaBuona) <> dQtaResidua Then
                           ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834817473168273, "Le fasi di attrezzaggio devono essere completate sempre con quantità uguale alla quantità residua")))
                           stredQtaBuona = CLN__STD.NTSCStr(dQtaResidua)
                           stredQtaScartata = "0"
                           bedQtaBuonaFocus = True
                           CompletaRiga = False
                           Exit Function
                       End If
                   End If
               End If

               'Se sono in TRANSFER il ciclo produttivo è GESTITO A MONTE:
               'non viene richiesta conferma per le quantità superiori alla residua
               If bIdro AndAlso strSerie = "Z" Then

               Else

                   ' Exceeding the residual needs a YES answer; any other reply leaves the row
                   ' open and asks the screen to focus the good quantity.
                   If Not bCheckQtaFasiFinale Then
                       If dQtaResidua < CLN__STD.NTSCDec(stredQtaBuona) + CLN__STD.NTSCDec(stredQtaScartata) Then
                           o = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128834818674433649, "Attenzione: si sta versando una quantità superiore a quella residua: proseguo?"))
                           ThrowRemoteEvent(o)
                           If Not o.RetValue = "YES" Then
                               bedQtaBuonaFocus = True
                               CompletaRiga = False
                               Exit Function
                           End If
                       End If
                   End If
               End If

               ' The released quantity is computed from the total entered, before dQtaResidua is
               ' cleared.
               dQtaDisimpegnata = oCldAvex.CalcolaDisimpegno(nAnno, strSerie, lNumord, lRiga, nFase, CLN__STD.NTSCDec(stredQtaTotale), strAttrezzaggio, strDittaCorrente, Nothing)

               dQtaResidua = 0

               ' The expected time is computed with type "H" whatever strTipork holds.
               dTempoteorico = oCldAvex.CalcolaTempoPrevistoOrd(lProgr, "H", nAnno, strSerie, lNumord, lRiga, nFase, strAttrezzaggio, btmTimer, nTolleranza, strDittaCorrente, Nothing)

               oCldAvex.CompletaRiga(strDittaCorrente, dTempo, strFlevas, stredQtaBuona, stredQtaTotale, stredQtaScartata, dQtaDisimpegnata, strSerie, bopAzione1, stredNote, dQtaResidua, bckModicaMat, strcbCausSospSelectedIndex, lProgr, bopAzione2, dTempoteorico, dtStart, nAnno, lNumord, lRiga, nFase, btmTimer, nTolleranza)

               ThrowRemoteEvent(New NTSEventArgs("SETSTATO0:", ""))

               CompletaRiga = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Returns True when the data layer finds no AVLAVP rows for the given order row and lProgr.
       ''' With bConCompleta True, year, series, number and row come from the current key and the
       ''' parameters are ignored.
       ''' </summary>
       Public Overridable Function TestVersabileEx(ByVal bConCompleta As Boolean, ByVal nOranno As Integer, ByVal strOrserie As String, ByVal nOrnum As Integer, ByVal nOrriga As Integer) As Boolean
           Dim ds As DataSet
           Dim oranno As Integer
           Dim orserie As String
           Dim ornumord As Integer
           Dim orriga As Integer

           Try
               ds = Nothing

               If bConCompleta Then
                   oranno = nAnno
                   orserie = strSerie
                   ornumord = lNumord
                   orriga = lRiga
               Else
                   oranno = nOranno
                   orserie = strOrserie
                   ornumord = nOrnum
                   orriga = nOrriga
               End If

               oCldAvex.TestVersabileEx(strDittaCorrente, oranno, orserie, ornumord, orriga, lProgr, ds)

               If Not ds.Tables("AVLAVP").Rows.Count = 0 Then
                   TestVersabileEx = False
                   Exit Function
               End If

               TestVersabileEx = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function


       ''' <summary>
       ''' Reassigns the suspended row dtrTmp to another operator's row as its responsible. It
       ''' requires a non-empty grid, a suspended row not yet reassigned and not part of a group or
       ''' multi-start set, no activity being entered, and an unchanged database copy; then it asks
       ''' for the target's progressive and requires the same barcode, a different operator, a
       ''' target not itself reassigned, and a target stop not earlier than this row's stop. Each
       ''' refusal jumps to operazioneannullata and returns False.
       ''' </summary>
       Public Overridable Function CambiaSupporto(ByVal dtrTmp As System.Data.DataRow, ByVal stredCodcope As String) As Boolean
           Dim ds As DataSet
           Dim o As NTSEventArgs
           Dim strTmp As String = ""
           ds = Nothing

           Try
               If dsShared.Tables("AVLAVP").Rows.Count = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835675951980960, "Non sono presenti righe nella griglia." & vbNewLine & "Operazione annullata.")))
                   ' The label sits at the end of the Try block, so GoTo leaves it without an
                   ' exception and the function returns its unset value, False.
                   GoTo operazioneannullata
               End If

               'Controllo eseguito sulla griglia
               If Not CLN__STD.NTSCStr(dtrTmp.Item("lce_stato")) = "S" Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835676158857284, "La riga su cui si è posizionati non è in stato 'Sospeso'." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               If Not CLN__STD.NTSCInt(stredCodcope) = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835677228239128, "E' in corso una rilevazione di attività (responsabile di lavorazione diverso da 0)." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               ' A row whose operator equals its support operator still has its own responsible; a
               ' different value means it was already reassigned.
               If Not CLN__STD.NTSCInt(dtrTmp.Item("lce_codcope")) = CLN__STD.NTSCInt(dtrTmp.Item("lce_codcopesup")) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835677666523183, "La riga è già stata assegnata in supporto di un altro (cod. Respons. lavorazione diverso da codice operaio)" & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               If Not CLN__STD.NTSCInt(dtrTmp.Item("lce_progrgrup")) = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835677635429234, "La riga su cui si è posizionati fa parte di un gruppo di lavorazioni avviate in contemporanea." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If


               If Not VerificaConcorrenza(dtrTmp) Then
                   CambiaSupporto = False
                   Exit Function
               End If

               oCldAvex.CambiaSupportoGetAvlavp(strDittaCorrente, CLN__STD.NTSCStr(dtrTmp.Item("lce_progr")), ds)

               If Not ds.Tables("AVLAVP").Rows.Count = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835677886055838, "La riga su cui si è posizionati fa parte di un set di lavorazioni multiple (avviate contemporaneamente)." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               o = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128838461281976998, "Questa funzione permette di modificare il responsabile della lavorazione, normalmente  uguale all'operaio che l'ha eseguita, assegnandola ad un altro. Vedi manuale." & vbNewLine & "Inserire il progressivo di riga del nuovo responsabile di lavorazione:"))
               ' The prompt starts at "0"; the reply comes back in RetValue.
               o.InputValue = "0"
               ThrowRemoteEvent(o)
               strTmp = o.RetValue

               'In strTmp viene restituito il progressivo di riga del nuovo responsabile
               If Trim(strTmp) = "" Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835678065275735, "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               If Not IsNumeric(strTmp) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835678236526831, "Il valore inserito non è numerico. Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               ' ds is reused, so the multi-set check's result is replaced by the target row.
               oCldAvex.CambiaSupportoGetAvlavp2(strDittaCorrente, strTmp, ds)

               If ds.Tables("AVLAVP").Rows.Count = 0 Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835678431059326, "Non è stata trovata nessuna riga 'non versata' e non 'sospesa' con progressivo |" & strTmp & "|. Operazione annullata.")))
                   GoTo operazioneannullata
               End If


               'Controllo eseguito sulla riga indicata con il progr in input
               If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode")) = CLN__STD.NTSCStr(dtrTmp.Item("lce_barcode")) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835679795911811, "Il progressivo di riga selezionato (|" & strTmp & "|) ha il barcode diverso da quello della riga su cui si è posizionati." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               If CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("lce_codcope")) = CLN__STD.NTSCInt(dtrTmp.Item("lce_codcope")) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835679527003840, "Il progressivo di riga selezionato (|" & strTmp & "|) ha il codice operaio uguale a quello della riga su cui si è posizionati." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               If Not CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("lce_codcope")) = CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(0).Item("lce_codcopesup")) Then
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835679740442706, "Il progressivo di riga selezionato (|" & strTmp & "|) ha già un responsabile di lavorazione diverso dall'operaio che ha eseguito la lavorazione." & vbNewLine & "Operazione annullata.")))
                   GoTo operazioneannullata
               End If

               ' A target without a stop time skips the stop comparison.
               If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_stop")) = "" Then
                   If CLN__STD.NTSCDate(CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_stop"))) < CLN__STD.NTSCDate(CLN__STD.NTSCStr(dtrTmp.Item("lce_stop"))) Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128835689049408533, "Il progressivo di riga selezionato (|" & strTmp & "|) ha una data di fine lavorazione (STOP) minore della data di fine della riga su cui si è posizionati." & vbNewLine & "Operazione annullata.")))
                       GoTo operazioneannullata
                   End If
               End If


               ' Passes the suspended row's progressive and the target row's operator to the data
               ' layer.
               oCldAvex.CambiaSupportoExecute(strDittaCorrente, CLN__STD.NTSCStr(dtrTmp.Item("lce_progr")), CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_codcope")))

               CambiaSupporto = True

               Exit Function
operazioneannullata:
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Recomputes the main responsible for stredIdRiga after an insert in single-advance mode.
       ''' The stop value starts as a fixed default produced by IntSetDate and is replaced by the
       ''' LCE_STOP of the first row the data layer returns, then it goes to
       ''' RiassegnaOperaioSupportoExecute with the id and operator code. The lProgr parameter hides
       ''' the field of the same name.
       ''' </summary>
       Public Overridable Sub RiassegnaOperaioSupporto(ByVal lProgr As Integer, ByVal stredIdRiga As String, ByVal stredCodcope As String)
           Dim ds As DataSet
           Dim strlce_stop As String
           ds = Nothing

           Try

               strlce_stop = CLN__STD.IntSetDate(("01/01/1900"))
               oCldAvex.RiassegnaOperaioSupportoGetAvlavp(strDittaCorrente, stredIdRiga, ds)
               If Not ds.Tables("AVLAVP").Rows.Count = 0 Then
                   strlce_stop = CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("LCE_STOP"))
               End If

               oCldAvex.RiassegnaOperaioSupportoExecute(strDittaCorrente, stredIdRiga, stredCodcope, strlce_stop)

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Sub

       ''' <summary>
       ''' Runs Esegui directly for any state except 3. State 3 runs it twice: first as state 1 with
       ''' bopAzione0 True and the other action and material flags False, and, only when that
       ''' succeeds, as state 2 with the caller's options, whose result is returned. If the first
       ''' step fails, the result is False.
       ''' </summary>
       Public Overridable Function EseguiEx(ByVal bckASaldo As Boolean, ByVal stredQtaBuona As String, ByVal stredQtaScartata As String, ByVal strlbQtaTotale As String, ByVal stredNote As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByVal strlbDescodcope As String, ByVal nStato As Integer, ByVal bopAzione1 As Boolean, ByVal bopAzione0 As Boolean, ByVal btmTimer As Boolean, ByVal stredQtaTotale As String, ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal bopAzione2 As Boolean, ByVal bedQtaBuonaFocus As Boolean, ByVal stredCodcopeSupp As String, ByVal dTempoImpiegato As Decimal) As Boolean
           Try

               If Not nStato = 3 Then
                   EseguiEx = Esegui(bckASaldo, stredQtaBuona, stredQtaScartata, strlbQtaTotale, stredNote, stredIdRiga, stredCodcope, strlbDescodcope, nStato, bopAzione1, bopAzione0, btmTimer, stredQtaTotale, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, stredCodcopeSupp, dTempoImpiegato)
                   Exit Function
               End If

               'Ripristino attività per trasmissione dati
               If Esegui(bckASaldo, stredQtaBuona, stredQtaScartata, strlbQtaTotale, stredNote, stredIdRiga, stredCodcope, strlbDescodcope, 1, False, True, btmTimer, stredQtaTotale, False, strcbCausSospSelectedIndex, False, bedQtaBuonaFocus, stredCodcopeSupp, dTempoImpiegato) Then
                   EseguiEx = Esegui(bckASaldo, stredQtaBuona, stredQtaScartata, strlbQtaTotale, stredNote, stredIdRiga, stredCodcope, strlbDescodcope, 2, bopAzione1, bopAzione0, btmTimer, stredQtaTotale, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, stredCodcopeSupp, dTempoImpiegato)
                   Exit Function
               End If

               EseguiEx = False

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Overload without a manual time; passes 0.
       ''' </summary>
       Public Overridable Function Esegui(ByVal bckASaldo As Boolean, ByVal stredQtaBuona As String, ByVal stredQtaScartata As String, ByVal strlbQtaTotale As String, ByVal stredNote As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByVal strlbDescodcope As String, ByVal nStato As Integer, ByVal bopAzione1 As Boolean, ByVal bopAzione0 As Boolean, ByVal btmTimer As Boolean, ByVal stredQtaTotale As String, ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal bopAzione2 As Boolean, ByVal bedQtaBuonaFocus As Boolean, ByVal stredCodcopeSupp As String) As Boolean
           Try
               Return Esegui(bckASaldo, stredQtaBuona, stredQtaScartata, strlbQtaTotale, stredNote, stredIdRiga, stredCodcope, strlbDescodcope, nStato, bopAzione1, bopAzione0, btmTimer, stredQtaTotale, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, stredCodcopeSupp, 0)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Starts or completes the current line for operator stredCodcope. After an optional custom
       ''' function and, for state 2 without bopAzione1, a refusal while support activities are
       ''' still open, it loads this operator's rows for the key. With none, or none in state "A",
       ''' it inserts new rows; with a running row it completes it through CompletaRiga. The rows
       ''' found are kept in dsUltimoAvanzamentoCompletato.
       ''' </summary>
       Public Overridable Function Esegui(ByVal bckASaldo As Boolean, ByVal stredQtaBuona As String, ByVal stredQtaScartata As String, ByVal strlbQtaTotale As String, ByVal stredNote As String, ByVal stredIdRiga As String, ByVal stredCodcope As String, ByVal strlbDescodcope As String, ByVal nStato As Integer, ByVal bopAzione1 As Boolean, ByVal bopAzione0 As Boolean, ByVal btmTimer As Boolean, ByVal stredQtaTotale As String, ByVal bckModicaMat As Boolean, ByVal strcbCausSospSelectedIndex As String, ByVal bopAzione2 As Boolean, ByVal bedQtaBuonaFocus As Boolean, ByVal stredCodcopeSupp As String, ByVal dTempoImpiegato As Decimal) As Boolean
           'Effettua l'inserimento del record nella tabella AVLAVP
           'Dopo l'inserimento, controlla in quale fase siamo e chiama la funzione corrispondente.

           Dim dsCheck As DataSet 'Dopo l'inserimento dell'attivita lo utilizziamo per passare i parametri successivi
           Dim dsUltimo As DataSet
           dsCheck = Nothing

           Try
               Dim result As Object = Nothing
               Dim args As New System.Collections.ArrayList(New Object() {bckASaldo, stredQtaBuona, stredQtaScartata, strlbQtaTotale, stredNote, stredIdRiga, stredCodcope, strlbDescodcope, nStato, bopAzione1, bopAzione0, btmTimer, stredQtaTotale, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, stredCodcopeSupp, dTempoImpiegato})
               If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, result) Then
                   Esegui = CType(result, Boolean)
                   Exit Function
               End If

               'Per lo svuotamento con più personale controlla le attività in supporto avviate
               If nStato = 2 And Not bopAzione1 Then
                   oCldAvex.EseguiGetAvlavp(strDittaCorrente, stredIdRiga, stredCodcope, dsCheck)
                   'Se qualcuno lavora su un id riga in Supporto ad un leader allora NON permette di far partire 2 ( o più) leader per ogni ordine e id riga
                   If Not dsCheck.Tables("AVLAVP").Rows.Count = 0 Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834997652132891, "Impossibile procedere: ci sono lavorazioni avviate da operatori di supporto alla stessa lavorazione non ancora chiuse")))
                       Esegui = False
                       Exit Function
                   End If
               End If


               'Lo avvio solo se lo stato è cambiato
               oCldAvex.EseguiGetAvlavp2(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, stredCodcope, dsCheck)

               If dsCheck.Tables("AVLAVP").Rows.Count = 0 Then
                   'Dividi la selezione manuale per gestire la lavorazione di più ordini contemporaneamente
                   Dim nIndex As Integer = 0
                   Dim lMainProgr As Integer = 0
                   ' An id longer than 20 characters containing ";" is a manual multi-selection:
                   ' "id1;id2" is split and each part is parsed, which reloads the key fields,
                   ' before its row is inserted. Parts that fail to parse are skipped here.
                   If Microsoft.VisualBasic.Len(stredIdRiga) > 20 And Microsoft.VisualBasic.InStr(1, stredIdRiga, ";", CompareMethod.Text) > 0 Then
                       Dim sValue() As String
                       sValue = Strings.Split(stredIdRiga, ";")

                       For nIndex = 0 To UBound(sValue)
                           stredIdRiga = sValue(nIndex)

                           If bIdro Then
                               If Not CheckIdRigaFormaIdro(sValue(nIndex)) Then Continue For
                           Else
                               If Not CheckIdRigaForma(sValue(nIndex)) Then Continue For
                           End If

                           ' The same lMainProgr variable is passed ByRef to each insert of the
                           ' set.
                           InserisciRiga(stredIdRiga, stredCodcope, strlbDescodcope, stredCodcopeSupp, lMainProgr)
                       Next
                   Else
                       InserisciRiga(stredIdRiga, stredCodcope, strlbDescodcope, stredCodcopeSupp, lMainProgr)
                       'Se nella procedura di Avanzamento unico viene inserita una riga (con responsabile := 0) viene ricalcolato l'operaio responsabile principale della lavorazione
                       If bAvanzamentoUnico AndAlso bopAzione0 Then
                           RiassegnaOperaioSupporto(lMainProgr, stredIdRiga, stredCodcope)
                       End If
                   End If
                   ThrowRemoteEvent(New NTSEventArgs("SETSTATO0:", ""))
               Else
                   'BUG3740: Inserito il controllo di stato diverso da A per la selzione manuale di più lavorazioni sullo stesso id di un ordine
                   lLastProgr = CLN__STD.NTSCInt(dsCheck.Tables("AVLAVP").Rows(0).Item("lce_progr"))
                   'Controlla se la lavorazione è totalmente completata in modo da non permette il reinserimento
                   strStatoTmp = ""
                   ' The setup flag is taken from the first row even when the running row found
                   ' below is a later one.
                   Dim strAttrezzaggio As String = CLN__STD.NTSCStr(dsCheck.Tables("AVLAVP").Rows(0).Item("lce_flattrezz"))
                   Dim nIndex As Integer = 0
                   ' Exit For leaves nIndex on the running row, which CompletaRiga then receives.
                   For nIndex = 0 To dsCheck.Tables("AVLAVP").Rows.Count - 1
                       If CLN__STD.NTSCStr(dsCheck.Tables("AVLAVP").Rows(nIndex).Item("lce_stato")) = "A" Then
                           strStatoTmp = "A"
                           Exit For 'Alla prima riga trovata in stato avviato
                       End If
                   Next

                   If Not strStatoTmp = "A" Then
                       'Ripristino attività per trasmissione dati
                       Dim nIndexLocale As Integer
                       Dim lMainProgr As Integer = 0
                       'Aggiunto per gestire la selzione manuale di più lavorazioni sullo stesso id di un ordine
                       nIndexLocale = 0
                       If Microsoft.VisualBasic.Len(stredIdRiga) > 20 And Microsoft.VisualBasic.InStr(1, stredIdRiga, ";", CompareMethod.Text) > 0 Then
                           Dim sValue() As String
                           sValue = Strings.Split(stredIdRiga, ";")

                           For nIndexLocale = 0 To UBound(sValue)
                               stredIdRiga = sValue(nIndexLocale)

                               If bIdro Then
                                   CheckIdRigaFormaIdro(sValue(nIndexLocale))
                               Else
                                   CheckIdRigaForma(sValue(nIndexLocale))
                               End If

                               InserisciRiga(stredIdRiga, stredCodcope, strlbDescodcope, stredCodcopeSupp, lMainProgr)
                           Next
                       Else
                           InserisciRiga(stredIdRiga, stredCodcope, strlbDescodcope, stredCodcopeSupp, lMainProgr)
                           'Se nella procedura di Avanzamento unico viene inserita una riga (con responsabile := 0) viene ricalcolato l'operaio responsabile principale della lavorazione
                           If bAvanzamentoUnico AndAlso bopAzione0 Then
                               RiassegnaOperaioSupporto(lMainProgr, stredIdRiga, stredCodcope)
                           End If
                       End If
                       ThrowRemoteEvent(New NTSEventArgs("SETSTATO0:", ""))
                   Else
                       If Not CompletaRiga(dsCheck.Tables("AVLAVP").Rows(nIndex), strAttrezzaggio, bckASaldo, bopAzione1, stredQtaBuona, stredQtaScartata, btmTimer, stredQtaTotale, stredNote, bckModicaMat, strcbCausSospSelectedIndex, bopAzione2, bedQtaBuonaFocus, dTempoImpiegato) Then
                           Esegui = False
                           Exit Function
                       End If
                   End If
               End If


               ' dsCheck holds the rows read before the insert or completion, not a fresh read.
               dsUltimoAvanzamentoCompletato = dsCheck

               Esegui = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Loads the program and user options into the fields. Boolean fields receive the setting
       ''' strings directly; under Option Strict Off "0" converts to False and "-1" or "1" to True.
       ''' It should run before Apri and the checks, which read these fields.
       ''' </summary>
       Public Overridable Sub LeggiRegistro()
           Try
               'VISUALIZZA SOSPENSIONI
               strElencoCentri = Microsoft.VisualBasic.Trim(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONIUT", ".", "CentriAbilitati", "", " ", ""))
               bCheckQtaFasiFinale = Microsoft.VisualBasic.Trim(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "CheckQtaFasiFinale", "0", " ", "0"))
               bIdro = Microsoft.VisualBasic.Trim(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "Idro", "0", " ", "0"))
               If bIdro Then
                   ' Idro implies the final-phase quantity mode, overriding the CheckQtaFasiFinale
                   ' option.
                   bCheckQtaFasiFinale = True
               End If
               bAvanzamentoUnico = Microsoft.VisualBasic.Trim(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "AvanzamentoUnico", "0", " ", "0"))

               nTolleranza = CLN__STD.NTSCInt(Microsoft.VisualBasic.Trim(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "Perc_tolleranza_Tempo", "10", " ", "10")))

               'Le prossime sono variabili legate all'utente
               strElencoCentri = strElencoCentri.Replace(";", ",")
               ' Example: "3;5;" becomes "3,5," and then "3,5".
               If Microsoft.VisualBasic.Right(strElencoCentri, 1) = "," Then
                   strElencoCentri = Microsoft.VisualBasic.Mid(strElencoCentri, 1, Microsoft.VisualBasic.Len(strElencoCentri) - 1)
               End If
               nRuoloOperatore = CLN__STD.NTSCInt(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONIUT", ".", "RuoloOperatore", "0", " ", "0"))
               dIntervallo = CLN__STD.NTSCDec((ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "IntervalloRefresh", "60000", " ", "60000")))
               strSerieDoc = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "SerieDoc", " ", " ", " ")
               nCheckEsistenzaU = CLN__STD.NTSCInt(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "CheckEsistenzaU", "0", " ", "0"))

               ' Read from the RECENT section with default "-1", so suspensions are shown unless
               ' turned off.
               bVisualizzaSospensioni = ocldBase.GetSettingBus("BSDBAVEX", "RECENT", ".", "VisualizzaSospensioni", "-1", " ", "-1")

               strOperaiTeam = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "OperaiTeam", " ", " ", " ")
               strOperaiTeam = strOperaiTeam.Trim
               strValidaCentroDiLavoro = CLN__STD.NTSCStr(ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "ValidaCentroDiLavoro", "0", " ", "0"))

               bNoPiuAttivitaSuStessoIdRiga = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "NoPiuAttivitaSuStessoIdRiga", "0", " ", "0")
               bNoControlloCentroAttivita2e3 = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "NoCheckCentroCompleta_CompletaVersa", "0", " ", "0")
               bConsigliaSupporto = ocldBase.GetSettingBus("BSDBAVEX", "OPZIONI", ".", "ConsigliaSupporto", "0", " ", "0")

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Sub

       ''' <summary>
       ''' Inserts one AVLAVP row for the current key. It loads the MOVORD row and final-phase flag
       ''' through ApriAttivit, takes a new "AV" number, lets the data layer build the record with
       ''' the operator, support operator and dCentroLav, and records the number in lLastProgr for
       ''' AnnullaUltimoComando.
       ''' </summary>
       Public Overridable Sub InserisciRiga(ByVal stredIdRiga As String, ByVal stredCodcope As String, ByVal strlbDescodcope As String, ByVal stredCodcopeSupp As String, ByRef lMainProgr As Integer)
           'Inserisce il record nella tabella AVLAVP
           Dim dtrTmp As DataRow = Nothing

           Try
               'Apre dtr TMP
               ApriAttivit(True, dtrTmp)

               'Legge il progressivo e procede all'inserimento del record
               lNum = ocldBase.LegNuma(strDittaCorrente, "AV", "", 0, True)

               Dim strErr As String = ""
               ' The number returned by AggNuma replaces the one read by LegNuma and is the one
               ' stored in the row.
               lNum = ocldBase.AggNuma(strDittaCorrente, "AV", "", 0, lNum, False, True, strErr, Nothing)

               oCldAvex.InserisciRiga(strDittaCorrente, dtrTmp, lNum, stredIdRiga, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, stredCodcope, strFlfinale, strlbDescodcope, stredCodcopeSupp, lMainProgr, dCentroLav)

               lLastProgr = lNum

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Sub

       ''' <summary>
       ''' Prepares the screen for a parsed line: it builds the description text, refuses lines that
       ''' are fully done or held in a way that blocks a new start, and chooses the screen state.
       ''' SETSTATO1, or SETSTATO3 in manual mode, means a new start; SETSTATO2 means this operator
       ''' has the line running. Refusals send RIPRISTIN, clear the id and request focus on it.
       ''' Finally it appends the feasible quantity and refuses a phase whose previous phase has no
       ''' activity at all.
       ''' </summary>
       Public Overridable Function LeggiAttivit(ByRef strlbDescr As String, ByRef stredIdRiga As String, ByRef bedCodcopeFocus As Boolean, ByRef bedIdRigaFocus As Boolean, ByRef stredCodcope As String, ByRef stredCodcopeSupp As String, ByRef strlbxx_CodcopeSupp As String, ByRef bckSupportoEnabled As Boolean, ByRef bckSupporto As Boolean) As Boolean
           'Funzione utilizzata per verificare lo stato dell'ultima fase di una riga e attivare le rispettive funzionalità in maschera
           'Non permette, ad esempio, il reinserimento di lavorazioni gia' completate

           Dim dAppQtaBuona As Decimal
           Dim dQtafattQ As Decimal
           Dim dQtaTotOrdine As Decimal
           Dim dQtagiaesFaseCorr As Decimal
           Dim ds As DataSet
           Dim dsqta As DataSet
           Dim dsAva As DataSet
           Dim dsAvaPrec As DataSet
           Dim dsAvap As New DataTable


           ds = Nothing
           dsqta = New DataSet
           dsAva = Nothing
           dsAvaPrec = Nothing


           Try

               'Se è idro e il tipo documento è di una lavorazione interna non entro nel controllo,
               'altrimenti (tipo documento produzione) entro nel controllo
               If bIdro AndAlso strTipork <> "H" Then
               Else
                   ' Skipped for Idro non-"H" documents, which leaves the description as passed,
                   ' dQtaAttivit unchanged and dQtaTotOrdine 0.
                   oCldAvex.LeggiAttivitGetMovord(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds, bIdro)
                   If ds.Tables("MOVORD").Rows.Count = 0 Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804780810061169, "Non esistono dati relativi all'identificativo riga di lavorazione:" & vbNewLine & " - Anno '|" & CLN__STD.NTSCStr(nAnno) & "|'" & vbNewLine & " - Serie '|" & strSerie & "|'" & vbNewLine & " - Numero '|" & CLN__STD.NTSCStr(lNumord) & "|'" & vbNewLine & " - Riga '|" & CLN__STD.NTSCStr(lRiga) & "|'" & vbNewLine & " - Fase '|" & CLN__STD.NTSCStr(nFase) & "|'" & vbNewLine & "indicato.")))
                       strlbDescr = ""
                       Return False
                   End If
                   'Visto che la lavorazione è stato accettata setto il centro di lavoro
                   strCodarticolo = CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("mo_codart"))
                   ' The order's centre becomes the reference for CheckCentro and the value stored
                   ' by InserisciRiga.
                   dCentroLav = CLN__STD.NTSCInt(ds.Tables("MOVORD").Rows(0).Item("as_codcent"))

                   strlbDescr = oApp.Tr(Me, 130069770075627686, "Articolo") & ": " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("mo_codart")) & " - " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("ar_descr")) & vbNewLine & oApp.Tr(Me, 130069770819060428, "Centro") & ": " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("as_codcent"))
                   If CLN__STD.NTSCInt(ds.Tables("MOVORD").Rows(0).Item("as_codcent")) <> 0 AndAlso Not Trim(CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("tb_descent"))) = "" Then
                       strlbDescr = strlbDescr & " - " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("tb_descent")) & vbNewLine
                   Else
                       strlbDescr = strlbDescr & vbNewLine
                   End If
                   strlbDescr = strlbDescr & oApp.Tr(Me, 130069771199682992, "Lavorazione") & ": " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("at_codlavo"))
                   If CLN__STD.NTSCInt(ds.Tables("MOVORD").Rows(0).Item("at_codlavo")) <> 0 AndAlso Not Trim(CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("tb_deslavo"))) = "" Then
                       strlbDescr = strlbDescr & " - " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("tb_deslavo")) & vbNewLine
                   Else
                       strlbDescr = strlbDescr & vbNewLine
                   End If
                   strlbDescr = strlbDescr & oApp.Tr(Me, 130069771877178656, "Commessa") & ": " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("mo_commeca"))

                   ' The commessa description is added only for a non-zero, non-blank code.
                   If CLN__STD.NTSCInt(ds.Tables("MOVORD").Rows(0).Item("mo_commeca")) <> 0 AndAlso Not Trim(CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("mo_commeca"))) = "" Then
                       strlbDescr = strlbDescr & " - " & CLN__STD.NTSCStr(ds.Tables("MOVORD").Rows(0).Item("co_descr1")) & vbNewLine
                   Else
                       strlbDescr = strlbDescr & vbNewLine
                   End If

                   dQtaAttivit = QuantitaResidua(dQtaTotOrdine)

                   strlbDescr = strlbDescr & oApp.Tr(Me, 130069771856553788, "Quant. res.") & ": " & Format(dQtaAttivit, oApp.FormatQta)

                   ' A residual of 0 means nothing is left to do, except for Idro series "Z",
                   ' where a 0 residual is accepted.
                   If dQtaAttivit = 0 AndAlso (Not bIdro OrElse strSerie <> "Z") Then
                       'ATTENZIONE: la quantita' da fare e' 0 non si permette il reinserimento
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804801846575479, "L'attività è già stata evasa a saldo. Impossibile continuare.")))
                       ThrowRemoteEvent(New NTSEventArgs("RIPRISTIN:", ""))
                       stredIdRiga = ""
                       bedIdRigaFocus = True
                       Return False
                   End If
               End If

               ' ds now holds this key's AVLAVP rows; the MOVORD result is replaced.
               oCldAvex.LeggiAttivitGetAvlavp(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)

               If ds.Tables("AVLAVP").Rows.Count = 0 Then
                   If bImpostazManuale Then
                       oCldAvex.ApriAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, True, strFlfinale, dsqta)
                       Call dsqta.Clear()
                       ' The second = compares, so bFaseFinale becomes True exactly when
                       ' strFlfinale is "S", and it is set before SETSTATO3 is sent.
                       bFaseFinale = strFlfinale = "S"
                       ThrowRemoteEvent(New NTSEventArgs("SETSTATO3:", ""))
                   Else
                       ThrowRemoteEvent(New NTSEventArgs("SETSTATO1:", ""))
                   End If

                   dQtafattQ = QtaTotfaseprec(nFaseprec, dQtagiaesFaseCorr)
               Else
                   'se e' versata completamente (se non e' transfer) non consente il carico qta
                   dQtafattQ = QtaTotfaseprec(nFaseprec, dQtagiaesFaseCorr)

                   ' AndAlso binds tighter than OrElse, so this is Not ((Idro and series "Z") or
                   ' type not "H"): the test applies to "H" lines outside Idro "Z". Example: an
                   ' order total of 100 with 100 already recorded in this phase is refused.
                   If dQtagiaesFaseCorr >= dQtaTotOrdine AndAlso Not (bIdro AndAlso strSerie = "Z" OrElse strTipork <> "H") Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804795542402219, "Lavorazione completata/versata totalmente. Impossibile continuare.")))
                       strlbDescr = ""
                       ThrowRemoteEvent(New NTSEventArgs("RIPRISTIN:", ""))
                       stredIdRiga = ""
                       bedIdRigaFocus = True
                       Return False
                   End If

                   'Cerca se ci sono operatori avviati in supporto alla lavorazione
                   oCldAvex.LeggiAttivitGetAvlavp2(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, dsAva)


                   If bIdro AndAlso (strSerie = "Z" OrElse strTipork <> "H") Then
                       'saltare eventuali controlli
                   Else
                       ' Any row from this query refuses the start; the check is skipped only for
                       ' Idro lines of series "Z" or of a type other than "H".
                       If dsAva.Tables("AVLAVP").Rows.Count <> 0 Then
                           ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130420494029701002, "L'attività è già stata evasa a saldo. Impossibile continuare.")))
                           ThrowRemoteEvent(New NTSEventArgs("RIPRISTIN:", ""))
                           stredIdRiga = ""
                           bedIdRigaFocus = True
                           Return False
                       End If
                   End If


                   strStatoTmp = ""
                   Dim i As Integer = 0
                   Dim bMultiple As Boolean = False
                   Dim nCodcoperesp As Integer = 0
                   Dim nCodcopeSupp As Integer = 0
                   bFaseFinale = False
                   ' Among running rows the first operator becomes responsible, unless
                   ' stredCodcope also appears, in which case that operator is taken and supplies
                   ' the support code and final flag; lProgr comes from the operator's own row.
                   For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1
                       If CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(i).Item("lce_stato")) = "A" Then
                           If Not CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_progrgrup")) = 0 Then
                               bMultiple = True
                           End If
                           If CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(i).Item("lce_codcope")) = stredCodcope Then
                               lProgr = CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_progr"))
                           End If
                           strStatoTmp = "A"
                           If nCodcoperesp = 0 Then
                               nCodcoperesp = CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_codcope"))
                           End If
                           If CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_codcope")) = CLN__STD.NTSCInt(stredCodcope) Then
                               nCodcoperesp = CLN__STD.NTSCInt(stredCodcope)
                               nCodcopeSupp = CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_codcopesup"))
                               bFaseFinale = IIf(CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(i).Item("lce_flfinale")) = "S", True, False)
                           End If
                       End If
                   Next

                   ' With nobody running, the first suspended row's operator is taken as
                   ' responsible.
                   If nCodcoperesp = 0 Then
                       For i = 0 To ds.Tables("AVLAVP").Rows.Count - 1
                           If CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(i).Item("lce_stato")) = "S" Then
                               If nCodcoperesp = 0 Then
                                   nCodcoperesp = CLN__STD.NTSCInt(ds.Tables("AVLAVP").Rows(i).Item("lce_codcope"))
                               End If
                           End If
                       Next
                   End If

                   'Multiple avviate in contemporanea
                   If bMultiple Then
                       ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128841954862271448, "La lavorazione indicata appartiene ad un set di lavorazioni avviate in contemporanea, ma non è la lavorazione principale. Operazione annullata.")))
                       ThrowRemoteEvent(New NTSEventArgs("RIPRISTIN:", ""))
                       stredIdRiga = ""
                       bedIdRigaFocus = True
                       Return False
                   End If

                   ' The operator already has this line running, so the screen goes to the
                   ' completion state with the support code reloaded, suspended activities
                   ' included.
                   If strStatoTmp = "A" And nCodcoperesp = CLN__STD.NTSCInt(stredCodcope) Then
                       ThrowRemoteEvent(New NTSEventArgs("SETSTATO2:", ""))
                       stredCodcopeSupp = CLN__STD.NTSCStr(nCodcopeSupp)
                       CheckCodcopeSupp(stredCodcopeSupp, strlbxx_CodcopeSupp, stredIdRiga, True)
                   Else
                       If bImpostazManuale Then
                           oCldAvex.ApriAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, True, strFlfinale, dsqta)
                           Call dsqta.Clear()
                           bFaseFinale = strFlfinale = "S"
                           ThrowRemoteEvent(New NTSEventArgs("SETSTATO3:", ""))
                       Else
                           ThrowRemoteEvent(New NTSEventArgs("SETSTATO1:", ""))
                       End If

                       ' For an "H" line someone else holds, support becomes possible, except for
                       ' Idro series "Z"; for Idro with another series it is forced, with that
                       ' operator as main responsible.
                       If nCodcoperesp <> 0 AndAlso strTipork = "H" Then
                           If Not bIdro OrElse strSerie <> "Z" Then
                               bckSupportoEnabled = True
                           End If
                           If bIdro And strSerie <> "Z" Then
                               'Significa che deve diventare in supporto a qualcuno
                               bckSupporto = True
                               stredCodcopeSupp = CLN__STD.NTSCStr(nCodcoperesp)
                               CheckCodcopeSupp(stredCodcopeSupp, strlbxx_CodcopeSupp, stredIdRiga)
                           End If
                       End If
                   End If


               End If

               ' Example: with a previous phase, a feasible quantity of 0 or less stays 0; without
               ' one, the residual dQtaAttivit is used. In final-phase mode dQtaAttivit replaces
               ' the value in any case.
               dAppQtaBuona = dQtafattQ
               If dAppQtaBuona <= 0 Then
                   If nFaseprec > 0 Then
                       dAppQtaBuona = 0
                   Else
                       dAppQtaBuona = dQtaAttivit
                   End If
               End If
               If bCheckQtaFasiFinale Then
                   dAppQtaBuona = dQtaAttivit
               End If


               strlbDescr = strlbDescr & " - " & oApp.Tr(Me, 130069772278426088, "Quant. res. fattibile") & ": " & Format(dAppQtaBuona, oApp.FormatQta)

               If Not bCheckQtaFasiFinale Then
                   If Not nFaseprec = 0 Then
                       If dAppQtaBuona = 0 Then
                           ' A feasible quantity of 0 is accepted only when the previous phase has
                           ' at least one AVLAVP record; NREC 0 means it was never started or
                           ' advanced.
                           oCldAvex.LeggiAttivitGetAvlavpCount(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFaseprec, dsAvaPrec)
                           If CLN__STD.NTSCInt(dsAvaPrec.Tables("AVLAVP").Rows(0).Item("NREC")) = 0 Then
                               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128804795737239734, "ATTENZIONE: è stato inserita una fase senza aver avviato o avanzato un fase precedente" & vbNewLine & "Impossibile continuare.")))
                               ThrowRemoteEvent(New NTSEventArgs("RIPRISTIN:", ""))
                               stredIdRiga = ""
                               bedIdRigaFocus = True
                               Return False
                           End If
                       End If
                   End If
               End If


               'OK
               LeggiAttivit = True

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Returns how much of the previous phase's output is still available to the current phase,
       ''' sets nFaseprec to that phase (0 when none) and dQtagiaesFaseCorr to the sum already
       ''' recorded in the current phase. Example: previous phase Qta 100 and current sum 40 return
       ''' 60; with no previous phase the result is 0 while the sum is still returned. Callers pass
       ''' the nFaseprec field, so the field itself is updated.
       ''' </summary>
       Public Overridable Function QtaTotfaseprec(ByRef nFaseprec As Integer, ByRef dQtagiaesFaseCorr As Decimal) As Decimal

           'Trova la fase precedente in base a quella inserita
           'effettua il controllo che le qta versata e da versare non sia superiore a quella indicata nella fase precedente
           Dim ds As DataSet
           Dim dQtagiaesFasePrec As Decimal
           ds = Nothing

           Try
               QtaTotfaseprec = 0
               dQtagiaesFaseCorr = 0
               nFaseprec = 0

               'Ricerca la fase precedente
               oCldAvex.QtaTotfaseprecGetAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)
               If Not ds.Tables("ATTIVIT").Rows.Count = 0 Then
                   ' Only the first row returned is taken as the previous phase.
                   nFaseprec = CLN__STD.NTSCInt(ds.Tables("ATTIVIT").Rows(0).Item("at_fase"))
               End If
               If nFaseprec > 0 Then
                   'Ricerca la fase precedente
                   oCldAvex.QtaTotfaseprecGetAvlavp(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFaseprec, ds)
                   ' ds is reused; an empty Qta leaves the previous quantity at 0.
                   If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("Qta")) = "" Then
                       QtaTotfaseprec = CLN__STD.NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("Qta"))
                   End If
               End If

               'La quantita' totale effettuata nella fase da evadere
               oCldAvex.QtaTotfaseprecSumGetAvlavp(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)
               If Not CLN__STD.NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("somma")) = "" Then
                   dQtagiaesFaseCorr = CLN__STD.NTSCDec(ds.Tables("AVLAVP").Rows(0).Item("somma"))
               End If

               If nFaseprec > 0 Then
                   'Quello che ci sta ancora della quantita precedente
                   QtaTotfaseprec = QtaTotfaseprec - dQtagiaesFaseCorr
               Else
                   QtaTotfaseprec = 0
               End If

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Asks for confirmation, checks the grid copy of progressive strProgr against the database,
       ''' then lets the data layer reset that row with the order key and dQtaTemp. A reply other
       ''' than YES or a failed check returns False without changes.
       ''' </summary>
       Public Overridable Function Cancella(ByVal strOrtipo As String, ByVal strOranno As String, ByVal strOrserie As String, ByVal strOrnum As String, ByVal strOrriga As String, ByVal strOrfase As String, ByVal strProgr As String) As Boolean
           'Ripristino dell'attivita senza cancellarla bensi riportando allo stato lavorazione cancellando i tempi e le qta.

           Dim o As NTSEventArgs = Nothing

           Try
               o = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128804605252067014, "Ripristinare lo stato della riga corrente ad 'Avviato' azzerando le quantità ed i tempi?"))
               ThrowRemoteEvent(o)
               If Not o.RetValue = "YES" Then
                   Cancella = False
                   Exit Function
               End If

               If Not VerificaConcorrenzaDaProgr(CLN__STD.NTSCInt(strProgr)) Then
                   Cancella = False
                   Exit Function
               End If
               oCldAvex.Cancella(strDittaCorrente, strOrtipo, strOranno, strOrserie, strOrnum, strOrriga, strOrfase, dQtaTemp, strProgr)

               Cancella = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Reads the ATTIVIT data of the current key into ds.
       ''' </summary>
       Public Overridable Function SetStatoGetAttivit(ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.SetStatoGetAttivit(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, nFase, ds)
               SetStatoGetAttivit = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function


       ''' <summary>
       ''' Allows closing the line only when three queries all come back empty: TestVersabileEx on
       ''' the current key, the MOVORD query for the order row, and the AVLAVP query for unfinished
       ''' activities of this barcode and phase. The first non-empty result returns False without a
       ''' message.
       ''' </summary>
       Public Overridable Function TestVersabile(ByVal stredIdRiga As String) As Boolean

           'Nel caso ci sia qualche attivita inserita dopo la riga corrente non permette la chiusura

           Dim ds As DataSet
           ds = Nothing

           Try
               ' With bConCompleta True the key arguments are ignored in favour of the same
               ' fields.
               If Not TestVersabileEx(True, nAnno, strSerie, lNumord, lRiga) Then
                   TestVersabile = False
                   Exit Function
               End If


               oCldAvex.TestVersabile(strDittaCorrente, nAnno, strSerie, lNumord, lRiga, ds)

               If Not ds.Tables("MOVORD").Rows.Count = 0 Then
                   TestVersabile = False
                   Exit Function
               End If

               'Inserito controllo che impedisce il carico a saldo se esiste un attività non completa (AVLAVP stato ' ')
               oCldAvex.TestVersabile2(strDittaCorrente, stredIdRiga, strTipork, nAnno, strSerie, lNumord, nFase, ds)

               If Not ds.Tables("AVLAVP").Rows.Count = 0 Then
                   TestVersabile = False
                   Exit Function
               End If

               TestVersabile = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Fills xx_causosp with the expected time of each running row, skipping series "Z" and rows
       ''' of a multi-start group. It does nothing unless btmTimer is set, the grid has rows and
       ''' versati rows are not displayed; those early exits return False. bBloccaTimer is True
       ''' while it runs.
       ''' </summary>
       Public Overridable Function RiempiColonneUnbound(ByVal btlbVisVersato As Boolean, ByVal btmTimer As Boolean) As Boolean
           'Si occupa di riempire tutte le colonne unbound (a parte il tempo)
           Dim ds As DataSet
           Dim dsTmp As DataSet
           ds = Nothing
           dsTmp = Nothing

           Try
               Try
                   Dim indice As Integer

                   If Not btmTimer Then
                       ' GoTo fcesci leaves the inner Try for the label just before Finally, so
                       ' bBloccaTimer is reset on every path.
                       GoTo fcesci
                   End If

                   bBloccaTimer = True
                   'Se non ci sono dati nella griglia esce
                   If dsShared.Tables("AVLAVP").Rows.Count = 0 Then
                       GoTo fcesci
                   End If

                   'Se ha già in griglia quelli versati esce
                   If btlbVisVersato Then
                       GoTo fcesci
                   End If


                   For indice = 0 To dsShared.Tables("AVLAVP").Rows.Count - 1
                       'Esegue solo le righe modificabili...
                       If Not CLN__STD.NTSCStr(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_stato")) = "A" Then
                       Else
                           If CLN__STD.NTSCStr(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_orserie")) = "Z" Then GoTo CycloIntern

                           If Not CLN__STD.NTSCInt((dsShared.Tables("AVLAVP").Rows(indice).Item("lce_progrgrup"))) = 0 Then
                               GoTo CycloIntern
                           End If


                           dsShared.Tables("AVLAVP").Rows(indice)("xx_causosp") = oCldAvex.CalcolaTempoPrevisto(CLN__STD.NTSCInt(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_progr")), CLN__STD.NTSCStr(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_ortipo")), CLN__STD.NTSCInt(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_oranno")), CLN__STD.NTSCStr(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_orserie")), CLN__STD.NTSCInt(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_ornum")), CLN__STD.NTSCInt(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_orriga")), CLN__STD.NTSCInt(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_orfase")), CLN__STD.NTSCStr(dsShared.Tables("AVLAVP").Rows(indice).Item("lce_flattrezz")), True, btmTimer, nTolleranza, strDittaCorrente, Nothing)
                       End If

' Skipped rows jump here to reach Next.
CycloIntern:
                   Next

                   RiempiColonneUnbound = True
                   Exit Function

               Catch ex As Exception
                   If CLN__STD.GestErrorCallThrow Then
                       Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
                   Else
                       ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
                   End If
               End Try
fcesci:
           Finally
               bBloccaTimer = False
           End Try
       End Function


       ''' <summary>
       ''' Passes operator and id to the data layer without the company; returns True unless an
       ''' error is reported.
       ''' </summary>
       Public Overridable Function CentroGetAvlavp(ByVal stredCodcope As String, ByVal stredIdRiga As String, ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.CentroGetAvlavp(stredCodcope, stredIdRiga, ds)
               CentroGetAvlavp = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       Public Overridable Function IdRigaGetAvlavp(ByVal stredCodcope As String, ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.IdRigaGetAvlavp(stredCodcope, ds)
               IdRigaGetAvlavp = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Uses lProgr as the key of the query.
       ''' </summary>
       Public Overridable Function AzioneGetAvlavp(ByRef ds As DataSet) As Boolean
           Try
               oCldAvex.AzioneGetAvlavp(strDittaCorrente, lProgr, ds)
               AzioneGetAvlavp = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function


       ''' <summary>
       ''' The data layer's CaricaQuery receives bVersato, strQyerySelect and the range bounds
       ''' together with the current company.
       ''' </summary>
       Public Overridable Function CaricaQuery(ByVal stredOpeda As String, ByVal stredOpea As String, ByVal stredDtchiusda As String, ByVal stredDtchiusa As String, ByVal stredDtordda As String, ByVal stredDtorda As String, ByVal stredNumordda As String, ByVal stredNumorda As String, ByVal stredRigada As String, ByVal stredRigaa As String, ByVal stredFaseda As String, ByVal stredFasea As String, ByVal stredSerie As String, ByVal stredDurata As String) As Boolean
           Try
               oCldAvex.CaricaQuery(strDittaCorrente, bVersato, strQyerySelect, stredOpeda, stredOpea, stredDtchiusda, stredDtchiusa, stredDtordda, stredDtorda, stredNumordda, stredNumorda, stredRigada, stredRigaa, stredFaseda, stredFasea, stredSerie, stredDurata)
               CaricaQuery = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Wrapper that adds the fixed True flag, nTolleranza and the current company to the
       ''' data-layer calculation; RiempiColonneUnbound passes the same values inline.
       ''' </summary>
       Public Overridable Function CalcolaTempoPrevisto(ByVal nProgr As Integer, ByVal strOrtipo As String, ByVal nOranno As Integer, ByVal strOrserie As String, ByVal nOrnum As Integer, ByVal nOrriga As Integer, ByVal nOrfase As Integer, ByVal strFlattrezz As String, ByVal btmTimer As Boolean) As Decimal
           Try
               Return oCldAvex.CalcolaTempoPrevisto(nProgr, strOrtipo, nOranno, strOrserie, nOrnum, nOrriga, nOrfase, strFlattrezz, True, btmTimer, nTolleranza, strDittaCorrente, Nothing)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Delegates the load to RecordVersa with this program's name, the centre list, the
       ''' temporary-table ids, the document series and the existence option; the role argument is
       ''' False for operator role 2 and True otherwise.
       ''' </summary>
       Public Overridable Function Versa(ByVal strDitta As String, ByRef bedIdRiga As Boolean) As Boolean

           Try
               If Not RecordVersa("BSDBAVEX", strElencoCentri, lIITTTabcent, lIITTStq, lIITTnnmatr, bedIdRiga, strSerieDoc, False, nCheckEsistenzaU, "", IIf(nRuoloOperatore = 2, False, True), lProgr, strDitta) Then
                   Versa = False
                   Exit Function
               End If

               Versa = True
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Finds the grid row with progressive lProgr, for example by the filter "lce_progr = 57",
       ''' and checks it with VerificaConcorrenza. A progressive not in the grid returns True, as
       ''' there is no loaded copy to compare.
       ''' </summary>
       Public Overridable Function VerificaConcorrenzaDaProgr(ByVal lProgr As Integer) As Boolean
           Dim chRows() As System.Data.DataRow
           Try
               chRows = dsShared.Tables("AVLAVP").Select("lce_progr = " & lProgr)
               If chRows.Length > 0 Then
                   VerificaConcorrenzaDaProgr = VerificaConcorrenza(chRows(0))
               Else
                   VerificaConcorrenzaDaProgr = True
               End If

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Concurrency test for one grid row: the row is re-read by company and progressive and each
       ''' column of the database copy is compared, as text, with the row's Original version. Column
       ''' ts is ignored, lce_start and lce_stop may differ by less than 2 seconds, and any other
       ''' difference, or a missing database row, raises a message and returns False.
       ''' </summary>
       Public Overridable Function VerificaConcorrenza(ByVal dtrRow As System.Data.DataRow) As Boolean
           'Effettua la verifica di concorrenza

           Dim dtTmp As DataTable = Nothing
           Try
               If Not oCldAvex.SelezionaRiga(CLN__STD.NTSCStr(dtrRow("codditt")), CLN__STD.NTSCInt(dtrRow("lce_progr")), dtTmp) Then
                   VerificaConcorrenza = False
                   Exit Function
               End If

               If dtTmp.Rows.Count = 0 Then
                   'Non esiste nessun record per la chiave primaria della tabella AVLAVP
                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130089538809430000, "Impossibile modificare la riga in quanto risulta cancellata." & vbNewLine & "Si consiglia di premere 'Aggiorna Griglia'")))
                   VerificaConcorrenza = False
                   Exit Function
               End If

               Dim strTmp As String
               For i As Integer = 0 To dtTmp.Columns.Count - 1
                   ' The Original version holds the values at the last AcceptChanges, so the
                   ' user's own pending edits do not count as conflicts; each column in the
                   ' database result must also exist in the grid table.
                   If CLN__STD.NTSCStr(dtTmp.Rows(0).Item(i)) <> CLN__STD.NTSCStr(dtrRow(dtTmp.Columns(i).ColumnName, DataRowVersion.Original)) Then
                       strTmp = dtTmp.Columns(i).ColumnName
                       Select Case strTmp
                           Case "ts"
                               Continue For

                           Case "lce_start", "lce_stop"
                               ' Example: a stored start 1 second away from the grid value passes;
                               ' 2 seconds refuses.
                               If Math.Abs(Microsoft.VisualBasic.DateDiff(Microsoft.VisualBasic.DateInterval.Second, CLN__STD.NTSCDate(dtTmp.Rows(0).Item(i)), CLN__STD.NTSCDate(dtrRow(dtTmp.Columns(i).ColumnName, DataRowVersion.Original)))) < 2 Then 'BUG 3635
                                   Continue For
                               Else
                                   'Impossibile modificare la riga 
                                   ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130089541160992500, "Impossibile modificare la riga, in quanto risulta modificata da un altro utente." & vbNewLine & "Si consiglia di premere 'Aggiorna Griglia'")))
                                   VerificaConcorrenza = False
                                   Exit Function
                               End If

                           Case Else
                               'Impossibile modificare la riga 
                               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130089541160992500, "Impossibile modificare la riga, in quanto risulta modificata da un altro utente." & vbNewLine & "Si consiglia di premere 'Aggiorna Griglia'")))
                               VerificaConcorrenza = False
                               Exit Function
                       End Select

                   End If
               Next i

               VerificaConcorrenza = True


           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Reads the delivery date of the order row through RiempiColonneUnbound2; with no MOVORD
       ''' row or a reported error the result is Date.MinValue. The parameters hide the key fields
       ''' of the same name, so the current key is not used.
       ''' </summary>
       Public Overridable Function RitornaDataConsegna(ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer) As Date

           Dim dtTmp As DataSet
           dtTmp = Nothing
           Try
               oCldAvex.RiempiColonneUnbound2(strDittaCorrente, strTipo, nAnno, strSerie, lNumord, lRiga, dtTmp)
               If dtTmp.Tables("MOVORD").Rows.Count > 0 Then
                   Return CLN__STD.NTSCDate(dtTmp.Tables("MOVORD").Rows(0).Item("mo_datcons"))
               End If

           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

           RitornaDataConsegna = Date.MinValue
       End Function
       ''' <summary>
       ''' True when the multi-row query finds AVLAVP rows for lProgr; False when it finds none or
       ''' reports failure. No connection is supplied, so conn goes in as Nothing.
       ''' </summary>
       Public Overridable Function VerificaRigaMultiplaGetAvlavp(ByVal lProgr As Integer) As Boolean
           Dim ds As DataSet
           Dim conn As DbConnection

           Try
               ds = Nothing
               conn = Nothing
               If Not oCldAvex.CompletaRigaMultiplaGetAvlavp(strDittaCorrente, lProgr, conn, ds) Then
                   Return False
               End If

               Return ds.Tables("AVLAVP").Rows.Count > 0
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try
       End Function

       ''' <summary>
       ''' Returns the data layer's AVLAVP dataset for the id and operator; if an error is reported
       ''' instead of thrown, whatever ds holds, possibly Nothing, is returned.
       ''' </summary>
       Public Overridable Function RitornaAvlavpDaIDRiga(ByVal stredIdRiga As String, ByVal stredCodcope As String) As DataSet
           Dim ds As DataSet = Nothing

           Try
               oCldAvex.GetAvlavp(strDittaCorrente, stredIdRiga, stredCodcope, ds)
           Catch ex As Exception
               If CLN__STD.GestErrorCallThrow Then
                   Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError, , ))
               Else
                   ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError, , )))
               End If
           End Try

           Return ds
       End Function
   End Class
