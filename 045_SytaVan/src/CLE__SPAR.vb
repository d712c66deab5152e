' Loads the PARSTAG table for a company, watches edits to it, and expands short filter patterns
' into filter strings. Init sets up the base entity and keeps a typed handle to its database
' object. Apri then reads PARSTAG into the caller's DataSet, stores that DataSet as dsShared and
' attaches BeforeColUpdate and AfterColUpdate to the table's column events. Those two handlers
' share strPrevCelValue: the first marks assignments that change nothing, and the second consumes
' the mark so that only real changes set bHasChanges and raise GRIAGG. The EspandiFiltri overloads
' and EspandiFiltriS need no loaded data and work only on their arguments.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APP
Imports SytaVan.CLDP__BASE
Imports SytaVan.CLDBO__BASE


Partial Public Class CLE__SPAR
    Inherits CLE__BASN

#Region " Dichiarazione oggetti e variabili "
    ''' <summary>
    ''' Points to the same object as the base ocldBase and is assigned in Init, so the PARSTAG read
    ''' and the company check can use the CLD__SPAR members.
    ''' </summary>
    Public oCldSpar As CLD__SPAR              ' Classe Database Business
    ''' <summary>
    ''' Apri sets this to the DataSet the caller passed in, so the column handlers act on the
    ''' caller's own PARSTAG table.
    ''' </summary>
    Public dsShared As DataSet              ' DataSet condiviso (PARSTAG)

    ''' <summary>
    ''' Apri resets this to False, and AfterColUpdate sets it to True only for assignments that were
    ''' not marked as unchanged.
    ''' </summary>
    Public bHasChanges As Boolean = False   ' indica che il DataSet ha subito modifiche
    Public strElencoCodici As String = ""   ' Elenco dei Codici Formattati nella posizione corrente

    'Variabili per il legame con HLVL
    Public strHlvlTabella As String
    Public strHlvlCampo As String
    Public strHlvlValore As String

    'Variabili per il legame con Griglie di Spettro
    Public dsHlvlShared As DataSet          ' DataSet condiviso (Recordset di GRSE)
    Public dsGrspShared As DataSet          ' DataSet condiviso per Griglia di Spettro
    Public strGrspSQL As String             ' Stringa SQL per la griglia di Spettro
    Public strGrspTitle As String           ' Titolo per la griglia di Spettro
    Public nCurrentCodForm As Integer = 0   ' Codice Formattato trasmesso dall'Activity Cod

    ''' <summary>
    ''' 1073741823 is 2^30 - 1, so the first two values start with their low 30 bits set and the
    ''' other four start at zero; the properties below are read-only, so callers can read these
    ''' values but not assign them.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

