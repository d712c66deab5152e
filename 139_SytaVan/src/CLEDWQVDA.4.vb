' Maps aliased filter fields to real columns and tables, checks dimension aliases, loads attribute
' definitions (TABAEXT) and updates the attribute dimension rows in the shared TABDIME dataset.
' The two Aggiorna methods read the first TABAEXT row for the "C", "F" or "A" set, and then either
' relabel fixed or scenario-based ranges of tb_coddimd codes or remove those ranges from
' dsTabDimeShared. They also set the bGestAnaext flags that record which attribute sets are
' present. Alias checks and code ranges both depend on nTipoScenario, so it must be set before
' these methods run. Every method sends errors through GestErrorCallThrow: the error is either
' rethrown as NTSException or raised as a remote event, and execution goes on.
Imports System.Data
Imports System.Collections
Imports System.Reflection

Partial Public Class CLEDWQVDA 
	Inherits CLE__BASE

    ''' <summary>
    ''' This maps an aliased filter field to the real column and table used in the filter clause. It
    ''' returns False, leaving strField and strTab unchanged, when no mapping exists. Dimension
    ''' table 219 wins over any strFieldIn.
    ''' </summary>
    Public Overridable Function GestisciEccezioniStandardFiltri(ByVal nCodtabdime As Integer, ByVal strFieldIn As String, ByRef strField As String, ByRef strTab As String) As Boolean
        ' If an error is raised as a remote event instead of thrown, control leaves the Catch with
        ' no Return, so the function gives the Boolean default False.
        Try
            ' Worked example: nCodtabdime 219 with strFieldIn "articob.ar_descr" yields
            ' "tabcove.tb_descove" and "tabcove", so the artico mapping further down is never
            ' reached.
            Select Case nCodtabdime
                Case 219
                    strField = "tabcove.tb_descove"
                    strTab = "tabcove"
                    Return True
                Case Else
                    '****Contrva dimensioni
                    Select Case strFieldIn
                        Case "anagraCL.an_descr1"
                            strField = "anagra.an_descr1"
                            strTab = "anagra"
                            Return True
                        Case "tabcenab.tb_descena"
                            strField = "tabcena.tb_descena"
                            strTab = "tabcena"
                            Return True
                        Case "commessb.co_descr1"
                            strField = "commess.co_descr1"
                            strTab = "commess"
                            Return True
                        Case "subcommb.sco_descr"
                            strField = "subcomm.sco_descr"
                            strTab = "subcomm"
                            Return True
                        Case "tabcfamb.tb_descfam"
                            strField = "tabcfam.tb_descfam"
                            strTab = "tabcfam"
                            Return True
                        Case "tabdivib.tb_desdivi"
                            strField = "tabdivi.tb_desdivi"
                            strTab = "tabdivi"
                            Return True
                        Case "tabstabb.tb_desstab"
                            strField = "tabstab.tb_desstab"
                            strTab = "tabstab"
                            Return True
                        Case "anagraCLb.an_descr1"
                            strField = "anagra.an_descr1"
                            strTab = "anagra"
                            Return True
                        Case "anagcab.ac_descr1"
                            strField = "anagca.ac_descr1"
                            strTab = "anagca"
                            Return True

                            '*****Contrva Attributi

                        Case "articob.ar_descr"
                            strField = "artico.ar_descr"
                            strTab = "artico"
                            Return True
                        Case "tablavoLa.tb_deslavo"
                            strField = "tablavo.tb_deslavo"
                            strTab = "tablavo"
                            Return True
                        Case "tabcopeLa.tb_descope"
                            strField = "tabcope.tb_descope"
                            strTab = "tabcope"
                            Return True
                        Case "anagraCOM.an_descr1"
                            strField = "anagra.an_descr1"
                            strTab = "anagra"
                            Return True
                        ' The field maps to itself, but it still returns True, so the caller
                        ' treats it as a known mapping and receives strTab.
                        Case "tabmac2.tb_desmac2"
                            strField = "tabmac2.tb_desmac2"
                            strTab = "tabmac2"
                            Return True
                        Case "busvw_artico_cla1.ar_descla1"
                            ' The view column is kept as given, and only the table code differs
                            ' from the view name.
                            strField = strFieldIn
                            strTab = "ARTCLAS1"
                            Return True
                        Case "busvw_artico_cla2.ar_descla2"
                            strField = strFieldIn
                            strTab = "ARTCLAS2"
                            Return True
                        Case "busvw_artico_cla3.ar_descla3"
                            strField = strFieldIn
                            strTab = "ARTCLAS3"
                            Return True
                        Case "busvw_artico_cla4.ar_descla4"
                            strField = strFieldIn
                            strTab = "ARTCLAS4"
                            Return True
                        Case "busvw_artico_cla5.ar_descla5"
                            strField = strFieldIn
                            strTab = "ARTCLAS5"
                            Return True
                        ' The column text stays unchanged and only the table is redirected to
                        ' artico.
                        Case "artroot.arr_descr" '****Aggiunto perchè non si può usare direttamente la view
                            strField = strFieldIn
                            strTab = "artico"
                            Return True
                    End Select

                    '*****Per corretta clausola nei filtri sul campo Alias *******
            End Select

            ' Reached for any code other than 219 whose field is not listed. strField and strTab
            ' keep whatever the caller passed in.
            Return False

        Catch Err As Exception
            ' GestErrorCallThrow chooses between rethrowing the wrapped error and notifying
            ' through ThrowRemoteEvent. Only the first choice stops the caller.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A match needs both the alias and the current scenario. The same alias under another scenario
    ''' does not count.
    ''' </summary>
    Public Overridable Function EsisteTabdimeFromAlias(strAlias As String) As Boolean
        Try
            Dim arrRows() As DataRow
            ' The filter runs on the in-memory TABDIME table, not on the database. The alias is
            ' quoted through CStrSQL and the integer scenario is concatenated directly, so a row
            ' with the same alias under another scenario gives an empty array.
            arrRows = dsTabDimeShared.Tables("TABDIME").Select("tb_alias = " & CStrSQL(strAlias) & " AND tb_scenario = " & nTipoScenario)
            If arrRows.Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' This overload always asks for the customer attribute set, "C".
    ''' </summary>
    Public Overridable Function GetTabaext(ByRef dsTmp As DataSet) As Boolean
        Try

            ' dsTmp is passed ByRef, so a dataset assigned by the two-argument overload, or by a
            ' custom override behind it, reaches this caller.
            Return GetTabaext("C", dsTmp)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' This is the hook point: a custom class may handle the call first, and otherwise the request
    ''' goes to the menu component for the current company.
    ''' </summary>
    Public Overridable Function GetTabaext(ByVal strTipo As String, ByRef dsTmp As DataSet) As Boolean
        Try

            Dim oArrParam As ArrayList
            Dim objReturn As Object = Nothing
            ' Index 0 holds strTipo and index 1 holds the dataset, matching the parameter order.
            ' The read-back below depends on the dataset staying at index 1.
            Dim objParam(1) As Object

            objParam(0) = strTipo
            objParam(1) = dsTmp
            oArrParam = New ArrayList(objParam)

            ' A custom override may replace the dataset, so dsTmp is read back from the parameter
            ' list before returning.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, oArrParam, objReturn) Then
                dsTmp = CType(oArrParam.Item(1), DataSet)
                ' objReturn is an Object returned from the custom function and is converted to
                ' Boolean on return.
                Return objReturn
            End If

            ' If oCleComm is not a CLELBMENU, the CType raises InvalidCastException, which goes to
            ' the Catch.
            Return CType(oCleComm, CLELBMENU).GetTabaext(strDittaCorrente, strTipo, dsTmp)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Customer attributes occupy the fixed codes 51..96 in every scenario. Supplier attributes
    ''' only set bGestAnaextF and change no dimension rows.
    ''' </summary>
    Public Overridable Function AggiornaTabdimeAnaExt() As Boolean
        Try
            Dim dsTmp As DataSet = Nothing
            Dim arrRows() As DataRow
            Dim i As Integer

            ' The setting value is converted to Boolean, so its default "0" leads to the removal
            ' branch at the bottom.
            bGestAnaext = CType(oCldQvda, CLD__BASE).GetSettingBus("BS--CLIE", "OPZIONI", ".", "GestAnaExt", "0", " ", "0")

            If bGestAnaext = True Then

                'Tabaext cliente
                CType(oCleComm, CLELBMENU).GetTabaext(strDittaCorrente, "C", dsTmp)
                ' Only the first TABAEXT row is read. Its labels become the descriptions of the
                ' matching dimension codes.
                If dsTmp.Tables("TABAEXT").Rows.Count > 0 Then
                    ' bGestAnaextC is set only here in this method. The branches that remove rows
                    ' leave its previous value unchanged.
                    bGestAnaextC = True

                    'tipi 
                    AggiornaTabdimeAnaExtDescrAlias("51", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_tipo1")))
                    AggiornaTabdimeAnaExtDescrAlias("52", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_tipo2")))
                    AggiornaTabdimeAnaExtDescrAlias("53", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_tipo3")))

                    'descrizioni ext
                    AggiornaTabdimeAnaExtDescrAlias("54", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_desext1")))
                    AggiornaTabdimeAnaExtDescrAlias("55", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_desext2")))
                    AggiornaTabdimeAnaExtDescrAlias("56", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_desext3")))

                    'descrizioni 
                    AggiornaTabdimeAnaExtDescrAlias("57", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr1")))
                    AggiornaTabdimeAnaExtDescrAlias("58", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr2")))
                    AggiornaTabdimeAnaExtDescrAlias("59", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr3")))
                    AggiornaTabdimeAnaExtDescrAlias("60", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr4")))
                    AggiornaTabdimeAnaExtDescrAlias("61", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr5")))
                    AggiornaTabdimeAnaExtDescrAlias("62", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr6")))
                    AggiornaTabdimeAnaExtDescrAlias("63", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr7")))
                    AggiornaTabdimeAnaExtDescrAlias("64", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr8")))
                    AggiornaTabdimeAnaExtDescrAlias("65", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr9")))
                    AggiornaTabdimeAnaExtDescrAlias("66", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr10")))

                    'data
                    AggiornaTabdimeAnaExtDescrAlias("69", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data1")))
                    AggiornaTabdimeAnaExtDescrAlias("70", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data2")))
                    AggiornaTabdimeAnaExtDescrAlias("71", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data3")))
                    AggiornaTabdimeAnaExtDescrAlias("72", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data4")))
                    AggiornaTabdimeAnaExtDescrAlias("73", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data5")))

                    'numeriche
                    AggiornaTabdimeAnaExtDescrAlias("74", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num1")))
                    AggiornaTabdimeAnaExtDescrAlias("75", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num2")))
                    AggiornaTabdimeAnaExtDescrAlias("76", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num3")))
                    AggiornaTabdimeAnaExtDescrAlias("77", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num4")))
                    AggiornaTabdimeAnaExtDescrAlias("78", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num5")))
                    AggiornaTabdimeAnaExtDescrAlias("79", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num6")))
                    AggiornaTabdimeAnaExtDescrAlias("80", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num7")))
                    AggiornaTabdimeAnaExtDescrAlias("81", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num8")))
                    AggiornaTabdimeAnaExtDescrAlias("82", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num9")))
                    AggiornaTabdimeAnaExtDescrAlias("83", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num10")))

                    'check
                    AggiornaTabdimeAnaExtDescrAlias("84", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check1")))
                    AggiornaTabdimeAnaExtDescrAlias("85", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check2")))
                    AggiornaTabdimeAnaExtDescrAlias("86", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check3")))
                    AggiornaTabdimeAnaExtDescrAlias("87", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check4")))
                    AggiornaTabdimeAnaExtDescrAlias("88", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check5")))
                    AggiornaTabdimeAnaExtDescrAlias("89", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check6")))
                    AggiornaTabdimeAnaExtDescrAlias("90", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check7")))
                    AggiornaTabdimeAnaExtDescrAlias("91", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check8")))
                    AggiornaTabdimeAnaExtDescrAlias("92", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check9")))
                    AggiornaTabdimeAnaExtDescrAlias("93", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check10")))

                    'combo
                    AggiornaTabdimeAnaExtDescrAlias("94", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_combo1")))
                    AggiornaTabdimeAnaExtDescrAlias("95", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_combo2")))
                    AggiornaTabdimeAnaExtDescrAlias("96", NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_combo3")))

                Else
                    'se non esiste tabaext, tolgo tutto
                    arrRows = dsTabDimeShared.Tables("TABDIME").Select("tb_coddimd >= 51 AND tb_coddimd <= 96")
                    For i = 0 To arrRows.Length - 1
                        dsTabDimeShared.Tables("TABDIME").Rows.Remove(arrRows(i))
                    Next
                    ' This commits the removals, so they do not stay pending as deleted rows in
                    ' the shared dataset.
                    dsTabDimeShared.AcceptChanges()
                End If

                'tabaext fornitore
                CType(oCleComm, CLELBMENU).GetTabaext(strDittaCorrente, "F", dsTmp)
                If dsTmp.Tables("TABAEXT").Rows.Count > 0 Then
                    bGestAnaextF = True
                Else
                    bGestAnaextF = False
                End If

            Else
                'se gestanaext false, tolgo tutto
                arrRows = dsTabDimeShared.Tables("TABDIME").Select("tb_coddimd >= 51 AND tb_coddimd <= 96")
                For i = 0 To arrRows.Length - 1
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(arrRows(i))
                Next
                dsTabDimeShared.AcceptChanges()
            End If

            ' Both branches report True. A False result happens only when an error is raised as a
            ' remote event instead of thrown.
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            ' Unlike the other methods here, this Catch returns False explicitly after the remote
            ' event is raised.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Item attribute dimensions sit in a 46-code block whose start depends on nTipoScenario. With
    ''' a TABAEXT row the block is relabelled, and without one it is removed.
    ''' </summary>
    Public Overridable Function AggiornaTabdimeArtExt() As Boolean
        ' dsTmp is declared outside the Try, so the Finally can clear and dispose it on every exit
        ' path.
        Dim dsTmp As DataSet = Nothing
        Dim arrRows() As DataRow
        Dim i As Integer = 0
        Dim nNumDime As Integer = 0
        Dim strArrayDime As String = ""

        '**Tabaext ITEMS
        Try
            ' As in the customer method, this goes straight to CLELBMENU, and dsTmp must come back
            ' assigned before its Tables collection is read.
            CType(oCleComm, CLELBMENU).GetTabaext(strDittaCorrente, "A", dsTmp)
            ' Only the first TABAEXT row is used as the source of the labels.
            If dsTmp.Tables("TABAEXT").Rows.Count > 0 Then

                ' Each base is one below the first item attribute code of its scenario. The loops
                ' below add 3+10+3+2+5+10+10+3 = 46 codes, so scenario 1 (base 126) fills
                ' 127..172, which is the same range the Else branch removes. Changing a base here
                ' means changing the matching range too.
                Select Case nTipoScenario
                    Case 1
                        nNumDime = 126
                    Case 3
                        nNumDime = 2122
                    Case 7
                        nNumDime = 6122
                    Case 9
                        nNumDime = 8126
                    Case 10
                        nNumDime = 9126
                    Case 12
                        nNumDime = 11122
                    Case 13
                        nNumDime = 12122
                    Case Else
                        ' A scenario without a listed base sets the flag to True and leaves
                        ' TABDIME unchanged. The Finally still disposes dsTmp.
                        bGestAnaextA = True
                        Return True
                End Select


                bGestAnaextA = True

                'tipi 
                For i = 1 To 3
                    ' The order of the loops fixes the codes. For scenario 1 the types get
                    ' 127..129, the descriptions 130..139, the extended descriptions 140..142, and
                    ' so on up to the combos at 170..172. Inserting or reordering a group shifts
                    ' every code after it.
                    nNumDime = nNumDime + 1
                    ' The column name is built from the loop index, tb_tipo1 to tb_tipo3. A column
                    ' missing from TABAEXT makes DataRow.Item throw ArgumentException, so the
                    ' remaining codes are left unlabelled.
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_tipo" & i.ToString)))
                Next

                'descrizioni 
                For i = 1 To 10
                    nNumDime = nNumDime + 1
                    ' Unlike the fixed customer layout, descriptions come before extended
                    ' descriptions here, and two memo codes follow them.
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_descr" & i.ToString)))
                Next

                'descrizioni ext
                For i = 1 To 3
                    nNumDime = nNumDime + 1
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_desext" & i.ToString)))
                Next

                'memo
                For i = 1 To 2
                    nNumDime = nNumDime + 1
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_memo" & i.ToString)))
                Next

                'data
                For i = 1 To 5
                    nNumDime = nNumDime + 1
                    ' Worked example for scenario 3 with base 2122: tipi 2123..2125, descriptions
                    ' 2126..2135, extended descriptions 2136..2138, memo 2139..2140, dates
                    ' 2141..2145, numbers 2146..2155, checks 2156..2165 and combos 2166..2168.
                    ' This ends exactly at the 2168 bound used for removal.
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_data" & i.ToString)))
                Next

                'numeriche
                For i = 1 To 10
                    nNumDime = nNumDime + 1
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_num" & i.ToString)))
                Next

                'check
                For i = 1 To 10
                    nNumDime = nNumDime + 1
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_check" & i.ToString)))
                Next

                'combo

                For i = 1 To 3
                    nNumDime = nNumDime + 1
                    ' After this loop nNumDime equals the base plus 46, which is the upper bound
                    ' of the matching range in the Else branch.
                    AggiornaTabdimeArtExtDescrAlias(nNumDime.ToString(), NTSCStr(dsTmp.Tables("TABAEXT").Rows(0).Item("tb_combo" & i.ToString)))
                Next


            Else
                'se non esiste tabaext, tolgo tutto
                Select Case nTipoScenario
                    Case 1
                        ' Each range here equals the base from the first Select plus 1 through the
                        ' base plus 46, so these ranges and the bases must be changed together.
                        strArrayDime = "tb_coddimd >= 127 AND tb_coddimd <= 172"
                    Case 3
                        strArrayDime = "tb_coddimd >= 2123 AND tb_coddimd <= 2168"
                    Case 7
                        strArrayDime = "tb_coddimd >= 6123 AND tb_coddimd <= 6168"
                    Case 9
                        strArrayDime = "tb_coddimd >= 8127 AND tb_coddimd <= 8172"
                    Case 10
                        strArrayDime = "tb_coddimd >= 9127 AND tb_coddimd <= 9172"
                    Case 12
                        strArrayDime = "tb_coddimd >= 11123 AND tb_coddimd <= 11168"
                    Case 13
                        strArrayDime = "tb_coddimd >= 12123 AND tb_coddimd <= 12168"
                    Case Else
                        ' For unlisted scenarios the flag is cleared and no rows are removed,
                        ' which mirrors the early return in the branch above.
                        bGestAnaextA = False
                        Return True
                End Select

                ' The rows are collected into an array first, so removing them does not disturb
                ' the iteration.
                arrRows = dsTabDimeShared.Tables("TABDIME").Select(strArrayDime)
                For i = 0 To arrRows.Length - 1
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(arrRows(i))
                Next
                ' This commits the removals, so the rows do not stay behind as deleted changes in
                ' the shared dataset.
                dsTabDimeShared.AcceptChanges()
            End If

            'verifica presenza
            CType(oCleComm, CLELBMENU).GetTabaext(strDittaCorrente, "A", dsTmp)
            If dsTmp.Tables("TABAEXT").Rows.Count > 0 Then
                bGestAnaextA = True
            Else
                bGestAnaextA = False
            End If

            Return True

        Catch Err As Exception
            ' On the remote-event path the function ends with no Return and gives False once the
            ' Finally has run.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' dsTmp can still be Nothing if the first GetTabaext call failed before assigning it.
            ' Clear runs before Dispose, so the tables are emptied even if another reference to
            ' the dataset is still held.
            If dsTmp IsNot Nothing Then
                dsTmp.Clear()
                dsTmp.Dispose()
            End If
        End Try
    End Function

End Class
