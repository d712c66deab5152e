' Business logic for a document form that works on in-memory DataSets. It gets a multi-selection
' print query and the fulfilment detail of one line of the current document through oCldBoll, and
' it drives a DEMO grid and two summary grids, IVA and CONTROP. Each grid is opened by storing its
' DataSet in a shared field and attaching ColumnChanging/ColumnChanged handlers. The Before
' handler skips unchanged values by writing a column marker that the After handler consumes, and
' it validates the cell; both handlers then dispatch by reflection to per-column methods named
' prefix plus column. Saving checks the rows and then calls AcceptChanges, and restoring calls
' RejectChanges on one filtered row.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Data
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Net.Dns
Imports System.Math
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  '

  Public Overridable Function GetQueryStampaPdfNewMultiSel(ByVal dtrT() As System.Data.DataRow) As String
    ' Passes the current company and the selected rows to oCldBoll; on any exception GestErr is
    ' called and an empty query string is returned.
    Try
      GetQueryStampaPdfNewMultiSel = oCldBoll.GetQueryStampaPdf_MultiSel(strDittaCorrente, dtrT)

    Catch Err As Exception
      GestErr(Err, Me, "")
      GetQueryStampaPdfNewMultiSel = ""
    End Try
  End Function

  Public Overridable Function GetDettaglioEvasione(ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
    Try
      Dim objT As System.Data.DataRow

      ' The document key comes from the first header row of dttET, so a header must already be
      ' loaded; with no rows Rows(0) throws, GestErr runs and the function returns False.
      objT = dttET.Rows(0)

      ' The key is document type, year, series and number; dttOut is filled by
      ' GetDettaglioEvasioneNota for line lRiga of that document.
      Return oCldBoll.GetDettaglioEvasioneNota(strDittaCorrente, NTSCStr(objT("et_tipork")), NTSCInt(objT("et_anno")), NTSCStr(objT("et_serie")), NTSCInt(objT("et_numdoc")), lRiga, dttOut)

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

#Region "Demo"

  ''' <summary>
  ''' Needs a table named DEMO. Defaults are set before the handlers are attached, so they do not
  ''' run the column callbacks. AcceptChanges then makes the loaded values the unchanged baseline
  ''' used by RejectChanges and by the Added/Modified selection. On an exception the function
  ''' returns False.
  ''' </summary>
  Public Overridable Function DemoApri(ByRef dsDemo As DataSet) As Boolean
    Dim bRes As Boolean = False
    Try
      DemoSetDefaultValue(dsDemo)
      dsDemoShared = dsDemo
      '
      '
      AddHandler dsDemoShared.Tables("DEMO").ColumnChanging, AddressOf Me.DemoBeforeColUpdate
      AddHandler dsDemoShared.Tables("DEMO").ColumnChanged, AddressOf Me.DemoAfterColUpdate
      dsDemoShared.Tables("DEMO").AcceptChanges()
      '
      bDemoHasChanges = False
      '
      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  Public Overridable Sub DemoSetDefaultValue(ByRef ds As DataSet)
    Try
      '
      'qui si setta i valori di default dei campi
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' The new row stays in Added state until DemoSalva accepts it.
  ''' </summary>
  Public Overridable Sub DemoNuovo()
    Try
      '
      dsDemoShared.Tables("DEMO").Rows.Add(dsDemoShared.Tables("DEMO").NewRow)
      '
      bDemoHasChanges = True
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' nRow indexes only the rows matched by strFilter: if the filter matches table rows 3 and 7,
  ''' nRow 1 restores row 7. RejectChanges on an Added row removes it. A bad filter or an
  ''' out-of-range index is caught silently and returns False, without GestErr.
  ''' </summary>
  Public Overridable Function DemoRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsDemoShared.Tables("DEMO").Select(strFilter)(nRow).RejectChanges()
      bDemoHasChanges = False
      Return True
    Catch
      Return False
    End Try
  End Function

  ''' <summary>
  ''' With bDelete True the pre-save test is skipped, so a deletion is not stopped by it.
  ''' AcceptChanges commits the rows only in memory, and an exception returns False.
  ''' </summary>
  Public Overridable Function DemoSalva(ByVal bDelete As Boolean) As Boolean
    Try
      '
      'Test sui dati
      '
      If bDelete = False Then
        If DemoTestPreSalva() = False Then
          Return False
        End If
      End If
      '
      dsDemoShared.Tables("DEMO").AcceptChanges()
      '
      Return True
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  Public ReadOnly Property DemoRecordIsChanged() As Boolean
    Get
      Return bDemoHasChanges
    End Get
  End Property

#Region "Callbacks"
  Public Overridable Sub DemoBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim strCampo As String = ""
    ' Values are compared as strings; when they match, no check or hook runs for this edit.
    Try
      '
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString, e) Then
        'non bisogna effettuare nessun controllo
        strDemoPrevCelValue = CStr(e.Column.ColumnName.ToUpper & ";")
        ' The marker "COLUMNNAME;" tells DemoAfterColUpdate that this edit keeps the same value,
        ' so it must not flag changes or run per-column logic.
        Exit Sub
      End If
      '
      If CheckCellaShort(e, strCampo) = False Then
        ' The NTSException built from the CheckCellaShort message is caught just below and passed
        ' to GestErr, so the per-column hook does not run for an invalid cell.
        Throw New NTSException(strCampo)
      End If
      '
      Dim prevExec As System.Reflection.MethodInfo
      ' GetMethod by name alone finds only public methods and matches the name exactly, so hook
      ' names use the lower-case column name: column EC_COLLI looks for
      ' DemoBeforeColUpdate_ec_colli. If no such method exists, nothing runs.
      prevExec = Me.GetType().GetMethod("DemoBeforeColUpdate_" & e.Column.ColumnName.ToLower)
      If Not prevExec Is Nothing Then
        prevExec.Invoke(Me, New Object() {sender, e})
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  Public Overridable Sub DemoAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      '
      If strDemoPrevCelValue.IndexOf(CStr(e.Column.ColumnName.ToUpper & ";")) > -1 Then
        'non si è effettuata nessuna modifica alla colonna
        strDemoPrevCelValue = strDemoPrevCelValue.Remove(strDemoPrevCelValue.IndexOf(CStr(e.Column.ColumnName.ToUpper & ";")), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If
      '
      bDemoHasChanges = True
      '
      '
      Dim e1 As NTSEventArgs
      ' Tells the UI which cell changed, with the payload "table§column", for example
      ' "DEMO§ec_colli".
      e1 = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
      ThrowRemoteEvent(e1)
      '
      e.Row.EndEdit()
      e.Row.EndEdit()
      '
      Dim prevExec As System.Reflection.MethodInfo
      ' Column ec_colli is dispatched to DemoAfterColUpdate_ec_colli below; Invoke discards that
      ' method's Boolean result here.
      prevExec = Me.GetType().GetMethod("DemoAfterColUpdate_" & e.Column.ColumnName.ToLower)
      If Not prevExec Is Nothing Then
        prevExec.Invoke(Me, New Object() {sender, e})
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Writing ec_quant inside this callback raises ColumnChanging and ColumnChanged again for
  ''' ec_quant, so that column goes through the same Before/After path.
  ''' </summary>
  Public Overridable Function DemoAfterColUpdate_ec_colli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim dQuant As Decimal = 0
    Dim strError As String = ""
    Try

      ' Article codes D and M take the pack count as the quantity with no conversion: colli 5
      ' gives quant 5.
      If e.Row.Item("ec_codart").ToString = "D" Or e.Row.Item("ec_codart").ToString = "M" Then
        e.Row.Item("ec_quant") = e.Row.Item("ec_colli")
      Else
        ' Other articles convert colli through the unit of measure and the three measures into
        ' dQuant; a failed conversion sets the quantity to 0.
        If CType(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, e.Row.Item("ec_codart").ToString, e.Row.Item("ec_unmis").ToString, NTSCDec(e.Row.Item("ec_colli")), NTSCDec(e.Row.Item("ec_misura1")), NTSCDec(e.Row.Item("ec_misura2")), NTSCDec(e.Row.Item("ec_misura3")), dQuant, False, strError, 6, ".", ".", -1D, ".", -1D, ".", ".") Then
          e.Row.Item("ec_quant") = dQuant
        Else
          e.Row.Item("ec_quant") = 0
        End If
        ' Error text returned by the conversion is sent to the UI even when the conversion itself
        ' reported success.
        If Not strError = "" Then 'CONVERSIONE ERRATA
          Me.ThrowRemoteEvent(New NTSEventArgs("", strError))
        End If
      End If
      ' The result is True even after a failed conversion; only an exception leaves it False.
      DemoAfterColUpdate_ec_colli = True
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Called by DemoSalva only when bDelete is False; a False result stops the save before
  ''' AcceptChanges.
  ''' </summary>
  Public Overridable Function DemoTestPreSalva() As Boolean
    Dim drAr() As DataRow
    Dim nI As Integer = 0
    '
    Try
      'qui gestisco gli automatismi col database
      'Hanno a disposizione nI
      '
      drAr = dsDemoShared.Tables("DEMO").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      For nI = 0 To drAr.Length - 1
      Next
      '
      Return True
    Catch Err As Exception
      GestErr(Err, Me, "")
      Return False
    End Try
  End Function

#End Region

#End Region

#Region "Castelletti"
  ''' <summary>
  ''' Needs tables IVA and CONTROP, whose handlers share strCastPrevCelValue as the unchanged-value
  ''' marker. AcceptChanges over the whole DataSet sets the baseline for restore and save.
  ''' </summary>
  Public Overridable Function CastApri(ByRef dsCast As DataSet) As Boolean
    Dim bRes As Boolean = False
    Try

      dsCastShared = dsCast
      '
      '
      AddHandler dsCastShared.Tables("IVA").ColumnChanging, AddressOf Me.CastBeforeColUpdateIVA
      AddHandler dsCastShared.Tables("IVA").ColumnChanged, AddressOf Me.CastAfterColUpdateIVA
      '
      AddHandler dsCastShared.Tables("CONTROP").ColumnChanging, AddressOf Me.CastBeforeColUpdateCONTROP
      AddHandler dsCastShared.Tables("CONTROP").ColumnChanged, AddressOf Me.CastAfterColUpdateCONTROP
      '
      dsCastShared.AcceptChanges()
      '
      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Sums the taxable amounts and their second-currency column over the IVA slots, and the
  ''' contra-account amounts and their second-currency column over the CONTROP slots. The four
  ''' totals go to ControllaCastelletti, whose result is returned.
  ''' </summary>
  Public Overridable Function CastControllaCastelletti() As Boolean
    Dim nT As Decimal = 0
    Dim dRetImponib As Decimal = 0
    Dim nTC As Decimal = 0
    Dim dRetCrs As Decimal = 0
    Dim nI As Integer = 0
    '
    Try
      '
      nT = 0
      nTC = 0
      '
      For nI = 0 To 7
        ' Rows are read in physical order and the scan stops at the first empty code: with codes
        ' 22, 10, 0, only rows 0 and 1 are summed. If fewer than 8 rows exist and none is empty,
        ' Rows(nI) throws, GestErr runs and the result is False.
        If NTSCInt(dsCastShared.Tables("IVA").Rows(nI).Item("xx_codiva")) = 0 Then Exit For
        nT += NTSCDec(dsCastShared.Tables("IVA").Rows(nI).Item("xx_imponib"))
        nTC += NTSCDec(dsCastShared.Tables("IVA").Rows(nI).Item("xx_imponibv"))
      Next
      '
      dRetImponib = 0
      dRetCrs = 0
      '
      For nI = 0 To 19
        ' Same scan over at most 20 CONTROP rows, stopping at the first empty contra-account code.
        If NTSCInt(dsCastShared.Tables("CONTROP").Rows(nI).Item("xx_ccontr")) = 0 Then Exit For
        dRetImponib += NTSCDec(dsCastShared.Tables("CONTROP").Rows(nI).Item("xx_impcont"))
        dRetCrs += NTSCDec(dsCastShared.Tables("CONTROP").Rows(nI).Item("xx_impcontv"))
      Next
      '
      Return ControllaCastelletti(nT, dRetImponib, nTC, dRetCrs)
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Works like DemoRipristina on the IVA table but leaves the change flag untouched.
  ''' </summary>
  Public Overridable Function CastRipristinaIva(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsCastShared.Tables("IVA").Select(strFilter)(nRow).RejectChanges()
      Return True
    Catch
      Return False
    End Try
  End Function
  Public Overridable Function CastSalvaIva(ByVal bDelete As Boolean) As Boolean
    Dim drAr() As DataRow
    Dim nI As Integer = 0
    Dim bOk As Boolean = True
    Dim strApp As String
    Dim dttApp As DataTable
    Dim e1 As NTSEventArgs
    Try
      '
      'Test sui dati
      '
      'testo che esistono e che li posso scrivere
      drAr = dsCastShared.Tables("IVA").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      For nI = 0 To drAr.Length - 1
        ' The integer code converts implicitly to Boolean, so every non-zero code is looked up and
        ' zero codes are skipped.
        If NTSCInt(drAr(nI)("xx_codiva")) Then
          strApp = ""
          dttApp = Nothing
          ' The first code not found in TABCIVA stops the save with a message, and nothing is
          ' accepted.
          If Not oCldBoll.ValCodiceDb(NTSCInt(drAr(nI)("xx_codiva")).ToString, strDittaCorrente, "TABCIVA", "N", strApp, dttApp, "", "", "") Then
            e1 = New NTSEventArgs("", oApp.Tr(Me, 128666480656406250, "Codice IVA |" & NTSCInt(drAr(nI)("xx_codiva")).ToString & "| inesistente"))
            ThrowRemoteEvent(e1)
            Return False
          End If
        End If
      Next
      'devo controllare se sono consecutivi
      bOk = True
      ' The empty filter selects all rows sorted by xx_idiva, so slot order rather than insertion
      ' order decides consecutiveness; at least 8 rows are expected.
      drAr = dsCastShared.Tables("IVA").Select("", "xx_idiva")

      ' With codes 22, 10, 0, 4, slot 2 clears bOk and slot 3 raises the consecutiveness error. An
      ' empty slot with any non-zero taxable amount or tax is rejected as soon as it is reached.
      For nI = 0 To 7
        With drAr(nI)
          If NTSCInt(.Item("xx_codiva")) = 0 Then
            bOk = False
            If NTSCDec(.Item("xx_imponib")) <> 0 Or NTSCDec(.Item("xx_imponibv")) <> 0 Or NTSCDec(.Item("xx_imposta")) <> 0 Or NTSCDec(.Item("xx_impostav")) <> 0 Then
              e1 = New NTSEventArgs("", oApp.Tr(Me, 128666483517968750, "Imponibili ed imposte devono essere uguali a 0 se non è impostato il codice IVA"))
              ThrowRemoteEvent(e1)
              Return False
            End If
          Else
            If Not bOk Then
              e1 = New NTSEventArgs("", oApp.Tr(Me, 128666482261875000, "Manca consecutività nel castelletto IVA."))
              ThrowRemoteEvent(e1)
              Return False
            End If
          End If
        End With
      Next
      '
      dsCastShared.Tables("IVA").AcceptChanges()
      '
      Return True
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Same skip, check and dispatch pattern as DemoBeforeColUpdate, here dispatching to
  ''' CastBeforeColUpdateIVA_ plus the lower-case column name.
  ''' </summary>
  Public Overridable Sub CastBeforeColUpdateIVA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim strCampo As String = ""
    Try
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString, e) Then
        'non bisogna effettuare nessun controllo
        strCastPrevCelValue = CStr(e.Column.ColumnName.ToUpper & ";")
        Exit Sub
      End If
      '
      If CheckCellaShort(e, strCampo) = False Then Throw New NTSException(strCampo)
      '
      Dim prevExec As System.Reflection.MethodInfo
      prevExec = Me.GetType().GetMethod("CastBeforeColUpdateIVA_" & e.Column.ColumnName.ToLower)
      If Not prevExec Is Nothing Then
        prevExec.Invoke(Me, New Object() {sender, e})
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Sets bDemoHasChanges, the flag returned by DemoRecordIsChanged, sends GRIAGG with "IVA§column"
  ''' and dispatches to CastAfterColUpdateIVA_ plus the column name.
  ''' </summary>
  Public Overridable Sub CastAfterColUpdateIVA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      '
      If strCastPrevCelValue.IndexOf(CStr(e.Column.ColumnName.ToUpper & ";")) > -1 Then
        'non si è effettuata nessuna modifica alla colonna
        strCastPrevCelValue = strCastPrevCelValue.Remove(strCastPrevCelValue.IndexOf(CStr(e.Column.ColumnName.ToUpper & ";")), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If
      '
      bDemoHasChanges = True
      '
      '
      Dim e1 As NTSEventArgs
      e1 = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
      ThrowRemoteEvent(e1)
      '
      e.Row.EndEdit()
      e.Row.EndEdit()
      '
      Dim prevExec As System.Reflection.MethodInfo
      prevExec = Me.GetType().GetMethod("CastAfterColUpdateIVA_" & e.Column.ColumnName.ToLower)
      If Not prevExec Is Nothing Then
        prevExec.Invoke(Me, New Object() {sender, e})
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  'Colonna Codice IVA
  Public Overridable Sub CastBeforeColUpdateIVA_xx_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim strApp As String
    Dim dttApp As DataTable
    Dim e1 As NTSEventArgs
    Try
      ' Code 0 empties the slot: the description is cleared without a lookup.
      If NTSCInt(e.ProposedValue) = 0 Then
        e.Row.Item("xx_descodiva") = ""
        Exit Sub
      End If
      '
      strApp = ""
      dttApp = Nothing
      ' A valid code copies the description found in TABCIVA into xx_descodiva.
      If oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCIVA", "N", strApp, dttApp, "", "", "") Then
        e.Row.Item("xx_descodiva") = strApp
      Else
        e1 = New NTSEventArgs("", oApp.Tr(Me, 131545278831054623, "Codice iva non valido"))
        ThrowRemoteEvent(e1)
        ' An invalid code raises a message and sets the proposed value back to the current one, so
        ' the column keeps its previous code.
        e.ProposedValue = e.Row.Item("xx_codiva")
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Runs after the new code is stored, so it reads it from the row; xx_imposta is recomputed with
  ''' the decimals from TrovaNdec(0), and a zero amount or zero code leaves it unchanged.
  ''' </summary>
  Public Overridable Sub CastAfterColUpdateIVA_xx_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      'RICALCOLA L'IVA se presenti gli importi
      With e.Row
        If NTSCDec(.Item("xx_imponib")) <> 0 AndAlso NTSCInt(.Item("xx_codiva")) <> 0 Then .Item("xx_imposta") = oCldBoll.CalcolaIva(NTSCDec(.Item("xx_imponib")), NTSCInt(.Item("xx_codiva")), oCldBoll.TrovaNdec(0))
      End With
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  Public Overridable Sub CastAfterColUpdateIVA_xx_imponib(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      ' In ColumnChanged the proposed value is the value just stored, so the new taxable amount
      ' and the current code give the tax.
      If NTSCDec(e.ProposedValue) <> 0 And NTSCInt(e.Row.Item("xx_codiva")) <> 0 Then e.Row.Item("xx_imposta") = oCldBoll.CalcolaIva(NTSCDec(e.ProposedValue), NTSCInt(e.Row.Item("xx_codiva")), oCldBoll.TrovaNdec(0))
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Works like CastRipristinaIva on the CONTROP table.
  ''' </summary>
  Public Overridable Function CastRipristinaControp(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsCastShared.Tables("CONTROP").Select(strFilter)(nRow).RejectChanges()
      Return True
    Catch
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Same two checks as CastSalvaIva: codes are looked up in TABCOVE, then 20 slots sorted by xx_id
  ''' must be consecutive, and empty slots must have both amounts at 0.
  ''' </summary>
  Public Overridable Function CastSalvaControp(ByVal bDelete As Boolean) As Boolean
    Dim drAr() As DataRow
    Dim nI As Integer = 0
    Dim bOk As Boolean = True
    Dim strApp As String
    Dim dttApp As DataTable
    Dim e1 As NTSEventArgs
    Try
      '
      'Test sui dati
      '
      'testo che esistono e che li posso scrivere
      drAr = dsCastShared.Tables("CONTROP").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      For nI = 0 To drAr.Length - 1
        If NTSCInt(drAr(nI)("xx_ccontr")) Then
          strApp = ""
          dttApp = Nothing
          If Not oCldBoll.ValCodiceDb(NTSCInt(drAr(nI)("xx_ccontr")).ToString, strDittaCorrente, "TABCOVE", "N", strApp, dttApp, "", "", "") Then
            e1 = New NTSEventArgs("", oApp.Tr(Me, 128666486932343750, "Codice Contropartita |" & NTSCInt(drAr(nI)("xx_ccontr")).ToString & "| inesistente"))
            ThrowRemoteEvent(e1)
            Return False
          End If
        End If
      Next
      'devo controllare se sono consecutivi
      bOk = True
      drAr = dsCastShared.Tables("CONTROP").Select("", "xx_id")

      For nI = 0 To 19
        With drAr(nI)
          If NTSCInt(.Item("xx_ccontr")) = 0 Then
            bOk = False
            If NTSCDec(.Item("xx_impcont")) <> 0 Or NTSCDec(.Item("xx_impcontv")) <> 0 Then
              e1 = New NTSEventArgs("", oApp.Tr(Me, 128666487221875000, "Gli importi devono essere uguali a 0 se non è impostato il codice CONTROPARTITA"))
              ThrowRemoteEvent(e1)
              Return False
            End If
          Else
            If Not bOk Then
              e1 = New NTSEventArgs("", oApp.Tr(Me, 128666487231718750, "Manca consecutività nel castelletto CONTROPARTITE."))
              ThrowRemoteEvent(e1)
              Return False
            End If
          End If
        End With
      Next
      '
      dsCastShared.Tables("CONTROP").AcceptChanges()
      '
      Return True
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Shares the strCastPrevCelValue marker with the IVA handlers and dispatches to
  ''' CastBeforeColUpdateCONTROP_ plus the lower-case column name.
  ''' </summary>
  Public Overridable Sub CastBeforeColUpdateCONTROP(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim strCampo As String = ""
    Try
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString, e) Then
        'non bisogna effettuare nessun controllo
        strCastPrevCelValue = CStr(e.Column.ColumnName.ToUpper & ";")
        Exit Sub
      End If
      '
      If CheckCellaShort(e, strCampo) = False Then Throw New NTSException(strCampo)
      '
      Dim prevExec As System.Reflection.MethodInfo
      prevExec = Me.GetType().GetMethod("CastBeforeColUpdateCONTROP_" & e.Column.ColumnName.ToLower)
      If Not prevExec Is Nothing Then
        prevExec.Invoke(Me, New Object() {sender, e})
      End If
      '
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

#End Region


End Class
