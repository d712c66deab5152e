Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Reflection

''' <summary>
''' The base of the table entities: it creates the data class of the program (strNomeDal, BD__BASE
''' unless the entity names its own), holds the DataSet that the form binds (dsShared) and the
''' table it edits, sends messages to the form through RemoteEvent, and gives its heirs the common
''' entity (oCleComm), the company's module masks, the customization hook and the run log.
''' </summary>
Public Class CLE__BASE
  Public Event RemoteEvent As NTSEventHandler

  Public oApp As CLE__APP
  Public oScript As INT__SCRIPT
  Public oCleLbmenu As Object
  Public ocldBase As CLD__BASE
  Public strNomeDal As String = "BD__BASE"
  Public strNomeTabella As String = ""
  Public strDittaCorrente As String = ""
  Public dsShared As DataSet
  Public bHasChanges As Boolean = False
  Public strPrevCelValue As String = ""
  Public strActLog As String = ""
  Public strActLogProg As String = ""
  Public strActLogNomOggLog As String = ""
  Public strActLogDesLog As String = ""
  ''' <summary>The common entity (CLELBMENU) given to Init as oCleLbmenu.</summary>
  Public oCleComm As Object
  ''' <summary>The customization class that CheckInvokeCustomFunction asks first (none by default).</summary>
  Public CustomClass As Object = Nothing
  ''' <summary>Messages written to the log since LogStart (LogWrite with bIncrementaCount).</summary>
  Public nCountLog As Integer = 0
  ''' <summary>The file of the run log, set by LogStart.</summary>
  Public LogFileName As String = ""
  Private nDbVersionMajor As Integer = 0
  Private nDbVersionMinor As Integer = 0

  ''' <summary>Keeps the highest database version that the entity needs, for its data class.</summary>
  Public Sub SetDbVersionNeeded(ByVal nMajor As Integer, ByVal nMinor As Integer)
    If nDbVersionMajor > nMajor OrElse (nDbVersionMajor = nMajor AndAlso nDbVersionMinor > nMinor) Then Exit Sub
    nDbVersionMajor = nMajor
    nDbVersionMinor = nMinor
  End Sub

  Public Overridable Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    oApp = App
    ' The entity works on the application's current company until PassaDitta / Apri name another.
    strDittaCorrente = App.Ditta
    oScript = oScriptEngine
    Me.oCleLbmenu = oCleLbmenu
    oCleComm = oCleLbmenu
    strNomeTabella = strTabella
    ' The data class is SytaVan.CLD + the assembly name without its "BD" (BD__CIVA gives CLD__CIVA).
    Dim asm As Assembly = Assembly.LoadFrom(Path.Combine(CLN__STD.DirParti(App.NetDir, strNomeDal), strNomeDal & ".dll"))
    ocldBase = CType(Activator.CreateInstance(asm.GetType("SytaVan.CLD" & strNomeDal.Substring(2), True, True)), CLD__BASE)
    ocldBase.Init(App)
    ocldBase.SetDbVersionNeeded(nDbVersionMajor, nDbVersionMinor)
    Return True
  End Function

  Public Sub ThrowRemoteEvent(ByVal e As NTSEventArgs)
    RaiseEvent RemoteEvent(Me, e)
  End Sub

  Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    strDittaCorrente = strDitta
    If Not ocldBase.LeggiTabellaSemplice(strDitta, strNomeTabella, ds) Then Return False
    ocldBase.SetTableDefaultValueFromDB(strNomeTabella, ds)
    SetDefaultValue(ds)
    dsShared = ds
    AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
    AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
    bHasChanges = False
    Return True
  End Function

  Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
  End Sub

  Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
  End Sub

  Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    bHasChanges = True
    ' A control writes through the row's view, which leaves the row in an edit: it is ended, so the row is changed.
    e.Row.EndEdit()
  End Sub

  Public Overridable Function TestPreSalva() As Boolean
    Return True
  End Function

  Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
    TogliNuovaIntatta()
    If Not bDelete AndAlso Not TestPreSalva() Then Return False
    If ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog) Then bHasChanges = False
    Return Not bHasChanges
  End Function

  ''' <summary>Drops the edits not yet saved.</summary>
  Public Overridable Function Ripristina() As Boolean
    dsShared.Tables(strNomeTabella).RejectChanges()
    bHasChanges = False
    Return True
  End Function

  ''' <summary>Whether there are edits to save: a new row untouched since Nuovo started it is none.</summary>
  Public Overridable ReadOnly Property RecordIsChanged() As Boolean
    Get
      Return bHasChanges AndAlso Not NuovaIntatta
    End Get
  End Property

#Region " Moduli della ditta "
  ''' <summary>The company's module masks, as CLE__APP's activation key holds them.</summary>
  Public Overridable Function ModuliDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliAzienda
  End Function

  Public Overridable Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliExtAzienda
  End Function

  Public Overridable Function ModuliSupDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliSupAzienda
  End Function

  Public Overridable Function ModuliSupExtDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliSupExtAzienda
  End Function
#End Region

#Region " Log "
  ''' <summary>
  ''' Starts the run log strName_operator.log in the application's folder with a header: a new file, or the
  ''' existing one of that name continued when bAppend.
  ''' </summary>
  Public Overridable Function LogStart(ByVal strName As String, Optional ByVal strDescr As String = "", Optional ByVal bAppend As Boolean = False) As Boolean
    Try
      LogFileName = Path.Combine(oApp.Dir, strName & "_" & oApp.User.Nome & ".log")
      nCountLog = 0
      Using w As New StreamWriter(LogFileName, bAppend)
        w.WriteLine("--------------------------------------------------------------------")
        If strDescr <> "" Then w.WriteLine(strDescr)
        w.WriteLine("Operazione avviata il " & NTSCStr(Now) & " dall'operatore '" & oApp.User.Nome & "'")
        w.WriteLine("--------------------------------------------------------------------")
      End Using
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Appends strMsg to the log; bIncrementaCount counts it among the messages (nCountLog).</summary>
  Public Overridable Function LogWrite(ByVal strMsg As String, ByVal bIncrementaCount As Boolean) As Boolean
    Try
      If LogFileName = "" Then Return False
      File.AppendAllText(LogFileName, strMsg & vbCrLf)
      If bIncrementaCount Then nCountLog += 1
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Closes the log with a footer.</summary>
  Public Overridable Sub LogStop()
    If LogFileName = "" Then Exit Sub
    LogWrite("--------------------------------------------------------------------" & vbCrLf & "Operazione terminata il " & NTSCStr(Now), False)
  End Sub
#End Region
End Class
