Imports BasicFrmWork
Imports System.Reflection


''' <summary>
''' Classe Evento per la gestione della tabella BOTR.
''' </summary>
''' <remarks>
''' </remarks>
''' 
Public Class CLEVEBOTR
   Inherits CLE__BASE

#Region " Membri della classe "
    Public oCldBotr As CLDVEBOTR
    ''' <summary>
    ''' This is shared by all eight VAT code lookups, and each lookup overwrites it.
    ''' </summary>
    Public strOut As String = ""
   Public dttTmp As New DataTable
   ''' <summary>
   ''' This is filled by File_Apri with the company record of the company being opened.
   ''' </summary>
   Public dttAnaz As New DataTable
   Public bOpzioniPerDitta As Boolean = False
   Public bMultiditta As Boolean = False
   ''' <summary>
   ''' Set by the UI and saved by File_Aggiorna as "-1" or "0".
   ''' </summary>
   Public bCalcolaBolli As Boolean = False
   Public strTipoCalcoloBolli As String = ""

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
   Private Moduli_P As Integer = 36
   Private ModuliExt_P As Integer = 4224
   Private ModuliSup_P As Integer = 0
   Private ModuliSupExt_P As Integer = 0
   Private ModuliPtn_P As Integer = 0
   Private ModuliPtnExt_P As Integer = 0

#End Region


#Region " Metodi "

   ''' <summary>
   ''' Inizializzazione della classe evento (chiamato da ogni app)
   ''' </summary>
   ''' <param name="App">E' la global Application della Windows del cliente</param>
   ''' <param name="oscriptEngine">E' lo scriptEngine che viene utilizzato per gestire tre eventi:
   ''' 1) per chiamare scripts customizzati, 2) Per loggare la classe e fare le chiamate remote, 3) Per gestire le interrogazioni</param>
   ''' <param name="oCleLbmenu">Serve per fare le chiamate Menu_Attiva, Menu_disattiva ... etc.. </param>
   ''' <param name="strTabella">Nome della tabella collegata alla classe</param>
   ''' <param name="bRemoting">True se utilizzato per il Remoting, False se in locale</param>
   ''' <param name="strRemoteServer">Nome della macchina server, utilizzata nella funzione "GetObject"</param>
   ''' <param name="strRemotePort">Porta utilizzata nella connessione del Remoting</param>
   ''' <returns>True se non si sono verificati errori. Se qualsiasi errore è false e blocca l'avvio della applicazione</returns>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                     ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, _
                                     ByVal strRemotePort As String) As Boolean


      ' ----------------------------------------------------------------------------
      ' Permette di personalizzare il nome della DAL: <CLIENTE>.DLL con il nome del cliente, mantenendo i file oggetto dell'evento
      ' specifici per cliente <ClassicNomeDal><CLIENTE>.<ESTENSIONE>
      ' ----------------------------------------------------------------------------

      If Me.strNomeDal = "BD__BASE" Then
         ' Only the default DAL name is replaced. A customer-specific name set earlier is kept.
         Me.strNomeDal = "BDVEBOTR"
      End If

      ' ----------------------------------------------------------------------------
      ' Eredito il metodo della classe base 
      ' ----------------------------------------------------------------------------

      Call MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

      'Istanzio l'oggetto dell'accesso ai dati
      oCldBotr = CType(Me.ocldBase, CLDVEBOTR)

      'Inizializzo l'oggetto dell'accesso ai dati
      oCldBotr.Init(Me.oApp)

      ' This always returns True once the data-access object is initialised. Any error inside
      ' MyBase.Init ends the method as an exception instead.
      Return True

   End Function

   ''' <summary>
   ''' Apre il File associato alla classe evento.
   ''' </summary>
   ''' <example>
   ''' </example>
   Public Overridable Function File_Apri(ByRef strDitta As String, ByRef ds As DataSet) As Boolean

      Dim bReturn As Boolean = False
      Dim bOk As Boolean = False

      ' dttAnaz is filled with the company record for strDitta. The return value is not checked.
      Try

         'Questo parametro fà si che il Db di lavoro sia quello relativo al parametro passato
         Me.strDittaCorrente = strDitta
         Call oCldBotr.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz, "", , )

         ' ----------------------------------------------------------------------------
         ' Recupero i dati lato DAL
         ' ----------------------------------------------------------------------------

         'Questo parametro fà si che il Db di lavoro sia quello relativo al parametro passato
         bOk = oCldBotr.GetData(strDitta, ds)

         ' If GetData fails, dsShared keeps the previous DataSet and no handlers are attached to
         ' the new one.
         If Not bOk Then
            bReturn = False
            Exit Try
         End If

         'Chiamo la classe base
         Me.oCldBotr.SetTableDefaultValueFromDB(Me.strNomeTabella, ds)
         ' This runs after SetTableDefaultValueFromDB, so the tb_codbotr default of 1 replaces
         ' whatever default the database gave.
         Me.SetDefaultValue(ds)

         'Aggiorno il dataset della classe
         Me.dsShared = ds

         'Imposto manualmente gli eventi oprerati su ogni singola colonna della tabella
         With Me.dsShared.Tables(Me.strNomeTabella)
            ' Handlers are added to the table of the DataSet passed in. Opening the same DataSet
            ' again would add them a second time, and every edit would then be handled twice.
            AddHandler .ColumnChanging, AddressOf BeforeColUpdate
            AddHandler .ColumnChanged, AddressOf AfterColUpdate
         End With

         'Non ho cambiamenti
         Me.bHasChanges = False

         ' Defaults and handler setup do not count as user edits, so the form starts with nothing
         ' to save.
         bReturn = True

      Catch ex As Exception

         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            ' In throw mode the error is raised again as NTSException. Otherwise it goes to the UI
            ' as an event and the method returns False.
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If

      End Try

      Return bReturn

   End Function

   ''' <summary>
   ''' Salva il File associato alla classe evento e le opzioni di calcolo dei bolli.
   ''' </summary>
   ''' <example>
   ''' </example>
   Public Overridable Function File_Aggiorna(ByVal bDelete As Boolean) As Boolean

      Dim bOk As Boolean = False

      ' If an error is reported by event instead of thrown, the function ends without a Return and
      ' so yields False.
      Try

         ' The rounding check is skipped when deleting, so rows with a zero rounding value can
         ' still be removed.
         If Not bDelete Then

            'Faccio i controlli della scheda, prima del salvataggio
            If Not Me.TestPreSalva Then Return False

         End If

         'Cancello o creo
         bOk = Me.oCldBotr.ScriviTabellaSemplice(Me.strDittaCorrente, Me.strNomeTabella, Me.dsShared.Tables(Me.strNomeTabella))

         'Se non ho riscontrato errori azzero il flag di cambiamento
         If bOk Then
            Me.bHasChanges = False
         End If

         'Salvo le opzioni
         Me.ocldBase.SaveSettingBus("OPZIONI", ".", ".", "DeterminaBolliSuOperazEsenti", IIf(bCalcolaBolli, "-1", "0").ToString, " ", "N", IIf(bOpzioniPerDitta, "S", "N").ToString, "N")
         ' Both options, this one and the one on the line above, are saved even when
         ' ScriviTabellaSemplice fails, and on delete too. The per-company flag picks 'S' or 'N'
         ' for the company level. The exempt-operations flag is stored as "-1" or "0".
         Me.ocldBase.SaveSettingBus("OPZIONI", ".", ".", "TipoCalcoloBolli", strTipoCalcoloBolli, " ", "N", IIf(bOpzioniPerDitta, "S", "N").ToString, "N")

         Return bOk

      Catch ex As Exception

         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If

      End Try

   End Function

   Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

      Dim bReturn As Boolean = False

      Try
         ' nRow indexes the rows matched by strFilter, not the whole table. A bad filter or an
         ' index out of range is swallowed, and the method returns False.
         Me.dsShared.Tables(Me.strNomeTabella).Select(strFilter)(nRow).RejectChanges()
         ' This clears bHasChanges for the whole table, even though only one row is restored.
         Me.bHasChanges = False
         bReturn = True
      Catch ex As Exception
      End Try

      Return bReturn

   End Function

   ''' <summary>
   ''' Metodo per inserire un nuovo record dentro la griglia
   ''' </summary>
   ''' <example>
   ''' cle.RecordNuovo
   ''' </example>
   ''' <revisionHistory>
   ''' <revision date="mgr">
   ''' Creazione
   ''' </revision>
   ''' </revisionHistory>
   ''' 
   Public Overridable Sub RecordNuovo()

      Try
         ' Adding a row does not raise ColumnChanging, so the VAT code checks run only on later
         ' edits. The new row takes tb_codbotr = 1 from SetDefaultValue.
         Me.dsShared.Tables(Me.strNomeTabella).Rows.Add(Me.dsShared.Tables(Me.strNomeTabella).NewRow)
         'C'è ancora da salvare 
         Me.bHasChanges = True
      Catch ex As Exception
         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try

   End Sub

   ''' <summary>
   ''' Imposta alcuni valori di Default della tabella
   ''' </summary>
   ''' <param name="ds">Il dataset contenete la tabella</param>
   ''' <example>
   ''' </example>
   Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
      Try

         'Imposto il nuovo valore
         Try
            ' If the column is missing, this Try hides the error and the default is left unset.
            ds.Tables(strNomeTabella).Columns("tb_codbotr").DefaultValue = 1
         Catch ex As Exception
         End Try

      Catch ex As Exception
         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Smista la modifica di una colonna al metodo BeforeColUpdate_nomecolonna, se presente
   ''' </summary>
   Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

      Dim fun As System.Reflection.MethodInfo
      Dim strNomeFunz As String

      Try

         'Se il valore non cambia lo segnalo e non faccio nulla
         If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
            ' An unchanged value is recorded here as its upper-case column name plus ';', for
            ' example "TB_ARROT;". AfterColUpdate finds and removes that marker and then skips the
            ' change. The two handlers must keep the same format.
            strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
            Exit Sub
         End If

         ' The per-column handler is found by name, so it must be Public and spelled with the
         ' lower-case column name. For example, column TB_CODESB_1 looks for
         ' BeforeColUpdate_tb_codesb_1. A handler can reject a value by resetting e.ProposedValue.
         strNomeFunz = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
         fun = Me.GetType.GetMethod(strNomeFunz)
         If Not fun Is Nothing Then
            fun.Invoke(Me, New Object() {sender, e})
         End If

      Catch ex As Exception
         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try

   End Sub

   ''' <summary>
   ''' Smista la colonna modificata al metodo AfterColUpdate_nomecolonna, se presente
   ''' </summary>
   Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

      Dim fun As System.Reflection.MethodInfo
      Dim strNomeFunz As String

      Try

         'Se il valore non è cambiato non faccio nulla
         If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
            ' Only the first marker for this column is removed. Each unchanged edit adds one
            ' marker and uses up exactly one.
            strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Exit Sub
         End If

         'C'è ancora da salvare 
         Me.bHasChanges = True

         ' This tells the UI which cell changed, as table name + "§" + column name, for example
         ' "TABBOTR§tb_arrot".
         Me.ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

         e.Row.EndEdit()
         e.Row.EndEdit()

         ' Same name rule as in BeforeColUpdate: AfterColUpdate_ plus the lower-case column name.
         ' It is called only after the change has been committed to the row.
         strNomeFunz = "AfterColUpdate_" & e.Column.ColumnName.ToLower
         fun = Me.GetType.GetMethod(strNomeFunz)
         If Not fun Is Nothing Then
            fun.Invoke(Me, New Object() {sender, e})
         End If

      Catch ex As Exception
         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try

   End Sub

   ''' <summary>
   ''' Metodo base di test pre-Salvataggio del DataSet
   ''' </summary>
   ''' <example>
   ''' Se restituisce False l'operazione si blocca.
   ''' <code>
   ''' If Not Me.TestPreSalva() Then Return False
   ''' </code>
   ''' </example>
   Public Overrides Function TestPreSalva() As Boolean

      Dim i As Integer
      Dim drw As DataRow()

      'Ciclo sui records interessati cercandone di validi
      Try
         ' This looks up the table by the literal name TABBOTR, not by strNomeTabella. Only added
         ' or modified rows are checked, so unchanged rows with zero rounding pass.
         drw = dsShared.Tables("TABBOTR").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
         i = 0
         For i = 0 To drw.Length - 1
            If CLN__STD.NTSCDec(drw(i)("tb_arrot")) = 0 Then

               ' The check stops at the first row with a zero rounding value, and the whole save
               ' is refused.
               Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129373161893037500, "Nel campo 'Arrotondamento' il valore deve essere diverso da 0.")))
               Return False

            End If

      Next i

      Return True

      Catch ex As Exception
         'Log dell'errore
         If CLN__STD.GestErrorCallThrow() = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Ritorna se la ditta corrente è gestita come Multi azienda oppure no
   ''' </summary>
   ''' <remarks></remarks>
   ''' <example>
   ''' Dim bPippo as boolean
   ''' bPippo =  obj.SetIsMultiditta
   ''' </example>
   Public Overridable Function SetIsMultiditta() As Boolean
      Try
         ' The result is also cached in bMultiditta for later reads.
         Me.bMultiditta = Me.oCldBotr.IsDbMultiDitta(Me.strDittaCorrente)
         Return Me.bMultiditta
      Catch ex As Exception
         If CLN__STD.GestErrorCallThrow = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Me.ThrowRemoteEvent(New SytaVan.NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Function

   ''' <summary>
   ''' Ritona se le opzioni vengono definite ditta per ditta, oppure non lo sono
   ''' </summary>
   ''' <remarks></remarks>
   ''' <example>
   ''' obj.OpzioniPerDitta
   ''' </example>
   Public Overridable Sub OpzioniPerDitta()
      Try
         ' The value is cached in bOpzioniPerDitta. File_Aggiorna uses it to save the options per
         ' company or for all.
         Me.bOpzioniPerDitta = Me.oCldBotr.OpzioniPerDitta
      Catch ex As Exception
         If CLN__STD.GestErrorCallThrow = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Me.ThrowRemoteEvent(New SytaVan.NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Ritorna l'esistenza delle opzioni quando si cambia l'uso delle opzioni o meno nell'Ui
   ''' </summary>
   ''' <remarks></remarks>
   ''' <example>
   ''' Dim bPippo as integer
   ''' bPippo =  obj.CheckEsistenzaOpzioni
   ''' </example>
   Public Overridable Function CheckEsistenzaOpzioni() As Integer
      Try
         Return CheckEsistenzaOpzioni("")
      Catch ex As Exception
         If CLN__STD.GestErrorCallThrow = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Me.ThrowRemoteEvent(New SytaVan.NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Function

   ''' <summary>
   ''' Ritorna l'esistenza della proprieta
   ''' </summary>
   ''' <param name="strNomprop">nome della proprieta</param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   ''' <example></example>
   Public Overridable Function CheckEsistenzaOpzioni(ByVal strNomprop As String) As Integer
      Try

         Dim objReturn As Object = Nothing
         Dim objParams As New ArrayList(New Object() {strNomprop})

         ' A custom script, if present, replaces the standard lookup, and its result is converted
         ' with NTSCInt.
         If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, objParams, objReturn) Then
            'Lo script prevale il corpo standard del framework, ATTENZIONE.
            'Lo script però ha la possibilità di invocare il codice base, qualora questo fosse richiesto tramite InvokeBase
            Return CLN__STD.NTSCInt(objReturn)
         End If

         ' A blank name is passed through unchanged to the data layer.
         Return Me.oCldBotr.CheckEsistenzaOpzioni(strNomprop)
      Catch ex As Exception
         If CLN__STD.GestErrorCallThrow = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Me.ThrowRemoteEvent(New SytaVan.NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Function

   ''' <summary>
   ''' Ritorna il dttOut con True (Risultato trovato) se la pro è stata modificata almeno un volta
   ''' e False se non è stata mai modificata
   ''' </summary>
   ''' <param name="strLiv1"></param>
   ''' <param name="strLiv2"></param>
   ''' <param name="strLiv3"></param>
   ''' <param name="strNomprop"></param>
   ''' <param name="dttOut"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   ''' <example></example>
   Public Overridable Function RitornaValProp(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strNomprop As String, ByRef dttOut As DataTable) As Boolean
      Try
         Return oCldBotr.RitornaValProp(strLiv1, strLiv2, strLiv3, strNomprop, dttOut)
      Catch ex As Exception
         If CLN__STD.GestErrorCallThrow = True Then
            Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
         Else
            Me.ThrowRemoteEvent(New SytaVan.NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
         End If
      End Try
   End Function

#End Region

#Region "NTS BeforeColUpdate_tb_codesb_1"
    Public Overridable Sub BeforeColUpdate_tb_codesb_1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                ' A code of zero clears the slot's description and is accepted without a lookup.
                ' Writing to xx_codesb_1 passes through BeforeColUpdate and AfterColUpdate again,
                ' but no handler matches that column name.
                e.Row.Item("xx_codesb_1") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                ' The rejected code is replaced by the current value, but the column change still
                ' completes. AfterColUpdate then runs with the old value and still sets
                ' bHasChanges and sends GRIAGG.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128078851945118783, "Codice Iva esente (1): inserire un codice valido")))
                Exit Sub
            End If

            ' The description changes only after a valid code. A rejected code leaves the previous
            ' description in place.
            e.Row.Item("xx_codesb_1") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_2"
    ''' <summary>
    ''' Same rule as slot 1: zero clears the description, an unknown code is put back to its current
    ''' value.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_2") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128078851945118784, "Codice Iva esente (2): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_2") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_3"
    ''' <summary>
    ''' Same rule as slot 1, for the third exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_3") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128078851945118785, "Codice Iva esente (3): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_3") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_4"
    ''' <summary>
    ''' Same rule as slot 1, for the fourth exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_4") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128078851945118786, "Codice Iva esente (4): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_4") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_5"
    ''' <summary>
    ''' Same rule as slot 1, for the fifth exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_5(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_5") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130233703327101131, "Codice Iva esente (5): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_5") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_6"
    ''' <summary>
    ''' Same rule as slot 1, for the sixth exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_6(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_6") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130233703212942670, "Codice Iva esente (6): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_6") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_7"
    ''' <summary>
    ''' Same rule as slot 1, for the seventh exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_7(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_7") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130233703091021556, "Codice Iva esente (7): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_7") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

#Region "NTS BeforeColUpdate_tb_codesb_8"
    ''' <summary>
    ''' Same rule as slot 1, for the eighth and last exempt code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codesb_8(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If CLN__STD.NTSCLng(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codesb_8") = ""
                Exit Sub
            End If

            'Controllo se il codice è valido ed esistente
            If Not Me.oCldBotr.ValCodiceDb(e.ProposedValue.ToString, "" & Me.strDittaCorrente & "", "tabciva", "N", Me.strOut) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName())
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130233702974389398, "Codice Iva esente (8): inserire un codice valido")))
                Exit Sub
            End If

            e.Row.Item("xx_codesb_8") = Me.strOut

        Catch ex As Exception
            'Log dell'errore
            If CLN__STD.GestErrorCallThrow() = True Then
                Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                Call Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region

End Class
