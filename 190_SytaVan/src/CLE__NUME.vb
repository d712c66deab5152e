' Keeps the TABNUMA rows of one company and one type code, sitting between a user interface
' reached through ThrowRemoteEvent and the CLD__NUME data object. A caller normally loads
' strCodpcon with LeggiDatiDitta and then calls Apri, which fills the shared DataSet, applies
' default column values and hooks the column change events. Salva then writes the table, after
' TestPreSalva has validated added and modified rows and copied the entered fields into
' tb_numserie and tb_numcodl. Column edits pass through BeforeColUpdate and AfterColUpdate, which
' skip unchanged values, mark the record dirty and dispatch by reflection to per-column handlers.
' FileElabora copies one year's rows into a new year, and IsInCodice and IsInCodiceVarie classify
' type codes.
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLDataDescriptor
Imports SytaVan.CLD__NUME

Public Class CLE__NUME
    Inherits CLE__BASN

    ''' <summary>
    ''' Set in Init to the data object the base class keeps in ocldBase; every database read and
    ''' write in this class goes through it.
    ''' </summary>
    Public oCldNume As CLD__NUME
    ''' <summary>
    ''' The same DataSet instance that Apri received, so edits the caller makes on its tables reach
    ''' the handlers attached there, and Salva writes them.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Set True by AfterColUpdate after a real column change; cleared by Apri and by a successful
    ''' Salva, and recomputed by Ripristina from the pending changes.
    ''' </summary>
    Public bHasChanges As Boolean = False
    ''' <summary>
    ''' Filled by LeggiDatiDitta from tb_azcodpcon; Apri passes it to LeggiTabella and TestPreSalva
    ''' passes it to GetMastro, so it must be loaded before those run.
    ''' </summary>
    Public strCodpcon As String
    ''' <summary>
    ''' The type code TestPreSalva validates against; nothing in this class assigns it, so the
    ''' caller must set it before calling Salva.
    ''' </summary>
    Public strTipoSelected As String

    ''' <summary>
    ''' The ^ operator gives a Double, here 1073741823, which is converted to Integer on assignment,
    ''' so the lowest 30 bits are set. These private fields are never reassigned in this class, so
    ''' the six read-only properties below always return their initial values.
    ''' </summary>
    Private Moduli_P As Integer = 2 ^ 30 - 1
    Private ModuliExt_P As Integer = 2 ^ 30 - 1
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    '/* Campi per Unificazione enti */
    Public ReadOnly Property Moduli() As Int32
        Get
            Moduli = Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Int32
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Int32
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Int32
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Int32
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Int32
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property
    '/* Fine Campi per Unificazione enti */
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Runs before MyBase.Init so the base initialisation sees the replaced value of
        ' strNomeDal; any other value set beforehand is left unchanged.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BD__NUME"
        End If
        ' The Boolean result of the base call is not checked; Init returns True whenever no
        ' exception escapes.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Narrowing assignment from ocldBase: the object the base call created must be a
        ' CLD__NUME, otherwise this line throws InvalidCastException.
        oCldNume = ocldBase
        oCldNume.Init(oApp)
        ' Ulteriori istruzioni di inizializzazione
        Return True
    End Function

    Public Overridable Function Apri(ByVal strDitta As String, ByVal strFiltroTipo As String, ByRef ds As DataSet) As Boolean
        Dim bRes As Boolean = False
        Try
            ' Stored first because SetDefaultValue, Salva and TestPreSalva all read
            ' strDittaCorrente for the opened company.
            strDittaCorrente = strDitta
            ' On failure Apri returns False before defaults or handlers are applied, and dsShared
            ' keeps pointing to whatever DataSet was opened before.
            bRes = oCldNume.LeggiTabella(strDittaCorrente, strFiltroTipo, ds, strCodpcon)
            If bRes = False Then
                Apri = False
                Exit Function
            End If

            ' imposto valori di default di tutti i programmi
            oCldNume.SetTableDefaultValueFromDB("TABNUMA", ds)
            ' Runs after the database defaults, so for a column set in both places the
            ' type-specific value from SetDefaultValue wins.
            Me.SetDefaultValue(strFiltroTipo, ds)
            dsShared = ds
            ' The handlers are attached only after the rows are loaded and the defaults set, so
            ' loading does not pass through BeforeColUpdate or mark the record as changed.
            AddHandler dsShared.Tables("TABNUMA").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TABNUMA").ColumnChanged, AddressOf AfterColUpdate

            bHasChanges = False
            Apri = True
        Catch ex As Exception
            ' When the error is not rethrown, it is reported as a remote event and the function
            ' falls through to its default return value of False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets DataColumn.DefaultValue on TABNUMA, which ADO.NET copies into each new row created
    ''' afterwards; existing rows keep their values. Codes not listed in the Select below, such as
    ''' the IsInCodiceVarie ones, get only the company and type defaults.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByVal strFiltroTipo As String, ByRef ds As DataSet)
        Try
            With ds.Tables("TABNUMA")
                .Columns("codditt").DefaultValue = strDittaCorrente
                ' tb_numtipo takes the result of RimappaNomiUguali for the filter code, while the
                ' Select below branches on the filter code itself.
                .Columns("tb_numtipo").DefaultValue = oCldNume.RimappaNomiUguali(strFiltroTipo)

                ' Every code in the first list of IsInCodice has a branch here, and each branch
                ' presets the fields TestPreSalva later reads for that code: xx_mastro for CC, FF,
                ' SS and SA, xx_numserie for EA and DA, xx_numserie1 for SM and xx_numserie3 for
                ' DI.
                Select Case strFiltroTipo
                    Case "CC", "FF", "SS", "SA"
                        ' TestPreSalva rejects a mastro of "0", so a new row cannot be saved until
                        ' a real mastro is entered.
                        .Columns("xx_mastro").DefaultValue = "0"

                    Case "R", "O", "Q", "Y", "H", "X", "$", "VV", "#"
                        .Columns("tb_numcodl").DefaultValue = 1900
                        .Columns("tb_numdata").DefaultValue = "01/01/1900"
                        .Columns("tb_numdata2").DefaultValue = "01/01/1900"

                    Case "A", "L", "B", "M", "C", "Z", "W", "T", "U", "G", "F", "S", "V", "P1", "P2", "P3"
                        .Columns("tb_numcodl").DefaultValue = 1900
                        .Columns("tb_numdata").DefaultValue = "01/01/1900"
                        .Columns("tb_numdata2").DefaultValue = "01/01/1900"
                        ' Within this group only C, A and L get their own flag; for example filter
                        ' "L" yields "A", while "M" or "P2" yield "N".
                        If strFiltroTipo = "C" Then
                            .Columns("tb_numflag").DefaultValue = "C"
                        ElseIf strFiltroTipo = "A" Then
                            .Columns("tb_numflag").DefaultValue = "V"
                        ElseIf strFiltroTipo = "L" Then
                            .Columns("tb_numflag").DefaultValue = "A"
                        Else
                            .Columns("tb_numflag").DefaultValue = "N"
                        End If

                    Case "P"
                        .Columns("xx_tipo").DefaultValue = "A"
                        .Columns("xx_num").DefaultValue = "0"
                        .Columns("xx_numserie2").DefaultValue = " "
                        ' Unlike the other types, P defaults to the current year; TestPreSalva
                        ' still requires a year from 1900 to 2100.
                        .Columns("tb_numcodl").DefaultValue = Date.Now.Year

                    Case "EA", "DA"
                        .Columns("tb_numcodl").DefaultValue = 1900
                        .Columns("xx_numserie").DefaultValue = "0"

                    Case "DI"
                        .Columns("tb_numcodl").DefaultValue = 1900
                        ' F is one of the two values, C and F, that TestPreSalva accepts for DI.
                        .Columns("xx_numserie3").DefaultValue = "F" 'carico iniziale

                    Case "SM"
                        .Columns("xx_numserie1").DefaultValue = "0"
                        .Columns("tb_numcodl").DefaultValue = 1900

                    Case "CP"
                        .Columns("tb_numserie").DefaultValue = ""
                        .Columns("xx_codfam").DefaultValue = ""
                        .Columns("tb_numflag").DefaultValue = ""
                        .Columns("tb_numflag2").DefaultValue = ""

                    Case "CQ"
                        .Columns("tb_numserie").DefaultValue = ""
                        .Columns("xx_codart").DefaultValue = ""
                        .Columns("tb_numflag").DefaultValue = ""
                        .Columns("tb_numflag2").DefaultValue = ""

                    Case "AA"
                        .Columns("xx_codroot").DefaultValue = ""

                    Case "CL", "NC"
                        .Columns("tb_numcodl").DefaultValue = 1900

                    Case "RO"
                        .Columns("tb_numcodl").DefaultValue = 1900

                    Case "!"
                        .Columns("tb_numcodl").DefaultValue = 1900

                    Case "PD"
                        .Columns("tb_numcodl").DefaultValue = 1900

                End Select
            End With

        Catch ex As Exception
            ' A failure partway through leaves the defaults assigned before it in place.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim fba As Boolean = False
        Try
            ' Raised before any validation or writing; no reply value is read from it.
            ThrowRemoteEvent(New NTSEventArgs("GETVARIAB:", ""))
            ' With bDelete True the table is written without TestPreSalva; that check only looks
            ' at added and modified rows in any case.
            If bDelete = False Then
                If TestPreSalva() = False Then
                    Return False
                End If
            End If
            ' The whole TABNUMA table goes to ScriviTabella, including the values TestPreSalva has
            ' just copied into tb_numserie and tb_numcodl.
            fba = oCldNume.ScriviTabella(strDittaCorrente, dsShared.Tables("TABNUMA"))
            ' After a failed write bHasChanges stays True, so RecordIsChanged still reports
            ' unsaved edits.
            If fba = True Then
                bHasChanges = False
            End If
            Salva = fba
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        ' Any exception, such as an nRow beyond the number of filtered rows, is swallowed and the
        ' function returns False.
        Try
            ' nRow indexes the rows that match strFilter, not the whole table: with filter
            ' "tb_numserie = 'A'" and nRow 0, the first matching row returns to its last accepted
            ' values, and an added row is removed altogether.
            dsShared.Tables("TABNUMA").Select(strFilter)(nRow).RejectChanges()
            ' GetChanges returns Nothing when no row has pending changes, so bHasChanges is
            ' cleared only once the last pending edit has been undone.
            bHasChanges = Not (dsShared.Tables("TABNUMA").GetChanges() Is Nothing)
            Ripristina = True
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Checks and completes each added or modified TABNUMA row according to strTipoSelected,
    ''' copying the entered xx_ fields into tb_numcodl and tb_numserie, which CheckTable then tests
    ''' for duplicates. It stops at the first row that fails and returns False, sometimes after
    ''' raising a message and sometimes silently.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim bResult As Boolean

        Dim intRow As Integer = 0
        Dim ds As DataSet = Nothing
        Dim strSerie As String = ""

        Try
            ' Rows added or modified since changes were last accepted; deleted and unchanged rows
            ' are not checked.
            Dim tmpRows() As DataRow = dsShared.Tables("TABNUMA").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For intRow = 0 To tmpRows.Length - 1
                Select Case strTipoSelected
                    ' CC, FF and SS differ only in the letter passed to EstMastroCFSDitt and in
                    ' the message text; a mastro of "0" is refused without a message.
                    Case "CC"
                        If NTSCStr(tmpRows(intRow)("xx_mastro")) = "0" Then
                            Return False
                        Else
                            bResult = oCldNume.EstMastroCFSDitt(strDittaCorrente, "C", NTSCInt(tmpRows(intRow)("xx_mastro")))
                            If bResult = True Then
                                'e' codice mastro
                                oCldNume.GetMastro(strCodpcon, NTSCInt(tmpRows(intRow)("xx_mastro")), ds)
                                ' The first TABMAST row's description goes into xx_numcodl and the
                                ' mastro into tb_numcodl; for example xx_mastro "12" with
                                ' tb_numcodl "0" ends with tb_numcodl "12". The same ds variable
                                ' is reused for later rows.
                                If ds.Tables("TABMAST").Rows.Count > 0 Then
                                    tmpRows(intRow)("xx_numcodl") = NTSCStr(ds.Tables("TABMAST").Rows(0).Item("tb_desmast"))
                                    If NTSCStr(tmpRows(intRow)("tb_numcodl")) <> NTSCStr(tmpRows(intRow)("xx_mastro")) Then
                                        tmpRows(intRow)("tb_numcodl") = NTSCStr(tmpRows(intRow)("xx_mastro"))
                                    End If
                                Else
                                    ' When no TABMAST row is found, the mastro is reset to "0" and
                                    ' the save stops without a message.
                                    tmpRows(intRow)("xx_mastro") = "0"
                                    Return False
                                End If
                            Else
                                tmpRows(intRow)("xx_mastro") = "0"
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128359570296151708, "Inserire un codice mastro di tipo Cliente.")))
                                Return False
                            End If
                        End If
                    Case "FF"
                        If NTSCStr(tmpRows(intRow)("xx_mastro")) = "0" Then
                            Return False
                        Else
                            bResult = oCldNume.EstMastroCFSDitt(strDittaCorrente, "F", NTSCInt(tmpRows(intRow)("xx_mastro")))
                            If bResult = True Then
                                'e' codice mastro
                                oCldNume.GetMastro(strCodpcon, NTSCInt(tmpRows(intRow)("xx_mastro")), ds)
                                If ds.Tables("TABMAST").Rows.Count > 0 Then
                                    tmpRows(intRow)("xx_numcodl") = NTSCStr(ds.Tables("TABMAST").Rows(0).Item("tb_desmast"))
                                    If NTSCStr(tmpRows(intRow)("tb_numcodl")) <> NTSCStr(tmpRows(intRow)("xx_mastro")) Then
                                        tmpRows(intRow)("tb_numcodl") = NTSCStr(tmpRows(intRow)("xx_mastro"))
                                    End If
                                Else
                                    tmpRows(intRow)("xx_mastro") = "0"
                                    Return False
                                End If
                            Else
                                tmpRows(intRow)("xx_mastro") = "0"
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128360753225995137, "Inserire un codice mastro di tipo Fornitore.")))
                                Return False
                            End If
                        End If
                    Case "SS"
                        If NTSCStr(tmpRows(intRow)("xx_mastro")) = "0" Then
                            Return False
                        Else
                            bResult = oCldNume.EstMastroCFSDitt(strDittaCorrente, "S", NTSCInt(tmpRows(intRow)("xx_mastro")))
                            If bResult = True Then
                                'e' codice mastro
                                oCldNume.GetMastro(strCodpcon, NTSCInt(tmpRows(intRow)("xx_mastro")), ds)
                                If ds.Tables("TABMAST").Rows.Count > 0 Then
                                    tmpRows(intRow)("xx_numcodl") = NTSCStr(ds.Tables("TABMAST").Rows(0).Item("tb_desmast"))
                                    If NTSCStr(tmpRows(intRow)("tb_numcodl")) <> NTSCStr(tmpRows(intRow)("xx_mastro")) Then
                                        tmpRows(intRow)("tb_numcodl") = NTSCStr(tmpRows(intRow)("xx_mastro"))
                                    End If
                                Else
                                    tmpRows(intRow)("xx_mastro") = "0"
                                    Return False
                                End If
                            Else
                                tmpRows(intRow)("xx_mastro") = "0"
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129945184717197259, "Inserire un codice mastro di tipo Sottoconto.")))
                                Return False
                            End If
                        End If
                    Case "SA" 'CFSA - Sospesi
                        If NTSCStr(tmpRows(intRow)("xx_mastro")) = "0" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128302749174062500, "Il codice mastro non può essere vuoto.")))
                            Return False
                        Else
                            ' ValCodiceDb is called on ocldBase here, which Init made the same
                            ' object as oCldNume. The value left in strSerie is written to
                            ' xx_numcodl, but only when tb_numcodl actually changes.
                            If ocldBase.ValCodiceDb(NTSCStr(tmpRows(intRow)("xx_mastro")), strDittaCorrente, "TABMACA", "N", strSerie, Nothing, "", "", "") Then
                                If NTSCStr(tmpRows(intRow)("tb_numcodl")) <> NTSCStr(tmpRows(intRow)("xx_mastro")) Then
                                    tmpRows(intRow)("tb_numcodl") = NTSCStr(tmpRows(intRow)("xx_mastro"))
                                    'CNCA
                                    tmpRows(intRow)("xx_numcodl") = strSerie
                                End If
                            Else
                                tmpRows(intRow)("xx_mastro") = "0"
                                tmpRows(intRow)("xx_numcodl") = ""
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128360753192088453, "Inserire un valido codice mastro.")))
                                Return False
                            End If
                        End If
                    Case "CQ"
                        ' CQ and CP work like SA but with a text code: an empty code fails
                        ' silently, an invalid one clears the code and xx_numcodl and fails, and a
                        ' valid one is copied to tb_numserie.
                        If NTSCStr(tmpRows(intRow)("xx_codart")) = "" Then
                            Return False
                        Else
                            If oCldNume.ValCodiceDb(NTSCStr(tmpRows(intRow)("xx_codart")), strDittaCorrente, "ARTICO", "S", strSerie, Nothing, "", "", "") Then
                                If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_codart")) Then
                                    tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_codart"))
                                    'CNCA
                                    tmpRows(intRow)("xx_numcodl") = strSerie
                                End If
                            Else
                                tmpRows(intRow)("xx_codart") = ""
                                tmpRows(intRow)("xx_numcodl") = ""
                                Return False
                            End If
                        End If

                    Case "CP"
                        If NTSCStr(tmpRows(intRow)("xx_codfam")) = "" Then
                            Return False
                        Else
                            If oCldNume.ValCodiceDb(NTSCStr(tmpRows(intRow)("xx_codfam")), strDittaCorrente, "TABCFAM", "S", strSerie, Nothing, "", "", "") Then
                                If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_codfam")) Then
                                    tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_codfam"))
                                    'CNCA
                                    tmpRows(intRow)("xx_numcodl") = strSerie
                                End If
                            Else
                                tmpRows(intRow)("xx_codfam") = ""
                                tmpRows(intRow)("xx_numcodl") = ""
                                Return False
                            End If
                        End If
                    Case "P"
                        ' Builds the series from xx_tipo, then xx_numserie2, then xx_num
                        ' left-padded with zeros to three characters: "A", " " and "7" give "A
                        ' 007", and xx_num "12" gives "A 012". tb_numserie is overwritten every
                        ' time.
                        Dim strSerie1 As String = NTSCStr(tmpRows(intRow)("xx_tipo")) & NTSCStr(tmpRows(intRow)("xx_numserie2")) & "".PadLeft(3 - Len(NTSCStr(tmpRows(intRow)("xx_num"))), "0"c) & NTSCStr(tmpRows(intRow)("xx_num"))
                        tmpRows(intRow)("tb_numserie") = strSerie1
                        ' Years outside 1900 to 2100 inclusive are reset to 1900 and refused; 2100
                        ' passes and 2101 does not.
                        If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                            tmpRows(intRow)("tb_numcodl") = 1900
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449793222011, "Inserire un anno compreso tra 1900 e 2100")))
                            Return False
                        End If
                    ' These codes get only the year check; their tb_numserie is left as it is.
                    Case "R", "O", "Q", "A", "L", "B", "M", "C", "Z", "Y", "H", "W", "X", "T", "U", "G", "F", "S", "V", "CL", "NC", "$", "VV", "#", "P1", "P2", "P3"
                        If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                            tmpRows(intRow)("tb_numcodl") = 1900
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449829816991, "Inserire un anno compreso tra 1900 e 2100")))
                            Return False
                        End If

                    ' SM, EA, DA and DI copy their own series field into tb_numserie before the
                    ' year check; for SM, EA and DA a series of "0" is refused silently.
                    Case "SM"
                        'SERIE
                        If NTSCStr(tmpRows(intRow)("xx_numserie1")) = "0" Then
                            Return False
                        Else
                            If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_numserie1")) Then
                                tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_numserie1"))
                            End If
                            'ANNO
                            If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                                tmpRows(intRow)("tb_numcodl") = 1900
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449861857231, "Inserire un anno compreso tra 1900 e 2100")))
                                Return False
                            End If
                        End If
                    Case "EA", "DA"
                        'SERIE
                        If NTSCStr(tmpRows(intRow)("xx_numserie")) = "0" Then
                            Return False
                        Else
                            If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_numserie")) Then
                                tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_numserie"))
                            End If
                            'ANNO
                            If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                                tmpRows(intRow)("tb_numcodl") = 1900
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449899208031, "Inserire un anno compreso tra 1900 e 2100")))
                                Return False
                            End If
                        End If
                    ' Only "C" or "F" pass for DI; any other value fails without a message.
                    Case "DI"
                        'SERIE
                        If NTSCStr(tmpRows(intRow)("xx_numserie3")) <> "C" And NTSCStr(tmpRows(intRow)("xx_numserie3")) <> "F" Then
                            Return False
                        Else
                            If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_numserie3")) Then
                                tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_numserie3"))
                            End If
                            'ANNO
                            If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                                tmpRows(intRow)("tb_numcodl") = 1900
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449899208032, "Inserire un anno compreso tra 1900 e 2100")))
                                Return False
                            End If
                        End If
                    ' RO, ! and PD repeat the same 1900 to 2100 check; RO also differs below,
                    ' where its duplicate check uses the row's own tb_numtipo instead of
                    ' strTipoSelected.
                    Case "RO"
                        If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                            tmpRows(intRow)("tb_numcodl") = 1900
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449928841719, "Inserire un anno compreso tra 1900 e 2100")))
                            Return False
                        End If
                    Case "!"
                        If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                            tmpRows(intRow)("tb_numcodl") = 1900
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449948597511, "Inserire un anno compreso tra 1900 e 2100")))
                            Return False
                        End If
                    Case "PD"
                        If (NTSCInt(tmpRows(intRow)("tb_numcodl")) < 1900) Or (NTSCInt(tmpRows(intRow)("tb_numcodl")) > 2100) Then
                            tmpRows(intRow)("tb_numcodl") = 1900
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780449963806335, "Inserire un anno compreso tra 1900 e 2100")))
                            Return False
                        End If
                    ' AA refuses an empty xx_codroot silently and otherwise copies it into
                    ' tb_numserie; it has no year check.
                    Case "AA"
                        If NTSCStr(tmpRows(intRow)("xx_codroot")) = "" Then
                            Return False
                        Else
                            If NTSCStr(tmpRows(intRow)("tb_numserie")) <> NTSCStr(tmpRows(intRow)("xx_codroot")) Then
                                tmpRows(intRow)("tb_numserie") = NTSCStr(tmpRows(intRow)("xx_codroot"))
                            End If
                        End If

                End Select

                ' Duplicate check for every code outside the varie lists. It runs after the
                ' per-type step so it sees the updated tb_numserie and tb_numcodl, and it also
                ' passes the row state on.
                If IsInCodiceVarie(strTipoSelected) = False Then
                    Dim strTipoCheck As String = ""
                    Select Case strTipoSelected
                        Case "RO"
                            strTipoCheck = NTSCStr(tmpRows(intRow)("tb_numtipo"))
                        Case Else
                            strTipoCheck = strTipoSelected
                    End Select
                    If oCldNume.CheckTable(strDittaCorrente, strTipoCheck, tmpRows(intRow)("tb_numserie").ToString, NTSCInt(tmpRows(intRow)("tb_numcodl")), tmpRows(intRow).RowState) = False Then
                        Select Case strTipoSelected
                            ' Mastro types get a mastro-specific message; all others report a
                            ' duplicate series and year.
                            Case "CC", "FF", "SS", "SA"
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129820680407678955, "Mastro già esistente.")))
                            Case Else
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128919520353664126, "Serie e anno già esistenti.")))
                        End Select
                        Return False
                    End If
                End If

                ' Types in the "varie" list keep a single row. DataTable.Rows.Count still counts
                ' rows marked Deleted until changes are accepted. Once the table holds more than
                ' one row that is not deleted, the row being checked is deleted and False stops
                ' the save, so the deleted row is not written in this pass.
                If IsInCodiceVarie(strTipoSelected) = True Then
                    ' tengo solo la prima riga e cancello le altre righe
                    If dsShared.Tables("TABNUMA").Select(Nothing, Nothing, DataViewRowState.CurrentRows).Length > 1 Then
                        tmpRows(intRow).Delete()
                        Return False ' cos' non salva la riga cancellata 
                    End If
                End If
            Next
            ' Reached only when every added or modified row has passed; an empty set of changes
            ' also returns True.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If
        End Try

    End Function

    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Dim tb As New DataTable
        Dim strMsgErrore As String
        Try
            strMsgErrore = ""
            ' The company code serves both as the value to look up and as the company. On success
            ' tb holds the TABANAZ row whose tb_azcodpcon becomes strCodpcon; on failure
            ' strCodpcon keeps its previous value.
            If oCldNume.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", strMsgErrore, tb, "", "", "") = False Then
                Return False
            Else
                strCodpcon = NTSCStr(tb.Rows(0).Item("tb_azcodpcon"))
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If
        End Try
    End Function

#Region " Before Column Update "
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Prima di effettuare l'update di una colonna, verifica che il nuovo valore sia compatibile col dominio
        'ed, eventualmente, effettua dei controlli custom prima dell'update della colonna stessa
        Dim strRes As String = ""
        Try
            ' When ValoriUguali reports the string forms as equal, the column name in upper case
            ' plus a semicolon, such as "TB_NUMSERIE;", is appended to strPrevCelValue so
            ' AfterColUpdate can skip the event. Neither the domain check nor any handler runs for
            ' such an assignment.
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            ' A value rejected by CheckCellaShort raises an NTSException carrying its message; the
            ' Catch below hands it to GestError, and no per-column handler is called.
            If CheckCellaShort(e, strRes) = False Then Throw New NTSException(strRes)

            ' Handlers are looked up by name on the runtime type, so a derived class can add one
            ' by declaring a public method named BeforeColUpdate_ plus the lower-case column name.
            ' GetMethod with only a name is case-sensitive and finds public members only.
            Dim strMemberName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim m As MethodInfo = Me.GetType.GetMethod(strMemberName)

            If Not (m Is Nothing) Then
                ' The handler receives the same event args, so setting e.ProposedValue there
                ' replaces the value being stored; its Boolean result is ignored.
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub

#End Region

#Region " After Column Update "
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Dopo aver effettuato l'update di una colonna, effettua eventuali controlli
        Try
            ' Consumes the marker that BeforeColUpdate left for an unchanged value. Only the first
            ' occurrence is removed, and the Sub exits before bHasChanges, the GRIAGG event or any
            ' handler.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True

            ' The argument joins table and column with §, for example "TABNUMA§tb_numserie".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            ' Ends any edit open on the row before the after-handler runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Same reflection dispatch as BeforeColUpdate, with the prefix AfterColUpdate_; this
            ' class declares no such method, so only derived classes supply them.
            Dim strMemberName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim m As MethodInfo = Me.GetType.GetMethod(strMemberName)

            If Not (m Is Nothing) Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub
#End Region

#Region " Before Update CAMPOSERIE "
    ''' <summary>
    ''' Found by the reflection lookup in BeforeColUpdate for column tb_numserie. Whenever
    ''' TestSerieMaxLen returns something different, that result replaces the proposed value and
    ''' becomes the value stored.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_tb_numserie(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim ostrValue As String = ""
        Try
            ostrValue = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If ostrValue <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = ostrValue
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same replacement as for tb_numserie; xx_numserie2 is also the middle part of the series
    ''' TestPreSalva builds for type P.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_xx_numserie2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim ostrValue As String = ""
        Try
            ostrValue = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If ostrValue <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = ostrValue
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same replacement again, for column tb_alfpro.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_tb_alfpro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim ostrValue As String = ""
        Try
            ostrValue = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If ostrValue <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = ostrValue
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Read-only view of bHasChanges; the field itself is public and can still be set directly.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property

