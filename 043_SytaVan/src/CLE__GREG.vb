Option Strict Off
Option Explicit On
Imports System
Imports SytaVan.CLN__STD
''' <summary>
''' Uses instance members inherited from CLE__BASN, among them ocldBase, strNomeDal and
''' strPrevCelValue, besides the error and event helpers called throughout.
''' </summary>
Public Class CLE__GREG
    Inherits CLE__BASN
    ''' <summary>
    ''' Typed view of the inherited ocldBase, set in Init; every data access of this class goes
    ''' through it, so no other member works before Init has run.
    ''' </summary>
    Public oCldGreg As CLD__GREG
    ''' <summary>
    ''' The grid DataSet adopted by Apri; its REGPROP table is the one Salva writes, TestPreSalva
    ''' validates, Nuovo and Ripristina edit, and whose column events are wired to BeforeColUpdate
    ''' and AfterColUpdate.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Set by Nuovo and by AfterColUpdate for any real edit other than xx_seleziona; cleared by
    ''' Apri, by Ripristina and by a successful Salva. RecordIsChanged exposes it.
    ''' </summary>
    Public bHasChanges As Boolean = False
    ''' <summary>
    ''' Result of the last ScriviActLog call made by ScriviLog.
    ''' </summary>
    Public bOkActlog As Boolean
    ''' <summary>
    ''' Scratch copy of a stored REGPROP key and value, filled by TestPreSalva for modified rows and
    ''' by SalvaVariabili; the log builders read these fields rather than their own arguments, so
    ''' they have to be filled right before each entry is composed.
    ''' </summary>
    Public strLiv1Tmp As String
    Public strLiv2Tmp As String
    Public strLiv3Tmp As String
    Public strIdutTmp As String
    Public strIdazTmp As String
    Public strIdtdocTmp As String
    Public strNompropTmp As String
    Public strValpropTmp As String
    ''' <summary>
    ''' Inputs to ScriviLog: the comma-joined CStrSQL key, the readable description, the operation
    ''' code ('M' for changes, 'A' in LogDelete) and the object code 'D'. Every logging path
    ''' overwrites them just before calling ScriviLog.
    ''' </summary>
    Public strSqlWhere As String
    Public strDesogglog As String
    Public strTipoop As String
    Public strTipoogg As String
    Public bEsporta As Boolean
    Public strNomeUt As String
    Public strNomeAz As String
    Public strLbPath As String
    Public strCaption As String
    ''' <summary>
    ''' Three path levels passed as they stand to EsportazioneRegDir; the caller fills them before
    ''' calling Esportazione.
    ''' </summary>
    Public strLiv(2) As String
    ''' <summary>
    ''' Operator, company and document dependency flags of the folder being edited; TestPreSalva
    ''' enforces them on each added or modified property.
    ''' </summary>
    Public bCkDip0 As Boolean
    Public bCkDip1 As Boolean
    Public bCkDip2 As Boolean
    Public strGregNomOp As String
    Public strGregCodAz As String
    Public strGregTipoDoc As String
    ''' <summary>
    ''' Set to True when Esportazione finds the target file already present or Importazione stops on
    ''' a missing file; nothing in this class sets it back to False.
    ''' </summary>
    Public bNoSost As Boolean
    ''' <summary>
    ''' Context for the next new grid row, read by OnAddNewRow: the full path that EstraiDaPath
    ''' splits, and per dependency whether it applies and which code goes in, where '*' means leave
    ''' the identifier as a single space.
    ''' </summary>
    Public strFullPathNewRow As String
    Public bckDip0NewRow, bckDip1NewRow, bckDip2NewRow As Boolean
    Public stredCode0NewRow, stredCode1NewRow, stredCode2NewRow As String
    ''' <summary>
    ''' Fixed values behind the Shadows properties below; nothing in this class changes them after
    ''' construction.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Shadows hides the base member of the same name instead of overriding it, so code holding a
    ''' CLE__BASN reference still gets the base value while code holding a CLE__GREG reference gets
    ''' the field above.
    ''' </summary>
    Public Shadows ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    ''' <summary>
    ''' Extra argument passed unchanged to oCldGreg by FileApri and ApriRamo.
    ''' </summary>
    Public strChild As String = ""

    ''' <summary>
    ''' Replaces only the generic BD__BASE data-layer name with BD__GREG before the base
    ''' initialisation, so a name chosen earlier is kept. ocldBase is cast only after MyBase.Init
    ''' returns, and the base result is ignored: the function returns True whenever no exception
    ''' escapes.
    ''' </summary>
    Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If Me.strNomeDal = "BD__BASE" Then
            Me.strNomeDal = "BD__GREG"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGreg = CType(Me.ocldBase, CLD__GREG)
        oCldGreg.Init(oApp)
        Return True
    End Function
    ''' <summary>
    ''' Loads the REGPROP grid for the given leaves and dependencies into ds, applies database
    ''' default values to its REGPROP table and adopts ds as dsShared. If GetGrigliaRegProp fails it
    ''' returns False before dsShared is touched; in the event error path it also returns False,
    ''' since Apri is then never set.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal strFoglie() As String, ByVal strDip() As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim bOk As Boolean = False
        Try
            ' strDittaCorrente is set first, so Salva and ScriviLog use the company of the last
            ' Apri call even when loading fails.
            strDittaCorrente = strDitta
            bOk = oCldGreg.GetGrigliaRegProp(strFoglie, strDip, ds)
            If Not bOk Then
                Return False
            End If
            oCldGreg.SetTableDefaultValueFromDB("REGPROP", "REGPROP", ds, False)

            ' From here on every REGPROP cell edit raises ColumnChanging and then ColumnChanged,
            ' which run BeforeColUpdate and AfterColUpdate; each Apri adds one more pair of
            ' handlers to the table it receives.
            dsShared = ds
            AddHandler dsShared.Tables("REGPROP").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("REGPROP").ColumnChanged, AddressOf AfterColUpdate

            ' Reset after loading so the freshly read grid counts as unchanged.
            bHasChanges = False
            Apri = True
        Catch ex As Exception
            ' Error pattern shared by this class: GestError formats the exception, which is
            ' rethrown as NTSException when GestErrorCallThrow says so and otherwise sent as an
            ' event, after which the member falls through with its default result.
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes the pending changes of dsShared's REGPROP table for strDittaCorrente. Deletes
    ''' (bDelete True) skip TestPreSalva; otherwise a failed validation returns False before
    ''' anything is written. bHasChanges is cleared only when the write reports success.
    ''' </summary>
    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bOk As Boolean = False
        Try
            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If
            ' ScriviTabellaSemplice receives the whole REGPROP table together with its row states.
            bOk = oCldGreg.ScriviTabellaSemplice(strDittaCorrente, "REGPROP", dsShared.Tables("REGPROP"), "", "", "")

            ' The shared-cache date for BS__GREG is refreshed whenever oApp.bDSShared is set, even
            ' when the write returned False.
            If oApp.bDSShared Then
                oCldGreg.DBCacheAggDBCacheDate("BS__GREG")
            End If
            If bOk Then
                Me.bHasChanges = False
            End If
            Salva = bOk
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Checks and normalises each added or modified REGPROP row and returns False at the first
    ''' broken rule, after raising an event with the message. Rows are changed in place and
    ''' modifications are logged as rows pass, so a False result can leave earlier rows normalised
    ''' and earlier changes already logged.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim i As Integer
        Dim n As Integer
        Dim strLiv1 As String
        Dim strLiv2 As String
        Dim strLiv3 As String
        Dim strIdut As String
        Dim strIdaz As String
        Dim strIdTdoc As String
        Dim strNomProp As String = ""
        Dim stTmp As String
        Dim dsTmp As DataSet = Nothing
        Dim dsTmp1 As DataSet = Nothing
        Dim dtrTmp As DataRow
        Try
            ' Only Added and ModifiedCurrent rows are examined; deleted and unchanged rows are not
            ' validated, and with no such rows the method returns True at once.
            Dim dtrRows() As DataRow = dsShared.Tables("REGPROP").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If dtrRows.Length = 0 Then
                Return True
            End If
            For i = 0 To dtrRows.Length - 1
                strNomProp = NTSCStr(dtrRows(i).Item("rp_nomprop"))
                ' The property name is the only field that may not be left blank.
                If Len(strNomProp) = 0 Then
                    ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332815729590051, "Il campo 'Proprietà' non può essere vuoto.")))
                    Return False
                End If

                ' Blank value and identifier fields are stored as a single space, the 'not
                ' specified' marker that the dependency checks below, OnAddNewRow and
                ' ControllaRegistro all test for.
                If Len(NTSCStr(dtrRows(i).Item("rp_valprop"))) = 0 Then
                    dtrRows(i).Item("rp_valprop") = " "
                End If
                If Len(NTSCStr(dtrRows(i).Item("rp_idut"))) = 0 Then
                    dtrRows(i).Item("rp_idut") = " "
                End If
                If Len(NTSCStr(dtrRows(i).Item("rp_idaz"))) = 0 Then
                    dtrRows(i).Item("rp_idaz") = " "
                End If
                If Len(NTSCStr(dtrRows(i).Item("rp_idtdoc"))) = 0 Then
                    dtrRows(i).Item("rp_idtdoc") = " "
                End If

                ' After the step above these fields are never empty, so the uppercasing always
                ' runs; a single space stays a single space.
                If Len(NTSCStr(dtrRows(i).Item("rp_idut"))) <> 0 Then
                    dtrRows(i).Item("rp_idut") = NTSCStr(dtrRows(i).Item("rp_idut")).ToUpper
                End If
                If Len(NTSCStr(dtrRows(i).Item("rp_idaz"))) <> 0 Then
                    dtrRows(i).Item("rp_idaz") = NTSCStr(dtrRows(i).Item("rp_idaz")).ToUpper
                End If
                If Len(NTSCStr(dtrRows(i).Item("rp_idtdoc"))) <> 0 Then
                    dtrRows(i).Item("rp_idtdoc") = NTSCStr(dtrRows(i).Item("rp_idtdoc")).ToUpper
                End If

                ' Each dependency flag works both ways: when the folder depends on it the
                ' identifier must be present, and when it does not the identifier must be the
                ' single space. Example: with bCkDip0 True and rp_idut left empty, the value has
                ' become ' ' above and the row is rejected.
                If bCkDip0 Then
                    If NTSCStr(dtrRows(i).Item("rp_idut")) = " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332829353844423, "Obbligatorio indicare l'identificatore operatore in quanto la cartella possiede tale dipendenza impostata.")))
                        Return False
                    End If
                Else
                    If NTSCStr(dtrRows(i).Item("rp_idut")) <> " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332829376481533, "Impossibile indicare l'identificatore operatore quando la cartella non è dipendente da operatore.")))
                        Return False
                    End If
                End If

                If bCkDip1 Then
                    If NTSCStr(dtrRows(i).Item("rp_idaz")) = " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332829401460413, "Obbligatorio indicare l'identificatore azienda/ditta in quanto la cartella possiede tale dipendenza impostata.")))
                        Return False
                    End If
                Else
                    If NTSCStr(dtrRows(i).Item("rp_idaz")) <> " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332829424878113, "Impossibile indicare l'identificatore azienda/ditta quando la cartella non è dipendente da azienda/ditta.")))
                        Return False
                    End If
                End If

                If bCkDip2 Then
                    If NTSCStr(dtrRows(i).Item("rp_idtdoc")) = " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332829720721723, "Obbligatorio indicare l'identificatore documento in quanto la cartella possiede tale dipendenza impostata.")))
                        Return False
                    End If
                Else
                    If NTSCStr(dtrRows(i).Item("rp_idtdoc")) <> " " Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332830221392149, "Impossibile indicare l'identificatore documento quando la cartella non è dipendente da documento.")))
                        Return False
                    End If
                End If


                ' A new row is refused if ControllaChiave returns any REGPROP row for the same
                ' seven key values.
                If dtrRows(i).RowState = DataRowState.Added Then

                    strLiv1 = NTSCStr(dtrRows(i).Item("rp_liv1"))
                    strLiv2 = NTSCStr(dtrRows(i).Item("rp_liv2"))
                    strLiv3 = NTSCStr(dtrRows(i).Item("rp_liv3"))
                    strIdut = NTSCStr(dtrRows(i).Item("rp_idut"))
                    strIdaz = NTSCStr(dtrRows(i).Item("rp_idaz"))
                    strIdTdoc = NTSCStr(dtrRows(i).Item("rp_idtdoc"))
                    strNomProp = NTSCStr(dtrRows(i).Item("rp_nomprop"))
                    oCldGreg.ControllaChiave(strLiv1, strLiv2, strLiv3, strIdut, strIdaz, strIdTdoc, strNomProp, dsTmp)
                    If dsTmp.Tables("REGPROP").Rows.Count > 0 Then
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128332833160301151, "Proprietà già esistente.")))
                        Return False
                    End If
                End If

                ' For a modified row the stored rows found under its current key values are each
                ' logged as a change before the save; key and path of the entry come from the
                ' stored row. Example: stored levels GR, OPZIONI and '.' give a description ending
                ' in 'GR\OPZIONI', because levels equal to '.' are left out.
                If Not dtrRows(i).RowState = DataRowState.Added Then

                    strLiv1 = NTSCStr(dtrRows(i).Item("rp_liv1"))
                    strLiv2 = NTSCStr(dtrRows(i).Item("rp_liv2"))
                    strLiv3 = NTSCStr(dtrRows(i).Item("rp_liv3"))
                    strIdut = NTSCStr(dtrRows(i).Item("rp_idut"))
                    strIdaz = NTSCStr(dtrRows(i).Item("rp_idaz"))
                    strIdTdoc = NTSCStr(dtrRows(i).Item("rp_idtdoc"))
                    strNomProp = NTSCStr(dtrRows(i).Item("rp_nomprop"))
                    oCldGreg.GetRegPropRiga(strLiv1, strLiv2, strLiv3, strIdut, strIdaz, strIdTdoc, strNomProp, dsTmp1)
                    For n = 0 To dsTmp1.Tables("REGPROP").Rows.Count - 1
                        dtrTmp = dsTmp1.Tables("REGPROP").Rows(n)
                        strLiv1Tmp = NTSCStr(dtrTmp.Item("rp_liv1"))
                        strLiv2Tmp = NTSCStr(dtrTmp.Item("rp_liv2"))
                        strLiv3Tmp = NTSCStr(dtrTmp.Item("rp_liv3"))
                        strIdutTmp = NTSCStr(dtrTmp.Item("rp_idut"))
                        strIdazTmp = NTSCStr(dtrTmp.Item("rp_idaz"))
                        strIdtdocTmp = NTSCStr(dtrTmp.Item("rp_idtdoc"))
                        strNompropTmp = NTSCStr(dtrTmp.Item("rp_nomprop"))
                        dtrTmp = Nothing

                        ' Audit key: the seven stored key values, each passed through CStrSQL and
                        ' joined with commas, in the same order that LogDelete and Importazione
                        ' use.
                        strSqlWhere = CStrSQL(strLiv1Tmp) & "," & CStrSQL(strLiv2Tmp) & "," & CStrSQL(strLiv3Tmp) & "," & CStrSQL(strIdutTmp) & "," & CStrSQL(strIdazTmp) & "," & CStrSQL(strIdtdocTmp) & "," & CStrSQL(strNompropTmp)

                        strDesogglog = "Modifica impostazioni registro di Business " & strLiv1Tmp
                        If strLiv2Tmp <> "." Then
                            strDesogglog = strDesogglog & "\" & strLiv2Tmp
                        End If
                        If strLiv3Tmp <> "." Then
                            strDesogglog = strDesogglog & "\" & strLiv3Tmp
                        End If
                        strTipoop = "M"
                        strTipoogg = "D"
                        ' ScriviLog reads the shared fields just set, so these assignments have to
                        ' stay before the call.
                        ScriviLog()
                    Next
                End If
            Next i
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
                Return False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reverts one row: nRow indexes the rows selected by strFilter, not the whole table.
    ''' bHasChanges is cleared even if other rows still hold pending edits. Any exception, for
    ''' example nRow beyond the selected rows, is swallowed and the function then returns False.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("REGPROP").Select(strFilter)(nRow).RejectChanges()
            Me.bHasChanges = False
            Ripristina = True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Appends an empty row. Adding a row raises no ColumnChanging, so its levels and identifiers
    ''' are filled only later, when its property name is first entered and BeforeColUpdate calls
    ''' OnAddNewRow.
    ''' </summary>
    Public Overridable Sub Nuovo()
        Try
            dsShared.Tables("REGPROP").Rows.Add(dsShared.Tables("REGPROP").NewRow)
            Me.bHasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills a row whose property name is being entered for the first time: raises a NUOVARIGA:
    ''' event, takes the three levels from strFullPathNewRow and the identifiers from the NewRow
    ''' fields. Each assignment raises the column events again, so every filled column also passes
    ''' through BeforeColUpdate and AfterColUpdate; rp_nomprop is not assigned here, so the method
    ''' does not call itself again.
    ''' </summary>
    Public Overridable Sub OnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strPath() As String = New String(2) {}
        Dim strSorgP As String
        Try
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUOVARIGA:", ""))
            strSorgP = strFullPathNewRow
            ' EstraiDaPath writes into the three-slot array; the bare path 'BUSINESS' makes all
            ' three levels '.'.
            Call EstraiDaPath(strSorgP, strPath)
            e.Row.Item("rp_liv1") = strPath(0)
            e.Row.Item("rp_liv2") = strPath(1)
            e.Row.Item("rp_liv3") = strPath(2)

            ' Per dependency: not applied gives ' ', applied with code '*' also gives ' ',
            ' otherwise the given code is stored. Example: bckDip1NewRow True with
            ' stredCode1NewRow 'A1' sets rp_idaz to 'A1'.
            If bckDip0NewRow = False Then
                e.Row.Item("rp_idut") = " "
            Else
                If stredCode0NewRow = "*" Then
                    e.Row.Item("rp_idut") = " "
                Else
                    e.Row.Item("rp_idut") = stredCode0NewRow
                End If
            End If

            If bckDip1NewRow = False Then
                e.Row.Item("rp_idaz") = " "
            Else
                If stredCode1NewRow = "*" Then
                    e.Row.Item("rp_idaz") = " "
                Else
                    e.Row.Item("rp_idaz") = stredCode1NewRow
                End If
            End If

            If bckDip2NewRow = False Then
                e.Row.Item("rp_idtdoc") = " "
            Else
                If stredCode2NewRow = "*" Then
                    e.Row.Item("rp_idtdoc") = " "
                Else
                    e.Row.Item("rp_idtdoc") = stredCode2NewRow
                End If
            End If

            ' Placeholder value and an unselected mark, so a row saved without a value still fits
            ' the single-space rule of TestPreSalva.
            If CLN__STD.NTSCStr(e.Row.Item("rp_valprop")) = "" Then
                e.Row.Item("rp_valprop") = " "
            End If
            e.Row.Item("xx_seleziona") = "N"

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ColumnChanging handler for every REGPROP column. An unchanged value is recorded in
    ''' strPrevCelValue and the rest skipped; otherwise a first entry of rp_nomprop completes the
    ''' new row, CheckCellaShort checks the value, and a column-specific method runs if one exists.
    ''' When the catch rethrows, the exception reaches the code that set the value and the new value
    ''' is not stored.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strSorg As String = ""
        Try
            'verifica se il controllo è già stato passato ed il valore non è cambiato
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) = True Then
                ' The 'COLUMNNAME;' marker tells AfterColUpdate to skip its work for this same
                ' edit. Example: typing 'X' over 'X' in rp_valprop appends 'RP_VALPROP;', which
                ' AfterColUpdate removes again.
                Me.strPrevCelValue = Me.strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            'if aggiunta riga
            If e.Column.ColumnName = "rp_nomprop" Then
                ' An edit of rp_nomprop while the current name is still empty is taken as the
                ' first fill of a new row. This runs before the BeforeColUpdate_rp_nomprop
                ' dispatch below, so the levels are already in the row when that method looks up
                ' the default value.
                If CLN__STD.NTSCStr(e.Row.Item("rp_nomprop")) = "" Then
                    OnAddNewRow(sender, e)
                End If
            End If
            'generic check su tipi e nullabilitaè
            If CheckCellaShort(e, strSorg) = False Then
                ' CheckCellaShort checks type and nullability; its message becomes the exception,
                ' which the catch below hands to GestError.
                Throw New SytaVan.NTSException(strSorg)
            End If

            ' Column rules are looked up by name on the run-time type, so a derived class adds one
            ' just by declaring a public method named BeforeColUpdate_ plus the lower-case column
            ' name, with the (sender, e) signature. Example: an edit of rp_valprop calls
            ' BeforeColUpdate_rp_valprop.
            Dim strMethod As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim minfo As System.Reflection.MethodInfo
            minfo = Me.GetType.GetMethod(strMethod)
            If Not minfo Is Nothing Then
                minfo.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ColumnChanged handler paired with BeforeColUpdate. A present marker means the value was
    ''' unchanged, so it is removed and nothing else happens; otherwise the edit counts as a change
    ''' unless the column is xx_seleziona, a GRIAGG event is raised, the row edit is ended and an
    ''' AfterColUpdate_ method for the column runs if the type has one.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            'verifica se il controllo è già stato passato ed il valore non è cambiato
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Only the first occurrence is removed, its length being the column name plus the
                ' semicolon, so strPrevCelValue goes back to what it held before the matching
                ' BeforeColUpdate.
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            If e.Column.ColumnName <> "xx_seleziona" Then
                Me.bHasChanges = True
            End If
            ' The GRIAGG argument joins table and column with '§', for example
            ' 'REGPROP§rp_valprop'.
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' EndEdit commits the pending row edit before the column-specific method runs.
            e.Row.EndEdit()
            e.Row.EndEdit()
            'controlli verso la gestione data
            Dim strMethod As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim minfo As System.Reflection.MethodInfo
            minfo = Me.GetType.GetMethod(strMethod)
            If Not minfo Is Nothing Then
                minfo.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When a non-empty name is entered, looks it up for the row's three levels and copies
    ''' np_valdef of the first NOMPROP row into rp_valprop, replacing any value already typed. That
    ''' assignment raises the column events for rp_valprop, so BeforeColUpdate_rp_valprop checks the
    ''' default as well. With no match the value is left as it is.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_rp_nomprop(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim ds As DataSet = Nothing
        Try
            If e.ProposedValue.ToString <> "" Then
                oCldGreg.GetNomprop(NTSCStr(e.Row.Item("rp_liv1")), NTSCStr(e.Row.Item("rp_liv2")), NTSCStr(e.Row.Item("rp_liv3")), NTSCStr(e.ProposedValue.ToString), ds)
                If ds.Tables("NOMPROP").Rows.Count > 0 Then
                    e.Row.Item("rp_valprop") = NTSCStr(ds.Tables("NOMPROP").Rows(0).Item("np_valdef"))
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only warns: a value that has text but starts with a space raises a message and is still
    ''' stored. The single-space placeholder is not warned about, since its trimmed form is empty.
    ''' Example: ' 10' warns, while ' ' and '10' do not.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_rp_valprop(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If e.ProposedValue.ToString.Trim <> "" And Left(e.ProposedValue.ToString, 1) = " " Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 129144289403683215, "ATTENZIONE!" & vbCrLf & "Il valore inserito nella colonna 'Valore' inizia con uno spazio.")))
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
#Region " Personalizzazione - Implements "
    ''' <summary>
    ''' True while dsShared holds edits not yet saved, as tracked by bHasChanges.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Forwards to oCldGreg; in the event error path the result is False.
    ''' </summary>
    Public Overridable Function GetRegProp(ByVal strCampi() As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.GetRegProp(strCampi, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes through oCldGreg without an audit entry. LogDelete writes that separately from the
    ''' row SalvaVariabili finds, so calling it before this delete keeps the entry matched to the
    ''' deleted row.
    ''' </summary>
    Public Overridable Function DeleteRegprop(ByVal strCampi() As String) As Boolean
        Try
            Return oCldGreg.DeleteRegprop(strCampi)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes one audit entry for strDittaCorrente under 'BS--GREG' for table regprop from the key,
    ''' operation, object and description fields set by the caller; the outcome goes to bOkActlog.
    ''' </summary>
    Public Overridable Sub ScriviLog()
        Try
            bOkActlog = oCldGreg.ScriviActLog(strDittaCorrente, "BS--GREG", "regprop", "regprop", strSqlWhere, strTipoop, strTipoogg, strDesogglog, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs a deletion with operation 'A'. The entry uses the Tmp fields that SalvaVariabili fills
    ''' from the stored row; if it finds none, those fields keep the values of an earlier row, so
    ''' this has to run while the row still exists.
    ''' </summary>
    Public Overridable Sub LogDelete(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strliv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String)
        Try
            SalvaVariabili(strLiv1, strLiv2, strliv3, strIdut, strIdaz, strIdtdoc, strNomprop)
            strSqlWhere = CStrSQL(strLiv1Tmp) & "," & CStrSQL(strLiv2Tmp) & "," & CStrSQL(strLiv3Tmp) & "," & CStrSQL(strIdutTmp) & "," & CStrSQL(strIdazTmp) & "," & CStrSQL(strIdtdocTmp) & "," & CStrSQL(strNompropTmp)
            ' Levels equal to '.' are left out of the description, as in TestPreSalva.
            strDesogglog = "Cancellazione impostazioni registro di Business " & strLiv1Tmp
            If strLiv2Tmp <> "." Then
                strDesogglog = strDesogglog & "\" & strLiv2Tmp
            End If
            If strLiv3Tmp <> "." Then
                strDesogglog = strDesogglog & "\" & strLiv3Tmp
            End If
            strTipoop = "A"
            strTipoogg = "D"
            ScriviLog()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Splits a tree path into three levels, writing '.' for absent ones. Mid from position 10
    ''' drops the nine-character 'BUSINESS\' prefix. Example: 'BUSINESS\GR\OPZIONI' becomes
    ''' 'GR\OPZIONI' and then GR, OPZIONI, '.'; 'BUSINESS\GR' gives GR, '.', '.'. strValori needs
    ''' three slots; a path with more than three levels fails in the loop, the error is only logged
    ''' to the error file and the slots already written stay.
    ''' </summary>
    Public Overridable Sub EstraiDaPath(ByVal strPercorso As String, ByRef strValori() As String)
        Dim n As Integer
        Dim nErrore As Integer
        Dim strSorg As String
        Dim ar() As String
        Try
            If strPercorso = "BUSINESS" Then
                For n = 0 To 2
                    strValori(n) = "."
                Next
            Else
                strPercorso = Mid(strPercorso, 10)
                nErrore = InStr(strPercorso, "\")
                If nErrore = 0 Then
                    strValori(0) = strPercorso
                    For n = 1 To 2
                        strValori(n) = "."
                    Next
                Else
                    ar = strPercorso.Split("\"c)
                    For n = 0 To ar.Length - 1
                        strValori(n) = ar(n)
                    Next
                    ' With exactly three parts every slot is filled; with two, the loop below sets
                    ' only the third to '.'.
                    If ar.Length = 3 Then
                        Exit Sub
                    End If
                    For n = ar.Length To 2
                        strValori(n) = "."
                    Next
                End If
            End If
        Catch ex As Exception
            strSorg = GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Turns three dependency checkboxes into S/N flags and codes, one pair per index 0 to 2.
    ''' Enabled and checked gives 'S' with the matching edit code; enabled and unchecked gives 'N'
    ''' with a single space; disabled gives an empty code and 'S' or 'N' from the check state.
    ''' Example: bckDipEnab1 True and bckDipCheck1 False set strSiNo(1) to 'N' and strDati(1) to '
    ''' '. Both arrays need three slots; errors are only logged.
    ''' </summary>
    Public Overridable Sub GuardaDip(ByVal strSiNo() As String, ByVal strDati() As String, ByVal bckDipCheck0 As Boolean, ByVal bckDipCheck1 As Boolean, ByVal bckDipCheck2 As Boolean, ByVal bckDipEnab0 As Boolean, ByVal bckDipEnab1 As Boolean, ByVal bckDipEnab2 As Boolean, ByVal strEdCode0 As String, ByVal strEdCode1 As String, ByVal strEdCode2 As String)
        Dim bCk, bEn As Boolean
        Dim n As Integer
        Dim strTmp As String = ""
        Dim strSorg As String
        Try
            For n = 0 To 2
                Select Case n
                    Case 0 : bCk = bckDipCheck0
                    Case 1 : bCk = bckDipCheck1
                    Case 2 : bCk = bckDipCheck2
                End Select
                Select Case n
                    Case 0 : bEn = bckDipEnab0
                    Case 1 : bEn = bckDipEnab1
                    Case 2 : bEn = bckDipEnab2
                End Select
                If bEn Then
                    If bCk Then
                        strSiNo(n) = "S"
                        Select Case n
                            Case 0 : strTmp = strEdCode0
                            Case 1 : strTmp = strEdCode1
                            Case 2 : strTmp = strEdCode2
                        End Select
                        strDati(n) = strTmp
                    Else
                        strSiNo(n) = "N"
                        strDati(n) = " "
                    End If
                Else
                    strDati(n) = ""
                    If bCk Then
                        strSiNo(n) = "S"
                    Else
                        strSiNo(n) = "N"
                    End If
                End If
            Next n
        Catch ex As Exception
            strSorg = GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Forwards to oCldGreg; CreaCartellaGreg needs at least the all-'.' folder to exist.
    ''' </summary>
    Public Overridable Function CreaRoot() As Boolean
        Try
            Return oCldGreg.CreaRoot
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' FileApri and ApriRamo below also pass strChild to oCldGreg.
    ''' </summary>
    Public Overridable Function FileApri(ByVal strCampi() As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.FileApri(strCampi, ds, strChild)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Forwards the folder rename unchanged; the event error path returns False.
    ''' </summary>
    Public Overridable Function RinominaCartella(ByVal strCampi() As String, ByVal strNewText As String, ByVal nCont As Integer) As Boolean
        Try
            Return oCldGreg.RinominaCartella(strCampi, strNewText, nCont)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function ApriRamo(ByVal strCampi() As String, ByVal nLivello As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.ApriRamo(strCampi, nLivello, strChild, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function CopiaCartella(ByVal nLivDa As Integer, ByVal strCopy() As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.CopiaCartella(nLivDa, strCopy, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' The Incolla calls below each forward one step of a folder paste to oCldGreg unchanged; the
    ''' order of the steps is up to the caller.
    ''' </summary>
    Public Overridable Function IncollaCartellaSelectRegdir(ByVal strCur() As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.IncollaCartellaSelectRegdir(strCur, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function IncollaCartellaInsertIntoRegDir(ByVal strCur() As String, ByVal strRd_diput As String, ByVal strRd_dipaz As String, ByVal strRd_diptdoc As String) As Boolean
        Try
            Return oCldGreg.IncollaCartellaInsertIntoRegDir(strCur, strRd_diput, strRd_dipaz, strRd_diptdoc)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function IncollaCartellaSelectRegprop(ByVal strDip() As String, ByVal strRd_liv1 As String, ByVal strRd_liv2 As String, ByVal strRd_liv3 As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.IncollaCartellaSelectRegprop(strDip, strRd_liv1, strRd_liv2, strRd_liv3, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function IncollaCartellaInsertIntoRegprop(ByVal strCur() As String, ByVal newDip() As String, ByVal strRp_nomprop As String, ByVal strRp_valprop As String) As Boolean
        Try
            Return oCldGreg.IncollaCartellaInsertIntoRegprop(strCur, newDip, strRp_nomprop, strRp_valprop)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function IncollaCartellaUpdate(ByVal strCur() As String, ByVal strRp_nomprop As String, ByVal strRp_valprop As String) As Boolean
        Try
            Return oCldGreg.IncollaCartellaUpdate(strCur, strRp_nomprop, strRp_valprop)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' The FileAggiorna calls below forward their arrays unchanged to oCldGreg, like the paste
    ''' steps above.
    ''' </summary>
    Public Overridable Function FileAggiornaSelectRegdir(ByVal strCampi() As String, ByRef ds As System.Data.DataSet) As Boolean
        Try
            Return oCldGreg.FileAggiornaSelectRegdir(strCampi, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function FileAggiornaInsertIntoRegDir(ByVal strCampi() As String, ByVal strDipend() As String) As Boolean
        Try
            Return oCldGreg.FileAggiornaInsertIntoRegDir(strCampi, strDipend)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    Public Overridable Function FileAggiornaUpdateRegDir(ByVal strCampi() As String, ByVal strDipend() As String) As Boolean
        Try
            Return oCldGreg.FileAggiornaUpdateRegDir(strCampi, strDipend)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes the folders that EsportazioneRegDir returns for strLiv and bSingolo to a new text
    ''' file: for each folder kept by the filters, header lines from ScriviRigaDir, one 'name=value
    ''' [#document]' line per kept property, then a blank line. An existing file is never
    ''' overwritten: a message is raised, bNoSost is set and nothing is written. strUtenteExp and
    ''' strAziendaExp choose whose properties are read.
    ''' </summary>
    Public Overridable Sub Esportazione(ByVal bSingolo As Boolean, ByVal bDipOperatore0 As Boolean, ByVal bDipOperatore1 As Boolean, ByVal bDipAzienda0 As Boolean, ByVal bDipAzienda1 As Boolean, ByVal bImEx0 As Boolean, ByVal bImEx1 As Boolean, ByVal bImEx2 As Boolean, ByVal bImEx3 As Boolean, ByVal bImEx4 As Boolean, ByVal bImEx5 As Boolean, ByVal bImEx6 As Boolean, ByVal bImEx7 As Boolean, ByVal bImEx8 As Boolean, ByVal bImEx9 As Boolean, ByVal strUtenteExp As String, ByVal strAziendaExp As String, ByVal strFile As String)
        Dim ds1 As DataSet = Nothing
        Dim ds2 As DataSet = Nothing
        Dim n, Index As Integer
        Dim stream As System.IO.StreamWriter = Nothing
        Dim evArgs As NTSEventArgs = Nothing
        Dim strfile1 As String
        Dim str1 As String = ""
        Dim bProp1 As Boolean
        Dim dtr As DataRow
        Try
            strfile1 = strFile
            If System.IO.File.Exists(strfile1) Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128333740421903437, "File già esistente! Scegliere altro nome!")))
                bNoSost = True
                Exit Sub
            End If
            ' The writer is opened before the folder query, so a failure after this point leaves a
            ' partial file; the catch only closes it.
            stream = New System.IO.StreamWriter(strfile1)
            Call oCldGreg.EsportazioneRegDir(strLiv, bSingolo, ds1)
            For Index = 0 To ds1.Tables("REGDIR").Rows.Count - 1
                ' The first matching condition skips the folder. Dependency switches come first:
                ' bDipOperatore0 and bDipAzienda0 admit folders depending on operator or company,
                ' bDipOperatore1 and bDipAzienda1 those that do not. Then each bImEx switch admits
                ' one rd_liv2 family, compared case-insensitively: prefix gr (0), prefix fm
                ' without third level (1), opzioni (2), recent (3), dcom (4), prefix report (5),
                ' accessi (6), newctrl or newitem (7), ale (8), alp (9). Example: 'ALPGR01'
                ' depends only on bImEx9.
                If NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_diput")) = "S" And bDipOperatore0 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_diput")) <> "S" And bDipOperatore1 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_dipaz")) = "S" And bDipAzienda0 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_dipaz")) <> "S" And bDipAzienda1 = False Then
                    'Niente

                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 2).ToLower = "gr" And bImEx0 = False Then
                    'Niente
                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 2).ToLower = "fm" And NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv3")) = "." And bImEx1 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")).ToLower = "opzioni" And bImEx2 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")).ToLower = "recent" And bImEx3 = False Then
                    'Niente
                ElseIf NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")).ToLower = "dcom" And bImEx4 = False Then
                    'Niente
                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 6).ToLower = "report" And bImEx5 = False Then
                    'Niente
                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 3).ToLower = "alp" And bImEx9 = False Then
                    'Niente
                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 3).ToLower = "ale" And bImEx8 = False Then
                    'Niente
                ElseIf (Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 7).ToLower = "newctrl" Or Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 7).ToLower = "newitem") And bImEx7 = False Then
                    'Niente
                ElseIf Left(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), 7).ToLower = "accessi" And bImEx6 = False Then
                    'Niente
                Else
                    ' Properties are read for the folder's three levels, passing its operator and
                    ' company dependency flags together with the export user and company.
                    Call oCldGreg.EsportazioneRegProp(NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv1")), NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv2")), NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_liv3")), NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_diput")), strUtenteExp, NTSCStr(ds1.Tables("REGDIR").Rows(Index).Item("rd_dipaz")), strAziendaExp, ds2)
                    bProp1 = False
                    dtr = Nothing
                    For n = 0 To ds2.Tables("REGPROP").Rows.Count - 1
                        ' The security properties editablesecurity and visiblesecurity are
                        ' exported only with bImEx6, the same switch as the accessi folders.
                        If (NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_nomprop")).ToLower = "editablesecurity" Or NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_nomprop")).ToLower = "visiblesecurity") And bImEx6 = False Then
                            'Niente
                        Else
                            ' A header is written before the first kept property and again
                            ' whenever operator or company differ from the previous kept property,
                            ' so consecutive properties with the same pair share one header; dtr
                            ' is the last kept row, not the last row read.
                            If dtr Is Nothing Then
                                stream.WriteLine(ScriviRigaDir(ds1.Tables("REGDIR").Rows(Index), NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idut")), NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idaz"))))
                                bProp1 = True
                            Else
                                If NTSCStr(dtr.Item("rp_idut")) <> NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idut")) Or _
                                   NTSCStr(dtr.Item("rp_idaz")) <> NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idaz")) Then
                                    stream.WriteLine(ScriviRigaDir(ds1.Tables("REGDIR").Rows(Index), NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idut")), NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idaz"))))
                                    bProp1 = True
                                End If
                            End If
                            ' Example: rp_nomprop 'Width', rp_valprop '120' and rp_idtdoc 'D' give
                            ' 'Width=120 [#D]', the shape that Importazione splits at '=' and
                            ' '[#'.
                            stream.WriteLine(NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_nomprop")) & "=" & NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_valprop")) & " [#" & NTSCStr(ds2.Tables("REGPROP").Rows(n).Item("rp_idtdoc")) & "]")
                            dtr = ds2.Tables("REGPROP").Rows(n)
                        End If
                    Next n
                    ' A folder without kept properties still gets one header, built with the
                    ' export user and company, so Importazione can create the empty folder.
                    If bProp1 = False Then
                        stream.WriteLine(ScriviRigaDir(ds1.Tables("REGDIR").Rows(Index), strUtenteExp, strAziendaExp))
                    End If
                    stream.WriteLine("")
                End If
            Next Index
            stream.Flush()
            stream.Close()
        Catch ex As Exception
            If Not stream Is Nothing Then stream.Close()
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a folder header: the bracketed three levels, then '[#user] ' for operator dependency,
    ''' '[*company] ' for company dependency, and 'Dip. Doc.= S' or 'N'. Example: levels GR,
    ''' OPZIONI, '.', operator-dependent only, user 'U1' give '[GR\OPZIONI\.] [#U1] Dip. Doc.= N'.
    ''' Importazione reads these markers back and takes the last character as the document flag. In
    ''' the event error path the text built so far is returned.
    ''' </summary>
    Public Overridable Function ScriviRigaDir(ByRef dtrRiga As DataRow, ByVal strUtenteExp As String, ByVal strAziendaExp As String) As String
        Dim str1 As String = ""
        Try
            str1 = "[" & NTSCStr(dtrRiga.Item("rd_liv1")) & "\" & NTSCStr(dtrRiga.Item("rd_liv2")) & "\" & NTSCStr(dtrRiga.Item("rd_liv3")) & "] "
            If NTSCStr(dtrRiga.Item("rd_diput")) = "S" Then
                str1 = str1 & "[#" & strUtenteExp & "] "
            End If
            If NTSCStr(dtrRiga.Item("rd_dipaz")) = "S" Then
                str1 = str1 & "[*" & strAziendaExp & "] "
            End If
            If NTSCStr(dtrRiga.Item("rd_diptdoc")) = "S" Then
                str1 = str1 & "Dip. Doc.= S"
            Else
                str1 = str1 & "Dip. Doc.= N"
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
        Return str1
    End Function
    ''' <summary>
    ''' Reads a file in the format Esportazione writes and applies it line by line. A line starting
    ''' with '[' is a folder header that sets the current path and identifiers and creates the
    ''' folder if missing; any other non-blank line is a property of that folder, inserted, or
    ''' updated and logged only when bHow is True. The bImEx switches skip folder families with a
    ''' different set than export: prefix fm with a third level falls under bImEx6, and there are no
    ''' alp, ale, newctrl or accessi filters.
    ''' </summary>
    Public Overridable Sub Importazione(ByVal bDaFile As Boolean, ByVal bImEx0 As Boolean, ByVal bImEx1 As Boolean, ByVal bImEx2 As Boolean, ByVal bImEx3 As Boolean, ByVal bImEx4 As Boolean, ByVal bImEx5 As Boolean, ByVal bImEx6 As Boolean, ByVal bImEx7 As Boolean, ByVal bImEx8 As Boolean, ByVal bImEx9 As Boolean, ByVal strUtenteImp As String, ByVal strFile As String, ByVal bHow As Boolean)
        Dim str1 As String = ""
        Dim n1, n2, n3, n4, n5 As Integer
        Dim nliv5 As Integer
        Dim strFam As String = ""
        Dim str2 As String = ""
        Dim strVoc As String = ""
        Dim strVal As String = ""
        Dim strIdt As String = ""
        Dim strb As String = ""
        Dim strPath() As String = New String(2) {}
        Dim stream As System.IO.StreamReader = Nothing
        Dim ev1 As NTSEventArgs = Nothing
        Dim dstRegDir As DataSet = Nothing
        Dim dstRegProp As DataSet = Nothing
        Dim strIDAz As String = ""
        Dim strIDUt As String = ""
        Dim strLiv4 As String = ""
        Dim strtest As String
        Dim bOkTmp As Boolean
        Dim strNomProp As String
        Dim strValprop As String
        Dim strIDTdoc As String
        Dim strSuffissi() As String
        Try
            strtest = strFile
            ' A missing file is reported through a MSG_YESNO event; only the answer YES lets the
            ' method go on.
            If Not System.IO.File.Exists(strtest) Then
                ev1 = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128333829580044417, "File inesistente. Impossibile importare"))
                ThrowRemoteEvent(ev1)
                If ev1.RetValue <> "YES" Then
                    bNoSost = True
                    Exit Sub
                End If
            End If
            stream = New System.IO.StreamReader(strtest)
            Do While Not stream.EndOfStream
                str1 = stream.ReadLine
                If Trim(str1) <> "" Then
                    If Left(str1, 1) = "[" Then
                        ' strIDUt and strIDAz restart as the single-space marker and both suffixes
                        ' as 'N' for each header, so a header without '[#' or '[*' means no such
                        ' dependency. Example: in '[GR\OPZIONI\.] [#U1] Dip. Doc.= N', '[#' is at
                        ' 16 and the next ']' at 20, so Mid(str1, 18, 2) gives 'U1' and
                        ' strSuffissi(0) becomes 'S'.
                        n1 = InStr(1, str1, "[#")
                        strIDUt = " "
                        strIDAz = " "
                        strSuffissi = New String(2) {}
                        strSuffissi(0) = "N"
                        strSuffissi(1) = "N"
                        If n1 > 0 Then
                            n2 = InStr(n1, str1, "]")
                            strIDUt = Mid(str1, n1 + 2, n2 - n1 - 2)
                            ' With bDaFile False the operator read from the file is replaced by
                            ' strUtenteImp, while the folder is still marked operator-dependent.
                            If Not bDaFile Then
                                strIDUt = strUtenteImp
                            End If
                            'riguarda Prop
                            strSuffissi(0) = "S"
                        End If
                        ' The company marker '[*' is parsed the same way, with no substitute for
                        ' strIDAz.
                        n4 = InStr(1, str1, "[*")
                        If n4 > 0 Then
                            n5 = InStr(n4, str1, "]")
                            strIDAz = Mid(str1, n4 + 2, n5 - n4 - 2)
                            'riguarda Prop
                            strSuffissi(1) = "S"
                        End If
                        '[GR\OPZIONI\.] 
                        n1 = InStr(1, str1, "\")
                        ' In the header above the first backslash is at 4, the second at 12 and
                        ' the first ']' at 14, giving GR, OPZIONI and '.'; the path is taken from
                        ' the text before the first ']'.
                        n2 = InStr(n1 + 1, str1, "\")
                        n3 = InStr(str1, "]")
                        strPath(0) = Mid(str1, 2, n1 - 2)
                        strPath(1) = Mid(str1, n1 + 1, n2 - n1 - 1)
                        strPath(2) = Mid(str1, n2 + 1, n3 - n2 - 1)
                        'Chiave o per caratteri [gr, alp]
                        If Left(strPath(1), 2).ToLower = "gr" And bImEx0 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 2).ToLower = "fm" And strPath(2) = "." And bImEx1 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "opzioni" And bImEx2 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "recent" And bImEx3 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "dcom" And bImEx4 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 6).ToLower = "report" And bImEx5 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 2).ToLower = "fm" And strPath(2) <> "." And bImEx6 = False Then
                            'Niente
                        Else
                            ' strb is the last character of the header, the S or N that
                            ' ScriviRigaDir writes after 'Dip. Doc.='.
                            strb = Right(str1, 1)
                            ' The folder is created only when no REGDIR row exists for the path.
                            ' Each dependency string is '.' plus the flag twice, for example '.SS'
                            ' for an operator header; CreaCartellaGreg reads character n for level
                            ' n with '.' meaning inherit, so the top level of a new branch
                            ' inherits and levels two and three take the header's flags.
                            oCldGreg.ImportazioneSelectRegProp(strPath, dstRegDir)
                            If dstRegDir.Tables("REGDIR").Rows.Count > 0 Then
                            Else
                                bOkTmp = CreaCartellaGreg(strPath(0), strPath(1), strPath(2), " ", "." & strSuffissi(0) & strSuffissi(0), "." & strSuffissi(1) & strSuffissi(1), "." & strb & strb)
                            End If

                        End If
                    Else
                        ' Property lines reuse strPath, strIDUt, strIDAz and the flags left by the
                        ' last header, and the family filters run again, so properties of a
                        ' skipped folder are skipped too.
                        If Left(strPath(1), 2).ToLower = "gr" And bImEx0 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 2).ToLower = "fm" And strPath(2) = "." And bImEx1 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "opzioni" And bImEx2 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "recent" And bImEx3 = False Then
                            'Niente
                        ElseIf strPath(1).ToLower = "dcom" And bImEx4 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 6).ToLower = "report" And bImEx5 = False Then
                            'Niente
                        ElseIf Left(strPath(1), 2).ToLower = "fm" And strPath(2) <> "." And bImEx6 = False Then
                            'Niente
                        Else

                            ' Single-line form: the document code is the one character after '[#',
                            ' and the value runs from after '=' to just before the space preceding
                            ' '[#'. Example: 'Width=120 [#D]' has '=' at 6 and '[#' at 11, so
                            ' strNomProp is 'Width', strValprop is Mid(str1, 7, 3) = '120' and
                            ' strIDTdoc is 'D'.
                            If InStr(1, str1, "=") > 0 And InStr(1, str1, "[#") > 0 Then
                                n1 = InStr(1, str1, "=")
                                n2 = InStr(1, str1, "[#") + 1
                                strIDTdoc = " "
                                If n2 > 0 Then
                                    n3 = InStr(1, str1, "[#")
                                    strIDTdoc = Mid(str1, n2 + 1, 1)
                                Else
                                    n3 = Len(str1)
                                End If
                                strNomProp = Left(str1, n1 - 1)
                                strValprop = Mid(str1, n1 + 1, n3 - n1 - 2)
                                ' An empty value is stored as the single-space marker.
                                If strValprop = "" Then
                                    strValprop = " "
                                End If
                                ' bHow chooses between overwriting and keeping existing rows: with
                                ' bHow True the stored row is read into the Tmp fields, a change
                                ' naming the file is logged, then the value is updated; with bHow
                                ' False an existing row is left alone. Rows not found are inserted
                                ' without an audit entry.
                                oCldGreg.ImportazioneSelectWhereRegProp(strPath, strIDUt, strIDAz, strIDTdoc, strNomProp, dstRegProp)
                                If dstRegProp.Tables("REGPROP").Rows.Count > 0 Then
                                    If bHow Then
                                        SalvaVariabili(strPath(0), strPath(1), strPath(2), strIDUt, strIDAz, strIDTdoc, strNomProp)
                                        strSqlWhere = CStrSQL(strLiv1Tmp) & "," & CStrSQL(strLiv2Tmp) & "," & CStrSQL(strLiv3Tmp) & "," & CStrSQL(strIdutTmp) & "," & CStrSQL(strIdazTmp) & "," & CStrSQL(strIdtdocTmp) & "," & CStrSQL(strNompropTmp)
                                        strDesogglog = "Modifica impostazioni registro di Business con importazione ramo di registro '" & strFile & "' in cartella: " & strLiv1Tmp
                                        If strLiv2Tmp <> "." Then
                                            strDesogglog = strDesogglog & "\" & strLiv2Tmp
                                        End If
                                        If strLiv3Tmp <> "." Then
                                            strDesogglog = strDesogglog & "\" & strLiv3Tmp
                                        End If
                                        strTipoop = "M"
                                        strTipoogg = "D"
                                        ScriviLog()
                                        oCldGreg.ImportazioneUpdateWhereRegProp(strPath, strValprop, strIDUt, strIDAz, strIDTdoc, strNomProp)
                                    End If
                                Else
                                    oCldGreg.ImportazioneInsertIntoRegProp(strPath, strValprop, strIDUt, strIDAz, strIDTdoc, strNomProp)
                                End If

                            Else
                                ' Multi-line form: the text after '=' starts the value and each
                                ' following non-blank line is appended, trimmed and joined with
                                ' vbLf then vbCr, until a line containing '[#' gives the document
                                ' code and the last text before ' [#'. Blank lines inside the
                                ' value are dropped; reaching the end of the file leaves the
                                ' document code as a single space.
                                n1 = InStr(1, str1, "=")
                                strIDTdoc = " "
                                strNomProp = Left(str1, n1 - 1)
                                strValprop = Trim(Mid(str1, n1 + 1))
                                Do While Not stream.EndOfStream
                                    str1 = stream.ReadLine
                                    If Trim(str1) <> "" Then
                                        n2 = InStr(1, str1, "[#")
                                        If n2 > 0 Then
                                            n3 = InStr(1, str1, "[#")
                                            strIDTdoc = Mid(str1, n2 + 2, 1)
                                            strValprop = strValprop & vbLf & vbCr & Trim(Mid(str1, 1, n3 - 2))
                                            Exit Do
                                        End If
                                        strValprop = strValprop & vbLf & vbCr & Trim(str1)
                                    End If
                                Loop
                                ' Tabs in the joined value become spaces before the lookup.
                                strValprop = strValprop.Replace(vbTab, " ")
                                strValprop = strValprop.Replace(" ", " ")
                                ' From here the same update-or-insert rule as for the single-line
                                ' form applies.
                                oCldGreg.ImportazioneSelectWhereRegProp(strPath, strIDUt, strIDAz, strIDTdoc, strNomProp, dstRegProp)
                                If dstRegProp.Tables("REGPROP").Rows.Count > 0 Then
                                    If bHow Then
                                        SalvaVariabili(strPath(0), strPath(1), strPath(2), strIDUt, strIDAz, strIDTdoc, strNomProp)
                                        strSqlWhere = CStrSQL(strLiv1Tmp) & "," & CStrSQL(strLiv2Tmp) & "," & CStrSQL(strLiv3Tmp) & "," & CStrSQL(strIdutTmp) & "," & CStrSQL(strIdazTmp) & "," & CStrSQL(strIdtdocTmp) & "," & CStrSQL(strNompropTmp)
                                        strDesogglog = "Modifica impostazioni registro di Business con importazione ramo di registro '" & strFile & "' in cartella: " & strLiv1Tmp
                                        If strLiv2Tmp <> "." Then
                                            strDesogglog = strDesogglog & "\" & strLiv2Tmp
                                        End If
                                        If strLiv3Tmp <> "." Then
                                            strDesogglog = strDesogglog & "\" & strLiv3Tmp
                                        End If
                                        strTipoop = "M"
                                        strTipoogg = "D"
                                        ScriviLog()
                                        oCldGreg.ImportazioneUpdateWhereRegProp(strPath, strValprop, strIDUt, strIDAz, strIDTdoc, strNomProp)
                                    End If
                                Else
                                    oCldGreg.ImportazioneInsertIntoRegProp(strPath, strValprop, strIDUt, strIDAz, strIDTdoc, strNomProp)
                                End If
                            End If
                        End If
                    End If
                End If
            Loop
            ' The catch also closes the reader, so the file is released on both paths; lines
            ' processed before an error are not undone here.
            stream.Close()
        Catch ex As Exception
            If Not stream Is Nothing Then stream.Close()
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the stored REGPROP row for the seven key values and copies its first row, value
    ''' included, into the Tmp fields. With no matching row the fields stay unchanged and still
    ''' describe whatever row was read before.
    ''' </summary>
    Public Overridable Sub SalvaVariabili(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strliv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String)
        Dim dsTmp As DataSet = Nothing
        Try
            oCldGreg.SalvaVariabili(strLiv1, strLiv2, strliv3, strIdut, strIdaz, strIdtdoc, strNomprop, dsTmp)
            If dsTmp.Tables("REGPROP").Rows.Count > 0 Then
                Dim dtrTmp As DataRow
                dtrTmp = dsTmp.Tables("REGPROP").Rows(0)
                strLiv1Tmp = NTSCStr(dtrTmp.Item("rp_liv1"))
                strLiv2Tmp = NTSCStr(dtrTmp.Item("rp_liv2"))
                strLiv3Tmp = NTSCStr(dtrTmp.Item("rp_liv3"))
                strIdutTmp = NTSCStr(dtrTmp.Item("rp_idut"))
                strIdazTmp = NTSCStr(dtrTmp.Item("rp_idaz"))
                strIdtdocTmp = NTSCStr(dtrTmp.Item("rp_idtdoc"))
                strNompropTmp = NTSCStr(dtrTmp.Item("rp_nomprop"))
                strValpropTmp = NTSCStr(dtrTmp.Item("rp_valprop"))
                dtrTmp = Nothing
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates the folder strLiv1\strLiv2\strLiv3 with any missing ancestors, '.' marking an unused
    ''' level, and returns True if at least one insert succeeded. A set level under a '.' level is
    ''' refused with False. Each dependency string holds one character per level: '.' inherits the
    ''' value of the folder above, anything else sets it for that level and for inheriting levels
    ''' below.
    ''' </summary>
    Public Overridable Function CreaCartellaGreg(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strTipoDoc As String, ByVal strDipNomOp As String, ByVal strDipAz As String, ByVal strDipTipDoc As String) As Boolean
        Dim bOk As Boolean = False
        Dim bOk1, bStop As Boolean
        Dim ds1 As DataSet = Nothing
        Dim n1, n2, nStart, nEnd As Integer
        Dim strTmp As String = ""
        Dim ar As String()
        ReDim ar(2)
        Dim arDip() As String, strTmp1() As String
        ReDim arDip(2), strTmp1(2)
        Dim arDip1() As String
        ReDim arDip1(2)
        Try
            bOk = False
            bStop = False
            If strLiv2 <> "." And strLiv1 = "." Then
                Exit Function
                'errore
            End If
            If strLiv3 <> "." And strLiv2 = "." Then
                Exit Function
                'errore
            End If

            If Len(Trim(strTipoDoc)) = 0 Then
                strTipoDoc = " "
            End If

            ' nEnd is the depth of the requested folder: 3 with all levels set, 2 for GR, OPZIONI,
            ' '.', 1 for one level and 0 for the all-'.' root.
            nEnd = 3
            If strLiv3 = "." Then
                nEnd = 2
                If strLiv2 = "." Then
                    nEnd = 1
                    If strLiv1 = "." Then
                        nEnd = 0
                    End If
                End If
            End If

            arDip1(0) = strLiv1
            arDip1(1) = strLiv2
            arDip1(2) = strLiv3

            'Per tutti i livelli dal padre al disegnato vado a controllare se esiste
            '      o serve crearla
            For n1 = nEnd To 0 Step -1
                ' Walks up from the requested folder, blanking the levels below n1 on each pass,
                ' until CreaCartellaGregSelect finds an existing folder. Example: for GR\OPZIONI
                ' with only the root present, GR\OPZIONI\. and GR\.\. are not found, .\.\. is, and
                ' the loop stops with n1 at 0.
                For n2 = n1 + 1 To 3
                    arDip1(n2 - 1) = "."
                Next
                oCldGreg.CreaCartellaGregSelect(arDip1, ds1)
                If ds1.Tables("REGDIR").Rows.Count > 0 Then
                    Exit For
                End If
            Next
            'comodo settare questo come se utilizzando le variabili di routine
            strTmp1(0) = strDipNomOp
            ' Dependency strings indexed like ar: operator, company, document.
            strTmp1(1) = strDipAz
            strTmp1(2) = strDipTipDoc

            For n2 = 0 To 2
                ' Starting dependencies are the columns at ordinals 3 to 5 of the folder found,
                ' read by position. At least one folder, at worst the all-'.' root, has to exist;
                ' with no row at all, reading Rows(0) fails and the error path runs.
                ar(n2) = NTSCStr(ds1.Tables("REGDIR").Rows(0).Item(n2 + 3))
                arDip(n2) = ar(n2)
            Next n2
            'credo questa cosa se:
            '1) Il punto iniziale n1=nEnd-1 è uguale a zero, quindi è già esistente la cartella
            '2) Il n1=0 e quindi la cartella non esiste
            'Se 1) allora mettere nStart=n1, quindi partendo dalla cartella successiva a quella esistente si devono creare le nuove 
            '       cartelle fino al completamento di quello selezionato
            '       Altrimenti partire dall'inizio
            If n1 = 0 Then
                ' n1 becomes the first level to create. A folder found at the requested depth
                ' makes it nEnd + 1, so the loop below does not run and the function returns
                ' False.
                n1 = 1
                bStop = True
            Else
                n1 = n1 + 1
            End If
            'n1 rapprsenta del numero di cartelle già esistenti
            For nStart = n1 To nEnd
                'Mi preparo il path completo
                If nStart = 1 Then
                    ' Each pass restores one more level of the requested path, so inserts go from
                    ' the topmost missing folder downward. In the example, pass 1 inserts GR\.\.
                    ' and pass 2 GR\OPZIONI\.; with '.SS' as operator string, GR inherits the
                    ' root's value and GR\OPZIONI gets 'S', which ar then carries down.
                    arDip1(0) = strLiv1
                End If
                If nStart = 2 Then
                    arDip1(1) = strLiv2
                End If
                If nStart = 3 Then
                    arDip1(2) = strLiv3
                End If
                strTmp = ""
                For n2 = 0 To 2
                    ' Mid counts from 1, so the character at nStart belongs to level nStart; a
                    ' string shorter than nStart yields an empty character, which is not '.' and
                    ' is stored as an empty value.
                    If Mid(strTmp1(n2), nStart, 1) = "." Then
                        arDip(n2) = ar(n2)
                    Else
                        arDip(n2) = Mid(strTmp1(n2), nStart, 1)
                        ar(n2) = arDip(n2)
                    End If
                Next
                bOk1 = oCldGreg.CreaCartellaGregInsertInto(arDip1, arDip)
                If bOk1 Then bOk = True
            Next
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try
        Return bOk
    End Function
    ''' <summary>
    ''' Scans every REGDIR folder and its REGPROP properties for dependency inconsistencies, writing
    ''' one LogWrite line per finding and reporting progress with OPERAZCOR: events and the running
    ''' count with NUMERRORI: events. It returns True once the scan completes, whether or not errors
    ''' were found, since the count is only reported. With no folders it says so and returns True at
    ''' once.
    ''' </summary>
    Public Overridable Function ControllaRegistro() As Boolean
        Dim bAz, bDoc, bOp As Boolean
        Dim bVOp, bVAz, bVDoc, bAlpOp As Boolean
        Dim ds1 As DataSet = Nothing
        Dim ds2 As DataSet = Nothing
        Dim strEvArg As NTSEventArgs = Nothing
        Dim n1, n2, n3, n4, n5 As Integer
        Dim strLiv1, strLivProp, strStr1 As String
        strLiv1 = ""
        strStr1 = ""
        Try
            ControllaRegistro = False
            strEvArg = New NTSEventArgs("OPERAZCOR:" & "Lettuta cartelle in corso...", "")
            ThrowRemoteEvent(strEvArg)
            oCldGreg.GrckGetRegDir(ds1)
            If ds1.Tables("REGDIR").Rows.Count = 0 Then
                'Non esistono cartelle quindi è inutile verificare
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, oApp.Tr(Me, 128334518219387368, "Nessuna cartella presente.")))
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("OPERAZCOR:" & "Nessuna.", ""))
                ControllaRegistro = True
                Exit Function
            End If

            Dim dtr As DataRow
            Dim bVUtente() As Boolean
            Dim strProprieta As String
            Dim n As Integer = 0
            Dim nErrori As Integer = 0
            Dim nContTot As Integer = ds1.Tables("REGDIR").Rows.Count
            ReDim bVUtente(2)
            For n1 = 0 To ds1.Tables("REGDIR").Rows.Count - 1

                dtr = ds1.Tables("REGDIR").Rows(n1)
                n = n + 1
                strLivProp = "\" & NTSCStr(dtr.Item("rd_liv1")) & "\" & NTSCStr(dtr.Item("rd_liv2")) & "\" & NTSCStr(dtr.Item("rd_liv3"))
                strEvArg = New NTSEventArgs("OPERAZCOR:" & "Scansione cartella " & strLivProp & " in corso...", "")
                ThrowRemoteEvent(strEvArg)
                ' bVUtente holds the folder's operator, company and document dependencies as
                ' booleans, index 0 to 2.
                If NTSCStr(dtr.Item("rd_diput")) = "S" Then
                    bVUtente(0) = True
                Else
                    bVUtente(0) = False
                End If
                If NTSCStr(dtr.Item("rd_dipaz")) = "S" Then
                    bVUtente(1) = True
                Else
                    bVUtente(1) = False
                End If
                If NTSCStr(dtr.Item("rd_diptdoc")) = "S" Then
                    bVUtente(2) = True
                Else
                    bVUtente(2) = False
                End If

                ' Folder rules: a second-level GR folder must depend on operator and an ALPGR
                ' folder must not, and the same pair of rules applies to their COLONNA third-level
                ' folders. Each broken rule adds one to nErrori.
                If Left(NTSCStr(dtr.Item("rd_liv2")), 2).ToUpper = "GR" And NTSCStr(dtr.Item("rd_liv3")) = "." And bVUtente(0) = False Then
                    'Cartella DI PERS. GRIGLIE 
                    nErrori = nErrori + 1
                    ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                    LogWrite(CStr(n) & ": cartella '" & strLivProp & "': cartella di personalizzazione griglie SENZA indicazione della dipendenza OPERATORE.", True)
                End If
                If Left(NTSCStr(dtr.Item("rd_liv2")), 5).ToUpper = "ALPGR" And NTSCStr(dtr.Item("rd_liv3")) = "." And bVUtente(0) = True Then
                    'Cartella DI PERS. GRIGLIE 
                    nErrori = nErrori + 1
                    ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                    LogWrite(CStr(n) & ": cartella '" & strLivProp & "': cartella di personalizzazione griglie globale CON indicazione della dipendenza OPERATORE.", True)
                End If
                ' A second-level folder is remembered as parent for the COLONNA check below. The
                ' check compares against the last such folder seen, so it holds only when each
                ' parent comes before its COLONNA children in ds1.
                If NTSCStr(dtr.Item("rd_liv1")) <> "." And NTSCStr(dtr.Item("rd_liv2")) <> "." And NTSCStr(dtr.Item("rd_liv3")) = "." Then
                    strLiv1 = NTSCStr(dtr.Item("rd_liv1"))
                    strStr1 = NTSCStr(dtr.Item("rd_liv2"))
                    bAz = bVUtente(1)
                    bOp = bVUtente(0)
                    bDoc = bVUtente(2)
                End If
                If Left(NTSCStr(dtr.Item("rd_liv2")), 2).ToUpper = "GR" And Left(NTSCStr(dtr.Item("rd_liv3")), 7).ToUpper = "COLONNA" And bVUtente(0) = False Then
                    'Cartella DI PERS. GRIGLIE CON COLONNE SENZA INDICAZIONE DELL'OPERATORE 
                    nErrori = nErrori + 1
                    ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                    LogWrite(CStr(n) & ": cartella '" & strLivProp & "': cartella di personalizzazione colonne griglie SENZA indicazione della dipendenza OPERATORE.", True)
                End If
                If Left(NTSCStr(dtr.Item("rd_liv2")), 5).ToUpper = "ALPGR" And Left(NTSCStr(dtr.Item("rd_liv3")), 7).ToUpper = "COLONNA" And bVUtente(0) = True Then
                    'Cartella DI PERS. GRIGLIE CON COLONNE DELL'OPERATORE DIVERSA
                    nErrori = nErrori + 1
                    ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                    LogWrite(CStr(n) & ": cartella '" & strLivProp & "': cartella di personalizzazione colonne griglie globale CON indicazione della dipendenza OPERATORE.", True)
                End If
                ' A COLONNA child must match the remembered parent's company and document
                ' dependencies; operator dependency is not compared here.
                If NTSCStr(dtr.Item("rd_liv1")) = strLiv1 And NTSCStr(dtr.Item("rd_liv2")) = strStr1 And Left(NTSCStr(dtr.Item("rd_liv3")), 7).ToUpper = "COLONNA" Then
                    If bAz <> bVUtente(1) Or bDoc <> bVUtente(2) Then
                        'Non sono uguali quindi mettere messaggio
                        nErrori = nErrori + 1
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "': cartella di personalizzazione colonne griglie con dipendenza AZIENDA/DITTA o DOCUMENTO diversa dalla cartella padre.", True)
                    End If

                End If

                'prendo liv1-liv2-liv3 e faccio select in tabella regprop
                oCldGreg.GrckGetRegProp(NTSCStr(dtr.Item("rd_liv1")), NTSCStr(dtr.Item("rd_liv2")), NTSCStr(dtr.Item("rd_liv3")), ds2)
                Dim n10 As Integer
                Dim strTmp As String
                Dim bTmp As Boolean
                For n10 = 0 To ds2.Tables("REGPROP").Rows.Count - 1
                    strTmp = NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_nomprop"))
                    bTmp = False

                    If bVUtente(0) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idut")) = " " Then
                        bTmp = True
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella con dipendenza OPERATORE e proprietà senza indicazione dell'operatore.", True)
                    End If
                    If Not bVUtente(0) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idut")) <> " " Then
                        If Left(NTSCStr(dtr.Item("rd_liv2")), 2).ToUpper = "GR" And Left(NTSCStr(dtr.Item("rd_liv3")), 7).ToUpper = "COLONNA" Then
                        Else
                            bTmp = True
                            LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella senza dipendenza OPERATORE e proprietà con indicazione dell'operatore '" & NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idut")) & "'.", True)
                        End If
                    End If
                    If bVUtente(1) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idaz")) = " " Then
                        bTmp = True
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella con dipendenza AZIENDA/DITTA e proprietà senza indicazione dell'azienda/ditta.", True)
                    End If
                    If Not bVUtente(1) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idaz")) <> " " Then
                        bTmp = True
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella senza dipendenza AZIENDA/DITTA e proprietà con indicazione dell'azienda/ditta '" & NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idaz")) & "'.", True)
                    End If
                    If bVUtente(2) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idtdoc")) = " " Then
                        bTmp = True
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella con dipendenza DOCUMENTO e proprietà senza indicazione del tipo documento.", True)
                    End If
                    If Not bVUtente(2) And NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idtdoc")) <> " " Then
                        bTmp = True
                        LogWrite(CStr(n) & ": cartella '" & strLivProp & "', proprietà '" & strTmp & "': cartella senza dipendenza DOCUMENTO e proprietà con indicazione del tipo documento '" & NTSCStr(ds2.Tables("REGPROP").Rows(n10).Item("rp_idtdoc")) & "'.", True)
                    End If
                    ' A property breaking several rules writes one log line per rule but adds only
                    ' one to nErrori. Example: a property with no operator in an operator folder
                    ' and a company code in a folder without company dependency logs two lines and
                    ' counts once.
                    If bTmp Then
                        nErrori = nErrori + 1
                        ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:" & CStr(nErrori) & " errori.", ""))
                    End If
                Next n10
                dtr = Nothing
            Next n1

            ' LogStop runs here and in the catch, so the log is closed whether the scan ends
            ' normally or fails; the final NUMERRORI: event carries an empty text.
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("OPERAZCOR:" & "Nessuna.", ""))
            LogStop()
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("NUMERRORI:", ""))
            ControllaRegistro = True
        Catch ex As Exception
            LogStop()
            If GestErrorCallThrow() Then
                Throw New SytaVan.NTSException(GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, ""))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs(, GestError(CType(ex, Exception), Me, "", Me.oApp.InfoError, "")))
            End If
        End Try

    End Function

#End Region

End Class
