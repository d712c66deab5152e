' Fills and reads back a work table for a family of date-period reports, chosen by a print-type
' number. Elabora checks the request, builds the list of period end dates in arPeriodi, clamps the
' end date and hands off to a fill routine for that print type. Each fill routine calls the
' CLDTFSTTE data layer in oCldStte in a fixed order. It seeds the rows, adds amounts from each
' source, then computes totals or derived columns and scales the amounts. The public fill routines
' first offer their arguments to a custom-function hook and return its result when it takes the
' call. Init must run before anything else, because it binds oCldStte; GetDataStgr reads the
' filled rows back using the same lIIttsttfte key.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports startup.CLN__STD
Imports SytaVan.NTSException
Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.NTSCalc
Imports SytaVan.CLU__STR
Imports SytaVan.CLD__BASE
Imports SytaVan.CLDTFSTTE
Imports SytaVan.CLU__XMLATTRIBUTE

Public Class CLETFSTTE

Inherits SytaVan.CLE__BASN

    '------------------------------------------------
    Private Moduli_P As Integer = 0
    ''' <summary>
    ''' Read-only view of Moduli_P. Nothing in this class assigns the backing field, so callers see
    ''' its initial value of 0.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    '------------------------------------------------
    Private ModuliExt_P As Integer = 0
    ''' <summary>
    ''' Read-only view of ModuliExt_P, which starts at 0 and is never assigned in this class.
    ''' </summary>
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    '------------------------------------------------
    Private ModuliSup_P As Integer = 1024
    ''' <summary>
    ''' Read-only view of ModuliSup_P. Unlike the sibling properties, its backing field starts at
    ''' 1024 rather than 0.
    ''' </summary>
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    '------------------------------------------------
    Private ModuliSupExt_P As Integer = 0
    ''' <summary>
    ''' Read-only view of ModuliSupExt_P, which starts at 0 and is never assigned in this class.
    ''' </summary>
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    '------------------------------------------------
    Private ModuliPtn_P As Integer = 0
    ''' <summary>
    ''' Read-only view of ModuliPtn_P, which starts at 0 and is never assigned in this class.
    ''' </summary>
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Read-only view of ModuliPtnExt_P, which starts at 0 and is never assigned in this class.
    ''' </summary>
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    '------------------------------------------------
    Public oCldStte As CLDTFSTTE

    ''' <summary>
    ''' Key passed with strDittaCorrente to every work-table call on oCldStte and to GetDataStgr, so
    ''' the read-back uses the same value the fill used. It starts at 0 and this class never changes
    ''' it.
    ''' </summary>
    Public lIIttsttfte As Integer = 0
    ''' <summary>
    ''' Period boundary dates as short-date strings, rebuilt by CalcolaDataFinePeriodi for print
    ''' types 1, 4 and 5. The amount-gathering calls of the fill routines receive it. Other print
    ''' types leave whatever an earlier Elabora call put here.
    ''' </summary>
    Public arPeriodi As New ArrayList

    ' ----------------------------------------------------------------------------------
    Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        '
        '----------------------------------
        If strNomeDal = "BD__BASE" Then
            ' The name is swapped before MyBase.Init runs, so the base initialisation sees
            ' "BDTFSTTE" instead of the generic "BD__BASE".
            strNomeDal = "BDTFSTTE"
        End If

        ' The base Init's return value is not checked; this method returns True whenever no
        ' exception escapes.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' ocldBase is assigned to a CLDTFSTTE field, so it must hold a CLDTFSTTE at run time;
        ' every later data-layer call goes through oCldStte.
        oCldStte = ocldBase
        oCldStte.Init(oApp)

        Init = True

    End Function

    ''' <summary>
    ''' Runs the checks that can reject a request before any table is touched. It returns False
    ''' after raising a message event, and also when an exception is turned into an event, since the
    ''' result then keeps its default. Only nCodvalu, nGGragg and nStampa take part in the checks.
    ''' </summary>
    Overridable Function TestPreElabora(ByVal nStampa As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                     ByVal strDataDa As String, ByVal strDataA As String, _
                                     ByVal strVoceDa As String, ByVal strVoceA As String, _
                                     ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                     ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                     ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                     ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                     ByVal nCodvalu As Integer) As Boolean

        Dim dttLoc As DataTable
        Dim strWhere As String

        Try
            ' A currency code of -1 means no currency filter, so the existence check is skipped.
            If nCodvalu <> -1 Then
                ' Verifico esistenza codice valuta
                strWhere = ""
                ' The code is looked up in TABVALU for the current company; a False result means
                ' no such row exists.
                If oCldStte.ValCodiceDb(nCodvalu.ToString, strDittaCorrente, "TABVALU", "N", strWhere, Nothing, "", "", "") = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129549496337070313, "Codice valuta inesistente")))
                    Return False
                End If
            End If

            ' A grouping of zero days would make every period boundary equal to the start date
            ' (start + 0 × i), so it is refused for print types 1 and 5. Print type 4 is exempt
            ' because Elabora sets its own nGGragg.
            If nGGragg = 0 And _
               (nStampa = 1 Or nStampa = 5) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130444601698056936, "Nel campo 'Giorni di raggruppamento' occorre inserire un numero diverso da 0")))
                Return False
            End If

            TestPreElabora = True

        Catch ex As Exception
            ' GestErrorCallThrow decides whether the formatted error is rethrown to the caller or
            ' only raised as an event. In the event case the function falls through with its
            ' default result of False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Convenience overload that forwards every argument and adds strTipoScad "T". Callers that do
    ''' not filter by due-date type use this entry.
    ''' </summary>
    Overridable Function Elabora(ByVal nStampa As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                     ByVal strDataDa As String, ByVal strDataA As String, _
                                     ByVal strVoceDa As String, ByVal strVoceA As String, _
                                     ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                     ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                     ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                     ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                     ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                     ByRef dttDrilld As DataTable, ByVal bScadenec As Boolean, _
                                     ByVal nAbi As Integer, ByVal nCab As Integer, ByVal strTiposaldo As String, ByVal bRicalcolaDatpreip As Boolean) As Boolean

        Try

            Return Elabora(nStampa, nBancaDa, nBancaA, strDataDa, strDataA, _
                           strVoceDa, strVoceA, nGGragg, dPercinso, bRatingNull, bRating1, _
                           bRating2, bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, _
                           dttDrilld, bScadenec, nAbi, nCab, strTiposaldo, bRicalcolaDatpreip, "T")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Main entry point. A custom hook may take over first. Otherwise the method builds the period
    ''' dates, clamps strDataA to the last period end, validates, optionally recalculates forecast
    ''' dates, and dispatches on nStampa. The order matters: TestPreElabora sees the clamped end
    ''' date, and the dispatch sees both the clamped dates and the rebuilt arPeriodi.
    ''' </summary>
    Overridable Function Elabora(ByVal nStampa As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                     ByVal strDataDa As String, ByVal strDataA As String, _
                                     ByVal strVoceDa As String, ByVal strVoceA As String, _
                                     ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                     ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                     ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                     ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                     ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                     ByRef dttDrilld As DataTable, ByVal bScadenec As Boolean, _
                                     ByVal nAbi As Integer, ByVal nCab As Integer, ByVal strTiposaldo As String, ByVal bRicalcolaDatpreip As Boolean, _
                                     ByVal strTipoScad As String) As Boolean

        Dim strErrore As String = ""
        Dim bPresenzaErrori As Boolean = False
        Dim evt As NTSEventArgs = Nothing

        Try

            'Passaggio parametri ad eventuale funzione custom
            Dim oRet
            ' The argument array mirrors the parameter list in order. dttDrilld sits at index 17,
            ' which is why the hook branch reads it back from oArgs(17); adding a parameter before
            ' it shifts that index.
            Dim oArgs As New ArrayList(New Object() {nStampa, nBancaDa, nBancaA, strDataDa, strDataA, _
                                     strVoceDa, strVoceA, nGGragg, dPercinso, bRatingNull, bRating1, _
                                     bRating2, bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, _
                                     dttDrilld, bScadenec, nAbi, nCab, strTiposaldo, bRicalcolaDatpreip, strTipoScad})

            ' When a custom implementation handles the call, its result and its possibly replaced
            ' drill-down table are returned and none of the built-in steps run.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oArgs, oRet) Then
                dttDrilld = oArgs(17)
                Elabora = oRet
                Exit Function
            End If

            Dim dtDatafinePeriodi As String

            If nStampa = 1 Or nStampa = 4 Or nStampa = 5 Then
                arPeriodi.Clear()
                ' arPeriodi is replaced with a fresh list, so a reference to the previous list
                ' held elsewhere keeps its old dates.
                arPeriodi = New ArrayList

                If nStampa = 4 Then
                    ' Print type 4 uses daily periods for the boundary list. Its real grouping is
                    ' recomputed later from the distance between today and the start date.
                    nGGragg = 1
                End If

                ' Example: start 10/01 of a non-leap year with nGGragg 7 gives 13 entries from
                ' 10/01 to 04/04 (10/01 + 84 days). Entry 12 is therefore the end of the twelfth
                ' period.
                If Not CalcolaDataFinePeriodi(NTSCDate(strDataDa), nGGragg, arPeriodi) Then
                    Elabora = False
                    Exit Function
                End If

                ' Index 12 is the last of the 13 entries CalcolaDataFinePeriodi always adds (the
                ' start date plus twelve boundaries).
                dtDatafinePeriodi = arPeriodi(12).ToString
            Else
                ' Print types without a boundary list use start + 12 × nGGragg days. For example,
                ' 01/03 with nGGragg 10 gives 120 days later, 29/06.
                dtDatafinePeriodi = NTSCDate(strDataDa).AddDays(nGGragg * 12).ToShortDateString
            End If

            ' The end date is limited to the last period end, so no data beyond the twelve periods
            ' is requested. For print type 4 this value is overwritten again below.
            If NTSCDate(strDataA) > NTSCDate(dtDatafinePeriodi) Then
                strDataA = dtDatafinePeriodi
            End If

            If Not TestPreElabora(nStampa, nBancaDa, nBancaA, strDataDa, strDataA, _
                strVoceDa, strVoceA, nGGragg, dPercinso, _
                bRatingNull, bRating1, bRating2, bRating3, _
                bRating4, strIntegr, nCodvalu) Then
                Elabora = False
                Exit Function
            End If

            ' Forecast dates are recalculated twice, once with False and once with True as the
            ' second argument, over the clamped date range. The other ranges are passed wide open.
            ' Either call failing stops the run.
            If bRicalcolaDatpreip Then
                If Not oCldStte.ScadenAggDtprevincpag(strDittaCorrente, False, strDataDa, strDataA, IntSetDate("01/01/1900"), IntSetDate("31/12/2099"), 0, 999999999, 0, 999999999, strIntegr) Then
                    Elabora = False
                    Exit Function
                End If

                If Not oCldStte.ScadenAggDtprevincpag(strDittaCorrente, True, strDataDa, strDataA, IntSetDate("01/01/1900"), IntSetDate("31/12/2099"), 0, 999999999, 0, 999999999, strIntegr) Then
                    Elabora = False
                    Exit Function
                End If
            End If

            ' Print type 1 fills the table with bPerPosFinNetta False, so it takes the anticipi,
            ' totals and scaling path rather than the net-position path.
            If nStampa = 1 Then
                Elabora = RiempiTTSTTFTE(nBancaDa, nBancaA, strDataDa, strDataA, _
                        nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                        bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, False, strTipoScad)
            ElseIf nStampa = 2 Then
                ' Print types 2 and 3 succeed without filling anything here.
                Elabora = True

            ElseIf nStampa = 3 Then
                Elabora = True

            ElseIf nStampa = 4 Then
                ' Print type 4 refuses a start date before today, compared as dates without time
                ' of day.
                If NTSCDate(strDataDa) < NTSCDate(DateTime.Now.ToShortDateString) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129732510771536675, "ATTENZIONE: la data di inizio elaborazione non può essere inferiore alla data odierna")))
                    Elabora = False
                    Exit Function
                End If
                ' The grouping becomes the day count from the current moment to the start date
                ' plus one. DateDiff is taken from DateTime.Now, so the time of day is included.
                ' For example, if the difference comes out as 2, nGGragg becomes 3 and one period
                ' spans from today to the requested start.
                nGGragg = NTSCInt(DateDiff("d", DateTime.Now, NTSCDate(strDataDa), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1
                strDataA = IntSetDate("13/12/2099")
                ' The fill then starts from today with an end date far in the future. It passes
                ' bPerPosFinNetta True, so the net-position branch of RiempiTTSTTFTE runs instead
                ' of the anticipi and totals steps.
                strDataDa = DateTime.Now.ToShortDateString()
                Elabora = RiempiTTSTTFTE(nBancaDa, nBancaA, strDataDa, strDataA, _
                        nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                        bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, True, strTipoScad)

            ElseIf nStampa = 5 Then
                ' Zero rows are always removed for print type 5, as this flag is fixed to True.
                Dim bEliminazioneVociZero As Boolean = True
                Elabora = RiempiTTSTTFTE_Cashflow(strDataDa, strDataA, _
                        strVoceDa, strVoceA, _
                        nGGragg, dPercinso, _
                        bRatingNull, bRating1, bRating2, _
                        bRating3, bRating4, strIntegr, bEliminazioneVociZero, bPerDrillDown, dttDrilld, bScadenec, strTipoScad)

                '-- in fidi non va tenuto in considerazione rating e privincipalnetto

            ElseIf nStampa = 6 Then
                ' Print type 6 delegates to RiempiTTSTTFTE_Fidi, which in this class reports
                ' success without filling rows. Unlike the other fill calls, it receives no rating
                ' or percentage arguments.
                Elabora = RiempiTTSTTFTE_Fidi(nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, strIntegr, nCodvalu)

            Else
                ' Any other print type succeeds without filling anything.
                Elabora = True
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Overload without a position flag or due-date type; it forwards with bPerPosFinNetta False
    ''' and strTipoScad "T".
    ''' </summary>
    Overridable Function RiempiTTSTTFTE(ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                    ByVal strDataDa As String, ByVal strDataA As String, _
                                    ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                    ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                    ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                    ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                    ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                    ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, _
                                    ByVal nAbi As Integer, ByVal nCab As Integer) As Boolean
        Try

            Return RiempiTTSTTFTE(nBancaDa, nBancaA, _
                                    strDataDa, strDataA, _
                                    nGGragg, dPercinso, _
                                    bRatingNull, bRating1, bRating2, _
                                    bRating3, bRating4, strIntegr, _
                                    nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, False, "T")


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Overload with the position flag but no due-date type. It has its own custom hook, so a
    ''' customisation can intercept at this signature. Otherwise it forwards with strTipoScad "T".
    ''' </summary>
    Overridable Function RiempiTTSTTFTE(ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                        ByVal strDataDa As String, ByVal strDataA As String, _
                        ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                        ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                        ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                        ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                        ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, _
                        ByVal nAbi As Integer, ByVal nCab As Integer, ByVal bPerPosFinNetta As Boolean) As Boolean

        Try

            'Passaggio parametri ad eventuale funzione custom
            Dim oRet
            ' dttDrilld sits at index 14 of this array, which the hook branch reads back.
            Dim oArgs As New ArrayList(New Object() {nBancaDa, nBancaA, strDataDa, strDataA, _
                                nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                                bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, _
                                dttDrilld, strTiposaldo, nAbi, nCab, bPerPosFinNetta})

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oArgs, oRet) Then
                dttDrilld = oArgs(14)
                RiempiTTSTTFTE = oRet
                Exit Function
            End If

            Return RiempiTTSTTFTE(nBancaDa, nBancaA, _
                                  strDataDa, strDataA, _
                                  nGGragg, dPercinso, _
                                  bRatingNull, bRating1, bRating2, _
                                  bRating3, bRating4, strIntegr, _
                                  nCodvalu, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, bPerPosFinNetta, "T")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Full fill routine. It seeds the work-table rows, then adds amounts from each source selected
    ''' by drill-down mode and strTiposaldo. It finishes either with totals and scaling or with the
    ''' net-position recalculation. Every data-layer step returns False to stop the run; the first
    ''' failure ends the method with False.
    ''' </summary>
    Overridable Function RiempiTTSTTFTE(ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                        ByVal strDataDa As String, ByVal strDataA As String, _
                        ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                        ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                        ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                        ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                        ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, _
                        ByVal nAbi As Integer, ByVal nCab As Integer, ByVal bPerPosFinNetta As Boolean, _
                        ByVal strTipoScad As String) As Boolean

        Dim strErrore As String = ""
        Dim bPresenzaErrori As Boolean = False
        Dim evt As NTSEventArgs

        Try

            'Passaggio parametri ad eventuale funzione custom
            Dim oRet
            ' dttDrilld is again at index 14, matching the read-back in the hook branch.
            Dim oArgs As New ArrayList(New Object() {nBancaDa, nBancaA, strDataDa, strDataA, _
                                nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                                bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, _
                                dttDrilld, strTiposaldo, nAbi, nCab, bPerPosFinNetta, strTipoScad})

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oArgs, oRet) Then
                dttDrilld = oArgs(14)
                RiempiTTSTTFTE = oRet
                Exit Function
            End If

            ' A past start date is refused for normal runs but accepted in drill-down mode, so a
            ' drill-down can look at dates already elapsed.
            If NTSCDate(strDataDa) < NTSCDate(DateTime.Now.ToShortDateString) And bPerDrillDown = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129551333293740234, "ATTENZIONE: la data di inizio elaborazione non può essere inferiore alla data odierna")))
                RiempiTTSTTFTE = False
                Exit Function
            End If

            'Righe con import=0 nella tabella di appoggio

            If Not oCldStte.RiempiTTSTTFTE(strDittaCorrente, lIIttsttfte, _
                                           nBancaDa, nBancaA, nCodvalu) Then
                ' Without the seeded rows the later amount steps would have nothing to update, so
                ' a failed seed stops the run.
                RiempiTTSTTFTE = False
                Exit Function
            End If

            ' Unused local; all data flows through the work table and dttDrilld.
            Dim dtLocPrnt As New DataTable

            'Aggiorno la tabella per la prima data con l'inport dei prnt e Gli estremi dallo scadenzario
            If (bPerDrillDown = True And strTiposaldo = "A") Or bPerDrillDown = False Then
                'Calcolo l'import dei prnt alla data di inizio elaborazione

                If Not oCldStte.RiempiTTSTTFTE_GetImportiPrinot(strDittaCorrente, lIIttsttfte, nBancaDa, nBancaA, _
                                                                strDataDa, strDataA, _
                                                                nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                                                                bRating3, bRating4, strIntegr, nCodvalu, _
                                                                "", False, dttDrilld, strTiposaldo, arPeriodi) Then
                    RiempiTTSTTFTE = False
                    Exit Function
                End If

                If bPerDrillDown Then

                    If Not oCldStte.RiempiTTSTTFTE_GetImportiPrinot(strDittaCorrente, lIIttsttfte, nBancaDa, nBancaA, _
                                                                strDataDa, strDataA, _
                                                                nGGragg, dPercinso, bRatingNull, bRating1, bRating2, _
                                                                bRating3, bRating4, strIntegr, nCodvalu, _
                                                                "", True, dttDrilld, strTiposaldo, arPeriodi) Then
                        RiempiTTSTTFTE = False
                        Exit Function
                    End If

                End If

                'Aggiorno la tabella per la prima data con gli estremi dallo scadenzario

                Dim strMsgErrScadn As String = ""

                ' strMsgErrScadn collects a non-blocking warning. A False return stops the run,
                ' while a non-empty message is only shown and processing continues.
                If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenSBF(strDittaCorrente, lIIttsttfte, nBancaDa, nBancaA, _
                                                strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, _
                                                bRating2, bRating3, bRating4, strIntegr, nCodvalu, bPerDrillDown, _
                                                dttDrilld, strTiposaldo, strMsgErrScadn, False, arPeriodi) Then
                    RiempiTTSTTFTE = False
                    Exit Function
                End If
                If strMsgErrScadn <> "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", strMsgErrScadn)) ' Segnalazione messaggio di presenzaerrori
                End If

                ' The same message variable is passed on to the anticipi call, which reports
                ' through it in the same way.
                If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenAnticipi(strDittaCorrente, lIIttsttfte, _
                                                                nBancaDa, nBancaA, strDataDa, strDataA, nGGragg, _
                                                                dPercinso, bRatingNull, bRating1, bRating2, _
                                                                bRating3, bRating4, strIntegr, nCodvalu, _
                                                                bPerDrillDown, dttDrilld, strTiposaldo, strMsgErrScadn, arPeriodi) Then
                    RiempiTTSTTFTE = False
                    Exit Function
                End If
                If strMsgErrScadn <> "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", strMsgErrScadn)) ' Segnalazione messaggio di presenzaerrori
                End If
            End If

            ' effetto 
            If (bPerDrillDown = True And (strTiposaldo = "A" Or strTiposaldo = "B")) Or bPerDrillDown = False Then
                'Calcolo l'import dello scadenzario effetti alle varie date
                If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenPrevisti(strDittaCorrente, lIIttsttfte, nBancaDa, nBancaA, _
                                                            strDataDa, strDataA, nGGragg, dPercinso, _
                                                            bRatingNull, bRating1, bRating2, bRating3, _
                                                            bRating4, strIntegr, nCodvalu, _
                                                            False, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, _
                                                            strTipoScad, arPeriodi) Then
                    RiempiTTSTTFTE = False
                    Exit Function
                End If
                If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenPrevisti(strDittaCorrente, lIIttsttfte, nBancaDa, nBancaA, _
                                                            strDataDa, strDataA, nGGragg, dPercinso, _
                                                            bRatingNull, bRating1, bRating2, bRating3, _
                                                            bRating4, strIntegr, nCodvalu, _
                                                            True, bPerDrillDown, dttDrilld, strTiposaldo, nAbi, nCab, _
                                                            strTipoScad, arPeriodi) Then
                    RiempiTTSTTFTE = False
                    Exit Function
                End If
            End If

            ' The net-position run, used by print type 4, skips anticipi, totals and scaling and
            ' instead runs the two steps in the Else branch.
            If Not bPerPosFinNetta Then

                '--- anticipi
                If (bPerDrillDown = True And (strTiposaldo = "I" Or strTiposaldo = "P")) Or bPerDrillDown = False Then

                    'Calcolo l'import dello scad anticipi previsti alle varie date
                    If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenNoVeicolati(strDittaCorrente, lIIttsttfte, _
                                                                strDataDa, strDataA, nGGragg, dPercinso, _
                                                                bRatingNull, bRating1, bRating2, bRating3, _
                                                                bRating4, strIntegr, nCodvalu, False, _
                                                                bPerDrillDown, dttDrilld, strTiposaldo, strTipoScad, arPeriodi) Then
                        RiempiTTSTTFTE = False
                        Exit Function
                    End If

                    'Calcolo l'import dello scad anticipi previsti alle varie date Suppl
                    If Not oCldStte.RiempiTTSTTFTE_GetImportiScadenNoVeicolati(strDittaCorrente, lIIttsttfte, _
                                                                strDataDa, strDataA, nGGragg, dPercinso, _
                                                                bRatingNull, bRating1, bRating2, bRating3, _
                                                                bRating4, strIntegr, nCodvalu, True, _
                                                                bPerDrillDown, dttDrilld, strTiposaldo, strTipoScad, arPeriodi) Then
                        RiempiTTSTTFTE = False
                        Exit Function
                    End If

                End If

                ' Drill-down runs stop here, since only dttDrilld matters to them. Normal runs
                ' total each row, and only after that call the thousands step, so totals are
                ' computed before that step alters the amounts.
                If bPerDrillDown = False Then
                    'Totalizzo le colonne per ogni riga
                    If Not oCldStte.RiempiTTSTTFTE_CalcolaTotali(strDittaCorrente, lIIttsttfte) Then
                        RiempiTTSTTFTE = False
                        Exit Function
                    End If

                    If Not oCldStte.RiempiTTSTTFTE_ImportiInMigliaia(strDittaCorrente, lIIttsttfte) Then
                        RiempiTTSTTFTE = False
                        Exit Function
                    End If
                End If

            Else

                ' In the net-position branch a failure returns False directly through Return
                ' instead of assigning the result, with the same effect for the caller.
                If Not oCldStte.RiempiTTSTTFTE_CancellaPrevistoTotali(strDittaCorrente, _
                                                                      lIIttsttfte) Then
                    Return False
                End If

                If Not oCldStte.RiempiTTSTTFTE_CalcolaDisponibile(strDittaCorrente, _
                                                                  lIIttsttfte) Then
                    Return False
                End If

            End If

            ' Reached only when every selected step succeeded.
            RiempiTTSTTFTE = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Returns the account built from the tb_contreff and tb_coneff fields of TABPECG entry "1" for
    ''' the current company. The result stays 0 if the lookup finds no row, because Rows(0) then
    ''' throws and the error path leaves the preset value.
    ''' </summary>
    Overridable Function GetContoEffetti() As Integer

        Dim dttLoc As New DataTable
        Try
            GetContoEffetti = 0

            ' The return value of ValCodiceDb is ignored; an empty dttLoc is caught only through
            ' the exception on the next line.
            oCldStte.ValCodiceDb("1", strDittaCorrente, "TABPECG", "S", _
                                    "", dttLoc, "", "", "")

            GetContoEffetti = oCldStte.TrovaContoDaContrEConto(strDittaCorrente, NTSCInt(dttLoc.Rows(0)("tb_contreff")), NTSCInt(dttLoc.Rows(0)("tb_coneff")))


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            ' The lookup table is emptied in Finally, so it is cleared on both the success and
            ' error paths.
            dttLoc.Clear()
        End Try

    End Function


    ''' <summary>
    ''' In this class it performs no work and reports success. As a result, print type 6 in Elabora
    ''' ends with no rows filled by this class.
    ''' </summary>
    Overridable Function RiempiTTSTTFTE_Fidi(ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                             ByVal strDataDa As String, ByVal strDataA As String, _
                                             ByVal nGGragg As Integer, ByVal strIntegr As String, _
                                             ByVal nCodvalu As Integer) As Boolean

        Try

            Return True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Reports success without touching any data. Derived classes can override it.
    ''' </summary>
    Overridable Function RiempiTTSTTFTE_Posfin(ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                                ByVal strDataDa As String, ByVal strIntegr As String, _
                                                ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                                ByRef dttDrilld As DataTable, ByVal nAbi As Integer, _
                                                ByVal nCab As Integer, ByVal bSaldoPortaf As Boolean) As Boolean

        Try

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Overload without a due-date type; it forwards with strTipoScad "T".
    ''' </summary>
    Overridable Function RiempiTTSTTFTE_Cashflow(ByVal strDataDa As String, ByVal strDataA As String, _
                                    ByVal strVoceDa As String, ByVal strVoceA As String, _
                                    ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                    ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                    ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                    ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                    ByVal bEliminaVociZero As Boolean, ByVal bPerDrillDown As Boolean, _
                                    ByRef dttDrilld As DataTable, ByVal bScadenec As Boolean) As Boolean


        Try

            Return RiempiTTSTTFTE_Cashflow(strDataDa, strDataA, _
                                           strVoceDa, strVoceA, _
                                           nGGragg, dPercinso, _
                                           bRatingNull, bRating1, _
                                           bRating2, bRating3, _
                                           bRating4, strIntegr, _
                                           bEliminaVociZero, bPerDrillDown, dttDrilld, bScadenec, "T")

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function


    ''' <summary>
    ''' Cash-flow fill. It warns about clients or suppliers missing a financial voice, then seeds
    ''' the voices in range. It adds certain and presumed amounts according to drill-down mode,
    ''' drops all-zero rows if asked, and for normal runs computes derived columns and scales
    ''' amounts.
    ''' </summary>
    Overridable Function RiempiTTSTTFTE_Cashflow(ByVal strDataDa As String, ByVal strDataA As String, _
                        ByVal strVoceDa As String, ByVal strVoceA As String, _
                        ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                        ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                        ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                        ByVal bEliminaVociZero As Boolean, ByVal bPerDrillDown As Boolean, _
                        ByRef dttDrilld As DataTable, ByVal bScadenec As Boolean, ByVal strTipoScad As String) As Boolean

        Dim strErrore As String = ""
        Dim strEsito As String = ""
        Dim dttEsito As DataTable = New DataTable
        Dim rqsta As DataRow

        Try

            'Passaggio parametri ad eventuale funzione custom
            Dim oRet
            ' dttDrilld is at index 14 here too, as the hook branch expects.
            Dim oArgs As New ArrayList(New Object() {strDataDa, strDataA, _
                        strVoceDa, strVoceA, _
                        nGGragg, dPercinso, _
                        bRatingNull, bRating1, bRating2, _
                        bRating3, bRating4, strIntegr, _
                        bEliminaVociZero, bPerDrillDown, _
                        dttDrilld, bScadenec, strTipoScad})

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oArgs, oRet) Then
                dttDrilld = oArgs(14)
                RiempiTTSTTFTE_Cashflow = oRet
                Exit Function
            End If

            ' Unlike RiempiTTSTTFTE, this check has no drill-down exception, so a cash-flow
            ' drill-down also needs a start date of today or later.
            If NTSCDate(strDataDa) < NTSCDate(DateTime.Now.ToShortDateString) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129558214974238281, "ATTENZIONE: la data di inizio elaborazione non può essere inferiore alla data odierna")))
                RiempiTTSTTFTE_Cashflow = False
                Exit Function
            End If

            'controllo se esiste in anagrafica cliente un corrisp. non impostato nella nuova voce finanziaria

            If oCldStte.RiempiTTSTTFTE_Cashflow_CheckCliforn(strDittaCorrente, strDataDa, strDataA, dttEsito) = False Then
                RiempiTTSTTFTE_Cashflow = False
                Exit Function
            End If
            If dttEsito.Rows.Count > 0 Then
                strEsito = oApp.Tr(Me, 130077480510602866, "Sono presenti dei clienti/fornitori coinvolti nell'elaborazione senza" & vbCrLf & "Voce finanziaria impostata nelle rispettive anagrafiche. " & vbCrLf)
                ' The "first 20" line is added only when exactly 21 rows come back. With 21 rows
                ' the message lists 20 and omits the last one.
                If dttEsito.Rows.Count = 21 Then
                    strEsito = strEsito & oApp.Tr(Me, 130077481277339734, "I primi 20 sono: " & vbCrLf)
                End If

                For Each rqsta In dttEsito.Rows
                    ' Rows with index 0 to 19 are listed, so at most 20 accounts appear in the
                    ' warning whatever the row count.
                    If dttEsito.Rows.IndexOf(rqsta) < 20 Then strEsito = strEsito & NTSCStr(rqsta("an_conto")) & " - " & NTSCStr(rqsta("an_descr1")) & vbCrLf
                Next
                ' The list is a warning only; the elaboration continues after it is raised.
                Me.ThrowRemoteEvent(New NTSEventArgs("", strEsito)) ' Segnalazione messaggio di presenzaerrori
            End If

            'RIEMPIO LA TABELLA DI APPOGGIO CON TUTTE LE VOCI NON A ZERO GESTITE IN TABVOFI

            If Not oCldStte.RiempiTTSTTFTE_Cashflow(strDittaCorrente, lIIttsttfte, strVoceDa, strVoceA) Then
                RiempiTTSTTFTE_Cashflow = False
                Exit Function
            End If


            ' VB evaluates Not, then And, then Or, so this reads ((Not bScadenec) And
            ' bPerDrillDown) Or not drill-down. Certain data therefore feeds every normal run, but
            ' only the drill-downs that do not ask for presumed data.
            If Not bScadenec And bPerDrillDown Or bPerDrillDown = False Then
                If Not oCldStte.RiempiTTSTTFTE_Cashflow_Daticerti(strDittaCorrente, _
                                                                       lIIttsttfte, strVoceDa, strVoceA, _
                                                                       strDataDa, strDataA, _
                                                                       nGGragg, dPercinso, _
                                                                       bRatingNull, bRating1, bRating2, _
                                                                       bRating3, bRating4, strIntegr, _
                                                                       bPerDrillDown, dttDrilld, strTipoScad, arPeriodi) Then
                    RiempiTTSTTFTE_Cashflow = False
                    Exit Function
                End If
            End If


            ' Presumed data feeds every normal run and only the drill-downs with bScadenec True. A
            ' drill-down therefore takes exactly one of the two sources: bScadenec True gives
            ' presumed only, False gives certain only.
            If bScadenec Or bPerDrillDown = False Then
                If Not oCldStte.RiempiTTSTTFTE_Cashflow_Datipresunti(strDittaCorrente, _
                                                                     lIIttsttfte, _
                                                                     strVoceDa, strVoceA, _
                                                                     strDataDa, strDataA, _
                                                                     nGGragg, dPercinso, _
                                                                     bRatingNull, bRating1, _
                                                                     bRating2, bRating3, _
                                                                     bRating4, strIntegr, _
                                                                     bPerDrillDown, _
                                                                     dttDrilld, _
                                                                     arPeriodi) Then
                    Return False
                End If
            End If


            'ELIMINO LE VOCI COMPLETAMENTE A ZERO

            If bEliminaVociZero Then
                If Not oCldStte.RiempiTTSTTFTE_CashflowCancellaRigheZero(strDittaCorrente, lIIttsttfte) Then
                    RiempiTTSTTFTE_Cashflow = False
                    Exit Function
                End If
            End If

            ' Drill-down runs skip the derived columns and scaling because only dttDrilld is used.
            ' Normal runs compute the derived columns before scaling, in the same order as the
            ' totals in RiempiTTSTTFTE.
            If bPerDrillDown = False Then
                If Not oCldStte.RiempiTTSTTFTE_CashflowCalcolaColonneCalcolate(strDittaCorrente, lIIttsttfte) Then
                    RiempiTTSTTFTE_Cashflow = False
                    Exit Function
                End If

                If Not oCldStte.RiempiTTSTTFTE_ImportiInMigliaia(strDittaCorrente, lIIttsttfte) Then
                    RiempiTTSTTFTE_Cashflow = False
                    Exit Function
                End If
            End If

            RiempiTTSTTFTE_Cashflow = True


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function

        Finally
            ' The warning table is emptied in Finally on every exit path.
            dttEsito.Clear()
        End Try

    End Function


    ''' <summary>
    ''' Reads the filled table back into dsOut for the given print type. It uses the same
    ''' strDittaCorrente and lIIttsttfte that the fill calls used, so it is only meaningful after
    ''' Elabora has run for that key.
    ''' </summary>
    Overridable Function GetDataStgr(ByVal nTipoStampa As Integer, ByRef dsOut As DataSet) As Boolean

        Try

            GetDataStgr = oCldStte.GetDataStgr(strDittaCorrente, nTipoStampa, lIIttsttfte, dsOut)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Builds 13 entries in arPeriodi: the start date plus twelve period ends. nGGragg -1 selects
    ''' calendar months; any other value selects fixed blocks of nGGragg days. The list is cleared
    ''' first, so a repeated call never appends to old dates.
    ''' </summary>
    Overridable Function CalcolaDataFinePeriodi(ByVal dtDtini As DateTime, ByVal nGGragg As Integer, ByRef arPeriodi As ArrayList) As Boolean
        Dim i As Integer
        Dim strCalc As String = ""
        i = 0
        Try
            ' arPeriodi is ByRef, and Elabora passes its own field, so this clears and refills the
            ' shared list.
            arPeriodi.Clear()
            arPeriodi.Add(dtDtini.ToShortDateString())

            If nGGragg = -1 Then
                ' When the start date equals FineMese of itself, the month run begins from the
                ' next day. Example: 31/03 gives strCalc 01/04, so the first boundary is FineMese
                ' of April.
                If dtDtini.ToShortDateString = FineMese(dtDtini.ToShortDateString) Then
                    Dim DataNew As Date = dtDtini.AddDays(1)
                    strCalc = DataNew.ToShortDateString
                Else
                    ' Otherwise strCalc is built as day 01 of the start date's month with a
                    ' two-digit year, using the current culture's date separator. Example: 15/03
                    ' gives the first of March, so the list gets 15/03, then FineMese of March and
                    ' of each of the next eleven months.
                    strCalc = dtDtini.ToString("01/MM/yy")
                End If
                arPeriodi.Add(FineMese(strCalc))
                For i = 1 To 11
                    ' Each later boundary is found by adding i months to strCalc rather than to
                    ' the previous end, so the day of month stays 01 before FineMese is applied.
                    arPeriodi.Add(FineMese(NTSCDate(strCalc).AddMonths(i).ToShortDateString))
                Next
            Else
                For i = 1 To 12
                    ' Fixed-length periods are measured from the start date. Example: nGGragg 15
                    ' from 01/02 gives 16/02, 03/03 (non-leap year) and so on up to 01/02 + 180
                    ' days. A zero grouping yields twelve copies of the start date.
                    arPeriodi.Add(dtDtini.AddDays(nGGragg * i).ToShortDateString)
                Next
            End If

            ' If anything above throws, the result stays False and the list may be only partly
            ' filled.
            CalcolaDataFinePeriodi = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

End Class