#Region " File Elaboration "
    Public Overridable Sub FileElabora()
        'Inizializzazione nuovo anno
        Dim ds As DataSet
        Dim Ris As NTSEventArgs = Nothing
        Dim strAnnoElab As NTSEventArgs = Nothing
        Dim strAnnoNuovo As NTSEventArgs = Nothing
        Dim sRisC As String
        Dim sRisA As String

        ds = Nothing
        Try
            ' Each dialog goes out through ThrowRemoteEvent and its answer is read from RetValue
            ' afterwards, so the listener must fill RetValue before the call returns.
            strAnnoElab = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128358959589645091, "Inserire l'anno di riferimento"))
            ' The preset "0" has only one character, so accepting it unchanged fails the
            ' four-character check below.
            strAnnoElab.InputValue = "0"
            ThrowRemoteEvent(strAnnoElab)
            sRisA = strAnnoElab.RetValue
            ' Both checks must pass: four numeric characters, then a value from 1900 to 2099.
            ' "2023" passes, while "1899" and "23" are refused.
            If IsNumeric(sRisA) = False Or Len(sRisA) <> 4 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780450084536175, "L'anno inserito non è corretto")))
                Exit Sub
            End If
            If CDbl(sRisA) < 1900 Or CDbl(sRisA) > 2099 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780450118560039, "L'anno inserito non è corretto")))
                Exit Sub
            End If

            strAnnoNuovo = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128358964017095307, "Inserire l'anno da generare"))
            ' The proposed new year is the reference year plus one, so 2023 suggests "2024"; any
            ' year that passes the same two checks is accepted.
            strAnnoNuovo.InputValue = (NTSCInt(sRisA) + 1).ToString
            ThrowRemoteEvent(strAnnoNuovo)
            sRisC = strAnnoNuovo.RetValue
            If IsNumeric(sRisC) = False Or Len(sRisC) <> 4 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780450149448063, "L'anno inserito non è corretto")))
                Exit Sub
            End If
            If CDbl(sRisC) < 1900 Or CDbl(sRisC) > 2099 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128780450186764559, "L'anno inserito non è corretto")))
                Exit Sub
            End If

            Ris = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128358974178658613, "Procedere con la generazione dell'anno |" & sRisC & "|" & vbCrLf & "dall'anno |" & sRisA & "|?"))
            ThrowRemoteEvent(Ris)
            ' Any reply other than exactly "YES" cancels without a message.
            If Ris.RetValue <> "YES" Then
                Exit Sub
            End If

            ' ds receives the reference year's TABNUMA rows. With none the run stops; otherwise
            ' each row leads to one FileElaboraSetTabNuma call with the old year, the new year,
            ' and the row's type and series.
            oCldNume.FileElaboraGetTabNuma(strDittaCorrente, sRisA, ds)
            If ds.Tables("TABNUMA").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128358978768446589, "Non esistono numerazioni di riferimento nell'anno |" & sRisA & "|." & vbCrLf & "Elaborazione non possibile.")))
                Exit Sub
            End If
            Dim intIndex As Integer
            For intIndex = 0 To ds.Tables("TABNUMA").Rows.Count - 1
                With ds.Tables("TABNUMA").Rows(intIndex)
                    oCldNume.FileElaboraSetTabNuma(strDittaCorrente, sRisA, sRisC, NTSCStr(.Item("tb_numtipo")), NTSCStr(.Item("tb_numserie")))
                End With
            Next
            ' Shown after the loop whatever the FileElaboraSetTabNuma calls did, since their
            ' results are not checked.
            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128358977559030277, "Inizializzazione nuovo anno terminata!")))
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub
#End Region

