' Business logic for the VAT code table TABCIVA, built on CLE__BASE. Init sets up a CLD__CIVA data
' layer, decides whether the current user may touch the reserved code range, and loads that
' range's bounds. Apri loads the rows into the shared DataSet and hooks the column events. Every
' cell edit passes through BeforeColUpdate, which validates the value and then calls a
' BeforeColUpdate_<column> method by reflection. That method either fills the companion xx_ column
' from a lookup, or undoes the edit by restoring the current value and raising a message.
' AfterColUpdate marks the data as changed and dispatches AfterColUpdate_<column> the same way.
' Salva runs TestPreSalva before writing; TestPreCancella guards deletes, CheckCod guards new
' codes, and Duplica copies and saves a row. Init must run before Apri, and Apri before any method
' that uses dsShared or strDittaCorrente.
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLDB__DB

Public Class CLE__CIVA
   Inherits CLE__BASE

   ''' <summary>
   ''' Data layer for the table. It is the same object as ocldBase and is only assigned in Init, so
   ''' it is Nothing until Init has run.
   ''' </summary>
   Public oCldCiva As CLD__CIVA

   Public bSpesometro As Boolean = False
   ''' <summary>Impostata su True se l'utente collegato è abilitato alle operazioni sui codici del range riservato</summary>
   Public bAllowOperation As Boolean = False
   ''' <summary>
   ''' Inclusive bounds of the reserved code range, read by LeggiRegistro. Both stay 0 until then.
   ''' With the defaults 1000 and 5000, codes 1000, 3000 and 5000 are reserved, while 999 and 5001
   ''' are not.
   ''' </summary>
   Public nMinCodiva As Integer = 0
   Public nMaxCodiva As Integer = 0
   ''' <summary>
   ''' These module values are fixed by their initializers; the read-only properties below only
   ''' return them.
   ''' </summary>
   Private Moduli_P As Integer = 1073741823
   Private ModuliExt_P As Integer = 1073741823
   Private ModuliSup_P As Integer = 0
   Private ModuliSupExt_P As Integer = 0
   Private ModuliPtn_P As Integer = 0
   Private ModuliPtnExt_P As Integer = 0
   Public ReadOnly Property Moduli() As Integer
      Get
         Moduli = Moduli_P
      End Get
   End Property
   Public ReadOnly Property ModuliExt() As Integer
      Get
         ModuliExt = ModuliExt_P
      End Get
   End Property
   Public ReadOnly Property ModuliSup() As Integer
      Get
         ModuliSup = ModuliSup_P
      End Get
   End Property
   Public ReadOnly Property ModuliSupExt() As Integer
      Get
         ModuliSupExt = ModuliSupExt_P
      End Get
   End Property
   Public ReadOnly Property ModuliPtn() As Integer
      Get
         ModuliPtn = ModuliPtn_P
      End Get
   End Property
   Public ReadOnly Property ModuliPtnExt() As Integer
      Get
         ModuliPtnExt = ModuliPtnExt_P
      End Get
   End Property
   Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
      Me.SetDbVersionNeeded(21, 6)
      ' Only the default name BD__BASE is replaced, so a subclass that set its own strNomeDal
      ' before this call keeps it.
      If strNomeDal = "BD__BASE" Then strNomeDal = "BD__CIVA"
      MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

      ' oCldCiva aliases the ocldBase object, so edits through either name act on one data layer;
      ' that object must be a CLD__CIVA for this assignment to succeed.
      oCldCiva = ocldBase
      oCldCiva.Init(oApp)

      ' The operator that the option OperatoreRiservati names (none unless it is set) may work on the reserved codes.
      If oApp.User.Nome.ToUpper = oCldCiva.GetSettingBus("Bs--civa", "Opzioni", ".", "OperatoreRiservati", "", " ", "").ToUpper Then
         bAllowOperation = True
      Else
         bAllowOperation = False
      End If

      ' Bounds are loaded last, so they are ready before Apri lets any row be edited.
      LeggiRegistro()

      Return True
   End Function
   ''' <summary>
   ''' Reads the reserved range bounds from the Bs--civa options, defaulting to 1000 and 5000, and
   ''' converts the stored text with NTSCInt. If reading fails, the bounds keep their previous
   ''' values, which are 0 on the first call.
   ''' </summary>
   Public Overridable Sub LeggiRegistro()
      Try
         nMinCodiva = NTSCInt(oCldCiva.GetSettingBus("Bs--civa", "Opzioni", ".", "MinCodiva", "1000", " ", "1000"))
         nMaxCodiva = NTSCInt(oCldCiva.GetSettingBus("Bs--civa", "Opzioni", ".", "MaxCodiva", "5000", " ", "5000"))
      Catch ex As Exception
         ' Shared error pattern: GestErrorCallThrow chooses whether the error formatted by
         ' GestError is thrown to the caller as NTSException, or sent as a remote event. In the
         ' remote-event case, execution continues after the Try.
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Loads the rows for company strDitta into ds, applies defaults and attaches the column events.
   ''' Returns False if LeggiTabCiva fails, and also when an error is reported as a remote event,
   ''' since bRet then stays False.
   ''' </summary>
   Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
      Dim bRet As Boolean
      Dim bInfo As Boolean = False

      Try

         ' Stored first because the lookups in the column handlers, Salva and the delete checks
         ' all pass strDittaCorrente.
         strDittaCorrente = strDitta
         bInfo = oCldCiva.LeggiTabCiva(strDittaCorrente, ds)
         If bInfo = False Then Return False

         ' Database defaults are applied first and SetDefaultValue then overrides three columns,
         ' so its values win for rows added later.
         oCldCiva.SetTableDefaultValueFromDB(strNomeTabella, ds)
         SetDefaultValue(ds)

         ' dsShared refers to the caller's DataSet, so edits the caller makes on ds raise
         ' BeforeColUpdate and AfterColUpdate here.
         dsShared = ds
         AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
         AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
         ' Reset after loading and default setup, so only later edits mark the data as changed.
         bHasChanges = False

         bRet = True
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
      Return bRet
   End Function

   ''' <summary>
   ''' Sets defaults that the DataTable applies to rows added afterwards, such as the row Duplica
   ''' creates with Rows.Add. The table is addressed by the fixed name TABCIVA, so these columns
   ''' must exist in it or the error path runs.
   ''' </summary>
   Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
      Try
         ds.Tables("TABCIVA").Columns("tb_desciva").DefaultValue = " "
         ds.Tables("TABCIVA").Columns("xx_tipacq").DefaultValue = "Non interessa"
         ds.Tables("TABCIVA").Columns("tb_rilanacq").DefaultValue = " "

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""

      Try

         ' When the proposed value equals the current one, the column name is appended as a token,
         ' e.g. 'TB_DESCIVA;'. AfterColUpdate then knows the edit changed nothing and skips it,
         ' and no column-specific check runs.
         If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
            strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Exit Sub
         End If

         ' A validation failure from CheckCellaShort is thrown here and then handled by the error
         ' pattern below.
         If Not CheckCellaShort(e, strErr) Then Throw New NTSException(strErr)

         'richiama l'eventuale before update specifica sulla colonna modificata
         Dim strMetodo As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
         ' GetMethod with only a name finds public methods, so a column handler must be Public to
         ' be called. The names are built in lower case, and a column with no matching method gets
         ' no extra check.
         Dim metodo As MethodInfo = Me.GetType.GetMethod(strMetodo)
         If Not metodo Is Nothing Then metodo.Invoke(Me, New Object() {sender, e})

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Rejects a code inside the reserved range for users without permission, and a code already
   ''' used by another row. A rejection sets ProposedValue back to the row's current value, so the
   ''' change stores nothing new. The message goes out as a remote event instead of an exception.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_codciva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim rec() As DataRow = Nothing
      Dim strErr As String = ""

      Try

         ' Example with the default bounds: proposing 1200 without permission is refused, while
         ' 999 and 5001 pass. And does not short-circuit, so all three operands are evaluated.
         If Not bAllowOperation And NTSCInt(e.ProposedValue.ToString) >= nMinCodiva And NTSCInt(e.ProposedValue.ToString) <= nMaxCodiva Then
            e.ProposedValue = e.Row(e.Column.ColumnName)
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182575911250000, "Codice IVA non valido: è consentito l'inserimento solo di codici" & vbNewLine & _
                                           "NON compresi fra |" & nMinCodiva & "| e |" & nMaxCodiva & "|.")))
            Exit Sub
         End If


         ' With a single row there is no other row to collide with. Proposing the row's own
         ' current code never gets here, because BeforeColUpdate already treats it as unchanged.
         If dsShared.Tables("TABCIVA").Rows.Count > 1 Then
            ' The proposed value goes into the filter expression unquoted; any row returned
            ' already holds that code.
            rec = dsShared.Tables("TABCIVA").Select("tb_codciva = " & e.ProposedValue.ToString)
            If rec.Length > 0 Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182575973437500, "Codice IVA già esistente: inserire un nuovo Codice IVA.")))
               Exit Sub
            End If
         End If

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try

   End Sub

   ''' <summary>
   ''' Normalizes the code before the TABTACQ lookup: a blank becomes a single space, anything else
   ''' is upper-cased. So 'ab' is checked and stored as 'AB'.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_tipacq(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If e.ProposedValue.ToString.Trim = "" Then
            e.ProposedValue = " "
         Else
            e.ProposedValue = e.ProposedValue.ToString.ToUpper
         End If

         ' On success, ValCodiceDb returns in strErr the text that is then written to the
         ' companion column xx_tipacq.
         bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABTACQ", "S", strErr, Nothing, "", "", "")
         If Not bRet Then
            e.ProposedValue = e.Row(e.Column.ColumnName)
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576594687500, "Tipo operazione IVA inesistente.")))
            Exit Sub
         End If

         ' Writing another column during ColumnChanging raises that column's own ColumnChanging
         ' and ColumnChanged events as well.
         e.Row("xx_tipacq") = strErr

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Changing tb_tipel clears the list number and its text, because BeforeColUpdate_tb_codtpel
   ''' validates that number against the row's tb_tipel.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_tipel(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

      Try

         ' This assignment raises the column events for tb_codtpel, so its handler runs with 0 and
         ' takes the branch that clears xx_codtpel.
         e.Row("tb_codtpel") = 0
         e.Row("xx_codtpel") = ""

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   Public Overridable Sub BeforeColUpdate_tb_codtpel(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         ' Zero means no list is chosen: only the companion text is cleared, and no lookup runs.
         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_codtpel") = ""
         Else
            ' The row's current tb_tipel is passed to the TABSMEL lookup as an extra argument, so
            ' the same number can pass or fail depending on tb_tipel.
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABSMEL", "N", strErr, Nothing, e.Row("tb_tipel").ToString, "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576654218750, "N° elenco inesistente.")))
               Exit Sub
            End If
            e.Row("xx_codtpel") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub
   ''' <summary>
   ''' This handler and the next four share one shape. A value of 0 clears the xx_ companion column;
   ''' any other value must exist in CIVA, or the edit is undone with a column-specific message.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_mvcodiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_mvcodiva") = ""
         Else
            ' The CIVA lookup only confirms that the referenced code exists; the reserved range is
            ' not checked here.
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CIVA", "N", strErr, Nothing, "", "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576702500000, "Cod. IVA per saldo aliquota inesistente.")))
               Exit Sub
            End If
            e.Row("xx_mvcodiva") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub
   ''' <summary>
   ''' Same pattern as BeforeColUpdate_tb_mvcodiva, applied to tb_codindetr and its companion
   ''' xx_codindetr.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_codindetr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_codindetr") = ""
         Else
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CIVA", "N", strErr, Nothing, "", "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576758593750, "Cod. IVA indetraibile corrispondente inesistente.")))
               Exit Sub
            End If
            e.Row("xx_codindetr") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Same pattern, applied to tb_coddetr and xx_coddetr.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_coddetr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_coddetr") = ""
         Else
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CIVA", "N", strErr, Nothing, "", "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576805156250, "Cod. IVA detraibile corrispondente inesistente.")))
               Exit Sub
            End If
            e.Row("xx_coddetr") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub
   ''' <summary>
   ''' Same pattern, applied to tb_codagr and xx_codagr.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_codagr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_codagr") = ""
         Else
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CIVA", "N", strErr, Nothing, "", "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576845156250, "Cod. IVA agricola corrispondente inesistente.")))
               Exit Sub
            End If
            e.Row("xx_codagr") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub
   ''' <summary>
   ''' Same pattern, applied to tb_codteor and xx_codteor.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_codteor(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""
      Dim bRet As Boolean = False

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_codteor") = ""
         Else
            bRet = oCldCiva.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CIVA", "N", strErr, Nothing, "", "", "")
            If Not bRet Then
               e.ProposedValue = e.Row(e.Column.ColumnName)
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182576905625000, "Cod. IVA per calcolo teorico inesistente.")))
               Exit Sub
            End If
            e.Row("xx_codteor") = strErr
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub
   ''' <summary>
   ''' Unlike the other lookups, the result of the TABREAR lookup is not tested, so no value is
   ''' refused here; xx_reparto receives whatever strErr holds after the call.
   ''' </summary>
   Public Overridable Sub BeforeColUpdate_tb_reparto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
      Dim strErr As String = ""

      Try

         If NTSCInt(e.ProposedValue) = 0 Then
            e.Row("xx_reparto") = ""
         Else
            oCldCiva.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABREAR", "N", strErr, Nothing, "", "", "")
            e.Row("xx_reparto") = strErr
         End If

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

      Try

         ' Consumes the token that BeforeColUpdate left for an edit that changed nothing. For
         ' tb_desciva it removes 'TB_DESCIVA;' (10 letters plus the separator) and stops without
         ' marking changes. Only the first occurrence is removed, so each such edit matches
         ' exactly one ColumnChanged.
         If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
            strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Exit Sub
         End If

         bHasChanges = True

         ' The GRIAGG event carries 'table§column', e.g. 'TABCIVA§tb_desciva', so listeners learn
         ' which cell changed.
         ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
         e.Row.EndEdit()
         e.Row.EndEdit()

         'richiama l'eventuale aftercolupdate specifico della colonna modificata
         Dim strMetodo As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
         ' Same reflection dispatch as in BeforeColUpdate, using the AfterColUpdate_ prefix.
         Dim metodo As MethodInfo = Me.GetType.GetMethod(strMetodo)
         If Not metodo Is Nothing Then metodo.Invoke(Me, New Object() {sender, e})

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Checks every added or modified row before saving. The first failing row raises its message
   ''' and returns False, so later rows are not checked.
   ''' </summary>
   Public Overrides Function TestPreSalva() As Boolean
      Dim rec() As DataRow = dsShared.Tables("TABCIVA").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      Dim c As Integer = 0
      Dim bParzDiv As Boolean = False

      Try

         For c = 0 To rec.Length - 1
            If NTSCInt(rec(c)("tb_codciva")) = 0 Then
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182577065937500, "Il Codice IVA deve essere un valore compreso tra 1 e 9999.")))
               Return False
            ElseIf Not bAllowOperation And NTSCInt(rec(c)("tb_codciva")) >= nMinCodiva And NTSCInt(rec(c)("tb_codciva")) <= nMaxCodiva Then
               For Each col As Data.DataColumn In dsShared.Tables("TABCIVA").Columns
                  ' Current and Original values are compared with Equals, so DBNull against DBNull
                  ' counts as unchanged.
                  If Not rec(c)(col.ColumnName).Equals(rec(c)(col.ColumnName, DataRowVersion.Original)) Then
                     ' The exempt names are compared in lower case, but the xx_ prefix test is
                     ' case-sensitive.
                     If Not col.ColumnName.ToLower = "tb_rilanacq" AndAlso Not col.ColumnName.ToLower = "tb_estrdat1" AndAlso Not col.ColumnName.ToLower = "tb_estrdat2" AndAlso Not col.ColumnName.ToLower = "tb_reparto" AndAlso Not col.ColumnName.StartsWith("xx_") Then
                        bParzDiv = True
                        Exit For
                     End If
                  End If
               Next
               If bParzDiv Then
                  ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128981061616657168, "Codice IVA non inseribile/modificabile: l'operazione è consentita solo per codici" & vbNewLine & _
                                                  "NON compresi fra |" & nMinCodiva & "| e |" & nMaxCodiva & "| (nei codici di range riservato è possibile cambiare solo la colonna 'Tipo Operazione', 'Elenchi IVA', 'Sigla per estrazione dati (1)', 'Sigla per estrazione dati (2)', 'Reparto scontrino').")))
                  Return False
               End If
            End If
            ' The description must be non-blank after trimming. The single-space default from
            ' SetDefaultValue fails this check, so a new row needs a real description.
            If CLN__STD.NTSCStr(rec(c)("tb_desciva")).Trim = "" Then
               ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128182577117500000, "Descrizione IVA obbligatoria.")))
               Return False
            End If
         Next

         Return True
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
         End If
      End Try
   End Function

   ''' <summary>
   ''' Writes the whole table through ScriviTabellaSemplice. TestPreSalva is skipped when bDelete is
   ''' True; the delete checks are in TestPreCancella.
   ''' </summary>
   Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
      Dim bRet As Boolean = False

      Try

         If Not bDelete Then
            If Not TestPreSalva() Then Return False
         End If

         ' Only when strActLog is '-1' are the activity-log program, object and description
         ' passed; otherwise empty strings are passed.
         If strActLog <> "-1" Then
            bRet = oCldCiva.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), "", "", "")
         Else
            bRet = oCldCiva.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)
         End If

         ' The changed flag is cleared only on success, so a failed write keeps the data marked as
         ' changed. After a remote-event error the function returns the default False.
         If bRet Then bHasChanges = False

         Return bRet

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Function

   ''' <summary>
   ''' Guards deleting dtrOld in two steps: the reserved-range rule first, then the data layer's
   ''' TestPreCancella. The data layer fills strMsg with where the code is used, and that list is
   ''' shown translated.
   ''' </summary>
   Public Overridable Function TestPreCancella(ByRef dtrOld As DataRow) As Boolean
      Dim strMsg As String = ""

      Try

         If Not bAllowOperation And NTSCInt(dtrOld("tb_codciva")) >= nMinCodiva And NTSCInt(dtrOld("tb_codciva")) <= nMaxCodiva Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128981065345811035, "Attenzione!" & vbNewLine & _
                                                       "Il Codice IVA non cancellabile!" & vbNewLine & _
                                                       "E' consentita la cancellazione solo di codici" & vbNewLine & _
                                                       "NON compresi fra |" & nMinCodiva & "| e |" & nMaxCodiva & "|.")))
            Return False
         ElseIf Not oCldCiva.TestPreCancella(strDittaCorrente, NTSCInt(dtrOld("tb_codciva")), strMsg) Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130931098895495651, "Attenzione!" & vbNewLine & _
                                                       "Il Codice IVA non cancellabile, perché presente in:" & vbNewLine & oApp.Tr(Me, 130931099332850036, strMsg))))

            Return False
         End If

         Return True

      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
         End If
      End Try
   End Function

   ''' <summary>
   ''' Validates a code entered for a new record, before any row exists. It refuses '0', then a code
   ''' already in TABCIVA, then a reserved code without permission. Only the exact string '0' counts
   ''' as missing.
   ''' </summary>
   Public Overridable Function CheckCod(ByVal strCod As String) As Boolean

      Try

         If strCod = "0" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814774277525, "Codice iva obbligatorio.")))
            Return False
         ElseIf oCldCiva.ValCodiceDb(strCod, strDittaCorrente, "TABCIVA", "N", "", Nothing, "", "", "") Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130722814796309339, "Codice iva '|" & strCod & "|' già esistente.")))
            Return False
         ElseIf Not bAllowOperation And NTSCInt(strCod) >= nMinCodiva And NTSCInt(strCod) <= nMaxCodiva Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130723689905004733, "Codice IVA non inseribile: l'operazione è consentita solo per codici" & vbNewLine & _
                                                       "NON compresi fra |" & nMinCodiva & "| e |" & nMaxCodiva & "|.")))
            Return False
         Else
            Return True
         End If
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
         End If
      End Try
   End Function

   ''' <summary>
   ''' Copies the row with code strCodOld into a new row with code strCodNew and saves it at once.
   ''' Returns False if the table is empty, the old code is not found, or Salva fails.
   ''' </summary>
   Public Overridable Function Duplica(ByVal strCodNew As String, ByVal strCodOld As String) As Boolean
      Dim strColName As String = ""
      Dim rec() As DataRow = Nothing
      Dim i As Integer

      Try

         ' Commits pending edits in memory first, so the new row is the only added or modified row
         ' that TestPreSalva checks.
         dsShared.Tables("TABCIVA").AcceptChanges()

         If dsShared.Tables("TABCIVA").Rows.Count > 0 Then
            rec = dsShared.Tables("TABCIVA").Select("tb_codciva = " & strCodOld)
            If rec.Length = 0 Then Return False
         Else
            Return False
         End If

         ' Rows.Add() with no values creates a row filled with column defaults; it is the last
         ' row, which the next lines address with index Count - 1.
         dsShared.Tables("TABCIVA").Rows.Add()
         ' Setting the code raises the column events, so BeforeColUpdate_tb_codciva applies its
         ' range and duplicate checks to strCodNew. If those checks refuse it, the row keeps its
         ' previous value.
         dsShared.Tables("TABCIVA").Rows(dsShared.Tables("TABCIVA").Rows.Count - 1).Item("tb_codciva") = strCodNew

         ' Every other column, including the xx_ columns, is copied from the old row, and each
         ' assignment passes through the column handlers. tb_codciva and ts are left out.
         For i = 0 To dsShared.Tables("TABCIVA").Columns.Count - 1
            strColName = dsShared.Tables("TABCIVA").Columns(i).ColumnName
            If strColName = "tb_codciva" Or strColName = "ts" Then
               'nop
            Else
               dsShared.Tables("TABCIVA").Rows(dsShared.Tables("TABCIVA").Rows.Count - 1).Item(strColName) = rec(0).Item(strColName)
            End If
         Next

         If Not Salva(False) Then Return False

         ' After a successful save, the whole DataSet is marked unchanged.
         dsShared.AcceptChanges()

         Return True
      Catch ex As Exception
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      End Try
   End Function
End Class
