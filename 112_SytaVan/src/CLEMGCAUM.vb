' Edits a table of warehouse reasons ("causali di magazzino") held in a shared DataSet. Init wires
' up the data-access object, Apri loads the rows and hooks the table's ColumnChanging and
' ColumnChanged events, and Salva writes the table back after the TestPreSalva checks pass. Column
' edits go through BeforeColUpdate and AfterColUpdate, which find per-column handlers by
' reflection from the column name. Messages and yes/no questions reach the form only through
' ThrowRemoteEvent. Init must run before Apri, and Apri must run before any method that uses
' dsShared, strDittaCorrente or the actlog fields that Apri fills.
Imports System.math
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLV__BASE
Public Class CLEMGCAUM
   Inherits CLE__BASE

    ' ritorna i moduli dell' applicazione legata al file aziende 
    Private Moduli_P As Integer = 36
    ''' <summary>
    ''' These values come only from the read-only properties below, and nothing in this class
    ''' assigns them after declaration.
    ''' </summary>
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

   ''' <summary>
   ''' Serves two roles: it is the key passed to GetSettingBus when Apri reads the ScriviActlog
   ''' option, and it is the program name stored in strActLogProg for the activity log.
   ''' </summary>
   Private Const NOME_MODULO As String = "BSMGCAUM"

   '-----------------------
   ' dichiaro un oggetto di tipo CLD (Logica di accesso ai dati) uno per ogni tabella gestita
   '-----------------------
   Public oCldCaum As CLDMGCAUM

    ''' <summary>
    ''' These read-only properties return the fixed module values declared above, and none of them
    ''' has a setter.
    ''' </summary>
    Public ReadOnly Property Moduli As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Runs before Apri, because Apri and every validation handler use oCldCaum, which is assigned
    ''' here. The result of MyBase.Init is not inspected, and the function returns True once the
    ''' steps finish without an exception.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT _
                                   , ByRef oCleLbmenu As Object, ByVal strTabella As String _
                                   , ByVal bRemoting As Boolean, ByVal strRemoteServer As String _
                                   , ByVal strRemotePort As String) As Boolean

        ' The name is swapped only while it still holds the base default, so a value already set
        ' by a subclass is kept. The swap comes before MyBase.Init so the base initialization sees
        ' the specific name.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDMGCAUM"
        End If

    Call MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

    '-------------------------
    ' inizializzo i CLD __BASE delle tabelle
    '-------------------------
    oCldCaum = ocldBase
    ' oCldCaum refers to the same object the base class built as ocldBase, so calls made through
    ' either name reach the same instance.
    Call oCldCaum.Init(oApp)

    Return True

  End Function

  ''' <summary>
  ''' Fires after a column value is committed. A column that BeforeColUpdate found unchanged is
  ''' skipped, so no change flag or grid event is raised for it. Otherwise the method marks pending
  ''' changes, notifies the form, and calls any AfterColUpdate_&lt;column&gt; handler.
  ''' </summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

    Try
        ' The marker is the uppercase column name plus ";". For example, when tb_descaum is edited
        ' and strPrevCelValue is "TB_DESCAUM;TB_CAUSEC;", the marker is found at index 0 and its
        ' 11 characters are removed, leaving "TB_CAUSEC;".
        If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
            strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Exit Sub
        End If


        ' SE ARRIVO QUI IL DATO E' CAMBIATO E QUINDI' MI PREPARO AD AVVISARE IL FORM
        bHasChanges = True

        ' The event payload is the table name and the column name joined by "§", for example
        ' "TABCAUM§tb_causec".
        ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

        '''Aggiorna il campo del db implementando 1 riga vuota
        e.Row.EndEdit()
        e.Row.EndEdit()
        '''---
        Dim Ploc As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
        ' Type.GetMethod(String) finds only public members and matches the name case-sensitively.
        ' A handler must therefore be Public, and its column part must be written in lowercase, as
        ' the BeforeColUpdate_ methods below are.
        Dim MI As Reflection.MethodInfo = Me.GetType.GetMethod(Ploc)

        If Not MI Is Nothing Then
            ' The handler receives the same sender and event arguments as this method.
            MI.Invoke(Me, New Object() {sender, e})
        End If

    Catch ex As Exception

        ' This pattern repeats in every method. GestErrorCallThrow decides whether the formatted
        ' error is thrown to the caller as an NTSException or sent to the form as a remote event.
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If

    End Try

  End Sub

  ''' <summary>
  ''' Fires before a column value changes. When the proposed and current values match, it records
  ''' the column in strPrevCelValue so that AfterColUpdate ignores it, and it skips the per-column
  ''' checks. Otherwise it calls any BeforeColUpdate_&lt;column&gt; handler. Such a handler can
  ''' reject the edit by setting e.ProposedValue back to the current value.
  ''' </summary>
  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

    Try

        ' Both values are compared as strings, and the comparison is left to ValoriUguali.
        If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
            strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
            Exit Sub
        End If

        Dim Ploc As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

        Dim MI As Reflection.MethodInfo = Me.GetType.GetMethod(Ploc)

        If Not MI Is Nothing Then
            MI.Invoke(Me, New Object() {sender, e})
        End If

    Catch ex As Exception
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
    End Try
  End Sub

  ''' <summary>
  ''' Rejects a reason code that already exists. It restores the row's current value and tells the
  ''' form. The check runs only when the table has more than one row.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_tb_codcaum(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    '''VERIFICARE che il codcaum sia presente in maniera singolare nella tabella
    Dim r() As DataRow

    Try
        If dsShared.Tables(strNomeTabella).Rows.Count > 1 Then 'Controllo che non si tratti della prima causale
            ' The filter is built by concatenation with the value unquoted; a proposed value of 12
            ' gives "tb_codcaum = 12". The edited row cannot match its own proposed value, because
            ' the row still holds its old value and an unchanged value never reaches this handler.
            r = dsShared.Tables(strNomeTabella).Select("tb_codcaum = " & e.ProposedValue.ToString)
            If r.Length > 0 Then
                ' Writing the current value back into ProposedValue leaves the column as it was.
                ' The ColumnChanged event still follows, carrying the restored value.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128167225177499338, "Codice causale di magazzino già esistente: inserire un nuovo codice.")))
                Exit Sub
            End If
        End If
    Catch ex As Exception
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
    End Try
    '''---
  End Sub
  ''' <summary>
  ''' This handler only warns, and the empty value is still accepted. TestPreSalva is the step that
  ''' blocks saving an added or modified row whose description is empty.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_tb_descaum(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    '''VERIFICARE che sia stato valorizzato il campo tb_descaum
    Try
        If e.ProposedValue.ToString = "" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129127718177262010, "Descrizione causale di magazzino obbligatoria.")))
        End If
    Catch ex As Exception
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
    End Try
    '''---
  End Sub

  ''' <summary>
  ''' A proposed "0" means there is no secondary reason, so the shown description is cleared. Any
  ''' other value is looked up in TABCAUM for the current company. If the lookup fails, the edit is
  ''' reverted and a message is sent. If it succeeds, the value that ValCodiceDb leaves in
  ''' strDescaumSecond is copied into xx_descaum.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_tb_causec(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
      '''Verifico che il Codice Causale Secondaria sia esistente
      Dim strDescaumSecond As String = ""
      Dim strDummy As String = ""
      Try
          If e.ProposedValue.ToString <> "0" Then
              If oCldCaum.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUM", "N", strDescaumSecond, Nothing, "", "", "") = False Then
                  e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129127718218668260, "Codice causale secondaria inesistente.")))
                  Exit Sub
              End If

              ' Assigning another column of the same row from inside ColumnChanging raises the
              ' column events for xx_descaum as well. When that value actually changes,
              ' AfterColUpdate sets bHasChanges.
              e.Row.Item("xx_descaum") = strDescaumSecond
          Else
              e.Row.Item("xx_descaum") = ""

          End If

      Catch ex As Exception
          If GestErrorCallThrow() Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
          Else
              Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
          End If
      End Try
      '''---
  End Sub

  ''' <summary>
  ''' This handler follows the same pattern as BeforeColUpdate_tb_causec, but it looks the code up
  ''' in TABCACA and writes the result to xx_codcacalv. A "0" clears that column.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_tb_codcacalv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
      '''Verifico che il Codice Causale CA sia esistente
      Dim strDescaumSecond As String = ""
      Dim strDummy As String = ""
      Try
          If e.ProposedValue.ToString <> "0" Then
              If oCldCaum.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCACA", "N", strDescaumSecond, Nothing, "", "", "") = False Then
                  e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129127718307418260, "Caus CA costo lavoraz. (su C.P.)")))
                  Exit Sub
              End If

              e.Row.Item("xx_codcacalv") = strDescaumSecond
          Else
              e.Row.Item("xx_codcacalv") = ""

          End If

      Catch ex As Exception
          If GestErrorCallThrow() Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
          Else
              Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
          End If
      End Try
      '''---
  End Sub

  ''' <summary>
  ''' This handler also follows the BeforeColUpdate_tb_causec pattern, with the lookup in TABCACA
  ''' and the result written to xx_codcacadd.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_tb_codcacadd(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
      '''Verifico che il Codice Causale CA sia esistente
      Dim strDescaumSecond As String = ""
      Dim strDummy As String = ""
      Try
          If e.ProposedValue.ToString <> "0" Then
              If oCldCaum.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCACA", "N", strDescaumSecond, Nothing, "", "", "") = False Then
                  e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129127718350543260, "Caus CA DDT e Scarico materiale")))
                  Exit Sub
              End If

              e.Row.Item("xx_codcacadd") = strDescaumSecond
          Else
              e.Row.Item("xx_codcacadd") = ""

          End If

      Catch ex As Exception
          If GestErrorCallThrow() Then
              Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
          Else
              Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
          End If
      End Try
      '''---
  End Sub

  ''' <summary>
  ''' The company code is stored before GetData and SetDefaultValue run, because SetDefaultValue
  ''' uses it as the default for codditt. When GetData fails, the method returns False before
  ''' dsShared is set or any handlers are attached.
  ''' </summary>
  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim bRet As Boolean = False

    Try

      ' APRE IL APF CON I DATI INIZIALI
      strDittaCorrente = strDitta

      bRet = oCldCaum.GetData(strDitta, ds)

      If Not bRet Then
        Apri = False
        Exit Function
      End If

      ' Defaults read from the database are applied first. SetDefaultValue runs after them, so its
      ' codditt default is the one that remains.
      Call oCldCaum.SetTableDefaultValueFromDB(strNomeTabella, ds)
      Call SetDefaultValue(ds)

      ' dsShared is assigned only here, and every method after this point reads its table through
      ' it. The event handlers are attached to this DataSet's table.
      dsShared = ds
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate

      ' setto le configurazioni di actlog
      strActLog = oCldCaum.GetSettingBus(NOME_MODULO, "OPZIONI", ".", "ScriviActlog", " ", " ", " ")

      ' A returned " " means the option has no value, so the application-wide flag decides
      ' instead. For example, with no setting and ScriviActlogD True, strActLog becomes "-1".
      If strActLog = " " Then
        If oApp.ScriviActlogD = True Then
          strActLog = "-1"
        End If
      End If

      ' Only "-1" fills the three actlog fields that Salva later passes to ScriviTabellaSemplice.
      ' For any other value the fields keep what they already held.
      If strActLog = "-1" Then
        strActLogProg = NOME_MODULO
        strActLogNomOggLog = strNomeTabella
        strActLogDesLog = oApp.Tr(Me, 128085965824171721, "Causali di magazzino")
      End If

      ''non ci sono modifiche da salvare
      bHasChanges = False

      ' Loading the data is not counted as an edit, so the change flag is reset once the table is
      ' ready.
      Apri = True

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If

    End Try

  End Function

  ''' <summary>
  ''' Checks the last-cost flags and the sign of the stock effect for the reason type. A difference
  ''' between the two flags only produces a warning. A wrong sign for the type stops the check and
  ''' returns False.
  ''' </summary>
  Public Overridable Function ControlliPreSalva(ByVal bUltcos As Boolean, ByVal bDtultcar As Boolean, ByVal strTipcaum As String, ByVal strDestipcaum As String, _
                                                ByVal strEsist As String) As Boolean
    Dim bResult As Boolean

    Try
        'controllo i flag relativi all'ultimo costo
        If bUltcos <> bDtultcar Then
            ' cambiato il funzionamento --> non è bloccate
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128169627739632751, "Attenzione: per le causali di acquisto/carico da produzione normalmente il flag 'Data ultimo carico'" & vbCrLf & "deve essere impostato come il falg 'Ultimo costo'" & vbCrLf & "diversamente le varie procedure non saranno in grado di rilevare a quale data è riferito l'ultimo costo")))
        End If

        '''Ultliore controllo: Esistenza attuale Positiva
        Select Case UCase(strTipcaum)
            ' Types S, E, F and Y require strEsist to be "-", and types C, K, P and X require "+".
            ' Any other type passes. For example, type "c" with strEsist "-" is rejected, because
            ' the type is uppercased first.
            Case "S", "E", "F", "Y"
                If strEsist <> "-" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128169703886169678, "Se il tipo causale è '|" & strDestipcaum & "|' l'Esistenza Attuale deve essere negativa.")))
                    ControlliPreSalva = False
                    Exit Function
                End If

            Case "C", "K", "P", "X"
                If strEsist <> "+" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128169704127155654, "Se il tipo causale è '|" & strDestipcaum & "|' l'Esistenza Attuale deve essere positiva.")))
                    ControlliPreSalva = False
                    Exit Function
                End If

        End Select

        ' The result becomes True only after both checks have passed.
        bResult = True

        Return bResult

    Catch ex As Exception

        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If

    End Try
  End Function

  ''' <summary>
  ''' NewRow fills the new row with the column defaults, including codditt, before the row is added.
  ''' No column-change events fire for those defaults.
  ''' </summary>
  Public Overrides Sub Nuovo()
    Try
      dsShared.Tables(strNomeTabella).Rows.Add(dsShared.Tables(strNomeTabella).NewRow)

      bHasChanges = True

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If

    End Try
  End Sub

  ''' <summary>
  ''' Finds the rows that match strFilter, takes the one at position nRow, and reverts its changes.
  ''' When the filter is invalid or the index is out of range, the exception is ignored and the
  ''' function returns False with no message.
  ''' </summary>
  Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

    Try

      dsShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()

      'non ci sono modifiche da salvare
      bHasChanges = False

      Ripristina = True

    Catch ex As Exception
    End Try

  End Function

  ''' <summary>
  ''' When bDelete is True, TestPreSalva is skipped, because the save only removes rows. The whole
  ''' table is passed to ScriviTabellaSemplice together with the actlog fields set in Apri. The
  ''' change flag is cleared only when the write succeeds.
  ''' </summary>
  Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean

    Dim bRet As Boolean = False

    Try

      ' ESEGUO I CONTROLLI 
      If bDelete = False Then
        ' A failed check or a "NO" answer to one of TestPreSalva's prompts stops the save before
        ' anything is written.
        If TestPreSalva() = False Then
          Return False
        End If
      End If

      bRet = oCldCaum.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)

      If bRet Then
        bHasChanges = False
      End If

      Return bRet

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try

  End Function

  ''' <summary>
  ''' Called by Apri after strDittaCorrente is set, so new rows default to the current company.
  ''' </summary>
  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    Try
      With ds.Tables(strNomeTabella)
        '' Imposto i valori di default
        Try
          ' The inner Try ignores a table that has no codditt column, so the outer handler never
          ' reports that case.
          .Columns("codditt").DefaultValue = strDittaCorrente
        Catch
        End Try

      End With

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If

    End Try
  End Sub

  ''' <summary>
  ''' Runs three checks in order and stops at the first one that fails. The first is a required
  ''' description on every added or modified row. The second is the mixed-movement prompt, and the
  ''' third is the prompt about changed flags on a reason already in use.
  ''' </summary>
  Public Overrides Function TestPreSalva() As Boolean

    Dim vect() As DataRow
    Dim iRow As Integer = 0

    Try

      '''Verificare che sia stato valorizzato il campo tb_descaum
      vect = dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      iRow = 0
      ' The first empty description found ends the loop with a message. Rows whose state is
      ' Unchanged or Deleted are not included in vect.
      For iRow = 0 To vect.Length - 1
        If vect(iRow).Item("tb_descaum").ToString = "" Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128484105244687501, "Descrizione causale di magazzino obbligatoria.")))
          Return False
        End If
      Next


      If Not TestMovimentaContemporaneamenteAcquistiVendite() Then Return False

      If Not FlagModificati() Then Return False

      Return True

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False

    End Try
  End Function


  ''' Procedura di test per verificare che l'utente non scelga di creare una causale che movimenta sia vendite che acquisti e vendite
  Public Overridable Function TestMovimentaContemporaneamenteAcquistiVendite() As Boolean
    ' Counts how many movement groups the first added or modified row affects: supplier loads,
    ' customer issues, customer returns and supplier returns. A group counts once when either its
    ' quantity flag or its value flag is nonzero.
    Dim ivettRows() As DataRow

    Dim intCarFor As Integer = 0
    Dim intScaCli As Integer = 0
    Dim intResCli As Integer = 0
    Dim intResFor As Integer = 0

    Dim intCombinazione As Integer = 0
    Dim sqlBuildFlagsFull As New System.Text.StringBuilder
    Dim sqlBuildFlags As New System.Text.StringBuilder
    Try

      ''Verifico se causale è movimenta contemporaneamente!!

      ivettRows = dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      ' A length of zero converts to False, so with no pending rows every count stays 0 and the
      ' method returns True.
      If ivettRows.Length Then

        If NTSCInt(ivettRows(0).Item("tb_carfor")) <> 0 OrElse NTSCInt(ivettRows(0).Item("tb_vcarfor")) <> 0 Then
          intCarFor = 1
          sqlBuildFlags.AppendLine(oApp.Tr(Me, 130096234501155807, "-->Carichi Fornitori"))

        End If
        If NTSCInt(ivettRows(0).Item("tb_scacli")) <> 0 OrElse NTSCInt(ivettRows(0).Item("tb_vscacli")) <> 0 Then
          intScaCli = 1
          sqlBuildFlags.AppendLine(oApp.Tr(Me, 130096234501155808, "-->Scarichi Clienti"))

        End If
        If NTSCInt(ivettRows(0).Item("tb_rescli")) <> 0 OrElse NTSCInt(ivettRows(0).Item("tb_vrescli")) <> 0 Then
          intResCli = 1
          sqlBuildFlags.AppendLine(oApp.Tr(Me, 130096234501155809, "-->Resi Clienti"))

        End If
        If NTSCInt(ivettRows(0).Item("tb_resfor")) <> 0 OrElse NTSCInt(ivettRows(0).Item("tb_vresfor")) <> 0 Then
          intResFor = 1
          sqlBuildFlags.AppendLine(oApp.Tr(Me, 130096234501155810, "-->Resi Fornitori"))

        End If
      End If
      intCombinazione = intCarFor + intScaCli + intResCli + intResFor
      ' For example, tb_carfor = 1 and tb_vscacli = 1 give a total of 2. The prompt then lists
      ' "-->Carichi Fornitori" and "-->Scarichi Clienti", and only a "NO" answer stops the save.
      If intCombinazione >= 2 Then
        sqlBuildFlagsFull.Append(oApp.Tr(Me, 130096234501155811, "Si sta salvando la causale ")).Append(NTSCStr(ivettRows(0).Item("tb_codcaum"))).AppendLine(oApp.Tr(Me, 130096234501155812, " che movimenta contemporaneamente il seguente:"))
        sqlBuildFlagsFull.AppendLine(sqlBuildFlags.ToString)
        sqlBuildFlagsFull.Append(oApp.Tr(Me, 130096234501155813, "Questa impostazione può portare a non corrette esistenze o valorizzazioni di magazzino. Proseguire comunque?"))
        ' The same NTSEventArgs object is passed to ThrowRemoteEvent, and the answer is read from
        ' its RetValue after the call returns. Any value other than "NO" lets the save go on.
        Dim ris As New NTSEventArgs("MSG_NOYES", sqlBuildFlagsFull.ToString)

        ThrowRemoteEvent(ris)
        If ris.RetValue = "NO" Then
          Return False
        End If
      End If
      Return True

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If

    End Try
  End Function
  ''' Procedure per la verifica che i dati siano stati modificati!!!
  Public Overridable Function FlagModificati() As Boolean
    ' Checks only the first row in the ModifiedCurrent state, comparing each movement flag's
    ' current value with its original value. Integer flags are compared through NTSCInt and the
    ' cost, price and date flags through NTSCStr. A changed-field list is built from the labels of
    ' the flags that differ. The user is asked to confirm only when something changed and
    ' CausaleMovimentata reports the reason as used.
    Dim bmovimentaCausale As Boolean = False
    Dim strFieldName As String = ""
    Dim strMovimenta As String
    Dim strSettaFlags As String
    Try

      Dim ivettRows() As DataRow
      'cerco righe modificate
      ivettRows = dsShared.Tables(strNomeTabella).Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

      'se non ho modificato niente esco
      If ivettRows.Length = 0 Then
        ' New rows are in the Added state, not ModifiedCurrent, so this check never applies to
        ' them.
        Return True
      End If

      ''ELENCO DEI CAMPI


      If NTSCInt(ivettRows(0).Item("tb_esist")) <> NTSCInt(ivettRows(0).Item("tb_esist", DataRowVersion.Original)) Then
        ' Only a change to tb_esist sets bmovimentaCausale. That flag adds the warehouse-movements
        ' line and the rebuild-flag hint to the prompt.
        bmovimentaCausale = True
        strFieldName = strFieldName & oApp.Tr(Me, 130096216194349336, " . Esistenza attuale") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_carfor")) <> NTSCInt(ivettRows(0).Item("tb_carfor", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096221374919356, " . Carichi da fornitore (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vcarfor")) <> NTSCInt(ivettRows(0).Item("tb_vcarfor", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096221998878862, " . Carichi da fornitore (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_carpro")) <> NTSCInt(ivettRows(0).Item("tb_carpro", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096222520275836, " . Carichi da produzione (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vcarpro")) <> NTSCInt(ivettRows(0).Item("tb_vcarpro", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096222729844430, " . Carichi da produzione (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_carvar")) <> NTSCInt(ivettRows(0).Item("tb_carvar", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096223046858556, " . Carichi vari (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vcarvar")) <> NTSCInt(ivettRows(0).Item("tb_vcarvar", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096223224609522, " . Carichi vari (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_giaini")) <> NTSCInt(ivettRows(0).Item("tb_giaini", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096223599545794, " . Giacenza iniziale (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vgiaini")) <> NTSCInt(ivettRows(0).Item("tb_vgiaini", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096223823216492, " . Giacenza iniziale (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_rescli")) <> NTSCInt(ivettRows(0).Item("tb_rescli", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096224272452492, " . Resi da clienti (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vrescli")) <> NTSCInt(ivettRows(0).Item("tb_vrescli", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096224496543128, " . Resi da clienti (Valore)") & vbNewLine
      End If

      If NTSCInt(ivettRows(0).Item("tb_scacli")) <> NTSCInt(ivettRows(0).Item("tb_scacli", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096224958181948, " . Scarichi per vendite (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vscacli")) <> NTSCInt(ivettRows(0).Item("tb_vscacli", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096225190710408, " . Scarichi per vendite (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_scapro")) <> NTSCInt(ivettRows(0).Item("tb_scapro", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096225512568470, " . Scarichi a produzione (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vscapro")) <> NTSCInt(ivettRows(0).Item("tb_vscapro", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096225690387798, " . Scarichi a produzione (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_scavar")) <> NTSCInt(ivettRows(0).Item("tb_scavar", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096225972927944, " . Altri scarichi (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vscavar")) <> NTSCInt(ivettRows(0).Item("tb_vscavar", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096226160278888, " . Altri scarichi (Valore)") & vbNewLine
      End If

      If NTSCInt(ivettRows(0).Item("tb_resfor")) <> NTSCInt(ivettRows(0).Item("tb_resfor", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096226514726092, " . Resi a fornitori (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vresfor")) <> NTSCInt(ivettRows(0).Item("tb_vresfor", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096226691852034, " . Resi a fornitori (Valore)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_valoriz")) <> NTSCInt(ivettRows(0).Item("tb_valoriz", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096227464401230, " . Valorizzazione (Quantità)") & vbNewLine
      End If
      If NTSCInt(ivettRows(0).Item("tb_vvaloriz")) <> NTSCInt(ivettRows(0).Item("tb_vvaloriz", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096227659828656, " . Valorizzazione (Valore)") & vbNewLine
      End If
      If NTSCStr(ivettRows(0).Item("tb_ultcos")) <> NTSCStr(ivettRows(0).Item("tb_ultcos", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096233535835536, " . Ultimo costo") & vbNewLine
      End If
      If NTSCStr(ivettRows(0).Item("tb_ultpre")) <> NTSCStr(ivettRows(0).Item("tb_ultpre", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096233824811476, " . Ultimo prezzo") & vbNewLine
      End If
      If NTSCStr(ivettRows(0).Item("tb_dtulcar")) <> NTSCStr(ivettRows(0).Item("tb_dtulcar", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096234233000978, " . Data ultimo carico") & vbNewLine
      End If
      If NTSCStr(ivettRows(0).Item("tb_dtulsca")) <> NTSCStr(ivettRows(0).Item("tb_dtulsca", DataRowVersion.Original)) Then
        strFieldName = strFieldName & oApp.Tr(Me, 130096234501155806, " . Data ultimo scarico") & vbNewLine
      End If

      ' Every label begins with " . ", so the list is empty only when no compared flag changed.
      If strFieldName.Trim = "" Then Return True

      ' The reason code is converted to an integer for the lookup. A reason that has never been
      ' used can have its flags changed without any prompt.
      If oCldCaum.CausaleMovimentata(strDittaCorrente, NTSCInt(ivettRows(0).Item("tb_codcaum"))) = False Then Return True

      'creo stringa per movimenti magazzino
      strMovimenta = IIf(bmovimentaCausale, oApp.Tr(Me, 130427318594163062, " --> Movimenti di magazzino") & vbNewLine, "").ToString
      ' IIf evaluates both of its branches, so both translations are looked up every time. For
      ' example, when only tb_ultcos changed, bmovimentaCausale is False and both strings end up
      ' empty.
      strSettaFlags = IIf(bmovimentaCausale, vbNewLine & oApp.Tr(Me, 130427319064322321, "selezionando il flag 'Ricrea tabelle keymag, keyord, keyprb'"), "").ToString

      ' strFieldName is reused here to hold the whole prompt, with the changed-field list and the
      ' two optional parts embedded in the translated text.
      strFieldName = oApp.Tr(Me, 130096265471772292, "ATTENZIONE!" & vbNewLine & vbNewLine & "La causale risulta movimentata" & vbNewLine & _
                             "mentre sono stati modificati i seguenti campi:" & vbNewLine & "|" & _
                             strFieldName & "|" & vbNewLine & "L'operazione potrebbe determinare il 'disallineamento' di:" & vbNewLine & "|" & _
                             strMovimenta & "| --> Progressivi correnti articoli" & vbNewLine & " --> Progressivi definitivi articoli" & vbNewLine & _
                             " --> Valorizzazioni" & vbNewLine & _
                             "Sarà, quindi, necessario provvedere alla ricostruzione dei progressivi attraverso il programma apposito|" & strSettaFlags & "|." & vbNewLine & vbNewLine & "Proseguire?")

      Dim ris As New NTSEventArgs("MSG_NOYES", strFieldName)

      Me.ThrowRemoteEvent(ris)
      ' Only "NO" blocks the save. Any other answer lets TestPreSalva continue.
      If ris.RetValue = "NO" Then
        Return False
      End If

      Return True

    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False

    End Try
  End Function
  ''' <summary>
  ''' A code of "0" counts as missing. A code for which ValCodiceDb returns True already exists in
  ''' TABCAUM for the current company, so it is refused. Any other code is accepted as new.
  ''' </summary>
  Public Overridable Function CheckCod(ByVal strCod As String) As Boolean
    Try
      If strCod = "0" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814774277525, "Codice causale obbligatorio.")))
        Return False
      End If
      If oCldCaum.ValCodiceDb(strCod, strDittaCorrente, "TABCAUM", "N", "", Nothing, "", "", "") = True Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814796309339, "Codice causale '|" & strCod & "|' già esistente.")))
        Return False
      End If
      Return True
    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Copies an existing reason into a new row under strCodNew and saves it. The method returns
  ''' False when the old code is not found, the table is empty, or Salva fails.
  ''' </summary>
  Public Overridable Function Duplica(ByVal strCodNew As String, ByVal strCodOld As String) As Boolean
    Dim strField As String = ""

    Try
      ' Accepting the pending edits first means that the selections inside TestPreSalva, which
      ' look for Added and Modified rows, see only the row created below.
      dsShared.Tables("TABCAUM").AcceptChanges()

      'Controllo codice Vecchio
      Dim edittRowsOld() As DataRow = Nothing
      If dsShared.Tables("TABCAUM").Rows.Count > 0 Then
        ' The old code is put into the filter unquoted, in the same way as in
        ' BeforeColUpdate_tb_codcaum.
        edittRowsOld = dsShared.Tables("TABCAUM").Select("tb_codcaum = " & strCodOld)
        If edittRowsOld.Length = 0 Then Return False
      Else
        Return False
      End If

      dsShared.Tables("TABCAUM").Rows.Add()

      ' Setting the code raises ColumnChanging, so BeforeColUpdate_tb_codcaum runs its duplicate
      ' check on strCodNew. If the code is found, the check keeps the new row's previous value and
      ' sends a message.
      dsShared.Tables("TABCAUM").Rows(dsShared.Tables("TABCAUM").Rows.Count - 1)("tb_codcaum") = strCodNew

      For c As Integer = 0 To dsShared.Tables("TABCAUM").Columns.Count - 1
        strField = dsShared.Tables("TABCAUM").Columns(c).ColumnName
        ' The loop skips tb_codcaum, which was already set, and ts. Every other column is copied
        ' in table order and passes through the column handlers, so the lookup columns such as
        ' tb_causec refill their xx_ descriptions.
        If strField = "tb_codcaum" Or strField = "ts" Then Continue For
        dsShared.Tables("TABCAUM").Rows(dsShared.Tables("TABCAUM").Rows.Count - 1)(strField) = edittRowsOld(0).Item(strField)
      Next c

      ' When Salva returns False, the new row stays in the table unsaved, and the method returns
      ' False.
      If Not Salva(False) Then Return False

      ' After a successful save, the whole DataSet is marked unchanged, so later edits start from
      ' a clean state.
      dsShared.AcceptChanges()

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try

  End Function
End Class
