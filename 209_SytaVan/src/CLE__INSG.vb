' Holds the business logic for the per-company settings table TABINSG, which is loaded into a
' DataSet and edited in place through DataTable column events. Apri reads the row through the
' data-access object, fills an unbound column and the defaults, keeps the DataSet in dsShared,
' hooks BeforeColUpdate and AfterColUpdate, and records the module flags in strModuliApri. Salva
' runs TestPreSalva and then writes dsShared back. In between, checkModuli rebuilds the flags as a
' string of S/N characters and compares it with strModuliApri. Each flag that moved from N to S or
' from S to N is confirmed with a yes/no event, and its module number is then passed to the data
' layer. Every method sends errors through the same GestErrorCallThrow branch: the error is either
' rethrown as NTSException or raised as a remote event, and in the second case the method returns
' its type's default value.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Relies on members of CLE__BASN that are not declared here, such as strDittaCorrente,
''' strPrevCelValue, ocldBase, oApp and ThrowRemoteEvent, so their state is shared with the base
''' class.
''' </summary>
Public Class CLE__INSG
    Inherits CLE__BASN
    ''' <summary>
    ''' Same object as the base ocldBase, typed as CLD__INSG so the TABINSG-specific data calls can
    ''' be made; Init assigns it.
    ''' </summary>
    Public oCldInsg As CLD__INSG
    ''' <summary>
    ''' The DataSet handed to Apri. Every later method reads and writes TABINSG through this
    ''' reference, so none of them can be called before Apri has succeeded.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Dirty flag behind RecordIsChanged. AfterColUpdate and Nuovo set it; Apri, a successful Salva
    ''' and Ripristina clear it.
    ''' </summary>
    Public bHasChanges As Boolean = False


    ''' <summary>
    ''' Module flags as they stood at load, last save or last restore, in the 180-character layout
    ''' built by memoModuli. checkModuli compares the current flags against this value to tell which
    ''' modules were switched on or off.
    ''' </summary>
    Private strModuliApri As String
    ''' <summary>
    ''' Set from outside the class. When False, Nuovo puts "E" into tb_opz_1 and CheckInternazionale
    ''' accepts only " ", "E" or "L"; when True, any option value passes.
    ''' </summary>
    Public bInternazionale As Boolean
    ''' <summary>
    ''' The six backing fields are only given these initial values in the code shown, so the
    ''' read-only properties below always return them unchanged.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

#Region "Proprietà Del Business"
    ''' <summary>
    ''' Exposes the initial Moduli_P value; nothing in this class assigns it later.
    ''' </summary>
    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region '////////////////////////////////////////////


    ''' <summary>
    ''' Sets up the base object and then the typed data-access object. Init always returns True and
    ''' ignores MyBase.Init's result.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Substitutes the TABINSG data-access name for the generic one before the base call, so
        ' the base Init receives the updated strNomeDal. Any other name that is already set is
        ' left untouched.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BD__INSG"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Under Option Strict Off this is an implicit cast, and it fails at run time if ocldBase
        ' is not a CLD__INSG.
        oCldInsg = ocldBase
        ' Uses oApp, which is expected to be available once MyBase.Init has run.
        oCldInsg.Init(oApp)
        Return True
    End Function