#Region " Inizializzazione "
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the default name is replaced, so any other name set before Init is kept; the swap
        ' comes before MyBase.Init, so the base initialisation already runs with the new name.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BD__SPAR"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' This is taken after MyBase.Init and before ocldBase.Init(oApp), so both fields refer to
        ' the same object when it is initialised.
        oCldSpar = ocldBase
        ocldBase.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Checks the company by passing strDitta as both the code and the company to ValCodiceDb
    ''' against TABANAZ; the DataTable it fills is not read afterwards, and strDittaCorrente is set
    ''' only if that call does not throw.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Dim dt As New DataTable

        Try
            With oCldSpar
                .ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", , dt)
            End With

            strDittaCorrente = strDitta

            LeggiDatiDitta = True
        Catch ex As Exception
            ' Every method here handles errors the same way: GestErrorCallThrow decides whether
            ' the formatted error is rethrown to the caller as NTSException or reported through a
            ' remote event, after which the method returns its fallback result (False here).
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' strDitta becomes the current company before the read; ds is ByRef, so whatever
    ''' LeggiTabellaSemplice leaves in it is what the caller gets back.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim bRes As Boolean = False
        Dim strErr As String

        Try
            strDittaCorrente = strDitta
            bRes = oCldSpar.LeggiTabellaSemplice(strDittaCorrente, "PARSTAG", ds)
            ' A failed read returns before dsShared or any handler is touched, so an earlier
            ' dsShared stays in place.
            If Not bRes Then Return False

            ' Runs after the read, so the database default values are applied to the PARSTAG table
            ' now in ds, and before that DataSet is kept as dsShared.
            oCldSpar.SetTableDefaultValueFromDB("PARSTAG", ds)

            Me.dsShared = ds

            ' Associazione della DataTableEvents
            AddHandler Me.dsShared.Tables("PARSTAG").ColumnChanging, _
                AddressOf Me.BeforeColUpdate
            AddHandler Me.dsShared.Tables("PARSTAG").ColumnChanged, _
                AddressOf Me.AfterColUpdate

            ' Inizializzazione Variabili
            bHasChanges = False

            ' An empty table is reported through a translated message and returns False, but ds,
            ' dsShared and the handlers are already set at this point.
            If ds.Tables("PARSTAG").Rows.Count = 0 Then
                strErr = "Non esistono voci nella lista dei formati di stampa." & ControlChars.CrLf
                strErr &= "Impostare almeno una nuova stampa."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128327012799392116, strErr)))
                Return False
            End If

            Return True
        Catch ex As Exception
            ' The non-throwing branch has no explicit Return, so the Function ends with the
            ' Boolean default, False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

#End Region

#Region " Gestione DataTableEvents "
    ''' <summary>
    ''' Runs for each column assignment on PARSTAG before the value is stored; an exception that
    ''' leaves this handler propagates out of the assignment, so the value is not written.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strError As String = ""

        Try
            ' When ValoriUguali judges the new value's string form equal to the current one, the
            ' upper-cased column name plus ";" is appended to strPrevCelValue, and validation and
            ' the column hook are skipped; AfterColUpdate removes that mark.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' The NTSException is thrown inside the Try, so it also goes through GestError: when
            ' GestErrorCallThrow is true it leaves the handler and blocks the assignment,
            ' otherwise it is only reported and the new value is stored anyway.
            If Not CheckCellaShort(e, strError) Then
                Throw New NTSException(oApp.Tr(Me, 128326806006903898, strError))
            End If

            ' Per-column hook found by name: for a column CODICE, a public method
            ' BeforeColUpdate_codice(sender, e) on the runtime type is invoked if it exists.
            ' GetMethod(String) is case-sensitive, finds only public members and throws
            ' AmbiguousMatchException on overloads; errors inside the hook arrive wrapped in a
            ' TargetInvocationException.
            Dim sTmp As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim miObj As MethodInfo = Me.GetType().GetMethod(sTmp)
            If Not miObj Is Nothing Then miObj.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a value has been stored; it either consumes the mark left by BeforeColUpdate or
    ''' records the assignment as a real change.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes only the first occurrence of the mark. For example, with strPrevCelValue
                ' "CODICE;" and column CODICE, it removes 7 characters from index 0 and leaves "",
                ' so no change flag or GRIAGG event follows an unchanged assignment.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Set before GRIAGG is raised; the event payload joins table and column with §, as in
            ' PARSTAG§CODICE.
            bHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            ' EndEdit commits the row's pending edit before the AfterColUpdate_<column in lower
            ' case> hook is looked up, following the same reflection rules as in BeforeColUpdate.
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim sTmp As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim miObj As MethodInfo = Me.GetType().GetMethod(sTmp)
            If Not miObj Is Nothing Then miObj.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub
#End Region

#Region " Proprieta e Metodi Generali "
    ''' <summary>
    ''' Ritorna True se ci sono state variazioni al record
    ''' da parte del thread principale.
    ''' Questo metodo garantisce la sicurezza dei processi in
    ''' quanto accessibile soltanto in lettura.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property

    ''' <summary>
    ''' The ten-slot form forwards to the fifteen-slot overload, passing operator -1 and empty field
    ''' and value for slots 11 to 15. A reference to 11–15 in strBreve therefore appends " {} " with
    ''' whatever operator the previous reference left behind.
    ''' </summary>
    Public Overridable Function EspandiFiltri(ByVal strBreve As String, _
                ByVal lOperat1 As Integer, ByVal lOperat2 As Integer, ByVal lOperat3 As Integer, ByVal lOperat4 As Integer, ByVal lOperat5 As Integer, ByVal lOperat6 As Integer, _
                ByVal lOperat7 As Integer, ByVal lOperat8 As Integer, ByVal lOperat9 As Integer, ByVal lOperat10 As Integer, _
                ByVal stredPz_Descam1 As String, ByVal stredPz_Descam2 As String, ByVal stredPz_Descam3 As String, ByVal stredPz_Descam4 As String, ByVal stredPz_Descam5 As String, _
                ByVal stredPz_Descam6 As String, ByVal stredPz_Descam7 As String, ByVal stredPz_Descam8 As String, ByVal stredPz_Descam9 As String, ByVal stredPz_Descam10 As String, _
                ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, _
                ByVal stredPz_Val6 As String, ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, ByVal stredPz_Val10 As String) As String

        Dim strRes As String = ""
        Try
            strRes = EspandiFiltri(strBreve, lOperat1, lOperat2, lOperat3, lOperat4, lOperat5, lOperat6, _
                lOperat7, lOperat8, lOperat9, lOperat10, _
                stredPz_Descam1, stredPz_Descam2, stredPz_Descam3, stredPz_Descam4, stredPz_Descam5, _
                stredPz_Descam6, stredPz_Descam7, stredPz_Descam8, stredPz_Descam9, stredPz_Descam10, _
                stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5, _
                stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10, _
                -1, -1, -1, -1, -1, "", "", "", "", "", "", "", "", "", "")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        ' Stays "" when the inner call failed and the error was reported rather than rethrown.
        Return strRes
    End Function

    ''' <summary>
    ''' Literal characters of strBreve are copied, and each number 1–15 is replaced by " {field}
    ''' operator value" from that slot. For "1 AND 2" with lOperat1 = 0 and lOperat2 = 6, the result
    ''' is " {D1} = V1 AND  {D2} Like V2", with two spaces after AND because the literal's trailing
    ''' space is followed by the fragment's leading one.
    ''' </summary>
    Public Overridable Function EspandiFiltri(ByVal strBreve As String, _
                ByVal lOperat1 As Integer, ByVal lOperat2 As Integer, ByVal lOperat3 As Integer, ByVal lOperat4 As Integer, ByVal lOperat5 As Integer, ByVal lOperat6 As Integer, _
                ByVal lOperat7 As Integer, ByVal lOperat8 As Integer, ByVal lOperat9 As Integer, ByVal lOperat10 As Integer, _
                ByVal stredPz_Descam1 As String, ByVal stredPz_Descam2 As String, ByVal stredPz_Descam3 As String, ByVal stredPz_Descam4 As String, ByVal stredPz_Descam5 As String, _
                ByVal stredPz_Descam6 As String, ByVal stredPz_Descam7 As String, ByVal stredPz_Descam8 As String, ByVal stredPz_Descam9 As String, ByVal stredPz_Descam10 As String, _
                ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, _
                ByVal stredPz_Val6 As String, ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, ByVal stredPz_Val10 As String, _
                ByVal lOperat11 As Integer, ByVal lOperat12 As Integer, ByVal lOperat13 As Integer, ByVal lOperat14 As Integer, ByVal lOperat15 As Integer, _
                ByVal stredPz_Descam11 As String, ByVal stredPz_Descam12 As String, ByVal stredPz_Descam13 As String, ByVal stredPz_Descam14 As String, ByVal stredPz_Descam15 As String, _
                ByVal stredPz_Val11 As String, ByVal stredPz_Val12 As String, ByVal stredPz_Val13 As String, ByVal stredPz_Val14 As String, ByVal stredPz_Val15 As String) As String

        ' ! ATTENZIONE ! 
        '
        ' Questa procedura è utilizzata sia nella conversione delle 
        ' Stampe Formattate che nella Query Grafica. 

        Dim strRes As String = ""
        Dim bFine As Boolean = False
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim nOperatore As Integer
        Dim strElem As String = ""
        Dim strSQL As String = ""
        Dim strOperatore As String = ""
        Dim strEdPzFiltro As String = ""

        EspandiFiltri = ""

        Try
            Dim oPars As New ArrayList(New Object() {strBreve, _
                     lOperat1, lOperat2, lOperat3, lOperat4, lOperat5, lOperat6, _
                     lOperat7, lOperat8, lOperat9, lOperat10, _
                    stredPz_Descam1, stredPz_Descam2, stredPz_Descam3, stredPz_Descam4, stredPz_Descam5, _
                    stredPz_Descam6, stredPz_Descam7, stredPz_Descam8, stredPz_Descam9, stredPz_Descam10, _
                    stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5, _
                    stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10, _
                    lOperat11, lOperat12, lOperat13, lOperat14, lOperat15, _
                    stredPz_Descam11, stredPz_Descam12, stredPz_Descam13, stredPz_Descam14, stredPz_Descam15, _
                    stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15})
            Dim objret As Object = Nothing
            ' A custom class can replace the whole expansion: CheckInvokeCustomFunction receives
            ' all 46 parameters, in declaration order, in oPars, and when it returns True its
            ' result, passed through NTSCStr, is returned as is.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oPars, objret) Then
                Return NTSCStr(objret)
            End If

            bFine = False
            i = 1

            Do While bFine = False

                strElem = UCase(Mid$(strBreve, i, 1))

                ' Copies each non-digit character upper-cased, so literal text such as "and" comes
                ' out as "AND"; the loop stops at a digit or once i passes the end, where Mid$
                ' yields "".
                Do While strElem <> "1" And strElem <> "2" And strElem <> "3" And strElem <> "4" And strElem <> "5" And _
                         strElem <> "6" And strElem <> "7" And strElem <> "8" And strElem <> "9" And strElem <> "0" And _
                         i <= Len(strBreve)
                    strRes &= strElem

                    i = i + 1

                    strElem = UCase(Mid$(strBreve, i, 1))
                Loop

                ' Any following digit is merged into a two-digit number: "12" selects slot 12, but
                ' "1" followed by "6" gives 16, which matches no Case below, so nothing is
                ' appended and nOperatore keeps its previous value.
                If i < Len(strBreve) Then
                    If IsNumeric(UCase(Mid(strBreve, i + 1, 1))) Then
                        strElem &= UCase(Mid(strBreve, i + 1, 1))
                        i = i + 1
                    End If
                End If

                ' A single 0 stands for slot 10, so both "0" and "10" select the tenth slot.
                If strElem = "0" Then
                    strElem = "10"
                End If

                ' Testing i before CInt keeps the empty strElem at the end of the pattern away
                ' from CInt; an empty or Nothing strBreve has Len 0, so the result is "".
                If i <= Len(strBreve) Then

                    Select Case CInt(strElem)

                        Case 1
                            nOperatore = lOperat1
                        Case 2
                            nOperatore = lOperat2
                        Case 3
                            nOperatore = lOperat3
                        Case 4
                            nOperatore = lOperat4
                        Case 5
                            nOperatore = lOperat5
                        Case 6
                            nOperatore = lOperat6
                        Case 7
                            nOperatore = lOperat7
                        Case 8
                            nOperatore = lOperat8
                        Case 9
                            nOperatore = lOperat9
                        Case 10
                            nOperatore = lOperat10
                        Case 11
                            nOperatore = lOperat11
                        Case 12
                            nOperatore = lOperat12
                        Case 13
                            nOperatore = lOperat13
                        Case 14
                            nOperatore = lOperat14
                        Case 15
                            nOperatore = lOperat15
                    End Select

                    ' Codes 0–8 map to comparison operators; any other code matches no Case, so
                    ' strOperatore keeps the previous reference's operator, or "" for the first
                    ' reference.
                    Select Case nOperatore
                        Case 0
                            strOperatore = "="
                        Case 1
                            strOperatore = "<>"
                        Case 2
                            strOperatore = ">"
                        Case 3
                            strOperatore = ">="
                        Case 4
                            strOperatore = "<"
                        Case 5
                            strOperatore = "<="
                        Case 6
                            strOperatore = "Like"
                        Case 7
                            strOperatore = "IS NULL"
                        Case 8
                            strOperatore = "IS NOT NULL"
                    End Select

                    ' The field name in braces, the operator and the value are concatenated
                    ' exactly as passed, so any quoting or wildcards must already be in the value;
                    ' for codes 7 and 8 the value is still appended, giving " {F} IS NULL " when
                    ' it is empty.
                    Select Case CInt(strElem)

                        Case 1
                            strRes &= " {" & stredPz_Descam1 & "} " & strOperatore & " " & stredPz_Val1
                        Case 2
                            strRes &= " {" & stredPz_Descam2 & "} " & strOperatore & " " & stredPz_Val2
                        Case 3
                            strRes &= " {" & stredPz_Descam3 & "} " & strOperatore & " " & stredPz_Val3
                        Case 4
                            strRes &= " {" & stredPz_Descam4 & "} " & strOperatore & " " & stredPz_Val4
                        Case 5
                            strRes &= " {" & stredPz_Descam5 & "} " & strOperatore & " " & stredPz_Val5
                        Case 6
                            strRes &= " {" & stredPz_Descam6 & "} " & strOperatore & " " & stredPz_Val6
                        Case 7
                            strRes &= " {" & stredPz_Descam7 & "} " & strOperatore & " " & stredPz_Val7
                        Case 8
                            strRes &= " {" & stredPz_Descam8 & "} " & strOperatore & " " & stredPz_Val8
                        Case 9
                            strRes &= " {" & stredPz_Descam9 & "} " & strOperatore & " " & stredPz_Val9
                        Case 10
                            strRes &= " {" & stredPz_Descam10 & "} " & strOperatore & " " & stredPz_Val10
                        Case 11
                            strRes &= " {" & stredPz_Descam11 & "} " & strOperatore & " " & stredPz_Val11
                        Case 12
                            strRes &= " {" & stredPz_Descam12 & "} " & strOperatore & " " & stredPz_Val12
                        Case 13
                            strRes &= " {" & stredPz_Descam13 & "} " & strOperatore & " " & stredPz_Val13
                        Case 14
                            strRes &= " {" & stredPz_Descam14 & "} " & strOperatore & " " & stredPz_Val14
                        Case 15
                            strRes &= " {" & stredPz_Descam15 & "} " & strOperatore & " " & stredPz_Val15
                    End Select

                    ' Steps past the last digit used (one or two) before the next literal run is
                    ' scanned.
                    i = i + 1
                Else
                    bFine = True
                End If
            Loop

            EspandiFiltri = strRes

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Five-slot variant with no custom-class hook: only digits 1–5 end a literal run, so 6–9 and 0
    ''' are copied as text unless they directly follow a reference digit. In that case they are
    ''' merged into a number such as 16, which matches no Case and appends nothing.
    ''' </summary>
    Public Overridable Function EspandiFiltriS(ByVal strBreve As String, _
                ByVal lOperat1 As Integer, ByVal lOperat2 As Integer, ByVal lOperat3 As Integer, ByVal lOperat4 As Integer, ByVal lOperat5 As Integer, _
                ByVal stredPz_Descam1 As String, ByVal stredPz_Descam2 As String, ByVal stredPz_Descam3 As String, ByVal stredPz_Descam4 As String, ByVal stredPz_Descam5 As String, _
                ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String) As String

        ' ! ATTENZIONE ! 
        '
        ' Questa procedura è utilizzata sia nella conversione delle 
        ' Stampe Formattate che nella Query Grafica. 

        Dim strRes As String = ""
        Dim bFine As Boolean = False
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim nOperatore As Integer
        Dim strElem As String = ""
        Dim strSQL As String = ""
        Dim strOperatore As String = ""
        Dim strEdPzFiltro As String = ""

        EspandiFiltriS = ""

        Try
            bFine = False
            i = 1

            Do While bFine = False

                strElem = UCase(Mid$(strBreve, i, 1))

                Do While strElem <> "1" And strElem <> "2" And strElem <> "3" And strElem <> "4" And strElem <> "5" And _
                         i <= strBreve.Length
                    strRes &= strElem

                    i = i + 1

                    strElem = UCase(Mid$(strBreve, i, 1))
                Loop

                If i < strBreve.Length Then
                    If IsNumeric(UCase(Mid$(strBreve, i + 1, 1))) Then
                        strElem &= UCase(Mid$(strBreve, i + 1, 1))
                        i = i + 1
                    End If
                End If

                If strElem = "0" Then
                    strElem = "10"
                End If

                If i <= strBreve.Length Then

                    Select Case CInt(strElem)
                        Case 1
                            nOperatore = lOperat1
                        Case 2
                            nOperatore = lOperat2
                        Case 3
                            nOperatore = lOperat3
                        Case 4
                            nOperatore = lOperat4
                        Case 5
                            nOperatore = lOperat5
                    End Select

                    ' Same operator codes as the fifteen-slot overload; a slot value outside 0–8
                    ' leaves the previous operator text in place.
                    Select Case nOperatore
                        Case 0
                            strOperatore = "="
                        Case 1
                            strOperatore = "<>"
                        Case 2
                            strOperatore = ">"
                        Case 3
                            strOperatore = ">="
                        Case 4
                            strOperatore = "<"
                        Case 5
                            strOperatore = "<="
                        Case 6
                            strOperatore = "Like"
                        Case 7
                            strOperatore = "IS NULL"
                        Case 8
                            strOperatore = "IS NOT NULL"
                    End Select

                    Select Case CInt(strElem)

                        Case 1
                            strRes &= " {" & stredPz_Descam1 & "} " & strOperatore & " " & stredPz_Val1
                        Case 2
                            strRes &= " {" & stredPz_Descam2 & "} " & strOperatore & " " & stredPz_Val2
                        Case 3
                            strRes &= " {" & stredPz_Descam3 & "} " & strOperatore & " " & stredPz_Val3
                        Case 4
                            strRes &= " {" & stredPz_Descam4 & "} " & strOperatore & " " & stredPz_Val4
                        Case 5
                            strRes &= " {" & stredPz_Descam5 & "} " & strOperatore & " " & stredPz_Val5
                    End Select

                    ' Steps past the digit or digits just used before the next literal run is
                    ' scanned.
                    i = i + 1
                Else
                    bFine = True
                End If
            Loop

            EspandiFiltriS = strRes

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
#End Region

End Class
