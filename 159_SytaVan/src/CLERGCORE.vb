' Supports a file-based synchronization between a central site and shop installations.
' CheckLockServer, CheckLockNegozio and SbloccaNegozio take and release lock files held open by a
' StreamWriter. The Lista methods build in-memory DataTables naming the tables, programs and
' reports to move, and GetRptToSync, GetImagesToSync and GetPersToSync copy reports, images and
' script files into RPT, Images and SCRIPT subfolders of a destination path. The CopyXxxToNeg
' methods copy such subfolders back into the local report, image, script and update folders, and
' CopyPersToNeg also imports settings XML through oCldCore. Init must run first because it sets
' oCldCore, and the directory fields cache paths derived from oApp.RptDir and a profile setting.
Imports SytaVan.CLN__STD
Public Class CLERGCORE
    Inherits CLE__BASE

    ''' <summary>
    ''' Typed view of the base data-access object, set in Init; SelectReportName, UpdateAggNumber
    ''' and ImportaImpostazioni are all reached through it, so any of those paths fails with a null
    ''' reference if Init has not run.
    ''' </summary>
    Public oCldCore As CLDRGCORE

    'Directories di BusinessNet
    Public strAggDir As String = ""
    ''' <summary>
    ''' Together with strAggDir above, these cache folder paths filled lazily by GetAggDir,
    ''' GetPersDir and GetImagesDir; an empty string means "not worked out yet", so the value is
    ''' recomputed on the next call.
    ''' </summary>
    Public strPersDir As String = ""
    Public strImageDir As String = ""

    ''' <summary>
    ''' Picks the data-access class name before delegating to the base Init, then casts and
    ''' initializes the resulting object; it returns True whatever the base call reports.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                       ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Only the default name is replaced, so a caller that already set a different data-access
        ' name keeps it.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRGCORE"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' The cast assumes the base Init built a CLDRGCORE (or a subclass); any other type makes
        ' CType throw an InvalidCastException here.
        oCldCore = CType(CObj(oCldBase), CLDRGCORE)
        oCldCore.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Takes the global sync lock by owning an open StreamWriter on server.lock; the caller must
    ''' keep swLock open for the whole run and release it later, because the open handle, not the
    ''' file's content, is what blocks a second run.
    ''' </summary>
    Overridable Function CheckLockServer(ByVal strSyncPath As String, ByRef swLock As System.IO.StreamWriter) As Boolean
        Try
            'Impedisco che possa essere eseguita una seconda sincronizzazione in parallelo
            If System.IO.File.Exists(strSyncPath & "\server.lock") Then
                Try
                    ' A leftover lock file whose writer was closed can be deleted and is simply
                    ' replaced; if another run still holds it open, Delete fails and that failure
                    ' is taken to mean a sync is in progress, so False is returned.
                    System.IO.File.Delete(strSyncPath & "\server.lock")
                Catch ex As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129657582920156250, "E' in corso un'altra sincronizzazione. Impossibile continuare.")))
                    Return False
                End Try
            End If
            ' Creating the writer both makes the file and keeps it open; on failure the catch
            ' below either throws or raises an event and the function returns False.
            swLock = New System.IO.StreamWriter(strSyncPath & "\server.lock")
            swLock.WriteLine("Locked")
            Return True
        Catch ex As Exception
            ' Shared error pattern of this class: when GestErrorCallThrow is true the error is
            ' rethrown as NTSException, otherwise it goes out as a remote event and the method
            ' returns its type's default value (False, 0 or Nothing).
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same locking scheme as CheckLockServer but per shop: the lock file is named after
    ''' strNomeNegozio, so different shops can sync at once while the same shop cannot run twice.
    ''' </summary>
    Overridable Function CheckLockNegozio(ByVal strSyncPath As String, ByVal strNomeNegozio As String, ByRef swLockNegozio As System.IO.StreamWriter) As Boolean
        Try
            'Impedisco che lo stesso negozio possa fare una seconda sincronizzazione 
            If System.IO.File.Exists(strSyncPath & "\" & strNomeNegozio & ".lock") Then
                Try
                    ' A failed delete means another process still holds this shop's lock open; the
                    ' refusal is only logged through MsgLog rather than raised as an error, and
                    ' False is returned.
                    System.IO.File.Delete(strSyncPath & "\" & strNomeNegozio & ".lock")
                Catch ex As Exception
                    MsgLog(oApp.Tr(Me, 130929128923413326, "Negozio |" & strNomeNegozio & "| bloccato a causa di un'altra sincronizzazione"), False)
                    Return False
                End Try
            End If
            ' For a shop named "N01" the file is strSyncPath\N01.lock; the open writer returned in
            ' swLockNegozio is the lock.
            swLockNegozio = New System.IO.StreamWriter(strSyncPath & "\" & strNomeNegozio & ".lock")
            swLockNegozio.WriteLine("Locked")
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Releases a lock taken by CheckLockServer or CheckLockNegozio: passing the name "server"
    ''' targets the same server.lock file. The writer must be closed before the delete, because the
    ''' open handle would otherwise keep the file in use.
    ''' </summary>
    Overridable Function SbloccaNegozio(ByVal strPath As String, ByVal strName As String, ByRef swLock As System.IO.StreamWriter) As Boolean
        Try
            ' swLock is ByRef and set to Nothing afterwards, so the caller's variable no longer
            ' points at the disposed writer; calling this twice with the same variable throws a
            ' NullReferenceException on Flush.
            swLock.Flush()
            swLock.Close()
            swLock.Dispose()
            swLock = Nothing
            System.IO.File.Delete(strPath & "\" & strName & ".lock")
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns in a new DataTable with one "table" column the names of the data tables to
    ''' synchronize, in the fixed order they are added; callers reading the rows in sequence get
    ''' that order.
    ''' </summary>
    Overridable Function ListaTabelleSync(ByRef dttTabelle As DataTable, ByVal bPrimaSync As Boolean) As Boolean
        Try
            dttTabelle = New DataTable
            dttTabelle.Columns.Add("table", GetType(String))

            dttTabelle.Rows.Add(New Object() {"ordertbl"})
            dttTabelle.Rows.Add(New Object() {"release"})

            dttTabelle.Rows.Add(New Object() {"tabpcon"})
            dttTabelle.Rows.Add(New Object() {"tabgruc"})
            dttTabelle.Rows.Add(New Object() {"tabclas"})
            dttTabelle.Rows.Add(New Object() {"tabmast"})
            dttTabelle.Rows.Add(New Object() {"tabling"})
            dttTabelle.Rows.Add(New Object() {"tabstat"})
            dttTabelle.Rows.Add(New Object() {"comuni"})
            dttTabelle.Rows.Add(New Object() {"anagpc"})
            dttTabelle.Rows.Add(New Object() {"mastric"})
            dttTabelle.Rows.Add(New Object() {"anptric"})
            dttTabelle.Rows.Add(New Object() {"tabrtac"})
            dttTabelle.Rows.Add(New Object() {"anagen"})
            dttTabelle.Rows.Add(New Object() {"destgen"})
            dttTabelle.Rows.Add(New Object() {"tabtacq"})
            dttTabelle.Rows.Add(New Object() {"tabciva"})
            dttTabelle.Rows.Add(New Object() {"tabgrua"})
            dttTabelle.Rows.Add(New Object() {"tabstud"})
            dttTabelle.Rows.Add(New Object() {"tabanaz"})
            dttTabelle.Rows.Add(New Object() {"anazul"})
            dttTabelle.Rows.Add(New Object() {"anazmod"})
            dttTabelle.Rows.Add(New Object() {"accdito"})
            dttTabelle.Rows.Add(New Object() {"accditm"})
            dttTabelle.Rows.Add(New Object() {"accditt"})
            dttTabelle.Rows.Add(New Object() {"anaziva"})
            dttTabelle.Rows.Add(New Object() {"tabatti"})
            dttTabelle.Rows.Add(New Object() {"tabduri"})
            dttTabelle.Rows.Add(New Object() {"anaditac"})
            dttTabelle.Rows.Add(New Object() {"tabruaz"})
            dttTabelle.Rows.Add(New Object() {"tabcont"})
            dttTabelle.Rows.Add(New Object() {"organig"})
            dttTabelle.Rows.Add(New Object() {"anaditva"})
            dttTabelle.Rows.Add(New Object() {"tabinsg"})
            dttTabelle.Rows.Add(New Object() {"tabcovg"})
            dttTabelle.Rows.Add(New Object() {"tabcovp"})
            dttTabelle.Rows.Add(New Object() {"tabpaga"})
            dttTabelle.Rows.Add(New Object() {"pagalin"})
            dttTabelle.Rows.Add(New Object() {"tabvalu"})
            dttTabelle.Rows.Add(New Object() {"cambi"})
            dttTabelle.Rows.Add(New Object() {"tabcauc"})
            dttTabelle.Rows.Add(New Object() {"tabmpor"})
            dttTabelle.Rows.Add(New Object() {"tabntra"})
            dttTabelle.Rows.Add(New Object() {"tabrsta"})
            dttTabelle.Rows.Add(New Object() {"tabcaum"})
            dttTabelle.Rows.Add(New Object() {"tabbotr"})
            dttTabelle.Rows.Add(New Object() {"tabpeve"})
            dttTabelle.Rows.Add(New Object() {"tabpeac"})
            dttTabelle.Rows.Add(New Object() {"anagra"})
            dttTabelle.Rows.Add(New Object() {"anatric"})
            dttTabelle.Rows.Add(New Object() {"destdiv"})
            dttTabelle.Rows.Add(New Object() {"clitipb"})
            dttTabelle.Rows.Add(New Object() {"clibanc"})
            dttTabelle.Rows.Add(New Object() {"tabcove"})
            dttTabelle.Rows.Add(New Object() {"tabcaus"})
            dttTabelle.Rows.Add(New Object() {"tabbanc"})
            dttTabelle.Rows.Add(New Object() {"tassi"})
            dttTabelle.Rows.Add(New Object() {"tabsett"})
            dttTabelle.Rows.Add(New Object() {"tabcena"})
            dttTabelle.Rows.Add(New Object() {"tabesco"})
            dttTabelle.Rows.Add(New Object() {"pnnote"})
            dttTabelle.Rows.Add(New Object() {"tablist"})
            dttTabelle.Rows.Add(New Object() {"tabtpro"})
            dttTabelle.Rows.Add(New Object() {"tabvett"})
            dttTabelle.Rows.Add(New Object() {"tabcage"})
            dttTabelle.Rows.Add(New Object() {"tabcate"})
            dttTabelle.Rows.Add(New Object() {"tabzone"})
            dttTabelle.Rows.Add(New Object() {"tabcfam"})
            dttTabelle.Rows.Add(New Object() {"tabcope"})
            dttTabelle.Rows.Add(New Object() {"tabgmer"})
            dttTabelle.Rows.Add(New Object() {"tabsgme"})
            dttTabelle.Rows.Add(New Object() {"tablavo"})
            dttTabelle.Rows.Add(New Object() {"tabpdon"})
            dttTabelle.Rows.Add(New Object() {"tabport"})
            dttTabelle.Rows.Add(New Object() {"tabmaga"})
            dttTabelle.Rows.Add(New Object() {"tabtpbf"})
            dttTabelle.Rows.Add(New Object() {"artroot"})
            dttTabelle.Rows.Add(New Object() {"artico"})
            dttTabelle.Rows.Add(New Object() {"artval"})
            dttTabelle.Rows.Add(New Object() {"artdefx"})
            dttTabelle.Rows.Add(New Object() {"artdef"})
            dttTabelle.Rows.Add(New Object() {"artprox"})
            dttTabelle.Rows.Add(New Object() {"artpro"})
            dttTabelle.Rows.Add(New Object() {"codarfo"})
            dttTabelle.Rows.Add(New Object() {"listini"})
            dttTabelle.Rows.Add(New Object() {"lotcdef"})
            dttTabelle.Rows.Add(New Object() {"perprov"})
            dttTabelle.Rows.Add(New Object() {"artkit"})
            dttTabelle.Rows.Add(New Object() {"lotcpro"})
            dttTabelle.Rows.Add(New Object() {"artfasi"})
            dttTabelle.Rows.Add(New Object() {"valarti"})
            dttTabelle.Rows.Add(New Object() {"artmaga"})
            dttTabelle.Rows.Add(New Object() {"provvig"})
            dttTabelle.Rows.Add(New Object() {"sconti"})
            dttTabelle.Rows.Add(New Object() {"analotti"})
            dttTabelle.Rows.Add(New Object() {"tablsel"})
            dttTabelle.Rows.Add(New Object() {"listsel"})
            dttTabelle.Rows.Add(New Object() {"tabcent"})
            dttTabelle.Rows.Add(New Object() {"tabinst"})
            dttTabelle.Rows.Add(New Object() {"tabscpr"})
            dttTabelle.Rows.Add(New Object() {"barcode"})
            dttTabelle.Rows.Add(New Object() {"tabaspe"})
            dttTabelle.Rows.Add(New Object() {"commess"})
            dttTabelle.Rows.Add(New Object() {"subcomm"})
            dttTabelle.Rows.Add(New Object() {"anacent"})
            dttTabelle.Rows.Add(New Object() {"lavcent"})
            dttTabelle.Rows.Add(New Object() {"tabvari"})
            dttTabelle.Rows.Add(New Object() {"valvari"})
            dttTabelle.Rows.Add(New Object() {"ripcena"})
            dttTabelle.Rows.Add(New Object() {"intrac"})
            dttTabelle.Rows.Add(New Object() {"tabcsar"})
            dttTabelle.Rows.Add(New Object() {"tabcscl"})
            dttTabelle.Rows.Add(New Object() {"tabcpar"})
            dttTabelle.Rows.Add(New Object() {"tabcpcl"})
            dttTabelle.Rows.Add(New Object() {"tabmarc"})
            dttTabelle.Rows.Add(New Object() {"tabappr"})
            dttTabelle.Rows.Add(New Object() {"tabtipa"})
            dttTabelle.Rows.Add(New Object() {"camtipa"})
            dttTabelle.Rows.Add(New Object() {"comtipa"})
            dttTabelle.Rows.Add(New Object() {"tablsar"})
            dttTabelle.Rows.Add(New Object() {"listsar"})
            dttTabelle.Rows.Add(New Object() {"tabarea"})
            dttTabelle.Rows.Add(New Object() {"tabseta"})
            dttTabelle.Rows.Add(New Object() {"movcla"})
            dttTabelle.Rows.Add(New Object() {"tabclca"})
            dttTabelle.Rows.Add(New Object() {"tabmaca"})
            dttTabelle.Rows.Add(New Object() {"anagca"})
            dttTabelle.Rows.Add(New Object() {"analink"})
            dttTabelle.Rows.Add(New Object() {"anacace"})
            dttTabelle.Rows.Add(New Object() {"gmerlin"})
            dttTabelle.Rows.Add(New Object() {"cfamlin"})
            dttTabelle.Rows.Add(New Object() {"spetrasp"})
            dttTabelle.Rows.Add(New Object() {"artcona"})
            dttTabelle.Rows.Add(New Object() {"movcona"})
            dttTabelle.Rows.Add(New Object() {"tabtpmo"})
            dttTabelle.Rows.Add(New Object() {"tabimba"})
            dttTabelle.Rows.Add(New Object() {"portlin"})
            dttTabelle.Rows.Add(New Object() {"tabnote"})
            dttTabelle.Rows.Add(New Object() {"tabcvuo"})
            dttTabelle.Rows.Add(New Object() {"trktpbf"})
            dttTabelle.Rows.Add(New Object() {"tabumis"})
            dttTabelle.Rows.Add(New Object() {"esconti"})
            dttTabelle.Rows.Add(New Object() {"tabtagl"})
            dttTabelle.Rows.Add(New Object() {"tabstag"})
            dttTabelle.Rows.Add(New Object() {"articotc"})
            dttTabelle.Rows.Add(New Object() {"artprotc"})
            dttTabelle.Rows.Add(New Object() {"artproxtc"})
            dttTabelle.Rows.Add(New Object() {"lotcprotc"})
            dttTabelle.Rows.Add(New Object() {"artdefxtc"})
            dttTabelle.Rows.Add(New Object() {"artdeftc"})
            dttTabelle.Rows.Add(New Object() {"lotcdeftc"})
            dttTabelle.Rows.Add(New Object() {"anaext"})
            dttTabelle.Rows.Add(New Object() {"tabaext"})
            dttTabelle.Rows.Add(New Object() {"tabdpro"})
            dttTabelle.Rows.Add(New Object() {"artprom"})
            dttTabelle.Rows.Add(New Object() {"artacce"})
            dttTabelle.Rows.Add(New Object() {"artmatc"})
            dttTabelle.Rows.Add(New Object() {"artest"})
            dttTabelle.Rows.Add(New Object() {"tabstab"})
            dttTabelle.Rows.Add(New Object() {"tabgrlo"})
            dttTabelle.Rows.Add(New Object() {"anaubic"})
            dttTabelle.Rows.Add(New Object() {"schetrasp"})
            dttTabelle.Rows.Add(New Object() {"anacent2"})
            dttTabelle.Rows.Add(New Object() {"anagca2"})
            dttTabelle.Rows.Add(New Object() {"cacoefcdc"})
            dttTabelle.Rows.Add(New Object() {"cenaesco"})
            dttTabelle.Rows.Add(New Object() {"cenamesi"})
            dttTabelle.Rows.Add(New Object() {"copecena"})
            dttTabelle.Rows.Add(New Object() {"copeqpro"})
            dttTabelle.Rows.Add(New Object() {"qprocale"})
            dttTabelle.Rows.Add(New Object() {"qprocost"})
            dttTabelle.Rows.Add(New Object() {"tabcaca"})
            dttTabelle.Rows.Add(New Object() {"tabclc2"})
            dttTabelle.Rows.Add(New Object() {"tabdica"})
            dttTabelle.Rows.Add(New Object() {"tabdicv"})
            dttTabelle.Rows.Add(New Object() {"tabdivi"})
            dttTabelle.Rows.Add(New Object() {"tabdriv"})
            dttTabelle.Rows.Add(New Object() {"tabescg"})
            dttTabelle.Rows.Add(New Object() {"tabgru2"})
            dttTabelle.Rows.Add(New Object() {"tabmac2"})
            dttTabelle.Rows.Add(New Object() {"tabpcca"})
            dttTabelle.Rows.Add(New Object() {"tabtcdc"})
            dttTabelle.Rows.Add(New Object() {"tabpeca"})
            dttTabelle.Rows.Add(New Object() {"tabpecx"})
            dttTabelle.Rows.Add(New Object() {"tabtcex"})
            dttTabelle.Rows.Add(New Object() {"an2tcex"})
            dttTabelle.Rows.Add(New Object() {"orgaruoli"})
            dttTabelle.Rows.Add(New Object() {"carevis"})
            dttTabelle.Rows.Add(New Object() {"tabrere"})
            dttTabelle.Rows.Add(New Object() {"tabrepc"})
            dttTabelle.Rows.Add(New Object() {"tabreec"})
            dttTabelle.Rows.Add(New Object() {"repers"})
            dttTabelle.Rows.Add(New Object() {"tabrepr"})
            dttTabelle.Rows.Add(New Object() {"relinkpt"})
            dttTabelle.Rows.Add(New Object() {"tabrett"})
            dttTabelle.Rows.Add(New Object() {"refites"})
            dttTabelle.Rows.Add(New Object() {"tabrecp"})
            dttTabelle.Rows.Add(New Object() {"removcp"})
            dttTabelle.Rows.Add(New Object() {"relinkct"})
            dttTabelle.Rows.Add(New Object() {"movpunti"})
            dttTabelle.Rows.Add(New Object() {"articogift"})

            'Solo alla prima sincronizzazione scarico anche le tabelle seguenti 
            If bPrimaSync Then dttTabelle.Rows.Add(New Object() {"movcassa"})
            ' The rows added under bPrimaSync (movcassa, rechiusc, reoffline, tabnuma) appear only
            ' on the first synchronization, while repcrkconf and reoffconf, interleaved with them,
            ' are always present.
            If bPrimaSync Then dttTabelle.Rows.Add(New Object() {"rechiusc"})
            dttTabelle.Rows.Add(New Object() {"repcrkconf"})
            If bPrimaSync Then dttTabelle.Rows.Add(New Object() {"reoffline"})
            dttTabelle.Rows.Add(New Object() {"reoffconf"})

            dttTabelle.Rows.Add(New Object() {"taberog"})
            dttTabelle.Rows.Add(New Object() {"tabmodi"})
            dttTabelle.Rows.Add(New Object() {"tablotx"})
            dttTabelle.Rows.Add(New Object() {"rebutton"})
            dttTabelle.Rows.Add(New Object() {"tabreto"})
            If bPrimaSync Then dttTabelle.Rows.Add(New Object() {"tabnuma"})
            ' AcceptChanges marks every row Unchanged, so consumers checking RowState do not see
            ' them as pending inserts; if an exception occurs, GestError is called and the
            ' function returns False.
            dttTabelle.AcceptChanges()

            Return True
        Catch ex As Exception
            ' gestione errore
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Builds the list of configuration and metadata tables to synchronize, mixing upper- and
    ''' lower-case names; callers that compare names must allow for that casing.
    ''' </summary>
    Overridable Function ListaTabelleArcprocSync(ByRef dttTabelle As DataTable) As Boolean
        Try
            dttTabelle = New DataTable
            dttTabelle.Columns.Add("table", GetType(String))

            ' Like ListaTabelleSync, the list starts with ordertbl followed shortly by release,
            ' keeping the same leading entries in both lists.
            dttTabelle.Rows.Add(New Object() {"ordertbl"})

            dttTabelle.Rows.Add(New Object() {"ABI"})
            dttTabelle.Rows.Add(New Object() {"ABICAB"})
            dttTabelle.Rows.Add(New Object() {"TARIC"})
            dttTabelle.Rows.Add(New Object() {"OPERAT"})
            dttTabelle.Rows.Add(New Object() {"PRINTS"})
            dttTabelle.Rows.Add(New Object() {"release"})

            dttTabelle.Rows.Add(New Object() {"ACCMODULI"})
            dttTabelle.Rows.Add(New Object() {"ACCOPER"})
            dttTabelle.Rows.Add(New Object() {"REGDIR"})
            dttTabelle.Rows.Add(New Object() {"REGPROP"})
            dttTabelle.Rows.Add(New Object() {"proced"})
            ' += Ridondante
            dttTabelle.Rows.Add(New Object() {"schtbl"})
            dttTabelle.Rows.Add(New Object() {"SCHFLD"})
            dttTabelle.Rows.Add(New Object() {"TRCFLD"})
            dttTabelle.Rows.Add(New Object() {"TRCVAL"}) ' =

            dttTabelle.Rows.Add(New Object() {"profil"})

            dttTabelle.Rows.Add(New Object() {"MAPTBL"})
            dttTabelle.Rows.Add(New Object() {"MAPFLD"})
            dttTabelle.Rows.Add(New Object() {"MAPWHR"})

            dttTabelle.Rows.Add(New Object() {"RELTBL"})
            dttTabelle.Rows.Add(New Object() {"RELFLD"})

            ' += Ridondante
            dttTabelle.Rows.Add(New Object() {"ACCAZI"})
            dttTabelle.Rows.Add(New Object() {"RUOLI"})
            dttTabelle.Rows.Add(New Object() {"ROLPROP"})
            ' =
            dttTabelle.Rows.Add(New Object() {"tabling"})
            ' += Ridondante
            dttTabelle.Rows.Add(New Object() {"ACCOPEU"})
            ' =

            ' += Frmlista
            dttTabelle.Rows.Add(New Object() {"MENUOP"})
            ' +-
            dttTabelle.Rows.Add(New Object() {"DALCONF"})
            ' += Ridondante
            dttTabelle.Rows.Add(New Object() {"CAMPI"})
            ' =

            ' += Macro
            dttTabelle.Rows.Add(New Object() {"tabelle"})
            dttTabelle.Rows.Add(New Object() {"TABELIN"})
            dttTabelle.Rows.Add(New Object() {"CAMPLIN"})
            dttTabelle.Rows.Add(New Object() {"UICONF"})
            ' =

            dttTabelle.AcceptChanges()

            Return True
        Catch ex As Exception
            ' gestione errore
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns in a "prg" column the program codes to synchronize; it stops at the first exception
    ''' and then follows the class's throw-or-event pattern.
    ''' </summary>
    Overridable Function ListaProgrammiSync(ByRef dttProgr As DataTable) As Boolean
        Try
            dttProgr = New DataTable
            dttProgr.Columns.Add("prg", GetType(String))

            dttProgr.Rows.Add(New Object() {"BUSNET"})
            dttProgr.Rows.Add(New Object() {"RECORE"})
            dttProgr.Rows.Add(New Object() {"RGCORE"})
            dttProgr.Rows.Add(New Object() {"REGSRE"})
            dttProgr.Rows.Add(New Object() {"RECLIE"})
            dttProgr.Rows.Add(New Object() {"RECHIC"})
            dttProgr.Rows.Add(New Object() {"REGNOR"})
            dttProgr.Rows.Add(New Object() {"REGTES"})
            dttProgr.Rows.Add(New Object() {"REMENU"})
            dttProgr.Rows.Add(New Object() {"REMOCA"})
            dttProgr.Rows.Add(New Object() {"RERICG"})
            dttProgr.Rows.Add(New Object() {"RERITP"})
            dttProgr.Rows.Add(New Object() {"RESTOP"})
            dttProgr.Rows.Add(New Object() {"RETRAP"})
            dttProgr.Rows.Add(New Object() {"RGCONF"})
            dttProgr.Rows.Add(New Object() {"RGSYNC"})
            dttProgr.Rows.Add(New Object() {"VEBOLL"})
            dttProgr.Rows.Add(New Object() {"ORGSOR"})
            dttProgr.Rows.Add(New Object() {"MGDOCU"})
            dttProgr.Rows.Add(New Object() {"__MENU"})

            dttProgr.Rows.Add(New Object() {"CGDCST"})
            dttProgr.Rows.Add(New Object() {"LBBASE"})
            dttProgr.Rows.Add(New Object() {"LBMENU"})
            dttProgr.Rows.Add(New Object() {"__BASE"})
            dttProgr.Rows.Add(New Object() {"__BASN"})
            dttProgr.Rows.Add(New Object() {"__FRWK"})
            dttProgr.Rows.Add(New Object() {"__SEND"})
            dttProgr.Rows.Add(New Object() {"XXWMAI"})
            dttProgr.Rows.Add(New Object() {"__CHIL"})
            dttProgr.Rows.Add(New Object() {"__STD"})
            dttProgr.Rows.Add(New Object() {"__CZOO"})

            dttProgr.Rows.Add(New Object() {"REHL"})
            dttProgr.Rows.Add(New Object() {"__HL"})
            dttProgr.Rows.Add(New Object() {"ORHL"})
            dttProgr.Rows.Add(New Object() {"VEHL"})
            dttProgr.Rows.Add(New Object() {"MGHL"})

            ' The last entry is the AggNumber.txt file name rather than a program code, so
            ' consumers of this list must handle plain file names as well.
            dttProgr.Rows.Add(New Object() {"AggNumber.txt"})

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fills two tables: dttReport lists report file names (usable as file patterns by
    ''' CopyReportToDest), and dttRepFolder lists program/folder pairs whose report names are looked
    ''' up through the data layer in GetRptToSync.
    ''' </summary>
    Overridable Function ListaReportSync(ByRef dttReport As DataTable, ByRef dttRepFolder As DataTable) As Boolean
        Try
            'Lista dei report standard (non allo spolvero)
            dttReport = New DataTable
            dttReport.Columns.Add("report", GetType(String))

            dttReport.Rows.Add(New Object() {"bsrechic.rpt"})
            dttReport.Rows.Add(New Object() {"bsrewarn.rpt"})

            dttReport.Rows.Add(New Object() {"bsorgsor.rpt"})
            dttReport.Rows.Add(New Object() {"bsveboll.rpt"})
            dttReport.Rows.Add(New Object() {"bsvefatc.rpt"})
            dttReport.Rows.Add(New Object() {"bsvefati.rpt"})
            dttReport.Rows.Add(New Object() {"bsvebolc.rpt"})
            dttReport.Rows.Add(New Object() {"bsverifc.rpt"})
            dttReport.Rows.Add(New Object() {"bsvefrfi.rpt"})
            dttReport.Rows.Add(New Object() {"bsverifi.rpt"})
            dttReport.Rows.Add(New Object() {"bsvefrfc.rpt"})

            'Lista delle folder dei RPT standard (non allo spolvero)
            dttRepFolder = New DataTable
            dttRepFolder.Columns.Add("prg", GetType(String))
            dttRepFolder.Columns.Add("folder", GetType(String))

            ' A program can appear more than once, once per folder, e.g. bsveboll with both
            ' reports1 and reports2.
            dttRepFolder.Rows.Add(New Object() {"bsveboll", "reports1"})
            dttRepFolder.Rows.Add(New Object() {"bsveboll", "reports2"})
            dttRepFolder.Rows.Add(New Object() {"bsorgsor", "reports1"})
            dttRepFolder.Rows.Add(New Object() {"bsorgsor", "reports2"})
            dttRepFolder.Rows.Add(New Object() {"bsregsre", "reports1"})
            dttRepFolder.Rows.Add(New Object() {"bsrechic", "reports1"})

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    Overridable Function GetDLLToSync(ByVal strDestPath As String, ByVal bFrist As Boolean) As Boolean
        Try
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Gathers report files into strDestPath\RPT\, and customized copies into its PERS subfolder,
    ''' first for the fixed list from ListaReportSync and then for each program/folder pair resolved
    ''' through oCldCore.SelectReportName.
    ''' </summary>
    Overridable Function GetRptToSync(ByVal strDestPath As String) As Boolean
        Dim dttReport As DataTable = Nothing
        Dim dttRepFolder As DataTable = Nothing
        Dim dttRepTemp As DataTable = Nothing
        Dim dirPers As System.IO.DirectoryInfo = Nothing
        Dim dirRptTemp As System.IO.DirectoryInfo = Nothing

        Try
            ' strDestPath now ends with a backslash, which CopyReportToDest relies on when it
            ' appends "PERS\" and file names directly.
            strDestPath &= "\RPT\"
            'verifico se esiste la directory Rpt
            If Not System.IO.Directory.Exists(strDestPath) Then
                'non esiste, lo creo
                System.IO.Directory.CreateDirectory(strDestPath)
            End If
            If Not System.IO.Directory.Exists(strDestPath & "PERS\") Then
                'non esiste, lo creo
                System.IO.Directory.CreateDirectory(strDestPath & "PERS\")
            End If

            ' dirPers holds the main report folder and dirRptTemp its PERS subfolder, or Nothing
            ' when that subfolder is absent; they are passed in that crossed order so the PERS
            ' subfolder lands in CopyReportToDest's dirPers parameter and the main folder in
            ' dirRpt.
            dirPers = New System.IO.DirectoryInfo(oApp.RptDir)
            If System.IO.Directory.Exists(oApp.RptDir & "\PERS") Then
                dirRptTemp = New System.IO.DirectoryInfo(oApp.RptDir & "\PERS")
            Else
                dirRptTemp = Nothing
            End If
            ' The return value of ListaReportSync is not checked; if it failed in event mode,
            ' dttRepFolder stays Nothing and the loop below throws, which the catch then handles.
            ListaReportSync(dttReport, dttRepFolder)
            CopyReportToDest(strDestPath, dirRptTemp, dirPers, dttReport)


            ' Each lookup replaces dttRepTemp, and the table handed back must carry a "report"
            ' column, because CopyReportToDest reads report names from it.
            For i As Integer = 0 To dttRepFolder.Rows.Count - 1
                oCldCore.SelectReportName(NTSCStr(dttRepFolder.Rows(i)("prg")), NTSCStr(dttRepFolder.Rows(i)("folder")), dttRepTemp)
                CopyReportToDest(strDestPath, dirRptTemp, dirPers, dttRepTemp)
            Next

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' For each row's "report" pattern, a match in the customized folder wins: its files go to
    ''' strDestPath\PERS\ and the standard folder is not searched. Only when there is no customized
    ''' match are files taken from dirRpt into strDestPath itself. strDestPath must end with a
    ''' backslash.
    ''' </summary>
    Overridable Function CopyReportToDest(ByVal strDestPath As String, ByVal dirPers As System.IO.DirectoryInfo, _
                                          ByVal dirRpt As System.IO.DirectoryInfo, ByVal dttReport As DataTable) As Boolean
        Dim flReport() As System.IO.FileInfo
        Try
            For i As Integer = 0 To dttReport.Rows.Count - 1
                flReport = Nothing
                ' With no customized folder, flReport stays Nothing and every report falls through
                ' to the standard folder.
                If Not dirPers Is Nothing Then flReport = dirPers.GetFiles(NTSCStr(dttReport.Rows(i)("report")))
                If Not flReport Is Nothing AndAlso flReport.Length > 0 Then
                    For j As Integer = 0 To flReport.Length - 1
                        'verifico per solo la directory PERS se esiste, quindi non devo sovrascriverlo
                        If Not System.IO.File.Exists(strDestPath & "PERS\" & flReport(j).Name) Then
                            ' A file already in the destination is never overwritten, so the first
                            ' copy placed there stays. The source's attributes are reset to Normal
                            ' before copying, which also clears ReadOnly on the source file
                            ' itself.
                            flReport(j).Attributes = IO.FileAttributes.Normal
                            flReport(j).CopyTo(strDestPath & "PERS\" & flReport(j).Name, True)
                        End If
                    Next
                Else
                    ' Example: for "bsveboll.rpt" found only in the main folder, the file is
                    ' copied to strDestPath\bsveboll.rpt; had it also been in PERS, only the PERS
                    ' copy would have gone to strDestPath\PERS\.
                    flReport = dirRpt.GetFiles(NTSCStr(dttReport.Rows(i)("report")))
                    For j As Integer = 0 To flReport.Length - 1
                        If Not System.IO.File.Exists(strDestPath & flReport(j).Name) Then
                            flReport(j).Attributes = IO.FileAttributes.Normal
                            flReport(j).CopyTo(strDestPath & flReport(j).Name, True)
                        End If
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies image files from the local images folder into strDestPath\Images\; strFilesList
    ''' Nothing means every file, otherwise each entry is used as a GetFiles pattern, and lMaxDimKb
    ''' caps file size with 0 meaning no limit.
    ''' </summary>
    Overridable Function GetImagesToSync(ByVal strDestPath As String, ByVal strFilesList() As String, ByVal lMaxDimKb As Integer) As Boolean
        Dim dirImages As System.IO.DirectoryInfo = Nothing
        Dim dttImages As DataTable = Nothing

        Try

            ' With no local images folder, it returns True without creating the destination
            ' folder, so consumers must accept a missing Images subfolder.
            If Not System.IO.Directory.Exists(GetImagesDir) Then Return True

            strDestPath &= "\Images\"
            'verifico se esiste la directory Images
            If Not System.IO.Directory.Exists(strDestPath) Then
                'non esiste, lo creo
                System.IO.Directory.CreateDirectory(strDestPath)
            End If

            dirImages = New System.IO.DirectoryInfo(GetImagesDir)

            ' An empty (non-Nothing) array copies nothing, unlike Nothing, which copies
            ' everything.
            If strFilesList Is Nothing Then
                GetImagesToSync_Copy(strDestPath, dirImages, "*", lMaxDimKb)
            Else
                For i As Integer = 0 To strFilesList.Length - 1
                    GetImagesToSync_Copy(strDestPath, dirImages, strFilesList(i), lMaxDimKb)
                Next
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the files of dirStart that match strFilter into strDestPath, which must end with a
    ''' backslash, skipping files above the size limit; unlike the report copy, existing targets are
    ''' overwritten.
    ''' </summary>
    Overridable Sub GetImagesToSync_Copy(ByVal strDestPath As String, ByVal dirStart As System.IO.DirectoryInfo, ByVal strFilter As String, ByVal lMaxDimKb As Integer)
        Dim flStart() As System.IO.FileInfo

        Try
            flStart = dirStart.GetFiles(strFilter)
            For j As Integer = 0 To flStart.Length - 1
                ' The size is compared in kilobytes as a floating value: a 1536-byte file is 1.5
                ' KB, skipped with a limit of 1 and copied with a limit of 2; a limit of 0 lets
                ' every file through.
                If lMaxDimKb = 0 Or flStart(j).Length / 1024 <= lMaxDimKb Then
                    flStart(j).Attributes = IO.FileAttributes.Normal
                    ' Attributes are reset to Normal on the source file before the copy.
                    flStart(j).CopyTo(strDestPath & flStart(j).Name, True)
                End If
            Next
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies every top-level file of the local script folder into strDestPath\SCRIPT\, overwriting
    ''' existing files; subfolders are not copied.
    ''' </summary>
    Overridable Function GetPersToSync(ByVal strDestPath As String) As Boolean
        Dim dttPersXml As DataTable = Nothing
        Dim dirPersXml As System.IO.DirectoryInfo = Nothing
        Dim flPersXml() As System.IO.FileInfo

        Try

            strDestPath &= "\SCRIPT\"
            'verifico se esiste la directory SCRIPT
            If Not System.IO.Directory.Exists(strDestPath) Then
                'non esiste, lo creo
                System.IO.Directory.CreateDirectory(strDestPath)
            End If

            ' The source folder is not checked first, so if it is missing, GetFiles throws
            ' DirectoryNotFoundException and the catch below handles it.
            dirPersXml = New System.IO.DirectoryInfo(GetPersDir)
            flPersXml = dirPersXml.GetFiles("*")
            For j As Integer = 0 To flPersXml.Length - 1
                flPersXml(j).Attributes = IO.FileAttributes.Normal
                flPersXml(j).CopyTo(strDestPath & flPersXml(j).Name, True)
            Next

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads the first line of AggNumber.txt in the update folder and, when it has at least four
    ''' characters after trimming, passes its first four characters one by one to the data layer
    ''' together with the current company and lStab.
    ''' </summary>
    Overridable Function UpdateCurrentAggNumber(ByVal lStab As Integer) As Boolean
        Try
            Dim strNumAgg As String

            ' A missing file is not an error: it returns True and nothing is stored.
            If Not System.IO.File.Exists(GetAggDir() & "\AggNumber.txt") Then Return True

            Dim srAggNumber As New System.IO.StreamReader(GetAggDir() & "\AggNumber.txt")
            If srAggNumber Is Nothing Then
                Return True
            Else
                strNumAgg = srAggNumber.ReadLine
                srAggNumber.Close()
                ' ReadLine returns Nothing for an empty file; that case and an all-blank line both
                ' end with True and no update.
                If strNumAgg Is Nothing OrElse strNumAgg.Trim = "" Then
                    Return True
                Else
                    strNumAgg = strNumAgg.Trim
                End If

                ' Example: a line " 5123 " trims to "5123" and sends '5', '1', '2' and '3'; a
                ' shorter value such as "512" is silently ignored, and characters after the fourth
                ' are dropped.
                If strNumAgg.Length >= 4 Then
                    oCldCore.UpdateAggNumber(strDittaCorrente, lStab, strNumAgg(0), strNumAgg(1), strNumAgg(2), strNumAgg(3))
                End If
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Installs the files from the DLL subfolder of strStartPath into the update folder from
    ''' GetAggDir, overwriting existing copies.
    ''' </summary>
    Overridable Function CopyDLLToNeg(ByVal strStartPath As String) As Boolean
        Try
            ' A missing DLL subfolder is handled inside CopyFilesToDirectory, which returns
            ' without copying.
            CopyFilesToDirectory(strStartPath & "\DLL\", GetAggDir())
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies standard reports into the local report folder, then customized ones into its Pers
    ''' subfolder, matching the RPT and RPT\PERS layout that GetRptToSync produces.
    ''' </summary>
    Overridable Function CopyRptToNeg(ByVal strStartPath As String) As Boolean
        Try
            CopyFilesToDirectory(strStartPath & "\RPT\", oApp.RptDir)
            ' Either source folder may be absent; CopyFilesToDirectory then skips it without
            ' error.
            CopyFilesToDirectory(strStartPath & "\RPT\Pers", oApp.RptDir & "\Pers")
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies received images into the local images folder from GetImagesDir, overwriting files
    ''' with the same name.
    ''' </summary>
    Overridable Function CopyImagesToNeg(ByVal strStartPath As String) As Boolean
        Try
            ' This check returns early in the same way CopyFilesToDirectory would for a missing
            ' source folder.
            If Not System.IO.Directory.Exists(strStartPath & "\Images\") Then Return True

            CopyFilesToDirectory(strStartPath & "\Images\", GetImagesDir)
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies received script files into the local script folder, then imports every XML file found
    ''' there as settings and deletes it.
    ''' </summary>
    Overridable Function CopyPersToNeg(ByVal strStartPath As String) As Boolean
        Try
            ' Copying happens before the import, so the XML files just received are part of the
            ' set processed below.
            CopyFilesToDirectory(strStartPath & "\Script\", GetPersDir())

            'Elaboro l'xml delle impostazioni
            Dim strFilePers() As String = System.IO.Directory.GetFiles(GetPersDir, "*.xml")
            ' Each file is read, imported through oCldCore and deleted before the next one; if a
            ' read or import throws, that file and later ones stay on disk and are processed on a
            ' later call.
            Dim dttImpostaz As DataTable
            For i As Integer = 0 To strFilePers.Length - 1
                dttImpostaz = New DataTable
                dttImpostaz.ReadXml(strFilePers(i))
                oCldCore.ImportaImpostazioni(dttImpostaz)
                'Cancellazione dell'xml delle impostazioni
                System.IO.File.Delete(strFilePers(i))
            Next
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies the top-level files of strStartPath into strCopyPath, overwriting existing ones;
    ''' subfolders are not copied, and a missing source folder returns True with nothing done.
    ''' </summary>
    Overridable Function CopyFilesToDirectory(ByVal strStartPath As String, ByVal strCopyPath As String) As Boolean
        Try
            ' The destination folder is not created here, so if it does not exist CopyTo throws
            ' and the catch below handles it.
            If Not System.IO.Directory.Exists(strStartPath) Then
                Return True
            End If
            Dim dirInfo As New System.IO.DirectoryInfo(strStartPath)
            Dim AttUnRO As IO.FileInfo
            ' Only the top level is listed: files in subfolders of strStartPath are not copied.
            Dim flStart() As IO.FileInfo = dirInfo.GetFiles("*")
            For Each flCopy As IO.FileInfo In flStart
                ' FileInfo.CopyTo with overwrite fails on a read-only target, so the ReadOnly bit
                ' is cleared first; Xor is applied only when the bit is set, so here it always
                ' clears it.
                If System.IO.File.Exists(strCopyPath & "\" & flCopy.Name) Then
                    AttUnRO = New IO.FileInfo(strCopyPath & "\" & flCopy.Name)
                    'verifico se il file è ReadOnly
                    If (AttUnRO.Attributes And IO.FileAttributes.ReadOnly) > 0 Then
                        'se lo è lo azzero
                        AttUnRO.Attributes = AttUnRO.Attributes Xor IO.FileAttributes.ReadOnly
                    End If
                End If
                ' The target path always inserts a backslash, so a strCopyPath that already ends
                ' with one, as GetAggDir returns, yields a doubled separator, which Windows path
                ' handling accepts.
                flCopy.CopyTo(strCopyPath & "\" & flCopy.Name, True)
            Next
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes strMsg to the log, then raises it as a remote event, with the event name telling
    ''' listeners whether it is a plain message or a status update.
    ''' </summary>
    Overridable Sub MsgLog(ByVal strMsg As String, ByVal bVisMsg As Boolean)
        Try
            Me.LogWrite(strMsg, False)
            ' Visible messages, and every message in batch mode, go out with an empty event name;
            ' otherwise the "AGGSTATUS" name is used.
            If bVisMsg OrElse oApp.Batch Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            Else
                ThrowRemoteEvent(New NTSEventArgs("AGGSTATUS", strMsg))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Derives the images folder from the parent of oApp.RptDir and caches it. Example: a RptDir of
    ''' C:\Bus\Rpt gives C:\Bus\Images\, while C:\Bus\Rpt\ with a trailing backslash gives
    ''' C:\Bus\Rpt\Images\.
    ''' </summary>
    Overridable Function GetImagesDir() As String
        Try
            If Me.strImageDir = "" Then
                ' Scans backwards for the last backslash; a RptDir without any backslash drives i
                ' to -1, Substring throws, and in event mode an empty string is returned and
                ' nothing is cached.
                Dim i As Integer = oApp.RptDir.Length - 1
                While oApp.RptDir.Substring(i, 1) <> "\"
                    i -= 1
                End While

                ' The text before that backslash is kept, dropping the last path segment.
                Me.strImageDir = oApp.RptDir.Substring(0, i) & "\Images\"
            End If

            Return Me.strImageDir
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return ""
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same parent-of-RptDir derivation as GetImagesDir but ending in \SCRIPT\; for example,
    ''' C:\Bus\Rpt gives C:\Bus\SCRIPT\, cached in strPersDir after the first call.
    ''' </summary>
    Overridable Function GetPersDir() As String
        Try
            If Me.strPersDir = "" Then
                Dim i As Integer = oApp.RptDir.Length - 1
                While oApp.RptDir.Substring(i, 1) <> "\"
                    i -= 1
                End While

                ' The cached path ends with a backslash, which callers using it as a folder
                ' argument can ignore.
                Me.strPersDir = oApp.RptDir.Substring(0, i) & "\SCRIPT\"
            End If

            Return Me.strPersDir
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return ""
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the update folder from the BusAggDir setting under the current profile's BUSAGG
    ''' section, with a trailing backslash, and caches it.
    ''' </summary>
    Overridable Function GetAggDir() As String
        Dim bInit As Boolean = False

        Try
            If Me.strAggDir = "" Then
                ' The profile name is upper-cased when building the section; the default is an
                ' empty string when the setting is absent.
                Me.strAggDir = CLN__STD.GetSettingReg("BUSINESS", UCase(oApp.Profilo) & "\BUSAGG", "BusAggDir", "")
                ' An empty setting stays empty, is not cached, and is read again on every call.
                If Me.strAggDir.Length > 0 Then
                    'Modifico l'eventuale inserimento se l'utente inserisce direttamente 
                    If Me.strAggDir.Substring(Me.strAggDir.Length - 1) <> "\" Then Me.strAggDir &= "\"
                End If
            End If

            Return Me.strAggDir
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps a one-character series code to a number: blank is 0, letters A–Z from 1 onward, then
    ''' digits and a set of symbols up to 55. Input is upper-cased and trimmed first, so " b " maps
    ''' to 2.
    ''' </summary>
    Overridable Function TrascodificaSerie(ByVal strSerie As String) As Integer
        Try
            Dim nSerie As Integer
            ' A Nothing strSerie throws a NullReferenceException here, which the catch handles.
            Dim strS As String = strSerie.ToUpper.Trim
            Select Case strS
                Case ""
                    nSerie = 0
                Case "A"
                    nSerie = 1
                Case "B"
                    nSerie = 2
                Case "C"
                    nSerie = 3
                Case "D"
                    nSerie = 4
                Case "E"
                    nSerie = 5
                Case "F"
                    nSerie = 6
                Case "G"
                    nSerie = 7
                Case "H"
                    nSerie = 8
                Case "I"
                    nSerie = 9
                Case "J"
                    nSerie = 10
                Case "K"
                    nSerie = 11
                Case "L"
                    nSerie = 12
                Case "M"
                    nSerie = 13
                Case "N"
                    nSerie = 14
                Case "O"
                    nSerie = 15
                Case "P"
                    nSerie = 16
                Case "Q"
                    nSerie = 17
                Case "R"
                    nSerie = 18
                Case "S"
                    nSerie = 19
                Case "T"
                    nSerie = 20
                Case "U"
                    nSerie = 21
                Case "V"
                    nSerie = 22
                Case "X"
                    nSerie = 23
                Case "Y"
                    nSerie = 24
                Case "Z"
                    nSerie = 25
                Case "0"
                    nSerie = 26
                Case "1"
                    nSerie = 27
                Case "2"
                    nSerie = 28
                Case "3"
                    nSerie = 29
                Case "4"
                    nSerie = 30
                Case "5"
                    nSerie = 31
                Case "6"
                    nSerie = 32
                Case "7"
                    nSerie = 33
                Case "8"
                    nSerie = 34
                Case "9"
                    nSerie = 35
                Case "_"
                    nSerie = 36
                Case "-"
                    nSerie = 37
                Case "^"
                    nSerie = 38
                Case "!"
                    nSerie = 39
                Case """"
                    nSerie = 40
                Case "£"
                    nSerie = 41
                Case "$"
                    nSerie = 42
                Case "%"
                    nSerie = 43
                Case "&"
                    nSerie = 44
                Case "/"
                    nSerie = 45
                Case "("
                    nSerie = 46
                Case ")"
                    nSerie = 47
                Case "="
                    nSerie = 48
                Case "?"
                    nSerie = 49
                Case "'"
                    nSerie = 50
                Case "^"
                    nSerie = 51
                Case "*"
                    nSerie = 52
                Case "+"
                    nSerie = 53
                Case "]"
                    nSerie = 54
                Case "["
                    nSerie = 55
                ' An unlisted code, for example "#", raises the "Serie non codificata" event but
                ' does not stop the method: nSerie keeps its initial 0 and is returned, the same
                ' value a blank code gets.
                Case Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129664449193955830, "Serie non codificata!")))
            End Select
            ' Callers cannot tell an unknown code from a blank one by the return value alone; only
            ' the raised event shows the difference.
            Return nSerie
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns in strVersion the first line of AggNumber.txt in the update folder; True means the
    ''' file was read, False means any read error, which is reported as an event.
    ''' </summary>
    Overridable Function GetAggNumber(ByRef strVersion As String) As Boolean
        Try
            Dim srAggNumber As System.IO.StreamReader
            Try
                ' The name is appended without a separator because GetAggDir returns a path ending
                ' in a backslash; with an empty setting this opens AggNumber.txt relative to the
                ' current directory.
                srAggNumber = New System.IO.StreamReader(GetAggDir() & "AggNumber.txt")
                strVersion = srAggNumber.ReadLine
                srAggNumber.Close()
            Catch ex As Exception
                ' Every failure opening or reading the file ends here with False; an empty file
                ' instead returns True with strVersion set to Nothing.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129978118422968750, "Impossibile identificare il numero di versione nel file 'AggNumber.txt'")))
                Return False
            End Try

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw (New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
