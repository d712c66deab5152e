' Maintains a ditta's data from a business-layer object. It opens the TABANAZ settings table in a
' shared dataset and tracks real edits to it. It deletes chosen groups of a ditta's data and
' imports data from another ditta, in the same database or another one. It writes an activity-log
' text describing either operation. All data access goes through oCldCedi, which is taken from the
' base class during Init, so Init must run before any other member. Deletion is driven by the
' bElda* flags, which EliminaDati copies into the working b* flags read by each Elimina* step.
' Import is driven by Importa, which stores the strImport* connection values and builds
' strImpdDesogglog; CopiaDatiDitta, ElencoCampi and ScriviActlog later read these fields. Every
' Try block reports errors the same way, either rethrowing a wrapped NTSException or raising a
' remote event and letting the function return its type's default.
Imports SytaVan.CLN__STD
''' <summary>
''' Nearly all state lives in public fields rather than parameters. Deletion choices are set in the
''' bElda* fields before EliminaDati runs. Importa copies its connection arguments into fields.
''' Results come back through return values, through remote events (messages, yes/no questions,
''' progress) and through fields such as bHasChanges, bImpdRefresh and bOkActlog.
''' </summary>
Public Class CLE__CEDI
    Inherits CLE__BASN

    ''' <summary>
    ''' Same object as the base class's ocldBase, typed as CLD__CEDI. It is Nothing until Init has
    ''' run, and every data read, deletion, copy and log write below goes through it.
    ''' </summary>
    Public oCldCedi As CLD__CEDI
    ''' <summary>
    ''' Dataset handed to the latest successful Apri. Its TABANAZ table is the one whose column
    ''' events are wired to BeforeColUpdate and AfterColUpdate.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Becomes True in AfterColUpdate when a TABANAZ column really changes value, and is reset to
    ''' False at the end of Apri. RecordIsChanged exposes it.
    ''' </summary>
    Public bHasChanges As Boolean = False

    ''' <summary>
    ''' Apri passes bMultiditta and strCoddittTmp to GetDataApri. SetIsMultiditta fills bMultiditta
    ''' from strCoddittTmp, so strCoddittTmp must hold the right code before either call.
    ''' </summary>
    Public bMultiditta As Boolean
    Public strCoddittTmp As String
    ''' <summary>
    ''' Holds the result of the last log write made by ScriviActlog. It keeps its previous value
    ''' when ScriviActlog exits early because the matching description is empty.
    ''' </summary>
    Public bOkActlog As Boolean

    ''' <summary>
    ''' Working flags read by the Elimina* methods. Each group flag, when False, makes its step
    ''' return True without touching the database. bMantieni is only passed to EliminaMG and checked
    ''' before the warning in EliminaDati. EliminaDati overwrites all of them from the bElda* fields
    ''' at its start.
    ''' </summary>
    Public bCG_1 As Boolean
    Public bCG_2 As Boolean
    Public bMG As Boolean
    Public bPRB As Boolean
    Public bOR As Boolean
    Public bBUD As Boolean
    Public bPR As Boolean
    Public bPM_1 As Boolean
    Public bPM_2 As Boolean
    Public bCRM As Boolean
    Public bDWH As Boolean
    Public bStatistiche As Boolean
    Public bTT As Boolean
    Public bAS_1 As Boolean
    Public bAS_2 As Boolean
    Public bMovc As Boolean
    Public bAnac As Boolean
    Public bEmail As Boolean
    Public bMantieni As Boolean
    Public bScadEx As Boolean

    Public strImpdCoddittDest As String
    Public strImpdDescrDittDest As String
    Public strImpdAzcodpcon As String
    ''' <summary>
    ''' Set to True after a full import (bopImporta0) has finished its copy and post-processing
    ''' steps. Nothing in this class resets it.
    ''' </summary>
    Public bImpdRefresh As Boolean
    ''' <summary>
    ''' Description of the last import, built at the end of a completed Importa and appended by
    ''' ScriviActlog for operation 0. ScriviActlog writes nothing for that operation while it is
    ''' empty.
    ''' </summary>
    Public strImpdDesogglog As String

    ''' <summary>
    ''' Selection flags rebuilt by each Importa call that has bopImporta1 set. bSelezione becomes
    ''' True when dttTabelleSelect has any row. The other five mark which selected codes require the
    ''' same chart of accounts on both sides.
    ''' </summary>
    Public bSelezione As Boolean
    Public bAnagraC As Boolean
    Public bAnagraF As Boolean
    Public bAnalink As Boolean
    Public bTabbanc As Boolean
    Public bTabcove As Boolean
    Public bMessaggio As Boolean
    ''' <summary>
    ''' Type letter for the current partial-import table ("C", "F", "S" or empty), set in Importa's
    ''' loop. CopiaDatiDitta receives it as an argument, while DelData reads it from this field.
    ''' </summary>
    Public strParam As String
    Public strMsg As String
    ''' <summary>
    ''' Chart-of-accounts codes (tb_azcodpcon) of the destination and origin ditta. Importa fills
    ''' them and compares them case-insensitively before a partial import.
    ''' </summary>
    Public strPDCOrigine As String
    Public strPDCDestinazione As String
    ''' <summary>
    ''' Scratch column lists shared by Importa's loops: strElenco is the target column list and
    ''' strElenco1 the matching select list. Each iteration overwrites both.
    ''' </summary>
    Public strElenco As String
    Public strElenco1 As String
    ''' <summary>
    ''' Accumulator used by ElencoCampi and ElencoCampi1, which both reset it at their start.
    ''' Because it is a field, one list build must finish before the next begins.
    ''' </summary>
    Public strTemp As String
    Public strTmp As String
    Public strWhere As String

    Public strConnPwdMdb As String

    ''' <summary>
    ''' Deletion choices for EliminaDati, copied one for one into the working flags at the start of
    ''' each call. Changing them after that copy has no effect on the running deletion.
    ''' </summary>
    Public bEldaCG_1 As Boolean
    Public bEldaCG_2 As Boolean
    Public bEldaMG As Boolean
    Public bEldaMantieni As Boolean
    Public bEldaPRB As Boolean
    Public bEldaOR As Boolean
    Public bEldaBUD As Boolean
    Public bEldaPR As Boolean
    Public bEldaPM_1 As Boolean
    Public bEldaPM_2 As Boolean
    Public bEldaCRM As Boolean
    Public bEldaDWH As Boolean
    Public bEldaStatistiche As Boolean
    Public bEldaTT As Boolean
    Public bEldaAS_1 As Boolean
    Public bEldaAS_2 As Boolean
    Public bEldaMovc As Boolean
    Public bEldaAnac As Boolean
    Public bEldaEmail As Boolean
    Public bEldaScadEx As Boolean
    Public bEldaAnnullato As Boolean
    ''' <summary>
    ''' Description of the last deletion, appended by ScriviActlog for operation 1. This class only
    ''' reads it, and ScriviActlog writes nothing for that operation while it is empty.
    ''' </summary>
    Public strEldaDesogglog As String

    ''' <summary>
    ''' Connection values of the other database, stored by Importa from its strServer, strDatabase,
    ''' strUtente and strPassword arguments. CopiaDatiTabanaz, CopiaDatiDitta, ElencoCampi and
    ''' ElencoCampi1 read them from here, so they must be set before any of those is called on its
    ''' own.
    ''' </summary>
    Public strImportServer As String
    Public strImportDatabase As String
    Public strImportUtente As String
    Public strImportPassword As String


    Public dsDestinazione As DataSet

    ''' <summary>
    ''' Backing values for the Moduli* properties: the first two start at 1073741823 and the other
    ''' four at 0. Nothing in this file assigns them afterwards, so the properties return these
    ''' starting values.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    '''<summary>
    ''' Purpose: Sovrascrive il default della proprietà Moduli per necessità di gestione
    ''' </summary>
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Replaces the default data-layer name with the CEDI one, then runs the base Init, and reads
    ''' ocldBase only after that call has returned. oCldCedi is then initialised with oApp. Returns
    ''' True whatever the base Init reported.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the base default 'BD__BASE' is replaced; any other name already set, for example by
        ' a derived class, is kept as it is.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BD__CEDI"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The assignment converts ocldBase to CLD__CEDI, so the data-layer object built from
        ' strNomeDal has to be of that type.
        oCldCedi = Me.ocldBase
        oCldCedi.Init(Me.oApp)
        Return True

    End Function

    '''<summary>
    ''' Purpose: Richiama la lettura di tutti i dati e inizializza la proprietà dsShared
    ''' </summary>
    Public Overridable Function Apri(ByRef ds As DataSet) As Boolean

        ' Returns False when GetDataApri reports no data. On success, the database defaults are
        ' applied to TABANAZ before the change handlers are attached, so nothing that step does to
        ' the table reaches the handlers. bHasChanges is cleared last.
        Dim bRet As Boolean = False
        Try

            bRet = Me.oCldCedi.GetDataApri(Me.bMultiditta, Me.strCoddittTmp, ds)
            If bRet = False Then
                Return False
            End If

            Me.oCldCedi.SetTableDefaultValueFromDB("TABANAZ", ds)
            dsShared = ds
            ' The handlers are attached to the TABANAZ table of the dataset passed in. dsShared
            ' keeps a reference to it, so later edits to that table go through BeforeColUpdate and
            ' AfterColUpdate.
            AddHandler dsShared.Tables("TABANAZ").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TABANAZ").ColumnChanged, AddressOf AfterColUpdate
            ' forzo il ricalcolo della variabile bHasChanges
            bHasChanges = False
            Return True


        Catch ex As Exception
            ' Error pattern shared by every Try block in this class. GestErrorCallThrow decides
            ' whether the formatted error is rethrown as NTSException or sent as a remote event.
            ' In the second case control leaves the Catch and the function returns its type's
            ' default, False here.
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    '''<summary>
    ''' Purpose: Visto che siamo su dataset condiviso, si cicla la procedura di modifica per tutte le abbinazioni select-bind
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        ' Runs during ColumnChanging, before the new value is stored. An unchanged value is only
        ' recorded in strPrevCelValue as 'COLUMN;' so that AfterColUpdate can recognise and skip
        ' it; rewriting tb_azrags1 with its current text, for example, appends 'TB_AZRAGS1;'. An
        ' exception rethrown here reaches the code that assigned the value and stops the
        ' assignment.
        Dim str As String = ""
        Try

            ' Both values are turned into strings before ValoriUguali compares them; a DBNull
            ' current value becomes an empty string.
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' controllo lunghezza del dato inserito rispetto al db
            If CheckCellaShort(e, str) = False Then Throw New NTSException(Me.oApp.Tr(Me, 128344957336586147, str))

            ' provo a pensare ad un nome logico per la funzione
            ' es.: TABANAZ/BeforeColUpdate_cestino
            Dim strCheck As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' Per-column hook lookup: for column TB_AZRAGS1 the method searched is
            ' 'BeforeColUpdate_tb_azrags1'. GetMethod with just a name finds only public members
            ' and matches case-sensitively on the runtime type. A derived class must therefore
            ' declare the hook Public, with a lower-case column part and a (sender, e) signature.
            ' An exception inside the hook arrives wrapped by Invoke and goes through the Catch.
            Dim tmp As System.Reflection.MethodInfo = Me.GetType.GetMethod(strCheck)
            If Not (tmp Is Nothing) Then
                tmp.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Sub

    '''<summary>
    ''' Purpose: valori di default e controlli post colupdate sul dataset condiviso
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        ' Runs during ColumnChanged. When BeforeColUpdate left a 'COLUMN;' marker, the marker is
        ' cut out and nothing else happens. The cut length is the name length plus one for the
        ' semicolon, for example 11 characters for 'TB_AZRAGS1;'. An unchanged assignment
        ' therefore sets no change flag, raises no event and runs no hook.
        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If


            ' Al primo update rimane aperto un begin, eliminare comunque
            bHasChanges = True
            ' Tells the client which cell changed, using event code GRIAGG and the text
            ' 'TABLE§COLUMN', for example 'TABANAZ§tb_azcitta'.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Provo a pensare ad un nome logico per la funzione
            ' es.: W0M/AfterColUpdate_perc_scm_vend
            Dim strCheck As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            ' Same reflection lookup as in BeforeColUpdate, here for public methods named
            ' 'AfterColUpdate_' plus the lower-case column name. It runs after the EndEdit calls
            ' above.
            Dim tmp As System.Reflection.MethodInfo = Me.GetType.GetMethod(strCheck)

            If Not (tmp Is Nothing) Then
                tmp.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Sub

    '''<summary>
    ''' Purpose: Utilizzare per controllare l'effettivo cambiamento del dataset
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            ' Reflects only edits made through the TABANAZ handlers since the last Apri. Data
            ' deleted or imported through the data layer by the methods below does not set it.
            Return Me.bHasChanges
        End Get
    End Property

    Public Overridable Function SetIsMultiditta() As Boolean

        Try

            ' Stores the data layer's answer for strCoddittTmp in bMultiditta, which the next Apri
            ' passes to GetDataApri, and also returns it. After a handled error the field keeps
            ' its old value and False is returned.
            Me.bMultiditta = Me.oCldCedi.IsDbMultiDitta(Me.strCoddittTmp)
            Return Me.bMultiditta

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function
    ''' <summary>
    ''' Builds a fixed-layout text with the ditta's identity fields, each wrapped in single quotes,
    ''' followed by the operation details. It writes the text through the data layer for the current
    ''' ditta under program BS--CEDI and table tabanaz. nTipoOperazione 0 appends the import
    ''' description strImpdDesogglog, and 1 appends the deletion description strEldaDesogglog.
    ''' </summary>
    Public Overridable Sub ScriviActlog(ByVal nTipoOperazione As Integer, ByVal stredCodditt As String, ByVal stredTb_azrags1 As String, ByVal stredTb_azrags2 As String, ByVal stredTb_azindir As String, ByVal stredTb_azcitta As String, ByVal stredTb_azcap As String, ByVal stredTb_azprov As String, ByVal stredTb_azcodf As String, ByVal stredTb_azpiva As String)
        Try
            Dim strTestoNoteActlog As String

            ' Skips the log write when the description for the chosen operation is empty. Any
            ' other nTipoOperazione value passes both Select statements, so the text ends at the
            ' 'Tipo operazione' label and is still written.
            Select Case nTipoOperazione

                Case 0
                    If strImpdDesogglog = "" Then Exit Sub

                Case 1
                    If strEldaDesogglog = "" Then Exit Sub
            End Select

            strTestoNoteActlog = "Copia/eliminazione dati ditta" & vbCrLf & vbCrLf & _
                          " - Codice ditta.............................: " & "'" & stredCodditt & "'" & vbCrLf & _
                          " - Ragione sociale 1........................: " & "'" & stredTb_azrags1 & "'" & vbCrLf & _
                          " - Ragione sociale 2........................: " & "'" & stredTb_azrags2 & "'" & vbCrLf & _
                          " - Indirizzo................................: " & "'" & stredTb_azindir & "'" & vbCrLf & _
                          " - Città/località...........................: " & "'" & stredTb_azcitta & "'" & vbCrLf & _
                          " - C.A.P....................................: " & "'" & stredTb_azcap & "'" & vbCrLf & _
                          " - Provincia................................: " & "'" & stredTb_azprov & "'" & vbCrLf & _
                          " - Codice Fiscale...........................: " & "'" & stredTb_azcodf & "'" & vbCrLf & _
                          " - Partita Iva..............................: " & "'" & stredTb_azpiva & "'" & vbCrLf & _
                          " - Tipo operazione..........................: "

            Select Case nTipoOperazione

                Case 0
                    strTestoNoteActlog &= "'Importazione dati da altra ditta'" & vbCrLf & _
                                      " - Dati importazione........................: " & vbCrLf & _
                                      strImpdDesogglog

                Case 1
                    strTestoNoteActlog &= "'Eliminazione dati'" & vbCrLf & _
                                          " - Dati eliminazione........................: " & vbCrLf & _
                                          strEldaDesogglog
            End Select

            ' Salvataggio aggiornamento su ActLog
            bOkActlog = Me.oCldCedi.ScriviActLog(Me.strDittaCorrente, "BS--CEDI", "tabanaz", "tabanaz", CStrSQL(Me.strDittaCorrente), "M", "E", strTestoNoteActlog, False)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Sub
#Region "FUNZIONI GESTIONE DATI GUI"

    ''' <summary>
    ''' Runs the confirmed deletion of the chosen data groups of one ditta. The flags are copied
    ''' first so every step sees one consistent set. The user must then answer YES; after that a
    ''' warning may be shown, a progress event is raised and the steps run. Returns True only when
    ''' every step succeeds.
    ''' </summary>
    Public Overridable Function EliminaDati(ByVal stredCodditt As String) As Boolean

        Dim oRes As NTSEventArgs = Nothing
        Dim strMsg As String
        Try

            Me.bCG_1 = Me.bEldaCG_1
            Me.bCG_2 = Me.bEldaCG_2
            Me.bMG = Me.bEldaMG
            Me.bPRB = Me.bEldaPRB
            Me.bOR = Me.bEldaOR
            Me.bBUD = Me.bEldaBUD
            Me.bPR = Me.bEldaPR
            Me.bPM_1 = Me.bEldaPM_1
            Me.bPM_2 = Me.bEldaPM_2
            Me.bCRM = Me.bEldaCRM
            Me.bDWH = Me.bEldaDWH
            Me.bStatistiche = Me.bEldaStatistiche
            Me.bTT = Me.bEldaTT
            Me.bAS_1 = Me.bEldaAS_1
            Me.bAS_2 = Me.bEldaAS_2
            Me.bAnac = Me.bEldaAnac
            Me.bMovc = Me.bEldaMovc
            Me.bMantieni = Me.bEldaMantieni
            Me.bEmail = Me.bEldaEmail
            Me.bScadEx = Me.bEldaScadEx

            strMsg = "ATTENZIONE!!!" & vbCrLf & vbCrLf & "I dati selezionati saranno eliminati definitivamente dall'archivio della ditta " & _
             "'" & stredCodditt & "'." & vbCrLf & vbCrLf & "Procedere con la cancellazione?"
            ' The client answers the yes/no question through RetValue on this same event object,
            ' which is read back right after ThrowRemoteEvent returns. Any reply other than YES
            ' cancels before anything is deleted.
            oRes = New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 128344979226586147, strMsg))
            Me.ThrowRemoteEvent(oRes)

            If oRes.RetValue <> "YES" Then
                Return False
            End If

            ' Only an informational message, not a question: the deletion goes ahead whether or
            ' not it is shown.
            If Me.bMG = True Or Me.bPRB = True Or Me.bOR = True Then
                If Me.bMantieni <> True Then
                    strMsg = "Dopo aver eliminato questi dati ricostruire i Progressivi di Magazzino per la ditta " & _
                    "'" & stredCodditt & "' con l'apposita utility."
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128344978430648647, strMsg)))
                End If
            End If

            ' Progress notice whose event code carries the text after the 'CANCELDIT:' prefix; the
            ' second argument is empty.
            Me.ThrowRemoteEvent(New NTSEventArgs("CANCELDIT:Eliminazione dati relativi alla ditta '" & stredCodditt & "' in corso...", ""))

            ' Steps run in this fixed order and stop at the first one returning False. GoTo jumps
            ' past 'Return True' to the end label, so the function returns False and later groups
            ' are left untouched. Groups already deleted are not restored by this method. A step
            ' whose flag is off simply returns True.
            If EliminaCG_1(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaCG_2(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaMG(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaPRB(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaOR(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaBUD(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaPR(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaPM_1(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaPM_2(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaCRM(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaDWH(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaStatistiche(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaAS_1(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaAS_2(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaTT(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaMovc(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaAnac(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaEmail(stredCodditt) = False Then GoTo ERR_EXIT
            If EliminaScadEx(stredCodditt) = False Then GoTo ERR_EXIT

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
ERR_EXIT:
    End Function

    ''' <summary>
    ''' Pattern shared by the Elimina* group methods. The working flag filled by EliminaDati gates
    ''' the call, the data layer performs the deletion for the given ditta, and its Boolean result
    ''' is returned. A handled exception yields False, which stops EliminaDati's chain.
    ''' </summary>
    Public Overridable Function EliminaCG_1(ByVal stredCodditt As String) As Boolean
        Try
            If Me.bCG_1 = False Then Return True
            Return Me.oCldCedi.EliminaCG_1(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function EliminaCG_2(ByVal stredCodditt As String) As Boolean
        Try
            If Me.bCG_2 = False Then Return True
            Return Me.oCldCedi.EliminaCG_2(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaMG(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bMG = False Then Return True
            ' TabNuma is updated for the ditta before the MG deletion. bMantieni is handed to the
            ' data layer together with the code.
            Me.oCldCedi.EliminaDatiUpdateTabNuma(stredCodditt)
            Return Me.oCldCedi.EliminaMG(stredCodditt, Me.bMantieni)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))

        End Try

    End Function

    Public Overridable Function EliminaPRB(ByVal stredCodditt As String) As Boolean
        Dim bRet As Boolean = False
        Dim strFiltro As String = ""
        Try


            If Me.bPRB = False Then Return True

            ' After the PRB deletion the method moves on to the .PIK files. It returns True
            ' whenever no exception occurs, whatever this data-layer call reports.
            Me.oCldCedi.EliminaPRB(stredCodditt)

            ' Eliminazione dei file '.PIK'
            ' Send msgyesno primo
            ' Abs. Dir. dei file PIK
            ' (Default payroll) drive del Report Dir
            strFiltro = Mid$(Me.oApp.RptDir, 1, Len(Me.oApp.RptDir) - 3) & "asc\"
            ' Letta da Setting.INI se esiste: ha la precedenza sul default
            strFiltro = Me.oCldCedi.GetSettingBus("OPZIONI", ".", ".", "PikDir", strFiltro, ".", strFiltro)

            ' Folder derivation: the last three characters of RptDir are dropped and 'asc\' is
            ' appended, so an RptDir of 'C:\app\rpt' gives 'C:\app\asc\'. The folder value must
            ' end with a separator, because the '*.PIK' pattern is appended to it directly.
            Dim strDefault As String = strFiltro & "*.PIK"
            Dim strFiles As String()
            ' GetFiles lists every file in the folder, not only .PIK files. It throws when the
            ' folder does not exist; that error goes through the Catch and the method returns
            ' False.
            strFiles = System.IO.Directory.GetFiles(strFiltro)

            ' The question is asked when the folder holds any file at all. bRet becomes True only
            ' after a YES and when at least one name ends in '.PIK'. Kill then removes every file
            ' matching the '*.PIK' pattern.
            If strFiles.Length > 0 Then
                Dim oRes As NTSEventArgs = Nothing
                oRes = New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 128346010632253537, "Procedere con la cancellazione dei file .PIK?"))
                Me.ThrowRemoteEvent(oRes)
                If oRes.RetValue = "YES" Then
                    Dim cnt As Integer
                    For cnt = 0 To strFiles.Length - 1
                        If Right$(strFiles(cnt), 4) = ".PIK" Then
                            bRet = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If bRet = True Then Kill(strDefault)
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaOR(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bOR = False Then Return True
            Return Me.oCldCedi.EliminaOR(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaBUD(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bBUD = False Then Return True
            Return Me.oCldCedi.EliminaBUD(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaPR(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bPR = False Then Return True
            Return Me.oCldCedi.EliminaPR(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function EliminaPM_1(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bPM_1 = False Then Return True
            Return Me.oCldCedi.EliminaPM_1(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function EliminaPM_2(ByVal stredCodditt As String) As Boolean

        Try

            If Me.bPM_2 = False Then Return True
            Return Me.oCldCedi.EliminaPM_2(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaCRM(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bCRM = False Then Return True
            Return Me.oCldCedi.EliminaCRM(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaDWH(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bDWH = False Then Return True
            Return Me.oCldCedi.EliminaDWH(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaStatistiche(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bStatistiche = False Then Return True
            Return Me.oCldCedi.EliminaStatistiche(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaAS_1(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bAS_1 = False Then Return True
            Return Me.oCldCedi.EliminaAS_1(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaAS_2(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bAS_2 = False Then Return True
            Return Me.oCldCedi.EliminaAS_2(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaTT(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bTT = False Then Return True
            Return Me.oCldCedi.EliminaTT(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaMovc(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bMovc = False Then Return True
            Return Me.oCldCedi.EliminaMovc(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaAnac(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bAnac = False Then Return True
            Return Me.oCldCedi.EliminaAnac(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    Public Overridable Function EliminaEmail(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bEmail = False Then Return True
            Return Me.oCldCedi.EliminaEmail(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function EliminaScadEx(ByVal stredCodditt As String) As Boolean

        Try
            If Me.bScadEx = False Then Return True
            Return Me.oCldCedi.EliminaScadex(stredCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Not gated by any flag and reads no fields: it forwards the code to the data layer and
    ''' returns its answer, or False after a handled error.
    ''' </summary>
    Public Overridable Function ControllaEsistenzaMovcesp(ByVal strCodditt As String) As Boolean
        Try

            Return Me.oCldCedi.ControllaEsistenzaMovcesp(strCodditt)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "FUNZIONI IMPORTAZIONE DATI GUI"

    ''' <summary>
    ''' These check methods only forward to the data layer, which fills the passed dataset by
    ''' reference. A False result can come either from the data layer or from a handled error.
    ''' </summary>
    Public Overridable Function CheckCoddittOr(ByVal stredCoddittOr As String, ByRef ds As DataSet) As Boolean
        Try

            Return Me.oCldCedi.CheckCoddittOr(stredCoddittOr, ds)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CheckDatabase(ByVal strName As String, ByRef ds As DataSet) As Boolean
        Try

            Return Me.oCldCedi.CheckDatabase(strName, ds)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CheckCoddittOrAltroDb(ByVal strDitta As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String, ByRef ds As DataSet) As Boolean
        Try

            Return Me.oCldCedi.CheckCoddittOrAltroDb(strDitta, strImportServer, strImportDatabase, strImportUtente, strImportPassword, ds)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Receives its connection values as arguments and does not store them; only Importa copies
    ''' connection values into the strImport* fields.
    ''' </summary>
    Public Overridable Function CheckConnectionAltroDB(ByVal strServer As String, ByVal strDatabase As String, ByVal strUtente As String, ByVal strPassword As String) As Boolean
        Try

            Return Me.oCldCedi.CheckConnectionAltroDB(strServer, strDatabase, strUtente, strPassword)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' The ditta codes come from the arguments, but the other-database connection comes from the
    ''' strImport* fields. A call with bopAltrodb from outside Importa therefore needs those fields
    ''' set first. Importa calls this method after the full table copy.
    ''' </summary>
    Public Overridable Function CopiaDatiTabanaz(ByVal stredCoddittOr As String, ByVal strlbCoddittDest As String, ByVal bopAltrodb As Boolean) As Boolean
        Try

            ' Copia dati dalla tabanaz della ditta di origine a quella di destinazione
            Return Me.oCldCedi.CopiaDatiTabanaz(stredCoddittOr, strlbCoddittDest, bopAltrodb, strImportServer, strImportDatabase, strImportUtente, strImportPassword)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Copies data from the origin ditta (stredCoddittOr) into the destination ditta
    ''' (strlbCoddittDest) in up to two passes. bopImporta0 clears and copies every table listed in
    ''' OrderTbl. bopImporta1 copies only the tables in dttTabelleSelect (columns 'cod' and 'val'),
    ''' following bopSostituisci and bopSovrascrivi. Checks and questions come first, and every
    ''' early Exit Function returns False. Only a complete run reaches the closing message, builds
    ''' strImpdDesogglog and returns True.
    ''' </summary>
    Public Overridable Function Importa(ByVal bopImporta0 As Boolean, ByVal bopImporta1 As Boolean, ByVal strlbCoddittDest As String, ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal bckScollegaAG As Boolean, ByVal bckAbilPS As Boolean, ByVal bckDisabPS As Boolean, ByVal bckSvuotaPN As Boolean, ByVal bopSostituisci As Boolean, ByVal bopSovrascrivi As Boolean, ByVal bopAccoda As Boolean, ByVal bopStessodb As Boolean, ByVal strlbDesdittDest As String, ByVal strlbDesdittOr As String, ByVal dttTabelleSelect As System.Data.DataTable, ByVal strServer As String, ByVal strDatabase As String, ByVal strUtente As String, ByVal strPassword As String) As Boolean


        Dim strErrore As String = ""
        Dim strSql As String = ""
        Dim dsOrderTbl As DataSet = Nothing
        Dim dsDitteNoAnag As DataSet = Nothing
        Dim oRes As NTSEventArgs = Nothing
        Dim dsDest As DataSet = Nothing
        Dim dsOrig As DataSet = Nothing
        Dim i As Integer
        Dim n As Integer
        Dim strWhere As String
        Dim bABil1 As Boolean
        Dim bABil2 As Boolean

        Try


            'Elaborazioni preliminari per importazione dati

            strImportServer = strServer
            ' The connection values are kept in fields because ElencoCampi, ElencoCampi1,
            ' CopiaDatiDitta and CopiaDatiTabanaz read them from there instead of from parameters.
            strImportDatabase = strDatabase
            strImportUtente = strUtente
            strImportPassword = strPassword

            ' Unicode guard for another database. The first call reads the origin's column type
            ' through the import connection; the second (True, empty connection) reads the current
            ' database's type. Only an nvarchar origin with a varchar destination stops the
            ' import; every other pair is let through. Both reads take the first row of the
            ' RELEASE table.
            If bopStessodb = False Then

                Dim dsRelease As DataSet = Nothing
                Me.oCldCedi.VerificaDatabaseUnicode(False, strImportServer, strImportDatabase, strImportUtente, strImportPassword, dsRelease)

                If CLN__STD.NTSCStr(dsRelease.Tables("RELEASE").Rows(0).Item("data_type")) = "nvarchar" Then

                    Me.oCldCedi.VerificaDatabaseUnicode(True, "", "", "", "", dsRelease)

                    If CLN__STD.NTSCStr(dsRelease.Tables("RELEASE").Rows(0).Item("data_type")) = "varchar" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 130582676355167221, "Attenzione, importazione non possibile se il database di partenza è un database 'Unicode' e il database di destinazione non è 'Unicode'.")))
                        Return False
                    End If

                End If

            End If

            If bopImporta1 = True Then


                'Controllo selezione voci utile nel caso sia stata scelta l'importazione di alcuni dati

                Me.bSelezione = False

                ' The flags are cleared on every call, so selections from an earlier import cannot
                ' carry over. bSelezione is set for any row, including codes other than the five
                ' below.
                Me.bAnagraC = False
                Me.bAnagraF = False
                Me.bAnalink = False
                Me.bTabbanc = False
                Me.bTabcove = False

                Dim rRiga As DataRow
                Dim strSel As String
                For Each rRiga In dttTabelleSelect.Rows
                    strSel = rRiga.Item("cod").ToString
                    Select Case strSel
                        Case "anagraC"
                            Me.bAnagraC = True
                        Case "anagraF"
                            Me.bAnagraF = True
                        Case "analink"
                            Me.bAnalink = True
                        Case "tabbanc"
                            Me.bTabbanc = True
                        Case "tabcove"
                            Me.bTabcove = True
                    End Select
                    Me.bSelezione = True
                Next

                ' With nothing selected, the user is told and the function ends, returning False.
                If Me.bSelezione = False Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128346010632253536, "Selezionare almeno una voce prima di passare all'importazione dei dati.")))
                    Exit Function
                End If


                'Controllo Pdc diversi tra origine e destinazione se si è scelto di importare uno dei dati:
                'Clienti, Fornitori, Collegamenti CG/CA, Banche con estratto conto, Contropartite vendite ditta

                If Me.bAnagraC = True Or Me.bAnagraF = True Or Me.bAnalink = True Or Me.bTabbanc = True Or Me.bTabcove = True Then

                    ' The chart-of-accounts check runs only when one of these five codes is
                    ' selected. If the destination TABANAZ row is missing, its code is taken as
                    ' empty, which differs from any non-empty origin code and blocks the import.
                    Me.oCldCedi.ImportaSelectTabanaz(strlbCoddittDest, dsDest)
                    If dsDest.Tables("TABANAZ").Rows.Count > 0 Then
                        Me.strPDCDestinazione = CLN__STD.NTSCStr(dsDest.Tables("TABANAZ").Rows(0).Item("tb_azcodpcon"))
                    Else
                        Me.strPDCDestinazione = ""
                    End If

                    Me.oCldCedi.ControllaTabAnaz(stredCoddittOr, bopAltrodb, strImportServer, strImportDatabase, strImportUtente, strImportPassword, dsOrig)
                    If dsOrig.Tables("TABELLA").Rows.Count > 0 Then
                        Me.strPDCOrigine = CLN__STD.NTSCStr(dsOrig.Tables("TABELLA").Rows(0).Item("tb_azcodpcon"))
                    End If

                    ' Messaggio di elaborazione no possibile 
                    ' Raggruppare gli elementi da giustificare
                    If Me.strPDCDestinazione.ToLower <> Me.strPDCOrigine.ToLower Then

                        ' The refusal message lists each selected code that depends on the chart
                        ' of accounts; with anagraC and tabbanc selected, for example, it names
                        ' Clienti and Banche. The function then ends, returning False.
                        strMsg = "Fra i vari dati sono stati selezionati:" & vbCrLf

                        If bAnagraC = True Then strMsg = strMsg & " - Clienti" & vbCrLf
                        If bAnagraF = True Then strMsg = strMsg & " - Fornitori" & vbCrLf
                        If bAnalink = True Then strMsg = strMsg & " - Collegamenti CG/CA" & vbCrLf
                        If bTabbanc = True Then strMsg = strMsg & " - Banche" & vbCrLf
                        If bTabcove = True Then strMsg = strMsg & " - Contropartite vendite ditta" & vbCrLf

                        strMsg = strMsg & "Mentre il Piano dei Conti delle aziende (di origine e di destinazione) non è lo stesso." & vbCrLf & _
                        "Elaborazione non possibile."

                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128346011873366716, strMsg)))
                        Exit Function

                    End If

                End If


                'Conferma richiesta di importazione dei dati

                strMsg = "Procedere con l'importazione dei dati dalla ditta '" & stredCoddittOr & "' sulla ditta '" & strlbCoddittDest & "'?"
                ' The confirmation is asked only for a partial import, after all checks pass and
                ' before any change. A full import alone (bopImporta0 without bopImporta1)
                ' proceeds without this question.
                oRes = New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 128346014398766296, strMsg))
                Me.ThrowRemoteEvent(oRes)
                If oRes.RetValue <> "YES" Then
                    Return False
                End If

            End If

            If bopImporta0 = True Then

                ' Leggi la OrderTbl
                Me.oCldCedi.ImportaGetOrderTbl(dsOrderTbl)
                ' An empty OrderTbl ends the function with False, because the table order drives
                ' both the clearing and the copying.
                If dsOrderTbl.Tables("ORDERTBL").Rows.Count = 0 Then
                    strMsg = "Tabella 'OrderTbl' vuota. Impossibile stabilire l'ordine delle operazioni da eseguire." & vbCrLf & _
                    "Operazione Annullata."
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128346017755211396, strMsg)))
                    Exit Function
                End If

                ' Clearing walks OrderTbl backwards, last entry first. Going from the end also
                ' keeps indexes valid when excluded rows are taken out of Rows by Delete plus
                ' AcceptChanges. Copying below walks the remaining rows forwards, so tables are
                ' emptied in the reverse of the order in which they are filled.
                For i = dsOrderTbl.Tables("ORDERTBL").Rows.Count - 1 To 0 Step -1

                    Select Case CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab"))
                        ' These tables are removed from the list, so their destination data is
                        ' neither cleared nor copied.
                        Case "dwdatisto", "movcassa", "movpunti", "rechiusc", "rechiuscd", "supostt", "surelaznoditta", "suconf"
                            ' tabelle escluse dall'importazione: tolte dall'elenco
                            dsOrderTbl.Tables("ORDERTBL").Rows(i).Delete()
                            dsOrderTbl.Tables("ORDERTBL").Rows(i).AcceptChanges()
                        Case Else
                            ' Cancellazione dati tabella Tabella della ditta Destinazione
                            Me.oCldCedi.ImportaDeleteTabella(strlbCoddittDest, CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")))
                    End Select

                Next

                ' Leggi la struttura della tabella Destinazione

                For i = 0 To dsOrderTbl.Tables("ORDERTBL").Rows.Count - 1

                    ' Costruisco elenco dei campi (elenco se la dim del campo è < di 245 o > di 350) per insert da db/origine a db/destinazione
                    strElenco = ElencoCampi(CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")), False, bopAltrodb)
                    ' Aggiungere uno spazio
                    strElenco = " " & strElenco


                    ' La select parte dalla stessa lista eccetto gestire il problema del
                    ' campo codditt che va comunque modificato con lo stesso valore
                    strElenco1 = ElencoCampi1(CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")), bopAltrodb)
                    ' Replaces the first occurrence of 'codditt' in the select list with the
                    ' destination code passed through CStrSQL, so copied rows get the destination
                    ' ditta. For 'tb_num, codditt, descr', InStr gives 9: the result keeps
                    ' 'tb_num, ', inserts the quoted code and resumes at position 16 with ',
                    ' descr'. The list must contain 'codditt', and no earlier column name may
                    ' contain that text.
                    n = InStr(strElenco1, "codditt")
                    strElenco1 = Mid$(strElenco1, 1, n - 1) & CStrSQL(strlbCoddittDest) & Mid$(strElenco1, n + 7)


                    ' popola legami : punta alla tabella anagra/leads/anaclfo , aggiornando la ditta se è "codici" vuoti
                    ' rechiusc/recusid: statistiche
                    If bopAltrodb Then

                        ' With another database, a failed table is reported together with the data
                        ' layer's error text, and the loop continues with the next table. A full
                        ' import can therefore end with some tables only partly copied.
                        If Not Me.oCldCedi.ImportaDaAltroDb(stredCoddittOr, CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")), strElenco, strElenco1, strSql, strImportServer, strImportDatabase, strImportUtente, strImportPassword, strErrore) Then
                            ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128357186709601517, "Attenzione ! nel trasferimento dati della tabella " & CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")) & " il trasferimento non è riuscito o non è riuscita completamente per ragioni, probabilmente,  di  integrità referenziale . Proseguo ugualmente. Verificare la coerenza dei dati." & vbCrLf & "Errore: |" & strErrore & "|")))
                        End If

                    Else
                        ' Mov. Magazzino
                        ' DDT vendita / ddt acquisto
                        ' distinta base

                        ' popola legami : punta alla tabella anagra/leads/anaclfo , aggiornando la ditta se è "codici" vuoti
                        ' rechiusc/recusid: statistiche

                        ' Copia dati tabella Tabella della ditta di Origine
                        ' Importante che per il db di destinazione la dim della stringa sia inferiore a 350 caratteri per sicurezza (nel caso di Cedi).
                        ' Gestire nome tabella Tabella che cambia tipo di dati trasferiti di volta in volta ed anche in funzione di Bopaltrodb:
                        If CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")).ToUpper = "TABNUMA" Then

                            ' Within the current database, TABNUMA goes through a separate
                            ' select-then-insert routine; all other tables use a direct insert
                            ' from the origin ditta.
                            Me.oCldCedi.ImportaSelectPoiInsertIntoTabella(CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")), strElenco, strElenco1, stredCoddittOr)

                        Else
                            Me.oCldCedi.ImportaInsertIntoTabella(CLN__STD.NTSCStr(dsOrderTbl.Tables("ORDERTBL").Rows(i).Item("ot_nometab")), strElenco, strElenco1, stredCoddittOr)

                        End If

                    End If

                Next

                ' After all tables are copied, the origin's TABANAZ settings are copied to the
                ' destination. ImportaElaborazioniParticolari then applies the four check-box
                ' options to the destination ditta.
                CopiaDatiTabanaz(stredCoddittOr, strlbCoddittDest, bopAltrodb)

                ' Esegue dopo l'importazione di alcune delle tabelle
                Me.oCldCedi.ImportaElaborazioniParticolari(bckScollegaAG, bckAbilPS, bckDisabPS, bckSvuotaPN, strlbCoddittDest)

                bImpdRefresh = True

                ' A reminder shown only when bckAbilPS was chosen; it does not stop the import.
                If bckAbilPS = True Then
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128346037514207036, "Ricordarsi di predisporre  un sottoconto 'EFFETTI ATTIVI' gestito a partite e scadenze ! ")))
                End If

            End If


            If bopImporta1 = True Then

                ' Partial-import loop, one row of dttTabelleSelect at a time. The code in 'cod',
                ' compared in lower case, picks strParam and strNomeTabella. 'anagraC', 'anagraF'
                ' and 'anagraS' all target anagra, with types C, F and S; any other code is itself
                ' the table name.
                For i = 0 To dttTabelleSelect.Rows.Count - 1

                    ' Inizializzazione variabile globale di appoggio
                    ' utilizzata in Copia/Insert/Drop...(from db to db) 
                    Select Case dttTabelleSelect.Rows(i).Item("cod").ToString.ToLower
                        Case "anagrac"
                            strParam = "C"
                            strNomeTabella = "anagra"
                        Case "anagraf"
                            strParam = "F"
                            strNomeTabella = "anagra"
                        Case "anagras"
                            strParam = "S"
                            strNomeTabella = "anagra"
                        Case Else
                            strParam = ""
                            strNomeTabella = dttTabelleSelect.Rows(i).Item("cod").ToString

                    End Select

                    'Cancellazione dati relativi alla Tabella in base all'elemento selezionato
                    If bopSostituisci = True Then
                        ' With bopSostituisci, the destination rows are cleared first through
                        ' DelData, which reads the strNomeTabella and strParam just set. DelData
                        ' reports its own failures and still returns True, so the loop stops here
                        ' only after a handled exception.
                        If DelData(dttTabelleSelect.Rows(i).Item("val").ToString, strlbCoddittDest) = False Then
                            Exit Function
                        End If
                    End If


                    ' Dependent tables are copied around the main one: tabclca and tabmaca before
                    ' anagca, the artroot/artvar/articotc/artacce/artfasi/artkit group before
                    ' artico, and barcode/artval/valarti/tabtipa/artcona after it. The overwrite
                    ' argument is bopSovrascrivi Or bopSostituisci, so it is False only when
                    ' neither is chosen, such as with bopAccoda alone. Any False from
                    ' CopiaDatiDitta ends the function with False.
                    If strNomeTabella = "anagca" Then

                        'Copia dati relativi alla Tabella tabclca partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("tabclca", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "tabclca", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If
                        'Copia dati relativi alla Tabella tabmaca partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("tabmaca", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "tabmaca", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                    End If

                    ' qualche tab in piunell'ambito di artico
                    If strNomeTabella = "artico" Then

                        ' Aggiunte le valorizzazioni delle tabelle collegate alla tabella artico:
                        ' variante, anagrafiche, articoli

                        'Copia dati relativi alla Tabella artroot partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("artroot", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artroot", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella artvar partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("artvar", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artvar", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella articotc partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("articotc", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "articotc", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella artacce partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("artacce", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artacce", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella artfasi partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("artfasi", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artfasi", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella artkit partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("artkit", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artkit", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                    End If

                    'Copia dati relativi alla Tabella selezionata partendo dalla Ditta di Origine

                    strElenco = ElencoCampi(strNomeTabella, False, bopAltrodb)
                    If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, strNomeTabella, strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                        Exit Function
                    End If


                    ' codice a barre collegato ad artico
                    If strNomeTabella = "artico" Then

                        ' Articolo
                        ' Aggiunte le valorizzazioni delle tabelle collegate alla tabella artico:
                        ' barcode, valart, valarti
                        ' + tabtipa

                        ' Codice a barre
                        strElenco = ElencoCampi("barcode", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "barcode", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        ' Articolo / valorizzazione
                        strElenco = ElencoCampi("artval", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artval", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        ' Articolo / valorizzazione (inventario) inserito o eliminato
                        strElenco = ElencoCampi("valarti", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "valarti", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        strElenco = ElencoCampi("tabtipa", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "tabtipa", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If


                        strElenco = ElencoCampi("artcona", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "artcona", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If


                    End If


                    ' For anagra of type C or F: leads only for C, then anaext, destdiv and
                    ' organig for both. The '|1' and '|2' suffixes and the 'L' type are passed to
                    ' the data layer as they are. ElencoCampi is called with bAddTableCodditt True
                    ' here, so codditt comes out qualified, as in 'destdiv.codditt'.
                    If strNomeTabella = "anagra" And strParam <> "S" Then

                        ' Cliente / Potenziale
                        ' Aggiunte le valorizzazioni delle tabelle collegate alla tabella cliente/potenziale: leads , anaext, destdiv (rif.), organig (rif.)

                        ' Cliente
                        If strParam = "C" Then
                            strElenco = ElencoCampi("leads", False, bopAltrodb)
                            If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "leads", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                                Exit Function
                            End If

                        End If

                        ' Campi generici di anagrafica
                        strElenco = ElencoCampi("anaext", False, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "anaext", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        ' Luoghi di carico dei clienti
                        strElenco = ElencoCampi("destdiv", True, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "destdiv|1", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        ' Organigramma aziendquale (rif.)
                        strElenco = ElencoCampi("organig", True, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "organig|1", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        If strParam = "C" Then


                            ' Organigramma aziendale  (rif.) -- lato "Agente
                            strElenco = ElencoCampi("organig", True, bopAltrodb)
                            If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "organig|2", "L", stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                                Exit Function
                            End If

                        End If

                    End If

                    ' quello che dipende dalle anagrafiche e/o dal flag multiditta dipende anche se multiditta
                    ' distinte basi
                    If strNomeTabella = "artico" Then

                        'Copia dati relativi alle Tabelle Listini
                        strWhere = " lc_codart <> ' ' AND lc_conto = 0"
                        ' Price lists, amount discounts and commissions: with artico selected, the
                        ' rows copied are those with an article code and account 0. CopiaDatiLis,
                        ' CopiaDatiScon and CopiaDatiProv return True without copying unless
                        ' bopSostituisci is set. strWhere here is the local variable, which hides
                        ' the public field of the same name.
                        If CopiaDatiLis(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If


                        'Copia dati relativi alle Tabelle Sconti per importo
                        strWhere = " so_codart <> ' ' AND so_conto = 0"
                        If CopiaDatiScon(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If


                        'Copia dati relativi alle Tabelle Provvigioni
                        strWhere = " per_codart <> ' ' AND per_conto = 0"
                        If CopiaDatiProv(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If

                        ' bABil1 records that the article-only rows were handled; bABil2 does the
                        ' same for the account-only rows of anagra of type C or F.
                        bABil1 = True

                    End If

                    ' For anagra of type C or F, the filters keep rows with a blank article code
                    ' whose account belongs to an anagra row of that same type, the type being
                    ' quoted by CStrSQL. anagraS sets neither filter nor bABil2.
                    If strNomeTabella = "anagra" And (strParam = "C" Or strParam = "F") Then


                        'Copia dati relativi alle Tabelle Listini
                        strWhere = " lc_codart = ' ' AND lc_conto <> 0 AND lc_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = " & CLN__STD.CStrSQL(strParam) & ")"
                        If CopiaDatiLis(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If


                        'Copia dati relativi alle Tabelle Sconti per importo
                        strWhere = " so_codart = ' ' AND so_conto <> 0 AND so_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = " & CLN__STD.CStrSQL(strParam) & ")"
                        If CopiaDatiScon(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If


                        'Copia dati relativi alle Tabelle Provvigioni
                        strWhere = " per_codart = ' ' AND per_conto <> 0 AND per_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = " & CLN__STD.CStrSQL(strParam) & ")"
                        If CopiaDatiProv(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If

                        bABil2 = True

                    End If

                    ' Rows with both an article and an account, plus codarfo, are copied once both
                    ' flags are set, whichever of artico and anagra came first; the flags are then
                    ' cleared. With selections artico, anagraC and anagraF, this block runs after
                    ' anagraC only. After the reset, anagraF sets bABil2 again, but bABil1 stays
                    ' False.
                    If bABil1 And bABil2 Then
                        'Copia dati relativi alle Tabelle Listini
                        strWhere = " lc_codart <> ' ' AND lc_conto <> 0 AND lc_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = 'C' OR an_tipo = 'F')"
                        If CopiaDatiLis(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alle Tabelle Sconti per importo
                        strWhere = " so_codart <> ' ' AND so_conto <> 0 AND so_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = 'C' OR an_tipo = 'F')"
                        If CopiaDatiScon(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alle Tabelle Provvigioni
                        strWhere = " per_codart <> ' ' AND per_conto <> 0 AND per_conto IN (SELECT an_conto FROM anagra WHERE an_tipo = 'C' OR an_tipo = 'F')"
                        If CopiaDatiProv(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword, bopSostituisci) = False Then
                            Exit Function
                        End If

                        'Copia dati relativi alla Tabella codarfo partendo dalla Ditta di Origine
                        strElenco = ElencoCampi("codarfo", True, bopAltrodb)
                        If CopiaDatiDitta(bopSovrascrivi Or bopSostituisci, strElenco, "codarfo", strParam, stredCoddittOr, bopAltrodb, strlbCoddittDest) = False Then
                            Exit Function
                        End If

                        bABil1 = False
                        bABil2 = False

                    End If

                Next

            End If

            ' Reached only when no check or copy step ended the function early. The description
            ' below is built afterwards, so an aborted import leaves strImpdDesogglog as the
            ' previous run left it.
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", Me.oApp.Tr(Me, 128346044262009876, "Operazione terminata.")))

            ' Import description for ScriviActlog. It lists the destination, then the mode that
            ' ran: full, or partial with its option and each selected code indented by 15 spaces.
            ' The origin follows.
            strImpdDesogglog = "          . Ditta di destinazione..............................................: '" & strlbCoddittDest & "' " & strlbDesdittDest & vbCrLf & _
                        "          . Importa............................................................: "

            If bopImporta0 = True Then
                strImpdDesogglog &= "'Tutti i dati'" & vbCrLf
            End If

            If bopImporta1 = True Then
                strImpdDesogglog &= "'Alcuni i dati' "
                If bopAccoda = True Then strImpdDesogglog &= "('Accoda nuovi record')" & vbCrLf
                If bopSostituisci = True Then strImpdDesogglog &= "('Sostituisci completamente')" & vbCrLf
                If bopSovrascrivi = True Then strImpdDesogglog &= "('Sovrascrivi a parità di codice')" & vbCrLf

                For i = 0 To dttTabelleSelect.Rows.Count - 1
                    strImpdDesogglog &= Space(15) & " . '" & dttTabelleSelect.Rows(i).Item("cod").ToString & "'" & vbCrLf
                Next
            End If

            strImpdDesogglog &= "          . Ditta di origine...................................................: "
            If bopStessodb = True Then
                strImpdDesogglog &= "'Database corrente'" & vbCrLf
            Else
                ' For another database, the server, user and database are written, but the
                ' password is replaced by asterisks; the four check-box options and the origin
                ' code follow. For the current database only 'Database corrente' is written, and
                ' the options are omitted.
                strImpdDesogglog &= "'Altro database'" & "( Server: " & strServer & " User: " & strUtente & " Password: " & "********" & " Database: " & strDatabase & " )" & vbCrLf & _
                    "                . Scollega da anagrafica generale..........................: " & CLN__STD.NTSCStr(IIf(bckScollegaAG = True, "'Sì'", "'No'")) & vbCrLf & _
                    "                . Abilita partite e scadenze su clienti/fornitori..........: " & CLN__STD.NTSCStr(IIf(bckAbilPS = True, "'Sì'", "'No'")) & vbCrLf & _
                    "                . Disabilita partite e scadenze su clienti/fornitori.......: " & CLN__STD.NTSCStr(IIf(bckDisabPS = True, "'Sì'", "'No'")) & vbCrLf & _
                    "                . Svuota archivi di prima nota e altri archivi contabili...: " & CLN__STD.NTSCStr(IIf(bckSvuotaPN = True, "'Sì'", "'No'")) & vbCrLf & _
                    "                . Codice ditta di origine..................................: " & "'" & stredCoddittOr & "' " & strlbDesdittOr & vbCrLf
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Wraps the data layer's CopiaDati and adds the strImport* connection fields. The result is
    ''' set to False first, so both a False from the data layer and a handled exception return
    ''' False.
    ''' </summary>
    Public Overridable Function CopiaDatiDitta(ByVal bOverwrite As Boolean, ByVal strElenco As String, ByVal strTabella As String, ByVal strTipo As String, ByVal stredCoddittOr As String, ByVal bopAltrodb As Boolean, ByVal strlbCoddittDest As String) As Boolean

        Try

            CopiaDatiDitta = False

            If oCldCedi.CopiaDati(bOverwrite, strElenco, strTabella, strTipo, stredCoddittOr, bopAltrodb, strlbCoddittDest, strImportServer, strImportDatabase, strImportUtente, strImportPassword) = False Then Exit Function
            CopiaDatiDitta = True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Builds the comma-separated target column list for table strModel. The columns come from the
    ''' current database's structure for that table. The column description table comes from the
    ''' import connection when bopAltrodb is set, otherwise from the current connection. A column is
    ''' kept only when the description lists it, does not mark it IsIdentity and its name is not TS;
    ''' missing ones are collected and reported once.
    ''' </summary>
    Public Overridable Function ElencoCampi(ByVal strModel As String, ByVal bAddTableCodditt As Boolean, ByVal bopAltrodb As Boolean) As String


        Dim dsModel As DataSet = Nothing
        Dim dtModel As DataTable
        Dim dtTemp As DataTable = Nothing
        Dim dr() As DataRow = Nothing
        Dim strColNotExists As String = ""
        ElencoCampi = ""

        Try

            ' Per uno dei campi, le colonne delle tabelle, ovvero:
            ' è identity: non va considerata nell'insert != dall'update
            ' il campo è 'ts': non va considerato (lasciar decidere al db) != dall'update

            ' Prima per la tabella db origine a seconda della modalità
            Me.oCldCedi.ElencoCampiGetStruttura(strModel, dsModel)
            ' Renaming the table to TABELLA lets the code below reach it by a fixed name whatever
            ' strModel is.
            dsModel.Tables(strModel).TableName = "TABELLA"

            ' poi elenca il db destinazione
            If bopAltrodb = True Then
                Me.oCldCedi.ElencoCampiStructDb(strModel, strImportServer, strImportDatabase, strImportUtente, strImportPassword, 0, dtTemp)
            Else
                Me.oCldCedi.ElencoCampiStructDb(strModel, Me.oApp.Db.ServerDB, Me.oApp.Db.Nome, Me.oApp.Db.NomeUt, Me.oApp.Db.PwdUt, 0, dtTemp)
            End If

            ' Poi preparo l'elenco delle colonne del model: tabella clienti
            dtModel = dsModel.Tables("TABELLA")

            strTemp = ""
            Dim cnt As Integer
            ' Worked example for columns id (identity), codditt, descr, ts and note (absent from
            ' the description). The loop builds 'codditt, descr, ', the last two characters are
            ' cut to give 'codditt, descr', and 'note' is reported. With bAddTableCodditt set and
            ' strModel 'destdiv', the first item becomes 'destdiv.codditt'.
            For cnt = 0 To dtModel.Columns.Count - 1

                ' se il campo è nel db di destinazione
                dr = dtTemp.Select("ColumnName = '" & dtModel.Columns.Item(cnt).ColumnName & "'")

                ' controllo che la tab abbia il campo esistente
                If dr.Length = 0 Then
                    strColNotExists &= dtModel.Columns.Item(cnt).ColumnName & vbCrLf
                Else
                    ' se il campo non è una 'identity'
                    If CBool(dr(0).Item("IsIdentity")) = True OrElse Trim(dtModel.Columns.Item(cnt).ColumnName).ToUpper = "TS" Then
                    Else
                        If dtModel.Columns.Item(cnt).ColumnName.ToLower = "codditt" Then
                            ' "codditt" è da scartare
                            ' dovuto al fatto che si passa da multiditta e non, ha valore solo se multiditta non va considerato
                            ' TABELLE con la chiave primaria che contiene codditt: es. numerazioni.
                            If bAddTableCodditt Then
                                ' bisogna poter recuperare il valore dalla tabella multiditta del db origine, per fare questo e' necessario mettersi crudamente in join
                                strTemp &= strModel & "." & dtModel.Columns.Item(cnt).ColumnName & ", "
                            Else
                                strTemp &= dtModel.Columns.Item(cnt).ColumnName & ", "
                            End If
                        Else
                            ' "ts"    campo timestamp, non trattabile nè come inserimento nè (ovviamente) per aggiornamento 
                            strTemp &= dtModel.Columns.Item(cnt).ColumnName & ", "
                        End If
                    End If

                End If

            Next

            dtModel = Nothing
            ' Per eliminare l'ultima virgola ed il carattere di spazio
            ElencoCampi = Mid$(strTemp, 1, Len(strTemp) - 2)

            ' The dropped-column report is only a MSG_INFO event; the reduced list is still
            ' returned and used.
            If strColNotExists.Length > 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", Me.oApp.Tr(Me, 128344887970970321, "Per la tabella |'" & strModel.ToUpper & "'| le seguenti colonne sono state scartate:|" & vbCrLf & strColNotExists & "|")))
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function
    ''' <summary>
    ''' Builds the select-side list that pairs with ElencoCampi's target list. Both loops walk the
    ''' same columns in the same order with the same identity and TS filters, so the two lists line
    ''' up item by item. Here, columns missing from the description are skipped without a report,
    ''' and some varchar columns are wrapped in CASE expressions. Importa then replaces 'codditt' in
    ''' the result with the destination code.
    ''' </summary>
    Public Overridable Function ElencoCampi1(ByVal strModel As String, ByVal bopAltrodb As Boolean) As String

        Dim dsModel As DataSet = Nothing
        Dim dtModel As DataTable
        Dim dr() As DataRow = Nothing
        Dim dtTemp As DataTable = Nothing
        ElencoCampi1 = ""


        Try

            ' Per i campi della tabella, ovvero gestire per il campo codditt che va comunque modificato
            ' il campo è 'ts': non va' considerato (lasciar decidere al db) != dall'update

            Me.oCldCedi.ElencoCampiGetStruttura(strModel, dsModel)
            ' Loads the database defaults into the model columns' DefaultValue, which the
            ' single-space test below reads.
            Me.oCldCedi.SetTableDefaultValueFromDB(strModel, dsModel)
            dsModel.Tables(strModel).TableName = "TABELLA"

            ' poi elenca il db destinazione
            If bopAltrodb = True Then
                Me.oCldCedi.ElencoCampiStructDb(strModel, strImportServer, strImportDatabase, strImportUtente, strImportPassword, 0, dtTemp)
            Else
                Me.oCldCedi.ElencoCampiStructDb(strModel, Me.oApp.Db.ServerDB, Me.oApp.Db.Nome, Me.oApp.Db.NomeUt, Me.oApp.Db.PwdUt, 0, dtTemp)
            End If

            ' Poi preparo l'elenco delle colonne del model
            dtModel = dsModel.Tables("TABELLA")

            strTemp = ""
            Dim cnt As Integer
            For cnt = 0 To dtModel.Columns.Count - 1

                ' se il campo è nel db di destinazione
                dr = dtTemp.Select("ColumnName = '" & dtModel.Columns.Item(cnt).ColumnName & "'")

                ' Controllo che la tab abbia il campo esistente
                If dr.Length = 0 Then
                Else
                    ' se il campo non è una 'identity'
                    If CBool(dr(0).Item("IsIdentity")) = True OrElse Trim(dtModel.Columns.Item(cnt).ColumnName).ToUpper = "TS" Then
                    Else
                        ' Solo per campi char non nulli con DEFAULT NULL
                        If dr(0).Item("DataTypeName").ToString = "varchar" And CBool(dr(0).Item("AllowDBNull")) Then
                            ' Nullable varchar: column descr becomes 'CASE WHEN descr = '' and
                            ' len(descr )=0 THEN '' ELSE descr END AS descr'. A NULL fails the
                            ' test and passes through the ELSE unchanged.
                            strTemp &= "CASE WHEN " & dtModel.Columns.Item(cnt).ColumnName & " = '' and len(" & dtModel.Columns.Item(cnt).ColumnName & " )=0 THEN '' ELSE " & dtModel.Columns.Item(cnt).ColumnName & " END AS " & dtModel.Columns.Item(cnt).ColumnName & ", "

                        ElseIf (dr(0).Item("DataTypeName").ToString = "varchar" And CBool(dr(0).Item("AllowDBNull")) = False) And (dtModel.Columns.Item(cnt).DefaultValue Is """ """ Or dtModel.Columns.Item(cnt).DefaultValue.ToString = " ") Then

                            ' Non-null varchar whose model default is a single space: an empty
                            ' origin value is replaced by ' ', so '' becomes ' '. Other values
                            ' pass unchanged under the same column alias.
                            strTemp &= "CASE WHEN " & dtModel.Columns.Item(cnt).ColumnName & " = '' THEN ' ' ELSE " & dtModel.Columns.Item(cnt).ColumnName & " END AS " & dtModel.Columns.Item(cnt).ColumnName & ", "

                        Else
                            ' All other kept columns, codditt included, appear by bare name, which
                            ' is what Importa's 'codditt' replacement looks for.
                            strTemp &= dtModel.Columns.Item(cnt).ColumnName & ", "
                        End If

                    End If

                End If

            Next

            dtModel = Nothing


            ' Per eliminare l'ultima virgola ed il carattere di spazio
            ElencoCampi1 = Mid$(strTemp, 1, Len(strTemp) - 2)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Clears the destination rows of the current partial-import table through the data layer,
    ''' using the strNomeTabella and strParam fields set by Importa. When the data layer reports
    ''' False, the user receives an explanatory message. The function still returns True, so the
    ''' import carries on.
    ''' </summary>
    Public Overridable Function DelData(ByVal strDescrTab As String, ByVal strlbCoddittDest As String) As Boolean

        Dim strErrore As String = ""

        Try

            DelData = False
            If oCldCedi.DelDataGetTabella(strNomeTabella, strlbCoddittDest, strParam) = False Then

                ' gestione Anagra Multisoggetto
                ' Le tabelle eliminate: anagra, anaext, alt. indir., clienti- fornitori
                ' I dati collegati (commessa, preventivi, ordini, ddt, contabile, partite/scadenze) bloccano 'eliminazione del cliente
                strErrore = "Impossibile eliminare uno o più dati dalla tabella '" & strNomeTabella & "' "

                ' With no type, the table name is repeated in brackets. For anagra, type C adds
                ' '(anagra di tipo 'Clienti')' and any other non-empty type is labelled Fornitori.
                ' A non-anagra table with a type gets no bracketed suffix.
                If strParam = "" Then
                    strErrore = strErrore & " (" & strNomeTabella & ")"
                Else
                    ' gestione Anagra Multisoggetto
                    Select Case strNomeTabella.ToLower
                        Case "anagra"
                            strErrore = strErrore & " (" & strNomeTabella & " di tipo '" & CLN__STD.NTSCStr(IIf(strParam = "C", "Clienti", "Fornitori")) & "')"
                    End Select
                End If

                strErrore = strErrore & " relativa alla ditta '" & strlbCoddittDest & "'" & vbCrLf

                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128352647889205006, strErrore)))

            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Copies the price-list rows matching strWhere from origin to destination. The connection
    ''' values arrive as parameters that hide the fields of the same names. Nothing is copied, and
    ''' True is returned, unless bopSostituisci is set.
    ''' </summary>
    Public Overridable Function CopiaDatiLis(ByVal strWhere As String, ByVal strlbCoddittDest As String, ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String, ByVal bopSostituisci As Boolean) As Boolean

        Try

            If bopSostituisci = False Then Return True

            Return Me.oCldCedi.CopiaDatiLis(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Same rule as CopiaDatiLis, for the commission rows matching strWhere: it works only with
    ''' bopSostituisci and returns the data layer's result.
    ''' </summary>
    Public Overridable Function CopiaDatiProv(ByVal strWhere As String, ByVal strlbCoddittDest As String, ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String, ByVal bopSostituisci As Boolean) As Boolean

        Try

            If bopSostituisci = False Then Return True

            Return Me.oCldCedi.CopiaDatiProv(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Same rule as CopiaDatiLis, for the amount-discount rows matching strWhere: it works only
    ''' with bopSostituisci and returns the data layer's result.
    ''' </summary>
    Public Overridable Function CopiaDatiScon(ByVal strWhere As String, ByVal strlbCoddittDest As String, ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String, ByVal bopSostituisci As Boolean) As Boolean

        Try

            If bopSostituisci = False Then Return True

            Return Me.oCldCedi.CopiaDatiScon(strWhere, strlbCoddittDest, bopAltrodb, stredCoddittOr, strImportServer, strImportDatabase, strImportUtente, strImportPassword)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError)))
        End Try

    End Function

End Class