#Region "routine per la gestione della numerazione"
    ''' <summary>
    ''' True for every code in the three lists. The first list holds the same codes that
    ''' SetDefaultValue and TestPreSalva branch on, and the second and third lists together are
    ''' exactly the codes for which IsInCodiceVarie returns True. Any other code gives False.
    ''' </summary>
    Public Overridable Function IsInCodice(ByVal strTipoSelected As String) As Boolean
        Try
            Select Case strTipoSelected
                Case "CC", "FF", "SS", "SA", "R", "O", "Q", "A", "L", "B", "M", "C", "Z", "Y", "H", "P", "EA", "DA", "W", "X", "T", "U", "G", "SM", "F", "S", "V", "CP", "CQ", "AA", "CL", "NC", "$", "VV", "#", "RO", "P1", "P2", "P3", "!", "PD", "DI"
                    IsInCodice = True
                    Exit Function

                Case "PA", "OP", "OL", "OO", "CO", "LO", "BC", "BG", "RT", "CE", "IC", "EL", "MF", "FL", "MT", "CP2", "DT", "OG", "CQ2", "SP", "AP", "TP", "MA", "IM", "F4", "V1", "PK", "C8", "C7", "C9", "C6", "C3", "C4", "C5", "C2", "C1", "GP", "PR", "UC", "ID"
                    IsInCodice = True
                    Exit Function

                Case "AD", "AF"
                    IsInCodice = True
                    Exit Function

                Case Else
                    IsInCodice = False
                    Exit Function
            End Select

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Codes kept as a single TABNUMA row: TestPreSalva skips the series and year duplicate check
    ''' for them and deletes extra rows instead. CP2 and CQ2 are listed here, while CP and CQ are
    ''' not.
    ''' </summary>
    Public Overridable Function IsInCodiceVarie(ByVal strTipoSelected As String) As Boolean
        Try
            Select Case strTipoSelected
                Case "PA", "OP", "OL", "OO", "CO", "LO", "BC", "BG", "RT", "CE", "IC", "EL", "MF", "FL", "MT", "CP2", "DT", "OG", "CQ2", "SP", "AP", "TP", "MA", "IM", "F4", "V1", "PK", "C8", "C7", "C9", "C6", "C3", "C4", "C5", "C2", "C1", "GP", "PR", "UC", "ID"
                    IsInCodiceVarie = True
                    Exit Function

                Case "AD", "AF"
                    IsInCodiceVarie = True
                    Exit Function

                Case Else
                    IsInCodiceVarie = False
                    Exit Function
            End Select

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Exit Function
    End Function

#End Region

End Class
