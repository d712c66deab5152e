Option Strict Off
Imports SytaVan.CLN__STD

''' <summary>
''' The extra-field definitions (TABAEXT) of the form 058 FRM__AEXT: for each record type (customers
''' C, suppliers F, their other destinations D/E, leads L, serial numbers M, locations U, articles A)
''' the captions of the extra fields that ANAEXT holds per record. One definition per type is open
''' at a time (RecordApri); after a new one is saved the form may give every record of the type its
''' ANAEXT row (SalvaRecordInAnaext).
''' </summary>
Public Class CLE__AEXT
  Inherits CLE__BASE

  Public oCldAext As CLD__AEXT
  ''' <summary>The record type of the definition open (RecordApri / RecordNuovo).</summary>
  Public strTipork As String = ""

  ''' <summary>The record types a definition can be made for.</summary>
  Public Const TIPI As String = "CFDELMUA"

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__AEXT"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldAext = CType(ocldBase, CLD__AEXT)
    Return True
  End Function

  ''' <summary>The name of record type charTipork, for the messages.</summary>
  Public Overridable Function DescrTipo(ByVal charTipork As Char) As String
    Select Case charTipork
      Case "C"c : Return oApp.Tr(Me, 138000000000000001, "Clienti")
      Case "F"c : Return oApp.Tr(Me, 138000000000000002, "Fornitori")
      Case "D"c : Return oApp.Tr(Me, 138000000000000003, "Destinazioni diverse clienti")
      Case "E"c : Return oApp.Tr(Me, 138000000000000004, "Destinazioni diverse fornitori")
      Case "L"c : Return oApp.Tr(Me, 138000000000000005, "Leads")
      Case "M"c : Return oApp.Tr(Me, 138000000000000006, "Matricole")
      Case "U"c : Return oApp.Tr(Me, 138000000000000007, "Ubicazioni")
      Case "A"c : Return oApp.Tr(Me, 138000000000000008, "Articoli")
    End Select
    Return charTipork
  End Function

  ''' <summary>
  ''' The check of the type chosen in the dialog FRM__AEMD: a new definition (bNuovo) only for a type
  ''' that has none yet, an existing one opened only for a type that has one. The message goes to the
  ''' form (RemoteEvent) and the result is False otherwise.
  ''' </summary>
  Public Overridable Function TestTipo(ByVal charTipork As Char, ByVal bNuovo As Boolean) As Boolean
    Try
      If TIPI.IndexOf(charTipork) < 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 138000000000000010, "Tipologia di estensioni non valida.")))
        Return False
      End If
      Dim bDefinito As Boolean = oCldAext.LeggiTipiDefiniti(oApp.Ditta).Select("tb_tipork = " & CStrSQL(charTipork.ToString)).Length > 0
      If bNuovo AndAlso bDefinito Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 138000000000000011, "Le estensioni per |" & DescrTipo(charTipork) & "| sono già definite: aprirle per modificarle.")))
        Return False
      End If
      If Not bNuovo AndAlso Not bDefinito Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 138000000000000012, "Le estensioni per |" & DescrTipo(charTipork) & "| non sono ancora definite: crearle con Nuovo.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Reads the definition of type charTipork of the company into ds (table TABAEXT, no row when there is none) and keeps it as dsShared.</summary>
  Public Overridable Function RecordApri(ByRef ds As DataSet, ByVal charTipork As Char) As Boolean
    Try
      strDittaCorrente = oApp.Ditta
      strTipork = charTipork.ToString
      If Not oCldAext.LeggiTabaext(strDittaCorrente, strTipork, ds) Then Return False
      oCldAext.SetTableDefaultValueFromDB(strNomeTabella, ds)
      SetDefaultValue(ds)
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The captions start blank.</summary>
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    For Each dc As DataColumn In ds.Tables(strNomeTabella).Columns
      If dc.DataType Is GetType(String) Then dc.DefaultValue = ""
    Next
  End Sub

  ''' <summary>Starts the definition of type charTipork: a new row of the company in dsShared, to be saved with RecordSalva.</summary>
  Public Overridable Sub RecordNuovo(ByVal charTipork As Char)
    Try
      strTipork = charTipork.ToString
      Dim dtr As DataRow = dsShared.Tables(strNomeTabella).NewRow
      dtr!codditt = strDittaCorrente
      dtr!tb_tipork = strTipork
      dsShared.Tables(strNomeTabella).Rows.Add(dtr)
      ' A new definition is a change to save even before a caption is typed.
      bHasChanges = True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Sub

  ''' <summary>Writes the definition (bDelete: its removal) to TABAEXT. False when the write fails.</summary>
  Public Overridable Function RecordSalva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not TestPreSalva() Then Return False
      If Not oCldAext.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog) Then Return False
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Drops the edits not saved of the definition (nRow of the rows that strFilter selects): a new one goes, a removed one comes back.</summary>
  Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsShared.Tables(strNomeTabella).RejectChanges()
      bHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>True when no record has extra fields (ANAEXT) of the open type, so the definition can go without losing them from view.</summary>
  Public Overridable Function TestPreCancella() As Boolean
    Try
      Return oCldAext.ContaAnaext(strDittaCorrente, strTipork) = 0
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Gives every record of type charTipork without one an ANAEXT row, blank, for the attributes just
  ''' defined. False when the company has no records of that type (articles A never get one here).
  ''' </summary>
  Public Overridable Function SalvaRecordInAnaext(ByVal charTipork As Char) As Boolean
    Try
      If oCldAext.ContaOrigine(strDittaCorrente, charTipork.ToString) = 0 Then Return False
      oCldAext.GeneraAnaext(strDittaCorrente, charTipork.ToString, oApp.User.Nome)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
