' Handles column changes for the percipienti and righe tables and loads data through oCldM770 for
' the current company. Each BeforeColUpdate handler compares the proposed value with the current
' one. If they match, it leaves an uppercase "COLUMN;" marker in strPrevCelValue, and the matching
' AfterColUpdate handler uses up that marker and skips its work. Otherwise both handlers call a
' per-column method by reflection, named from a prefix plus the lowercase column name. Any
' exception is either rethrown as NTSException or sent to the interface as a remote event, as
' GestErrorCallThrow decides.
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_TAB_TRASCO
Imports SytaVan.CLS__LOG
Imports SytaVan.CLS_FNTR
Imports SytaVan.CLS_IMP_EXPCNV
Imports System.Math
Imports SytaVan.CLE__APP

Partial Public Class CLEPEM770
  Inherits CLE__BASN

  ''' <summary>
  ''' Passes the current company to oCldM770, which fills ds through ByRef. If an exception is
  ''' reported as an event instead of rethrown, the function returns its default value False.
  ''' </summary>
  Public Overridable Function SelezionaDati(ByVal strDescriz As String, ByVal bAnno As Boolean, ByVal nAnno As Integer, ByRef ds As DataSet) As Boolean
    Try
      SelezionaDati = oCldM770.SelezionaDati(Me.strDittaCorrente, strDescriz, bAnno, nAnno, ds)
    Catch ex As Exception
      ' Every handler here uses the same error path: rethrow the formatted error when
      ' GestErrorCallThrow is true, otherwise raise it as an untitled remote event and carry on.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  Public Overridable Sub PercAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      ' A marker for this column means the before-update handler found the value unchanged.
      ' Removing exactly the column name plus ";" uses up the marker, so only this one
      ' after-update is skipped. For example, "CU_DNOMEDIP;" removes 11 + 1 = 12 characters.
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If

      ' Marks the percipienti data as modified. The skip above is the only path that leaves this
      ' flag untouched.
      bPercHasChanges = True

      ' Tells the interface which table and column changed, joined with "§", e.g. the table name
      ' then "§cu_dconto".
      ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
      e.Row.EndEdit()
      e.Row.EndEdit()

      ' Me.GetType() also finds overrides in derived classes. GetMethod matches names
      ' case-sensitively, so a handler must end with the lowercase column name, e.g.
      ' PercAfterColUpdate_cu_dconto. A missing handler is simply skipped.
      Dim strFieldName As String = "PercAfterColUpdate_" & e.Column.ColumnName.ToLower
      Dim method As MethodInfo = Me.GetType().GetMethod(strFieldName)
      If Not method Is Nothing Then
        method.Invoke(Me, New Object() {sender, e})
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Works the same as PercAfterColUpdate but for the righe table, and sets bRighHasChanges
  ''' instead.
  ''' </summary>
  Public Overridable Sub RighAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If

      bRighHasChanges = True

      ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
      e.Row.EndEdit()
      e.Row.EndEdit()

      Dim strFieldName As String = "RighAfterColUpdate_" & e.Column.ColumnName.ToLower
      Dim method As MethodInfo = Me.GetType().GetMethod(strFieldName)
      If Not method Is Nothing Then
        method.Invoke(Me, New Object() {sender, e})
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  Public Overridable Sub PercBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim method As MethodInfo
    Dim strFieldName As String
    Try
      ' Compares the string forms of the proposed and current values. When they are equal, the
      ' marker replaces any earlier marker instead of being added to it.
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If

      ' Only changed values reach the per-column handler, which can reject the change by setting
      ' e.ProposedValue back to the row's current value.
      strFieldName = "PercBeforeColUpdate_" & e.Column.ColumnName.ToLower
      method = Me.GetType().GetMethod(strFieldName)
      If Not method Is Nothing Then
        method.Invoke(Me, New Object() {sender, e})
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  Public Overridable Sub RighBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim method As MethodInfo
    Dim strFieldName As String
    Try
      ' Works the same as PercBeforeColUpdate, but dispatches to RighBeforeColUpdate_ methods.
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If

      strFieldName = "RighBeforeColUpdate_" & e.Column.ColumnName.ToLower
      method = Me.GetType().GetMethod(strFieldName)
      If Not method Is Nothing Then
        method.Invoke(Me, New Object() {sender, e})
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