#Region "Gestione Dati Del Business"
    ''' -----------------------------------------------------------------------------------
    ''' <summary>
    '''  LEGGI 1 RECORD DI TABINSG
    ''' </summary>
    ''' <param name="strDitta">CODICE DITTA da leggere</param>
    ''' <param name="ds">DATASET OUT PARAMETER</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        ' Stays False when the read fails. When an exception is reported as an event rather than
        ' rethrown, the function also ends returning False, the Boolean default.
        Dim bRet As Boolean = False
        Try
            ' The company code has to be stored first, because SetDefaultValue later uses
            ' strDittaCorrente as the default for codditt, and Salva passes the same value back to
            ' SalvaInsg.
            strDittaCorrente = strDitta
            bRet = oCldInsg.LeggiTabellaSemplice(strDittaCorrente, "TABINSG", ds)
            If Not bRet Then Return False
            ' Adds and fills xx_codditcsc and fixes a zero tb_maxlencodart, then accepts those
            ' changes, all before the column handlers are attached, so these fills do not count as
            ' user edits.
            Me.RiempicolonneUnbound(ds)
            ' Database-driven defaults come first; SetDefaultValue then overrides codditt and
            ' tb_codditcsc with business-specific defaults.
            Me.oCldInsg.SetTableDefaultValueFromDB("TABINSG", ds)

            Me.SetDefaultValue(ds)

            'ritorno per il Le Framework
            dsShared = ds
            'Gestione Binding del DataSet
            AddHandler dsShared.Tables("TABINSG").ColumnChanging, AddressOf BeforeColUpdate
            ' The handlers are attached only now, after the unbound fill and defaults, so the
            ' earlier writes do not raise change events or set bHasChanges.
            AddHandler dsShared.Tables("TABINSG").ColumnChanged, AddressOf AfterColUpdate

            ' Cleared after the handlers are attached, so the freshly loaded row starts clean.
            bHasChanges = False

            'salvo la stringa dei moduli iniziali
            memoModuli(strModuliApri)

            Return True
        Catch ex As Exception
            ' Common error path: GestErrorCallThrow decides whether the formatted error is thrown
            ' as NTSException or raised as a remote event. In the event case the caller gets the
            ' default return value instead of an exception.
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' -----------------------------------------------------------------------------------
    ''' <summary>
    '''  SALVA
    ''' </summary>
    ''' <param name="bDelete">se vero non esegue i controlli pre-salvataggio
    ''' MA QUI DEVE SEMPRE ESSERE FALSO IN QUANTO NON SI CANCELLA INSG ma 1 record x ditta</param>
    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        ' bDelete True skips TestPreSalva and, with it, the module comparison in checkModuli, so
        ' no enable or disable prompts are shown.
        Dim bRet As Boolean = False
        Try
            If Not bDelete Then
                ' A False result from TestPreSalva stops the save before anything is written.
                If Not TestPreSalva() Then Return False
            End If

            ' Writes every pending change in dsShared for the current company. The dirty flag is
            ' cleared only when this call reports success.
            bRet = oCldInsg.SalvaInsg(strDittaCorrente, dsShared)
            If bRet Then
                bHasChanges = False
            End If

            ' Runs whether or not SalvaInsg succeeded, so the next comparison in checkModuli
            ' starts from the flags as they stand after this attempt.
            memoModuli(strModuliApri)

            Return bRet
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function
    '"""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overridable Function TestPreSalva() As Boolean
        ' Runs just before the write. It rebuilds tb_codditcsc from the unbound column and then
        ' runs checkModuli, whose data-layer updates happen before SalvaInsg is called.
        Try
            Dim dr() As DataRow
            ' Selects only rows that are new or edited; rows left Unchanged by AcceptChanges in
            ' RiempicolonneUnbound are skipped.
            dr = dsShared.Tables("TABINSG").Select( _
            Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            Dim i As Integer = 0
            For i = 0 To dr.Length - 1
                ' Replaces the first character of tb_codditcsc with the value edited in
                ' xx_codditcsc and keeps the rest. For example, xx "A" with tb "B12345678901"
                ' gives "A12345678901". The row's edits are only in xx_codditcsc because
                ' SetDefaultValue cannot default that column.
                dr(i)("tb_codditcsc") = NTSCStr(dr(i)("xx_codditcsc")) & _
                    Mid$(NTSCStr(dr(i)("tb_codditcsc")), 2)
            Next

            'controlla moduli nuova gestione
            checkModuli()

            Return True
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
                ' Only the non-rethrow branch returns False explicitly; in the rethrow branch the
                ' NTSException leaves the method.
                Return False
            End If
        End Try
    End Function


    ''' -----------------------------------------------------------------------------------
    '''<summary>
    ''' IMPOSTA I VALORI DI DEFAULT IN UNA NUOVA RIGA
    '''</summary>
    Public Overridable Sub Nuovo()
        ' Adds a new TABINSG row and presets its option flag. Because the handlers from Apri are
        ' already attached, the assignment below goes through BeforeColUpdate and AfterColUpdate.
        Dim dr() As DataRow
        Dim i As Integer
        Try
            'aggiunge riga a dataset condiviso
            dsShared.Tables("TABINSG").Rows.Add(dsShared.Tables("TABINSG").NewRow)
            bHasChanges = True
            'un trucchetto per rendere disponibile la nuova riga per 
            'valorizzarla da script
            dr = dsShared.Tables("TABINSG").Select( _
            Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For i = 0 To dr.Length - 1
                'codice settore come opzionale da sbloccare per chi
                'ha un solo settore --> codice settore vuoto
                If Not bInternazionale Then dr(i)("tb_opz_1") = "E" Else dr(i)("tb_opz_1") = " "
            Next
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the edits of one row, picked as index nRow among the rows that match strFilter. It
    ''' returns False without any message when an exception occurs, for example when nRow is out of
    ''' range or the filter is invalid.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' RejectChanges takes the row back to its last accepted values, which are the values
            ' after RiempicolonneUnbound or the last AcceptChanges.
            dsShared.Tables("TABINSG").Select(strFilter)(nRow).RejectChanges()
            ' Cleared for the whole record even though only one row was rejected, and the module
            ' baseline is then retaken from the restored flags.
            bHasChanges = False

            'salvo la stringa dei moduli iniziali
            memoModuli(strModuliApri)

            Return True
        Catch ex As Exception
            'non traduco volutamente come se fosse il msg box x uso interno
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Sets column DefaultValues on ds, which NewRow uses in Nuovo. The inner Try ignores any
    ''' failure here.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
        ' set di qualche default bus particolare la valorizzazione automatica
        ' la fa il framework in SetTableDefaultValueFromDB
        ' riprenderemo solo quelli particolari

        Try
            Try

                ' Uses strDittaCorrente, which Apri assigns before calling this.
                ds.Tables("TABINSG").Columns("codditt").DefaultValue = strDittaCorrente
                ' Twelve spaces: the first character is later overwritten from xx_codditcsc in
                ' TestPreSalva, and the remaining 11 are kept.
                ds.Tables("TABINSG").Columns("tb_codditcsc").DefaultValue = "".PadLeft(12, " "c)
                ' il default non permette di valorizzare altre colonne (xx_codditcsc), x ora lascio cosi'



            Catch ex1 As Exception
                'nel caso venga richiamata piu' volte
                'in fase di nuovo la tabella ha ancora campi in xtra - il problema si risolve quando ricaricherò 
                'la DS.XML


            End Try
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub


    ' Gestione delle modifiche sui campi della tabella
    ''' -----------------------------------------------------------------------------------
    '''<summary>
    ''' ROUTINE STANDARD DI GESTIONE DELLE MODIFICHE SUI CAMPI
    '''</summary>
    '''<remarks>
    '''Se esite una routine con il nome BeforeColUpdate_NomeCampo la lancia
    '''passando sender e e del dataset
    '''</remarks>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Runs on ColumnChanging for every TABINSG column. It filters out no-op edits, validates
        ' the proposed value, then calls a per-column hook found by reflection.
        Dim strErrore As String = ""
        Try
            ' Compares the display strings of the proposed and current values. For an edit that
            ' changes nothing, the column name is recorded in strPrevCelValue, and that marker
            ' tells AfterColUpdate to skip its work for this change.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                'Se il campo è uguale dal punto di vista WYSIWYG allora esce!!!
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'A seconda del tipo di dato fa i vari controlli
            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            ' The hook name uses the lower-cased column, for example BeforeColUpdate_tb_opz_1.
            ' Type.GetMethod without binding flags finds only public methods and matches names
            ' case-sensitively, so hooks must be public and written in lower case.
            Dim strSubForColumnName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetType returns the runtime type, so hooks declared in a subclass are found as well.
            Dim _methodInfoSub As System.Reflection.MethodInfo = Me.GetType.GetMethod(strSubForColumnName)

            If Not _methodInfoSub Is Nothing Then
                ' The hook receives the same sender and event arguments and can change
                ' e.ProposedValue or throw to stop the edit.
                _methodInfoSub.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' -----------------------------------------------------------------------------------
    '''<summary>
    ''' ROUTINE STANDARD DI GESTIONE DELLE MODIFICHE SUI CAMPI
    '''</summary>
    '''<remarks>
    '''Se esite una routine con il nome AfterColUpdate_NomeCampo la lancia
    '''passando sender e e del dataset
    '''</remarks>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Runs on ColumnChanged. It either consumes the no-op marker left by BeforeColUpdate or
        ' marks the record dirty, notifies the remote side and calls the per-column hook.
        Try
            ' The marker is the upper-cased column name plus ";", the same text BeforeColUpdate
            ' appended.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                'Se la colonna corrente è dipendente, allora
                'devo ripulire strPrevCelValue e uscire perchè
                'non devo lanciare la AfterColUpdate_(nomecampo)
                strPrevCelValue = strPrevCelValue.Remove( _
                    strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), _
                    e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            Dim _methodInfoSub As System.Reflection.MethodInfo

            ' Reached only for real changes, so writing the same value back never makes
            ' RecordIsChanged True.
            bHasChanges = True

            ' The event payload is the table name and column name joined by "§", for example
            ' "TABINSG§tb_opz_1".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Closes any pending edit on the row before the hook runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strSubForColumnName As String = _
                "AfterColUpdate_" & e.Column.ColumnName.ToLower
            ' Same lookup rule as in BeforeColUpdate: a public method named AfterColUpdate_
            ' followed by the lower-case column name.
            _methodInfoSub = Me.GetType.GetMethod(strSubForColumnName)

            If Not _methodInfoSub Is Nothing Then
                _methodInfoSub.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' True once a real column change or Nuovo has run, and False again after Apri, a successful
    ''' Salva or Ripristina.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property