#Region "Percipienti"

  ''' <summary>
  ''' Checks the supplier account typed into cu_dconto, then copies the supplier's personal, birth
  ''' and foreign-residence data into the same row. The Finally block always frees the lookup table
  ''' and clears bInInserimentoConto, even when the method exits early.
  ''' </summary>
  Public Overridable Sub PercBeforeColUpdate_cu_dconto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim dtbConti As New DataTable

    Try
      Dim strTipo As String

      Dim rowANAGRA As DataRow

      ' While this flag is set, the cu_dcodfisdip, cu_dcognomedip, cu_dnomedip, cu_dcitnasc and
      ' cu_dpronasc handlers return at once. The row assignments below are therefore neither
      ' validated nor rewritten by them.
      bInInserimentoConto = True

      If NTSCInt(e.ProposedValue) = 0 Then
        ' Putting back the current value cancels the edit. Each rejection below follows this
        ' pattern and then shows a warning.
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675140025414112, "Attenzione!" & vbCrLf & "Indicare un Fornitore valido.")))
        Exit Sub
      End If

      ' RitornaANAGRA returns False when the code is not found. When found, row 0 of dtbConti is
      ' the supplier record used below.
      If Not oCldM770.RitornaANAGRA(Me.strDittaCorrente, NTSCInt(e.ProposedValue), dtbConti) Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675141104830918, "Attenzione!" & vbCrLf & "Codice Fornitore inesistente.")))
        Exit Sub
      End If

      strTipo = NTSCStr(dtbConti.Rows(0).Item("an_tipo")).ToUpper

      ' Account types "S" and "C" are rejected, and all other types are accepted.
      If strTipo = "S" Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675142869593316, "Attenzione!" & vbCrLf & "Il conto indicato non può far parte dei Sottoconti.")))
        Exit Sub
      End If

      If strTipo = "C" Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130686427295733103, "Attenzione!" & vbCrLf & "Il conto indicato non può essere un Cliente.")))
        Exit Sub
      End If

      rowANAGRA = dtbConti.Rows(0)

      e.Row.Item("xx_dconto") = NTSCStr(rowANAGRA.Item("an_descr1"))

      ' Uses the tax code when it is not blank, otherwise the VAT number, uppercased either way.
      e.Row.Item("cu_dcodfisdip") = IIf(NTSCStr(rowANAGRA.Item("an_codfis")).Trim <> "", NTSCStr(rowANAGRA.Item("an_codfis")), NTSCStr(rowANAGRA.Item("an_pariva"))).ToString.ToUpper
      ' Uses the surname when present, otherwise the main description, as for company suppliers.
      e.Row.Item("cu_dcognomedip") = IIf(NTSCStr(rowANAGRA.Item("an_cognome")).Trim <> "", NTSCStr(rowANAGRA.Item("an_cognome")), NTSCStr(rowANAGRA.Item("an_descr1"))).ToString.ToUpper
      e.Row.Item("cu_dnomedip") = NTSCStr(rowANAGRA.Item("an_nome")).ToString.ToUpper
      e.Row.Item("cu_dsesso") = NTSCStr(rowANAGRA.Item("an_sesso")).ToString.ToUpper

      ' A blank birth date leaves the row's existing date in place.
      If NTSCStr(rowANAGRA.Item("an_datnasc")).Trim <> "" Then
        e.Row.Item("cu_ddatnasc") = NTSCStr(rowANAGRA.Item("an_datnasc"))
      End If

      ' The birth city is taken from the record only when both the municipality code and the city
      ' are filled in. Otherwise a non-blank state description is used, with province "EE".
      If NTSCStr(rowANAGRA.Item("an_codcomn")).Trim <> "" And NTSCStr(rowANAGRA.Item("an_citnasc")).Trim <> "" Then
        e.Row.Item("cu_dcitnasc") = NTSCStr(rowANAGRA.Item("an_citnasc")).ToUpper
        If NTSCStr(rowANAGRA.Item("an_pronasc")).Trim <> "" Then
          e.Row.Item("cu_dpronasc") = NTSCStr(rowANAGRA.Item("an_pronasc")).ToUpper
        End If
      Else
        If NTSCStr(rowANAGRA.Item("tb_desstat")).Trim <> "" Then
          e.Row.Item("cu_dcitnasc") = NTSCStr(rowANAGRA.Item("tb_desstat")).ToUpper
          e.Row.Item("cu_dpronasc") = "EE"
        End If
      End If

      ' The foreign fields are cleared first, so changing from a non-resident supplier to a
      ' resident one leaves no old foreign data behind.
      e.Row.Item("cu_dcodfisest") = ""
      e.Row.Item("cu_dcitest") = ""
      e.Row.Item("cu_dindirest") = ""
      e.Row.Item("cu_dcodstatest") = 0

      ' Only suppliers with an_soggresi "N" get the foreign tax code (falling back to the ordinary
      ' tax code), city, address and tb_cod770 state code.
      If NTSCStr(rowANAGRA.Item("an_soggresi")).ToUpper = "N" Then
        e.Row.Item("cu_dcodfisest") = IIf(NTSCStr(rowANAGRA.Item("an_codfisest")).Trim <> "", NTSCStr(rowANAGRA.Item("an_codfisest")), NTSCStr(rowANAGRA.Item("an_codfis"))).ToString.ToUpper
        e.Row.Item("cu_dcitest") = NTSCStr(rowANAGRA.Item("an_citta")).ToString.ToUpper
        e.Row.Item("cu_dindirest") = NTSCStr(rowANAGRA.Item("an_indir")).ToString.ToUpper
        e.Row.Item("cu_dcodstatest") = NTSCInt(rowANAGRA.Item("tb_cod770"))
      End If

      rowANAGRA = Nothing

      ' A progressive number is assigned only when the row has none, so changing the supplier
      ' keeps the existing number.
      If NTSCInt(e.Row.Item("cu_dprogr")) = 0 Then
        e.Row.Item("cu_dprogr") = oCldM770.RitornaProgressivo(Me.strDittaCorrente, NTSCInt(e.Row.Item("cu_idelab")))
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    Finally
      dtbConti.Clear()
      dtbConti.Dispose()
      bInInserimentoConto = False
    End Try
  End Sub

  ''' <summary>
  ''' Uppercases a non-blank tax code and requires a supplier to be set. A failed CheckCfpi test
  ''' only shows a warning, and the value is kept. During an ASCII import the warning is not shown.
  ''' </summary>
  Public Overridable Sub PercBeforeColUpdate_cu_dcodfisdip(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bInInserimentoConto Then Exit Sub

      ' Blank values pass unchanged and are not checked.
      If CStr(NTSCStr(e.ProposedValue)).Trim <> "" Then
        e.ProposedValue = CStr(NTSCStr(e.ProposedValue)).ToUpper

        If NTSCInt(e.Row.Item("cu_dconto")) = 0 Then
          e.ProposedValue = e.Row.Item(e.Column.ColumnName)
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675208471295901, "Attenzione!" & vbCrLf & "Inserire un Fornitore valido prima di indicare il Codice Fiscale.")))
          Exit Sub
        End If

        e.ProposedValue = e.ProposedValue.ToString.ToUpper

        If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
          If Not bInImportAscii Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675210153733935, "Attenzione!" & vbCrLf & "Codice Fiscale non corretto.")))
          End If
        End If

      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Uppercases non-blank values typed by hand. This handler and the three below skip their work
  ''' during supplier loading.
  ''' </summary>
  Public Overridable Sub PercBeforeColUpdate_cu_dcognomedip(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bInInserimentoConto Then Exit Sub
      If NTSCStr(e.ProposedValue).Trim <> "" Then e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  Public Overridable Sub PercBeforeColUpdate_cu_dnomedip(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bInInserimentoConto Then Exit Sub
      If NTSCStr(e.ProposedValue).Trim <> "" Then e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  Public Overridable Sub PercBeforeColUpdate_cu_dcitnasc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bInInserimentoConto Then Exit Sub
      If NTSCStr(e.ProposedValue).Trim <> "" Then e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  Public Overridable Sub PercBeforeColUpdate_cu_dpronasc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bInInserimentoConto Then Exit Sub
      If NTSCStr(e.ProposedValue).Trim <> "" Then e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Rejects blank, non-numeric, or out-of-range protocol values by restoring the current value.
  ''' The D suffix keeps the 17-digit upper bound exact as a Decimal.
  ''' </summary>
  Public Overridable Sub PercBeforeColUpdate_cu_didinviosost(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If NTSCStr(e.ProposedValue).Trim = "" Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675314108589558, "Attenzione!" & vbCrLf & "Il Protocollo di Invio deve essere un valore numerico compreso fra 0 e 99999999999999999.")))
        Exit Sub
      End If

      ' IsNumeric follows VB rules, so "12.5" gets through here and is then range-checked as a
      ' Decimal, for example 12.5, which is accepted.
      If Not IsNumeric(e.ProposedValue) Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675315132336090, "Attenzione!" & vbCrLf & "Il Protocollo di Invio deve essere un valore numerico compreso fra 0 e 99999999999999999.")))
        Exit Sub
      End If

      If NTSCDec(e.ProposedValue) < 0 Or NTSCDec(e.ProposedValue) > 99999999999999999D Then
        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675315686175787, "Attenzione!" & vbCrLf & "Il Protocollo di Invio deve essere compreso fra 0 e 99999999999999999.")))
        Exit Sub
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Sub

#End Region

End Class