#End Region '////////////////////////////////////////////////////

    ''' <summary>
    ''' Maps a module number to its display name. Numbers 201-260 are resolved from stored partner
    ''' names, and any number without a case returns the dotted placeholder.
    ''' </summary>
    Public Overridable Function DESMODULO(ByVal nModulo As Integer) As String
        ' Returned unchanged for numbers with no case, such as 53, 54, 61 to 100, 117, or anything
        ' above 260.
        Dim strRet As String = "......................................"
        Try
            Select Case nModulo
                Case 1
                    strRet = "Contabilità Generale/sempl."
                Case 2
                    strRet = "Ordini"
                Case 3
                    strRet = "Vendite"
                Case 4
                    strRet = "Provvigioni"
                Case 5
                    strRet = "Statistiche"
                Case 6
                    strRet = "Magazzino"
                Case 7
                    strRet = "Distinta Base"
                Case 8
                    strRet = "Contabilità Analitica"
                Case 9
                    strRet = "Cespiti"
                Case 10
                    strRet = "Verticale 1"
                Case 11
                    strRet = "Source Extender"
                Case 12
                    strRet = "Conai"
                Case 13
                    strRet = "Customer Service"
                Case 14
                    strRet = "Produzione"
                Case 15
                    strRet = "Import/Export dati"
                Case 16
                    strRet = "Richiesta d'acquisto"
                Case 17
                    strRet = "Tentata vendita"
                Case 18
                    strRet = "Project Management"
                Case 19
                    strRet = "Intrastat"
                Case 20
                    strRet = "Generazione PDF da documenti"
                Case 21
                    strRet = "Ritenute d'acconto"
                Case 22
                    strRet = "(a disposizione - 3)"
                Case 23
                    strRet = "(a disposizione - 4)"
                Case 24
                    strRet = "Tesoreria"
                Case 25
                    strRet = "(a disposizione - 5)"
                Case 26
                    strRet = "RSM"
                Case 27
                    strRet = "Configuratore di prodotto"
                Case 28
                    strRet = "Sistema Qualità"
                Case 29
                    strRet = "(a disposizione - 1)"
                Case 30
                    strRet = "(a disposizione - 2)"
                Case 31
                    strRet = "Configuratore su distinta neutra"
                Case 32
                    strRet = "Retail"
                Case 33
                    strRet = "Taglie e colori"
                Case 34
                    strRet = "Bilancio UE e nota integrativa"
                Case 35
                    strRet = "Black List"
                Case 36
                    strRet = "CRM"
                Case 37
                    strRet = "Picking"
                Case 38
                    strRet = "Parcellazione"
                Case 39
                    strRet = "Telematico Oper. Rilevanti Iva"
                Case 40
                    strRet = "Anagrafiche Generali"
                Case 41
                    strRet = "Contabilità generale EASY"
                Case 42
                    strRet = "Ordini EASY"
                Case 43
                    strRet = "Magazzino EASY"
                Case 44
                    strRet = "Contabilità  professionisti"
                Case 45
                    strRet = "F24 BUSINESS"
                Case 46
                    strRet = "Logistica Extended"
                Case 47
                    strRet = "Verticale 2"
                Case 48
                    strRet = "International"
                Case 49
                    strRet = "Non Solo Shop"
                Case 50
                    strRet = "Commesse light"
                Case 51
                    strRet = "Elenchi Iva Cli-for"
                Case 52
                    strRet = "Produzione Taglie colori"
                Case 55
                    strRet = "BUSNET Frame"
                Case 56
                    strRet = "Moduli Supplementari SOLNONEX"
                Case 57
                    strRet = "Data-Warehouse"
                Case 58
                    strRet = "(a disposizione - 6)"
                Case 59
                    strRet = "(a disposizione - 7)"
                Case 60
                    strRet = "Moduli Supplementari Partner"

                Case 101
                    strRet = "Inventari su palmare"
                Case 102
                    strRet = "Controllo ric. merce su palmare"
                Case 103
                    strRet = "Logistica su palmari"

                Case 106
                    strRet = "E-mail integrata"
                Case 107
                    strRet = "Datawarehouse Extended"
                Case 108
                    strRet = "Contabilità Analitica DC"
                Case 109
                    strRet = "Budget e controllo di gestione"
                Case 110
                    strRet = "Desktop Consolle"
                Case 111
                    strRet = "Tesoreria e flussi finanziari"
                Case 112
                    strRet = "Tesoreria Extended"
                Case 113
                    strRet = "Gestione punti vendita"
                Case 114
                    strRet = "Gestione punti vendita extended"
                Case 115
                    strRet = "Gestione punti vendita recovery"
                Case 116
                    strRet = "Gestione inc/pag differiti"
                Case 118
                    strRet = "Collegamento a NetPro Classic"
                Case 119
                    strRet = "Bus4People Extented"
                Case 120
                    strRet = "Analisi Fattibilità Impegni"
                Case 121
                    strRet = "Pec-mail"
                Case 122
                    strRet = "Dichiarazione di intenti"
                Case 123
                    strRet = "Collegamento a e-Commerce"
                Case 124
                    strRet = "Business For People Guest Ext."
                Case 125
                    strRet = "Customer Service Map View"
                Case 126
                    strRet = "Contratti e Condizioni Commerciali"
                Case 128
                    strRet = "Crystal Reports 64bit server"
                Case 129
                    strRet = "Smart Business Framework"
                Case 131
                    strRet = "Gest. Mercati Ortofrutta"

                Case 135
                    strRet = "Analisi di bilancio"

                ' Partner module numbers; RicercaNomePartner reads the name from settings (201
                ' becomes NomeModuloPtn01).
                Case 201 To 230
                    strRet = RicercaNomePartner(nModulo)

                ' Extended partner module numbers; 231 becomes NomeModuloPtnExt01 in
                ' RicercaNomePartner.
                Case 231 To 260
                    strRet = RicercaNomePartner(nModulo)

            End Select
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
        Return strRet
    End Function

    ''' <summary>
    ''' Fills the two partner tables with the 30 standard and the 30 extended partner names, one row
    ''' per name. Row index i-1 holds slot i.
    ''' </summary>
    Public Overridable Sub AssegnaNomiPartner(ByVal dttPtn As System.Data.DataTable, ByVal dttPtnExt As System.Data.DataTable)
        Dim i As Integer
        Dim strNomeCampo As String
        Dim strDesModulo As String
        Dim strImpDef As String

        Try
            ' Setting name prefix; the two-digit slot number is appended, giving NomeModuloPtn01
            ' to NomeModuloPtn30.
            strImpDef = "NomeModuloPtn"
            'il default gestito nel get nome modulo non e' letto
            ' in inversa non salva neanche il default 
            ' x cui sull'hot mettiamo un datarow vuoto se no non
            ' viene aggiornata la tabella
            dttPtn.Columns.Add("cod", GetType(System.String))

            For i = 1 To 30
                strNomeCampo = strImpDef & Format(i, "00")
                ' The dotted string is the default, so a slot without a stored name shows the same
                ' placeholder as DESMODULO.
                strDesModulo = NTSCStr(oCldInsg.GetSettingBus("OPZIONI", ".", ".", _
                            strNomeCampo, _
                            "......................................", _
                            " ", "......................................"))
                ' The single value goes to the table's first column, which is cod only when the
                ' table arrives with no columns.
                dttPtn.Rows.Add(New Object() {strDesModulo})
                ' Accepting after each add leaves every row Unchanged, so these rows count as
                ' loaded data rather than new rows.
                dttPtn.AcceptChanges()

            Next
            ' aggiungo nomi partner extented
            strImpDef = "NomeModuloPtnExt"
            'il default gestito nel get nome modulo non e' letto
            ' in inversa non salva neanche il default 
            ' x cui sull'hot mettiamo un datarow vuoto se no non
            ' viene aggiornata la tabella
            dttPtnExt.Columns.Add("cod", GetType(System.String))

            ' Same fill as above for the extended slots, named NomeModuloPtnExt01 to
            ' NomeModuloPtnExt30.
            For i = 1 To 30
                strNomeCampo = strImpDef & Format(i, "00")
                strDesModulo = NTSCStr(oCldInsg.GetSettingBus("OPZIONI", ".", ".", _
                            strNomeCampo, _
                            "......................................", _
                            " ", "......................................"))
                dttPtnExt.Rows.Add(New Object() {strDesModulo})
                dttPtnExt.AcceptChanges()
            Next

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a partner module number into a stored name. Outside 201-260 it returns the dotted
    ''' placeholder.
    ''' </summary>
    Public Overridable Function RicercaNomePartner(ByVal nModulo As Integer) As String
        Dim strRet As String = "......................................"
        Dim strDesModulo As String
        Dim strNomeCampo As String
        Dim strImpDef As String
        Try
            ' 201-230 map to slots 1-30, for example 207 becomes NomeModuloPtn07.
            If nModulo >= 201 And nModulo <= 230 Then
                'prendo nomi dei partner standard
                strImpDef = "NomeModuloPtn"
                strNomeCampo = strImpDef & Format(nModulo - 200, "00")
                strDesModulo = NTSCStr(oCldInsg.GetSettingBus("OPZIONI", ".", ".", _
                    strNomeCampo, _
                    "......................................", _
                    " ", "......................................"))
            ElseIf nModulo >= 231 And nModulo <= 260 Then
                'prendo nomi dei partner estesi
                strImpDef = "NomeModuloPtnExt"
                ' 231-260 map to slots 1-30 of the extended list, for example 245 becomes
                ' NomeModuloPtnExt15.
                strNomeCampo = strImpDef & Format(nModulo - 230, "00")
                strDesModulo = NTSCStr(oCldInsg.GetSettingBus("OPZIONI", ".", ".", _
                    strNomeCampo, _
                    "......................................", _
                    " ", "......................................"))

            Else
                strDesModulo = "......................................"

            End If
            ' If GestErrorCallThrow chooses the event path, strRet keeps its placeholder and is
            ' returned after the Catch.
            strRet = strDesModulo
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
        Return strRet
    End Function
    ''' <summary>
    ''' Checks an option value against the non-international set. For example "X" returns False when
    ''' bInternazionale is False and True when it is True.
    ''' </summary>
    Public Overridable Function CheckInternazionale(ByVal strOpz As String) As Boolean
        Try
            If Not bInternazionale Then
                Select Case strOpz
                    ' The empty case branch means these three values fall through to Return True.
                    Case " ", "E", "L"
                    Case Else
                        Return False
                End Select
            End If
            Return True

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Flattens the module flag columns of every TABINSG row into one string. Later code reads it
    ''' by character position, so the positions match only when each column contributes exactly one
    ''' character.
    ''' </summary>
    Public Overridable Sub memoModuli(ByRef strModuli As String)
        Dim dr() As DataRow
        Dim nrow As Integer

        Try
            ' The ByRef target is overwritten, not appended to, so the previous snapshot is lost.
            strModuli = ""
            ' Select() with no filter returns the rows currently in the table. Each row appends
            ' its 180 characters after the previous row's.
            dr = dsShared.Tables("TABINSG").Select()
            For nrow = 0 To dr.Length - 1
                ' Positions 1-15 are tb_mod_1..15, 16-30 tb_mod2, 31-45 tb_mod3 and 46-60 tb_mod4.
                ' Position 40 is therefore tb_mod3_10.
                strModuli = strModuli & dr(nrow)("tb_mod_1").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_2").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_3").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_4").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_5").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_6").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_7").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_8").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_9").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_10").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_11").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_12").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_13").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_14").ToString
                strModuli = strModuli & dr(nrow)("tb_mod_15").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_1").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_2").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_3").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_4").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_5").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_6").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_7").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_8").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_9").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_10").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_11").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_12").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_13").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_14").ToString
                strModuli = strModuli & dr(nrow)("tb_mod2_15").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_1").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_2").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_3").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_4").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_5").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_6").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_7").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_8").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_9").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_10").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_11").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_12").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_13").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_14").ToString
                strModuli = strModuli & dr(nrow)("tb_mod3_15").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_1").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_2").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_3").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_4").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_5").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_6").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_7").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_8").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_9").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_10").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_11").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_12").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_13").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_14").ToString
                strModuli = strModuli & dr(nrow)("tb_mod4_15").ToString
                ' Positions 61-90 are the tb_modsup flags. ControllaModuli maps them to module
                ' numbers 101-130 by adding 40.
                strModuli = strModuli & dr(nrow)("tb_modsup_1").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_2").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_3").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_4").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_5").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_6").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_7").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_8").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_9").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_10").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_11").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_12").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_13").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_14").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_15").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_16").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_17").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_18").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_19").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_20").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_21").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_22").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_23").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_24").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_25").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_26").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_27").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_28").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_29").ToString
                strModuli = strModuli & dr(nrow)("tb_modsup_30").ToString
                ' Positions 91-120 are the tb_modsupext flags, mapped to module numbers 131-160.
                strModuli = strModuli & dr(nrow)("tb_modsupext_1").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_2").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_3").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_4").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_5").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_6").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_7").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_8").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_9").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_10").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_11").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_12").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_13").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_14").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_15").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_16").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_17").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_18").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_19").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_20").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_21").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_22").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_23").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_24").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_25").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_26").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_27").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_28").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_29").ToString
                strModuli = strModuli & dr(nrow)("tb_modsupext_30").ToString
                ' Positions 121-150 are the tb_modptn flags. Adding 80 gives partner modules
                ' 201-230.
                strModuli = strModuli & dr(nrow)("tb_modptn_1").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_2").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_3").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_4").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_5").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_6").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_7").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_8").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_9").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_10").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_11").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_12").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_13").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_14").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_15").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_16").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_17").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_18").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_19").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_20").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_21").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_22").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_23").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_24").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_25").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_26").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_27").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_28").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_29").ToString
                strModuli = strModuli & dr(nrow)("tb_modptn_30").ToString

                ' Positions 151-180 are the tb_modptnext flags, mapped to partner modules 231-260.
                strModuli = strModuli & dr(nrow)("tb_modptnext_1").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_2").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_3").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_4").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_5").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_6").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_7").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_8").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_9").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_10").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_11").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_12").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_13").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_14").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_15").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_16").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_17").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_18").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_19").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_20").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_21").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_22").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_23").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_24").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_25").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_26").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_27").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_28").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_29").ToString
                strModuli = strModuli & dr(nrow)("tb_modptnext_30").ToString


            Next
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the current flag string and compares it with strModuliApri, first for enabled modules
    ''' and then for disabled ones. Each pass may prompt the user and send its own update.
    ''' </summary>
    Public Overridable Sub checkModuli()
        Dim strModuliSave As String = ""

        Try

            memoModuli(strModuliSave)
            ' Both arguments must use the memoModuli layout. A missing baseline, for example when
            ' Apri never ran, gives an empty strModuliA, and then no position ever matches "N" or
            ' "S".
            ControllaModuliAbilitati(strModuliApri, strModuliSave)
            ControllaModuliDisabilitati(strModuliApri, strModuliSave)
            ' Position 40 (tb_mod3_10) is skipped by both comparisons and is instead passed on as
            ' a single character on every save.
            oCldInsg.updateAnazmod40(Mid(strModuliSave, 40, 1))


        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks for flags that are "S" now but were "N" in the baseline. After the user confirms each
    ''' one, its module number is added to a comma-separated list that is sent to
    ''' updateAnazmodAbilitati.
    ''' </summary>
    Public Overridable Sub ControllaModuliAbilitati(ByVal strModuliA As String, ByVal strModuliS As String)
        Dim nModulo As Integer
        Dim strStringaSQL_nn_utilizzata As String = ""
        Dim strStringaSQL As String = ""
        Dim bRes As Boolean

        Try


            ' Positions 1-60 map directly to module numbers 1-60, except 40, which checkModuli
            ' handles separately.
            For nModulo = 1 To 60
                Select Case nModulo
                    Case 40
                        ' giro a vuoto non eseguire nulla
                    Case Else
                        If Mid(strModuliS, nModulo, 1) = "S" And _
                            Mid(strModuliA, nModulo, 1) = "N" Then
                            'risposta msg positiva, aggiornare lbcomune_d    
                            bRes = MsgAdd(nModulo)
                            If bRes Then
                                'aggiorna lbcomune_d
                                AddSQL(nModulo, strStringaSQL)
                            End If
                        End If
                End Select
            Next
            ' nModulo = 40 da qui non esistera' mai piu'

            For nModulo = 61 To 120
                ' Position 61 becomes module 101, so DESMODULO shows "Inventari su palmare" in the
                ' prompt.
                If Mid(strModuliS, nModulo, 1) = "S" And _
                    Mid(strModuliA, nModulo, 1) = "N" Then
                    'risposta msg positiva, aggiornare lbcomune_d  
                    bRes = MsgAdd(nModulo + 40)
                    If bRes Then
                        'aggiorna lbcomune_d
                        AddSQL(nModulo + 40, strStringaSQL)
                    End If
                End If
            Next
            ' Position 121 becomes module 201 and position 151 becomes 231, matching the partner
            ' ranges in DESMODULO.
            For nModulo = 121 To 180
                If Mid(strModuliS, nModulo, 1) = "S" And _
                    Mid(strModuliA, nModulo, 1) = "N" Then
                    'risposta msg positiva, aggiornare lbcomune_d   
                    bRes = MsgAdd(nModulo + 80)
                    If bRes Then
                        'aggiorna lbcomune_d
                        AddSQL(nModulo + 80, strStringaSQL)
                    End If
                End If
            Next

            If strStringaSQL <> "" Then
                ' Drops the trailing ", " that AddSQL leaves after the last number, so "3, 101, "
                ' becomes "3, 101".
                strStringaSQL_nn_utilizzata = Left(strStringaSQL, Len(strStringaSQL) - 2)
                'esegui query lbcomune_d
                oCldInsg.updateAnazmodAbilitati(strStringaSQL_nn_utilizzata)
            End If

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of ControllaModuliAbilitati: it looks for flags that were "S" and are now "N",
    ''' asks through Msg, and sends the confirmed numbers to updateAnazmodDisabilitati.
    ''' </summary>
    Public Overridable Sub ControllaModuliDisabilitati(ByVal strModuliA As String, ByVal strModuliS As String)
        Dim nModulo As Integer
        Dim strStringaSQL_nn_utilizzata As String = ""
        Dim strStringaSQL As String = ""
        Dim bRes As Boolean

        Try
            For nModulo = 1 To 60
                Select Case nModulo
                    Case 40
                        ' giro a vuoto non eseguire nulla
                    Case Else
                        ' Uses the same position-to-module mapping as the enabling pass, with the
                        ' old and new values checked the other way round.
                        If Mid(strModuliS, nModulo, 1) = "N" And _
                            Mid(strModuliA, nModulo, 1) = "S" Then
                            'risposta msg positiva, aggiornare lbcomune_d    
                            bRes = Msg(nModulo)
                            If bRes Then
                                'aggiorna lbcomune_d
                                AddSQL(nModulo, strStringaSQL)
                            End If
                        End If
                End Select
            Next
            ' nModulo = 40 da qui non esistera' mai piu'

            For nModulo = 61 To 120
                If Mid(strModuliS, nModulo, 1) = "N" And _
                    Mid(strModuliA, nModulo, 1) = "S" Then
                    'risposta msg positiva, aggiornare lbcomune_d  
                    bRes = Msg(nModulo + 40)
                    If bRes Then
                        'aggiorna lbcomune_d
                        AddSQL(nModulo + 40, strStringaSQL)
                    End If
                End If
            Next
            For nModulo = 121 To 180
                If Mid(strModuliS, nModulo, 1) = "N" And _
                    Mid(strModuliA, nModulo, 1) = "S" Then
                    'risposta msg positiva, aggiornare lbcomune_d 
                    bRes = Msg(nModulo + 80)
                    If bRes Then
                        'aggiorna lbcomune_d
                        AddSQL(nModulo + 80, strStringaSQL)
                    End If
                End If
            Next

            ' Called only when at least one disable was confirmed, with the trailing ", " removed
            ' as in the enabling pass.
            If strStringaSQL <> "" Then
                strStringaSQL_nn_utilizzata = Left(strStringaSQL, Len(strStringaSQL) - 2)
                'esegui query lbcomune_d
                oCldInsg.updateAnazmodDisabilitati(strStringaSQL_nn_utilizzata)
            End If

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks the remote side whether an enabled module should also be enabled for every company in
    ''' the same database. Only the answer "NO" returns False; any other value counts as yes.
    ''' </summary>
    Public Overridable Function MsgAdd(ByVal nModulo As Integer) As Boolean
        'codice per tr
        Const ln As Long = 128303433659357134
        Dim le As NTSEventArgs

        Try
            ' The constant ln is passed to oApp.Tr together with the Italian default text. The
            ' module name is put inside the message between quote and "|" markers.
            le = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, ln, "ATTENZIONE" & vbCrLf & _
                "Si è scelto di abilitare, a livello di database-azienda," & vbCrLf & _
                "il modulo " & Chr(39) & "|" & DESMODULO(nModulo) & "|" & Chr(39) & "." _
                & vbCrLf & _
                "Abilitarlo anche su tutte le ditte facenti parte del database-azienda stesso?"))
            ' The handler on the other side is expected to fill le.RetValue before this returns,
            ' because the answer is read right after.
            ThrowRemoteEvent(le)
            If le.RetValue = "NO" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same confirmation as MsgAdd, but for disabling a module; only "NO" returns False.
    ''' </summary>
    Public Overridable Function Msg(ByVal nModulo As Integer) As Boolean
        Const ln As Long = 128303433696068364
        Dim le As NTSEventArgs

        Try
            le = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, ln, "ATTENZIONE" & vbCrLf & _
                "Si è scelto di disabilitare, a livello di database-azienda," & vbCrLf & _
                "il modulo " & Chr(39) & "|" & DESMODULO(nModulo) & "|" & Chr(39) & "." _
                & vbCrLf & _
                "Disabilitarlo anche su tutte le ditte facenti parte del database-azienda stesso?"))
            ThrowRemoteEvent(le)
            If le.RetValue = "NO" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Appends the number and ", " to the ByRef list. The ControllaModuli methods strip the final
    ''' separator before sending the list.
    ''' </summary>
    Public Overridable Sub AddSQL(ByVal nModulo As Integer, ByRef strSQL As String)
        Try
            ' CONCATENAZIONE MODULO
            strSQL = strSQL & CStr(nModulo) & ", "

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets every tb_modsup and tb_modsupext flag to "N" on every row. Each assignment goes through
    ''' the column handlers, and the next save then offers to disable each module that was "S".
    ''' </summary>
    Public Overridable Sub DisabilitaSupl()
        Dim dr() As DataRow
        Dim nrow As Integer

        Try
            dr = dsShared.Tables("TABINSG").Select()
            For nrow = 0 To dr.Length - 1
                ' A flag that is already "N" is treated as a no-op by BeforeColUpdate, so it
                ' neither marks the record dirty nor raises GRIAGG.
                dr(nrow)("tb_modsup_1") = "N"
                dr(nrow)("tb_modsup_2") = "N"
                dr(nrow)("tb_modsup_3") = "N"
                dr(nrow)("tb_modsup_4") = "N"
                dr(nrow)("tb_modsup_5") = "N"
                dr(nrow)("tb_modsup_6") = "N"
                dr(nrow)("tb_modsup_7") = "N"
                dr(nrow)("tb_modsup_8") = "N"
                dr(nrow)("tb_modsup_9") = "N"
                dr(nrow)("tb_modsup_10") = "N"
                dr(nrow)("tb_modsup_11") = "N"
                dr(nrow)("tb_modsup_12") = "N"
                dr(nrow)("tb_modsup_13") = "N"
                dr(nrow)("tb_modsup_14") = "N"
                dr(nrow)("tb_modsup_15") = "N"
                dr(nrow)("tb_modsup_16") = "N"
                dr(nrow)("tb_modsup_17") = "N"
                dr(nrow)("tb_modsup_18") = "N"
                dr(nrow)("tb_modsup_19") = "N"
                dr(nrow)("tb_modsup_20") = "N"
                dr(nrow)("tb_modsup_21") = "N"
                dr(nrow)("tb_modsup_22") = "N"
                dr(nrow)("tb_modsup_23") = "N"
                dr(nrow)("tb_modsup_24") = "N"
                dr(nrow)("tb_modsup_25") = "N"
                dr(nrow)("tb_modsup_26") = "N"
                dr(nrow)("tb_modsup_27") = "N"
                dr(nrow)("tb_modsup_28") = "N"
                dr(nrow)("tb_modsup_29") = "N"
                dr(nrow)("tb_modsup_30") = "N"

                dr(nrow)("tb_modsupext_1") = "N"
                dr(nrow)("tb_modsupext_2") = "N"
                dr(nrow)("tb_modsupext_3") = "N"
                dr(nrow)("tb_modsupext_4") = "N"
                dr(nrow)("tb_modsupext_5") = "N"
                dr(nrow)("tb_modsupext_6") = "N"
                dr(nrow)("tb_modsupext_7") = "N"
                dr(nrow)("tb_modsupext_8") = "N"
                dr(nrow)("tb_modsupext_9") = "N"
                dr(nrow)("tb_modsupext_10") = "N"
                dr(nrow)("tb_modsupext_11") = "N"
                dr(nrow)("tb_modsupext_12") = "N"
                dr(nrow)("tb_modsupext_13") = "N"
                dr(nrow)("tb_modsupext_14") = "N"
                dr(nrow)("tb_modsupext_15") = "N"
                dr(nrow)("tb_modsupext_16") = "N"
                dr(nrow)("tb_modsupext_17") = "N"
                dr(nrow)("tb_modsupext_18") = "N"
                dr(nrow)("tb_modsupext_19") = "N"
                dr(nrow)("tb_modsupext_20") = "N"
                dr(nrow)("tb_modsupext_21") = "N"
                dr(nrow)("tb_modsupext_22") = "N"
                dr(nrow)("tb_modsupext_23") = "N"
                dr(nrow)("tb_modsupext_24") = "N"
                dr(nrow)("tb_modsupext_25") = "N"
                dr(nrow)("tb_modsupext_26") = "N"
                dr(nrow)("tb_modsupext_27") = "N"
                dr(nrow)("tb_modsupext_28") = "N"
                dr(nrow)("tb_modsupext_29") = "N"
                dr(nrow)("tb_modsupext_30") = "N"

            Next
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets every tb_modptn and tb_modptnext flag to "N" on every row. These are positions 121-180
    ''' of the flag string, so on save they are compared as partner modules 201-260.
    ''' </summary>
    Public Overridable Sub DisabilitaPartner()
        Dim dr() As DataRow
        Dim nrow As Integer

        Try
            dr = dsShared.Tables("TABINSG").Select()
            For nrow = 0 To dr.Length - 1
                dr(nrow)("tb_modptn_1") = "N"
                dr(nrow)("tb_modptn_2") = "N"
                dr(nrow)("tb_modptn_3") = "N"
                dr(nrow)("tb_modptn_4") = "N"
                dr(nrow)("tb_modptn_5") = "N"
                dr(nrow)("tb_modptn_6") = "N"
                dr(nrow)("tb_modptn_7") = "N"
                dr(nrow)("tb_modptn_8") = "N"
                dr(nrow)("tb_modptn_9") = "N"
                dr(nrow)("tb_modptn_10") = "N"
                dr(nrow)("tb_modptn_11") = "N"
                dr(nrow)("tb_modptn_12") = "N"
                dr(nrow)("tb_modptn_13") = "N"
                dr(nrow)("tb_modptn_14") = "N"
                dr(nrow)("tb_modptn_15") = "N"
                dr(nrow)("tb_modptn_16") = "N"
                dr(nrow)("tb_modptn_17") = "N"
                dr(nrow)("tb_modptn_18") = "N"
                dr(nrow)("tb_modptn_19") = "N"
                dr(nrow)("tb_modptn_20") = "N"
                dr(nrow)("tb_modptn_21") = "N"
                dr(nrow)("tb_modptn_22") = "N"
                dr(nrow)("tb_modptn_23") = "N"
                dr(nrow)("tb_modptn_24") = "N"
                dr(nrow)("tb_modptn_25") = "N"
                dr(nrow)("tb_modptn_26") = "N"
                dr(nrow)("tb_modptn_27") = "N"
                dr(nrow)("tb_modptn_28") = "N"
                dr(nrow)("tb_modptn_29") = "N"
                dr(nrow)("tb_modptn_30") = "N"

                dr(nrow)("tb_modptnext_1") = "N"
                dr(nrow)("tb_modptnext_2") = "N"
                dr(nrow)("tb_modptnext_3") = "N"
                dr(nrow)("tb_modptnext_4") = "N"
                dr(nrow)("tb_modptnext_5") = "N"
                dr(nrow)("tb_modptnext_6") = "N"
                dr(nrow)("tb_modptnext_7") = "N"
                dr(nrow)("tb_modptnext_8") = "N"
                dr(nrow)("tb_modptnext_9") = "N"
                dr(nrow)("tb_modptnext_10") = "N"
                dr(nrow)("tb_modptnext_11") = "N"
                dr(nrow)("tb_modptnext_12") = "N"
                dr(nrow)("tb_modptnext_13") = "N"
                dr(nrow)("tb_modptnext_14") = "N"
                dr(nrow)("tb_modptnext_15") = "N"
                dr(nrow)("tb_modptnext_16") = "N"
                dr(nrow)("tb_modptnext_17") = "N"
                dr(nrow)("tb_modptnext_18") = "N"
                dr(nrow)("tb_modptnext_19") = "N"
                dr(nrow)("tb_modptnext_20") = "N"
                dr(nrow)("tb_modptnext_21") = "N"
                dr(nrow)("tb_modptnext_22") = "N"
                dr(nrow)("tb_modptnext_23") = "N"
                dr(nrow)("tb_modptnext_24") = "N"
                dr(nrow)("tb_modptnext_25") = "N"
                dr(nrow)("tb_modptnext_26") = "N"
                dr(nrow)("tb_modptnext_27") = "N"
                dr(nrow)("tb_modptnext_28") = "N"
                dr(nrow)("tb_modptnext_29") = "N"
                dr(nrow)("tb_modptnext_30") = "N"


            Next
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds an acquired-modules string from six registry values read under the profile's ActKey,
    ''' in the same group order as memoModuli: main, extended, supplementary, supplementary
    ''' extended, partner, partner extended.
    ''' </summary>
    Public Overridable Sub GetModuliAcq(ByRef strModuliAcq As String)
        Dim strMod1 As String = ""
        Dim strMod2 As String = ""


        Dim strSM1 As String = ""
        Dim strSM2 As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""


        Try
            ' The ByRef result is reset first, so on an error reported as an event the caller gets
            ' an empty or partial string.
            strModuliAcq = ""


            ' A missing value gives "" and simply adds nothing, which shifts every later group to
            ' lower positions.
            strMod1 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", ""))
            strMod2 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "ModuliExt", ""))

            strSM1 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "ModuliSup", ""))
            strSM2 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "ModuliSupExt", ""))

            s1 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "ModuliPtn", ""))
            s2 = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "ModuliPtnExt", ""))

            ' The result is read by position through OttieniDesModuloAcq, so its layout has to
            ' follow the flag layout.
            strModuliAcq = strMod1 & strMod2 & strSM1 & strSM2 & s1 & s2

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same position-to-module mapping as the ControllaModuli methods. For example, 61
    ''' gives DESMODULO(101), 121 gives DESMODULO(201), and 1-60 or anything above 180 is passed
    ''' through as it is.
    ''' </summary>
    Public Overridable Function OttieniDesModuloAcq(ByVal i As Integer) As String
        Try
            Select Case i
                Case 61 To 120
                    Return DESMODULO(i + 40)
                Case 121 To 180
                    Return DESMODULO(i + 80)
                Case Else
                    Return DESMODULO(i)
            End Select

        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds the unbound column xx_codditcsc and fills it from the first character of tb_codditcsc.
    ''' A missing article-code length is also defaulted. Columns.Add throws if the column already
    ''' exists.
    ''' </summary>
    Public Overridable Function RiempicolonneUnbound(ByRef ds As DataSet) As Boolean
        Dim i As Integer
        Try
            ds.Tables("TABINSG").Columns.Add("xx_codditcsc", GetType(System.String))

            ' On a table with no rows, only the column is added.
            For i = 0 To ds.Tables("TABINSG").Rows.Count - 1
                ds.Tables("TABINSG").Rows(i)("xx_codditcsc") = _
                    Mid$(NTSCStr(ds.Tables("TABINSG").Rows(i)("tb_codditcsc")), 1, 1)
                ' A zero or empty length becomes 18. For example, a row with tb_maxlencodart 0 is
                ' shown and later saved as 18.
                If NTSCInt(ds.Tables("TABINSG").Rows(i)("tb_maxlencodart")) = 0 Then
                    ds.Tables("TABINSG").Rows(i)("tb_maxlencodart") = 18
                End If
            Next
            ' Makes the filled values the row's original values, so they do not show up as Added
            ' or Modified in TestPreSalva and are where Ripristina returns to.
            ds.Tables("TABINSG").AcceptChanges()
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the check straight to the data layer. On an error reported as an event it returns
    ''' False.
    ''' </summary>
    Public Overridable Function VerificaLenSerie(ByVal lSerieLen As Integer) As Boolean
        Try
            Return oCldInsg.VerificaLenSerie(lSerieLen)
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same pass-through as VerificaLenSerie, for the article-code length.
    ''' </summary>
    Public Overridable Function VerificaLenCodart(ByVal lSerieCodart As Integer) As Boolean
        Try
            Return oCldInsg.VerificaLenCodart(lSerieCodart)
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the value to the data layer unchanged and returns its result. On an error reported as
    ''' an event it returns False.
    ''' </summary>
    Public Overridable Function AggiornanDecSuPrzNum(ByVal nValore As Integer) As Boolean
        Try
            Return oCldInsg.AggiornanDecSuPrzNum(nValore)
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the data layer's value. On an error reported as an event it returns 0, the Integer
    ''' default.
    ''' </summary>
    Public Overridable Function GetMaxCodartLen() As Integer
        Try
            Return oCldInsg.GetMaxCodartLen()
        Catch ex As Exception
            Dim bRethrow As Boolean
            bRethrow = GestErrorCallThrow()
            If bRethrow Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "")))
            End If
        End Try
    End Function
End Class
