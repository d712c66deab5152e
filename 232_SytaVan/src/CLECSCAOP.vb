' Builds the temporary tables behind two planning grids and passes every data read and write to
' the CLDCSCAOP layer. RiempiTmpTable fills a 15-day grid in which each day has a morning string
' and an afternoon string of half-hour cells; for each planned CS or CRM activity it finds the
' start cell, the run of "X" cells and the target field, then splices the run into the operator's
' stored string. RiempiTmpTableHlea fills a 14-day grid of 34 time rows, one text per activity,
' and copies its colour down the rows its duration covers, using NumeroRiga to map a time to a
' row. The caller sets the public fields first: the four day bounds before RiempiTmpTable, which
' then builds the templates that ElaborazioneOraGiorno and ConvertiDurataInStringa read, and the
' key and date fields before the Hlea and Hlpg loaders. Failures either throw an NTSException or
' raise a remote event, as GestErrorCallThrow decides, except in CalcolaDurata and
' ConvertiValoreCampo, which only log.
Imports System.Reflection
Imports SytaVan.CLN__STD
Public Class CLECSCAOP
    Inherits CLE__BASN


    ''' <summary>
    ''' Typed view of ocldBase, set in Init; every data call in this class goes through it.
    ''' </summary>
    Public oCldCaop As CLDCSCAOP

    Public bHlecHasChanges As Boolean

    Public dsShared As DataSet

    Public strOra As String = ""    'utilizzata all'interno di hlea01.vb per i totali ore colore

    Public bAnnullato As Boolean

    ''' <summary>
    ''' Day bounds set by the caller. RiempiTmpTable passes them through ConvOra60Ora100 to size the
    ''' templates, while ElaborazioneOraGiorno compares activity times with them as they are.
    ''' </summary>
    Public dInizioMattino As Decimal, dFineMattino As Decimal, dInizioPomeriggio As Decimal, dFinePomeriggio As Decimal

    ''' <summary>
    ''' Key of the TTCAOP temporary rows, passed to every TTCAOP read and write.
    ''' </summary>
    Public lIITtcaop As Integer

    ''' <summary>
    ''' Cell templates built in RiempiTmpTable; ElaborazioneOraGiorno and ConvertiDurataInStringa
    ''' read their lengths, so they must be built before either runs.
    ''' </summary>
    Public strStringaMattino As String
    Public strStringaPomeriggio As String

    ''' <summary>
    ''' Organisational code passed to GetOrganig and to each daily read in RiempiTmpTableHlea.
    ''' </summary>
    Public lHleaCodorga As Integer

    ''' <summary>
    ''' Key of the TTHLEA temporary rows, shared by the Hlea and Hlpg loaders.
    ''' </summary>
    Public lIITthlea As Integer

    ''' <summary>
    ''' Anchor date of the 14-day Hlea grid; the first column is the day before it.
    ''' </summary>
    Public strHleaData As String

    ''' <summary>
    ''' List passed unchanged to DaatApriFilesAzienda.
    ''' </summary>
    Public strDaatElenco As String

    Public strHlpgData As String

    'Piano intervento HLPG
    Public strDataPianoGG As String

    Public lHlpgCodorga As Integer

    ''' <summary>
    ''' Returns True once the layer is set up; the base Init result is not checked.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The default layer name is replaced before MyBase.Init runs; the cast below needs
        ' ocldBase to be a CLDCSCAOP, and CType throws InvalidCastException if it is not.
        If Me.strNomeDal = "BD__BASE" Then
            Me.strNomeDal = "BDCSCAOP"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Every read below is of strDittaCorrente, which no Apri sets here: the program's company.
        If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
        oCldCaop = CType(Me.ocldBase, CLDCSCAOP)
        oCldCaop.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Fills ds through the layer for the current company. Like the other wrappers, it returns
    ''' False when the error is raised as an event, because the function then ends without a Return.
    ''' </summary>
    Public Overridable Function GetTabpecs(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.GetTabpecs(strDittaCorrente, ds)
            Return True
        Catch Exc As Exception
            ' GestErrorCallThrow chooses between rethrowing as NTSException and reporting through
            ' ThrowRemoteEvent; this pattern repeats in every wrapper below.
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the two-argument overload with bAncheNonConfermato set to True.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(ByVal strDataPrev As String()) As Boolean
        Try
            Return RiempiTmpTable(strDataPrev, True)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Needs the four day bounds set and strDataPrev sized to at least 15 entries. Because the
    ''' array is passed by reference, the caller gets the 15 dates written into it.
    ''' </summary>
    Public Overridable Function RiempiTmpTable(ByVal strDataPrev As String(), ByVal bAncheNonConfermato As Boolean) As Boolean

        Dim ds As DataSet = Nothing, ds2 As DataSet = Nothing, dsTemp As DataSet = Nothing

        Dim i As Integer, n As Integer
        Try
            Dim oTmpObj As Object = Nothing

            ' A custom class may replace this method; its result is returned directly and nothing
            ' below runs.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, New ArrayList(New Object() {strDataPrev, bAncheNonConfermato}), oTmpObj) Then
                Return oTmpObj
            End If

            ' With converted bounds 8 and 12, (12 - 8) / 0.5 + 1 = 9 dashes follow the leading
            ' "-", so the string has 10 cells: cell 1 is the before-hours cell and cells 2 to 10
            ' are the slots from 8 to 12. The afternoon string puts its slots first and its extra
            ' "-" last.
            strStringaMattino = "-" & "".PadLeft(NTSCInt((ConvOra60Ora100(dFineMattino, oApp.NDecSuTempiDiba) - ConvOra60Ora100(dInizioMattino, oApp.NDecSuTempiDiba)) / 0.5 + 1), "-"c)
            strStringaPomeriggio = "".PadLeft(NTSCInt((ConvOra60Ora100(dFinePomeriggio, oApp.NDecSuTempiDiba) - ConvOra60Ora100(dInizioPomeriggio, oApp.NDecSuTempiDiba)) / 0.5 + 1), "-"c) & "-"

            ' When InsertTTcaop leaves n at zero, the method returns False before any date is
            ' written.
            oCldCaop.InsertTTcaop(strDittaCorrente, lIITtcaop, strStringaMattino, strStringaPomeriggio, n)

            If n = 0 Then
                Return False
            End If

            oCldCaop.GetTTcaop(strDittaCorrente, lIITtcaop, dsTemp)

            ' Index 0 is today and indexes 1 to 14 follow day by day, so the window covers 15
            ' days. RicercaAttCS and RicercaAttCRM map a date to a field through this array.
            strDataPrev(0) = Now.ToShortDateString

            For n = 1 To 14

                strDataPrev(n) = DateAdd(DateInterval.Day, 1, NTSCDate(strDataPrev(n - 1))).ToShortDateString

            Next

            For n = 0 To dsTemp.Tables("TTCAOP").Rows.Count - 1

                ' ds and ds2 are refilled for each TTCAOP row, so they hold only that row's date.
                oCldCaop.RiempiTmpTable(strDittaCorrente, NTSCStr(dsTemp.Tables("TTCAOP").Rows(n)("ap_dataprev")), ds, bAncheNonConfermato)

                For i = 0 To ds.Tables("ATTPREVC").Rows.Count - 1

                    ' Each call reads the stored cell string again and writes it back. Activities
                    ' on the same day, operator and half-day therefore pile up, and a later one
                    ' overwrites any cells it overlaps; CRM activities come after the CS ones for
                    ' that date.
                    RicercaAttCS(dsTemp.Tables("TTCAOP").Rows(n), ds.Tables("ATTPREVC").Rows(i), strDataPrev)

                Next
                oCldCaop.LeggiDatiCract(strDittaCorrente, NTSCStr(dsTemp.Tables("TTCAOP").Rows(n)("ap_dataprev")), ds2)

                'CRACT 
                For i = 0 To ds2.Tables("CRACT").Rows.Count - 1

                    RicercaAttCRM(dsTemp.Tables("TTCAOP").Rows(n), ds2.Tables("CRACT").Rows(i), strDataPrev)

                Next
            Next

            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function ApriFilesAzienda(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.ApriFilesAzienda(strDittaCorrente, lIITtcaop, ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function GetOrganig2(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.GetOrganig2(strDittaCorrente, ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Places one CS activity into the operator fields of the 15-day grid. Nothing happens when the
    ''' activity's date falls outside strDataPrev.
    ''' </summary>
    Public Overridable Sub RicercaAttCS(ByVal dtrTTCAOP As DataRow, ByVal dtrATTPREVC As DataRow, ByVal strDataPrev() As String)

        Dim dDurata As Decimal, bMattino As Boolean, bFuoriorario As Boolean, i As Integer, nPartenza As Integer
        Dim ds2 As DataSet = Nothing
        Dim dsTemp As DataSet = Nothing

        Try
            Dim strX As String
            Dim strValoreCampo As String
            Dim strCampoDaModificare As String
            Dim strCampoNImp As String

            ' Used when the activity has no ATTPREVCD detail row: one half-hour slot.
            dDurata = 1

            strX = ""
            strCampoDaModificare = ""
            strValoreCampo = ""
            strCampoNImp = ""


            'leggo durata progetto
            oCldCaop.RiempiTmpTable2(strDittaCorrente, NTSCStr(dtrATTPREVC("ap_codattp")), ds2)
            If ds2.Tables("ATTPREVCD").Rows.Count > 0 Then
                ' The quantity is counted in half-hour slots and rounded up; for example,
                ' apd_quant 1.25 gives 2.5, which CalcolaDurata turns into 3 slots.
                dDurata = Me.CalcolaDurata(ArrDbl(NTSCDec(NTSCDec(ds2.Tables("ATTPREVCD").Rows(0)("apd_quant")) / 0.5), 2))
            End If

            'Calcolo dove inserire partendo dall'ora prevista dell'attività
            Call Me.ElaborazioneOraGiorno(NTSCDec(dtrATTPREVC("ap_oraprev")), bMattino, bFuoriorario, nPartenza)

            'Calcolo quante "X" inserire nella stringa
            Me.ConvertiDurataInStringa(dDurata, bMattino, nPartenza, strX)


            'Identifico campo dove cercare
            For i = 0 To 14

                ' The date's index picks the column. For example, index 2 in the afternoon gives "
                ' tt_tempo03p" and " tt_nimp03p", both with a leading space.
                If NTSCDate(dtrTTCAOP("ap_dataprev")) = NTSCDate(strDataPrev(i)) Then
                    strCampoDaModificare = " tt_tempo" & Right("0" & CStr(i + 1), 2) & NTSCStr(IIf(bMattino, "m", "p"))
                    strCampoNImp = " tt_nimp" & Right("0" & CStr(i + 1), 2) & NTSCStr(IIf(bMattino, "m", "p"))
                    Exit For
                End If

            Next

            'Eseguo variazione se necessario
            If strCampoDaModificare <> "" Then

                'Leggo il valore del campo
                oCldCaop.RiempiTmpTable3(strDittaCorrente, strCampoDaModificare, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc")), dsTemp)

                ' With no row found, strValoreCampo stays "" and that empty value is still written
                ' by RiempiTmpTable4 below.
                If dsTemp.Tables("TTCAOP").Rows.Count > 0 Then
                    strValoreCampo = NTSCStr(dsTemp.Tables("TTCAOP").Rows(0).Item(0))
                    Me.ConvertiValoreCampo(bMattino, bFuoriorario, nPartenza, strX, dDurata, strValoreCampo)
                End If

                oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc")))

                ' Each extra operator gets the same string, computed from the ap_opinc operator's
                ' stored value rather than from their own.
                If NTSCInt(dtrATTPREVC("ap_opinc1")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc1")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc2")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc2")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc3")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc3")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc4")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc4")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc5")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc5")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc6")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc6")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc7")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc7")))
                End If

                If NTSCInt(dtrATTPREVC("ap_opinc8")) <> 0 Then
                    oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrATTPREVC("ap_opinc8")))
                End If

            End If

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Same placement as RicercaAttCS for a CRM row: the duration comes from ca_temppr, the
    ''' operator is og_progr, and there is only one write.
    ''' </summary>
    Public Overridable Sub RicercaAttCRM(ByVal dtrTTCAOP As DataRow, ByVal dtrCRM As DataRow, ByVal strDataPrev() As String)

        Dim dDurata As Decimal, bMattino As Boolean, bFuoriorario As Boolean, i As Integer, nPartenza As Integer
        Dim dsTemp As DataSet = Nothing

        Try
            Dim strX As String
            Dim strValoreCampo As String
            Dim strCampoDaModificare As String
            Dim strCampoNImp As String

            dDurata = 1

            strX = ""
            strCampoDaModificare = ""
            strValoreCampo = ""
            strCampoNImp = ""


            ' No detail lookup here; a ca_temppr of 0 still becomes 1 slot through CalcolaDurata.
            dDurata = Me.CalcolaDurata(ArrDbl(NTSCDec(NTSCDec(dtrCRM("ca_temppr")) / 0.5), 2))

            'Calcolo dove inserire partendo dall'ora prevista dell'attività
            Call Me.ElaborazioneOraGiorno(NTSCDec(dtrCRM("ca_oraprev")), bMattino, bFuoriorario, nPartenza)

            'Calcolo quante "X" inserire nella stringa
            Me.ConvertiDurataInStringa(dDurata, bMattino, nPartenza, strX)

            'Identifico campo dove cercare
            For i = 0 To 14

                If NTSCDate(dtrTTCAOP("ap_dataprev")) = NTSCDate(strDataPrev(i)) Then
                    strCampoDaModificare = " tt_tempo" & Right("0" & CStr(i + 1), 2) & NTSCStr(IIf(bMattino, "m", "p"))
                    strCampoNImp = " tt_nimp" & Right("0" & CStr(i + 1), 2) & NTSCStr(IIf(bMattino, "m", "p"))
                    Exit For
                End If

            Next

            'Eseguo variazione se necessario
            If strCampoDaModificare <> "" Then

                'Leggo il valore del campo 
                oCldCaop.RiempiTmpTable3(strDittaCorrente, strCampoDaModificare, lIITtcaop, NTSCStr(dtrCRM("og_progr")), dsTemp)

                If dsTemp.Tables("TTCAOP").Rows.Count > 0 Then
                    strValoreCampo = NTSCStr(dsTemp.Tables("TTCAOP").Rows(0).Item(0))
                    Me.ConvertiValoreCampo(bMattino, bFuoriorario, nPartenza, strX, dDurata, strValoreCampo)
                End If

                ' Runs even when no stored row was found, in which case "" is written.
                oCldCaop.RiempiTmpTable4(strDittaCorrente, strCampoDaModificare, strValoreCampo, strCampoNImp, lIITtcaop, NTSCStr(dtrCRM("og_progr")))

            End If

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Turns a slot count into a whole number of at least 1: 0 becomes 1, 2.4 becomes 3, and 3
    ''' stays 3.
    ''' </summary>
    Public Overridable Function CalcolaDurata(ByVal dDurata As Decimal) As Decimal
        Dim strErrore As String
        Try

            If dDurata = 0 Then

                dDurata = 1

            Else

                ' Int rounds down, so adding 1 to any fractional value gives the next whole
                ' number.
                If Int(dDurata) <> dDurata Then

                    dDurata = Int(dDurata) + 1

                End If

            End If

        Catch Exc As Exception
            ' The error is only logged, and the input value is returned unchanged.
            strErrore = GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return dDurata

    End Function

    ''' <summary>
    ''' Sets the half-day, the out-of-hours flag and the 1-based start cell for a planned time.
    ''' Before calling, strStringaMattino and strStringaPomeriggio must exist. nPartenza is left as
    ''' the caller passed it when the time matches no step of the walk.
    ''' </summary>
    Public Overridable Sub ElaborazioneOraGiorno(ByVal dOraprevTmp As Decimal, ByRef bMattino As Boolean, ByRef bFuoriOrario As Boolean, ByRef nPartenza As Integer)

        Dim dInizio As Decimal
        Dim i As Integer

        Try
            Dim dRes As Decimal

            'calcolo ora tradotta in decimale
            If Int(dOraprevTmp) <> dOraprevTmp Then
                ' The time is snapped down to a half hour: 9.3 becomes 9 and 9.7 becomes 9.5.
                dRes = ArrDbl(dOraprevTmp - Int(dOraprevTmp), 2)

                If dRes < 0.5 Then
                    dOraprevTmp = Int(dOraprevTmp)
                Else
                    dOraprevTmp = NTSCDec(Int(dOraprevTmp) + 0.5)
                End If
            End If

            ' Times before the morning start go to cell 1 of the morning string, the before-hours
            ' cell.
            If dOraprevTmp < dInizioMattino Then

                bMattino = True
                nPartenza = 1
                bFuoriOrario = True

            ElseIf dOraprevTmp >= dInizioMattino And dOraprevTmp <= dFineMattino Then

                bMattino = True
                dInizio = dInizioMattino

                ' The walk starts at cell 2, because cell 1 is the before-hours cell. With a start
                ' of 8, the time 9 matches at the third step, so nPartenza is 4.
                For i = 2 To Len(strStringaMattino)
                    If dOraprevTmp = dInizio Then
                        nPartenza = i
                        Exit For
                    End If
                    dInizio = NTSCDec(dInizio + 0.5)
                Next

                bFuoriOrario = False

            ElseIf dOraprevTmp > dFineMattino And dOraprevTmp < dInizioPomeriggio Then

                ' nPartenza 0 marks the gap between morning and afternoon; ConvertiValoreCampo
                ' then puts "0" in the last morning cell.
                bMattino = True
                nPartenza = 0
                bFuoriOrario = True

            ElseIf dOraprevTmp >= dInizioPomeriggio And dOraprevTmp <= dFinePomeriggio Then

                bMattino = False
                dInizio = dInizioPomeriggio

                ' Afternoon slots start at cell 1. With a start of 14, the time 15 gives nPartenza
                ' 3, and the walk stops before the trailing "-" cell.
                For i = 1 To Len(strStringaPomeriggio) - 1
                    If dOraprevTmp = dInizio Then
                        nPartenza = i
                        Exit For
                    End If
                    dInizio = NTSCDec(dInizio + 0.5)
                Next

                bFuoriOrario = False

            ElseIf dOraprevTmp > dFinePomeriggio Then

                bMattino = False
                ' The trailing cell of the afternoon string marks times after the end of the day.
                nPartenza = Len(strStringaPomeriggio)
                bFuoriOrario = True

            End If

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' nPartenza must come from ElaborazioneOraGiorno for the same time, so the cut lines up with
    ''' the cells that are replaced later.
    ''' </summary>
    Public Overridable Sub ConvertiDurataInStringa(ByVal dDurata As Decimal, ByVal bMattino As Boolean, ByVal nPartenza As Integer, ByRef strX As String)

        Try
            ' One "X" per half-hour slot. The run is cut only when it is longer than the whole
            ' template minus one. It then fills the cells from nPartenza to the end, the last of
            ' them with a closing "0". For example, with length 10, nPartenza 5 and dDurata 12, it
            ' becomes 5 X's and "0".
            strX = "".PadLeft(NTSCInt(dDurata), "X"c)

            If bMattino Then
                'partenza giusta
                If Len(strX) > Len(strStringaMattino) - 1 Then
                    strX = "".PadLeft(Len(strStringaMattino) - nPartenza, "X"c) & "0"
                End If
            Else
                If Len(strX) > Len(strStringaPomeriggio) - 1 Then
                    strX = "".PadLeft(Len(strStringaPomeriggio) - nPartenza, "X"c) & "0"
                End If
            End If

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Splices the run strX into the stored string at nPartenza, or sets an edge cell to "0" for
    ''' out-of-hours times. Because the result is assigned only at the end of each branch, a failure
    ''' leaves strValoreCampo unchanged.
    ''' </summary>
    Public Overridable Sub ConvertiValoreCampo(ByVal bMattino As Boolean, ByVal bFuoriOrario As Boolean, ByVal nPartenza As Integer, ByVal strX As String, ByVal dDurata As Decimal, ByRef strValoreCampo As String)

        Dim bException As Boolean = True
        Dim strParte1 As String, strParte2 As String
        Dim strErrore As String

        Try
            ' bException is always True, so this Select sends False to the afternoon branch and
            ' True to the morning branch.
            Select Case bMattino

                Case False

                    If bFuoriOrario Then

                        ' Afternoon after-hours: the last cell becomes "0".
                        strParte1 = Mid(strValoreCampo, 1, Len(strValoreCampo) - 1)
                        strParte2 = "0"

                        strValoreCampo = strParte1 & strParte2

                    Else

                        ' Replaces dDurata cells from nPartenza onward; for example, "----------"
                        ' with nPartenza 3 and "XX" becomes "--XX------".
                        strParte1 = Mid(strValoreCampo, 1, nPartenza - 1)
                        strParte2 = Mid(strValoreCampo, nPartenza + NTSCInt(dDurata))

                        strValoreCampo = strParte1 & strX & strParte2

                    End If

                Case bException

                    If bFuoriOrario Then
                        If nPartenza = 1 Then

                            ' A time before the morning start replaces the first character
                            ' (the before-hours cell) with "0". The rest of the value is kept.
                            strParte1 = "0"
                            strParte2 = Mid(strValoreCampo, 2)

                        Else

                            ' Reached with nPartenza 0, the gap after the morning: the last
                            ' morning cell becomes "0".
                            strParte1 = Mid(strValoreCampo, 1, Len(strValoreCampo) - 1)
                            strParte2 = "0"

                        End If

                        strValoreCampo = strParte1 & strParte2

                    Else

                        ' For a cut run the full dDurata is skipped, so Mid returns "" and the
                        ' length is kept. For example, with 10 cells, nPartenza 5 and dDurata 12,
                        ' 4 kept cells plus 6 run cells give 10.
                        strParte1 = Mid(strValoreCampo, 1, nPartenza - 1)
                        strParte2 = Mid(strValoreCampo, nPartenza + NTSCInt(dDurata))

                        strValoreCampo = strParte1 & strX & strParte2

                    End If

            End Select

        Catch Exc As Exception
            ' Mid throws on a negative length, for example when nPartenza is 0 or the stored value
            ' is empty; the error is only logged.
            strErrore = GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Uses lHleaCodorga, which must be set beforehand.
    ''' </summary>
    Public Overridable Function GetOrganig(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.GetOrganig(strDittaCorrente, lHleaCodorga, ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the two-argument overload with bAncheNonConfermato set to True.
    ''' </summary>
    Public Overridable Function RiempiTmpTableHlea(ByRef strData As String) As Boolean
        Try
            Return RiempiTmpTableHlea(strData, True)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' On return, strData holds the day before strHleaData. The grid is keyed by lIITthlea and
    ''' lHleaCodorga, and the two fields must be set first.
    ''' </summary>
    Public Overridable Function RiempiTmpTableHlea(ByRef strData As String, ByVal bAncheNonConfermato As Boolean) As Boolean

        Dim ds As DataSet = Nothing, ds2 As DataSet = Nothing, ds3 As DataSet = Nothing
        Try


            Dim bConfermato As Boolean, dDurata As Decimal, dDurataRiga As Decimal, i As Integer, j As Integer, k As Integer, nColore As Integer, j2 As Integer, nRiga As Integer
            Dim strNomeCampo As String, strNomeCampoTesto As String, strTesto As String
            Dim oTmpObj As Object = Nothing

            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, New ArrayList(New Object() {strData, bAncheNonConfermato}), oTmpObj) Then
                Return oTmpObj
            End If

            Dim bDescrizioneAlternativaAttivitTecnico As Boolean = False
            ' When the setting is on, ComponiStringaAttivitaTecnico builds the alternative text
            ' layout.
            bDescrizioneAlternativaAttivitTecnico = CBool(oCldCaop.GetSettingBus("BSCSCAOP", "OPZIONI", ".", "DescrizioneAlternativaAttivitTecnico", "0", ".", "0"))

            ' Rows 1 and 2 both get 8, and each later row adds 0.5, so row 3 is 8.5, row 33 is
            ' 23.5 and row 34 is 24. NumeroRiga uses the same numbering.
            dDurataRiga = 8
            For j = 1 To 34
                oCldCaop.InsertTthlea(strDittaCorrente, lIITthlea, j, dDurataRiga)
                'aumento incrementalmente la durata iniziale per avere dati tra le ore 8 e le 22 indipendentemente dal codice ditta
                If j > 1 Then
                    dDurataRiga = NTSCDec(dDurataRiga + 0.5)
                End If
            Next

            ' The first pass reads the day before strHleaData, and each pass moves one day later,
            ' so column j holds strHleaData shifted by j - 2 days.
            strData = NTSCStr(DateAdd("d", -1, strHleaData))

            For j = 1 To 14 'devo leggere il mese ma i giorni li ho già in hleadaat

                oCldCaop.RiempiTmpTableHlea(strDittaCorrente, lHleaCodorga, strData, ds, bAncheNonConfermato)

                nRiga = 0
                For Each dtrCurRow As DataRow In ds.Tables("ATTPREVC").Rows
                    ' Reset for each row. A row that skips the duration lookup below (time before 8, or a
                    ' CS activity with no detail row) uses half an hour.
                    dDurata = NTSCDec("0,5")
                    'individua riga tabella
                    k = NumeroRiga(NTSCStr(dtrCurRow("ap_oraprev")))

                    ' The two-digit day index picks the column, for example "tt_testo03" and
                    ' "tt_ncol03" on the third pass.
                    strNomeCampoTesto = "tt_testo" & Right("0" & CStr(j), 2)
                    strNomeCampo = "tt_ncol" & Right("0" & CStr(j), 2)


                    'verifica se il campo tt_testo + i è già stato utilizzato
                    bConfermato = True
                    ' bConfermato goes to False when row k of this column already holds text, so a
                    ' second activity in the same cell is passed on as not the first.
                    oCldCaop.RiempiTmpTableHlea2(strDittaCorrente, strNomeCampoTesto, lIITthlea, k, ds2)
                    If ds2.Tables("TTHLEA").Rows.Count > 0 Then

                        If NTSCStr(ds2.Tables("TTHLEA").Rows(0)("testo")) <> "" Then
                            bConfermato = False
                        End If

                    End If

                    strTesto = Me.ComponiStringaAttivitaTecnico(dtrCurRow, bDescrizioneAlternativaAttivitTecnico)

                    ' Duration is looked up only for times from 8 onward. Earlier rows land in row
                    ' 1 and keep the default dDurata.
                    If NTSCInt(dtrCurRow("ap_oraprev")) >= 8 Then

                        'cerco la durata sull'attivita
                        If NTSCStr(dtrCurRow("xx_tipo")) = "CS" Then

                            oCldCaop.RiempiTmpTableHlea3(strDittaCorrente, NTSCStr(dtrCurRow("ap_codattp")), ds3)

                            If ds3.Tables("ATTPREVCD").Rows.Count > 0 Then
                                dDurata = NTSCDec(ds3.Tables("ATTPREVCD").Rows(0)("apd_quant"))
                            End If

                        Else

                            'caso di attività CRM (hoatti)
                            dDurata = NTSCDec(dtrCurRow("xx_durata"))

                        End If

                    End If

                    ' nRiga is the activity's position within the day, passed so that the layer
                    ' can tell the rows apart.
                    oCldCaop.RiempiTmpTableHlea4(strDittaCorrente, _
                                                strNomeCampoTesto, _
                                                bConfermato, _
                                                nRiga, _
                                                strTesto, _
                                                strNomeCampo, _
                                                dtrCurRow, _
                                                lIITthlea, _
                                                k)

                    oCldCaop.RiempiTmpTableHlea5(strDittaCorrente, strNomeCampo, lIITthlea, k, ds2)

                    ' Reads Rows(0) without a count check, so it needs RiempiTmpTableHlea5 to
                    ' return at least one row. A colour of -1 means nothing is copied down.
                    nColore = NTSCInt(ds2.Tables("TTHLEA").Rows(0).Item("Colore"))

                    If dDurata > 0.5 And nColore <> -1 Then
                        j2 = k + 1

                        ' The colour is copied to the dDurata / 0.5 - 1 rows after k. For example,
                        ' k 4 (9:00) with dDurata 1.5 paints rows 5 and 6. Row 34 is never
                        ' painted.
                        For i = 1 To NTSCInt(dDurata / 0.5 - 1)
                            'Il giorno deve avere per forza dimensione

                            If j2 > 33 Then

                                Exit For

                            Else
                                oCldCaop.RiempiTmpTableHlea6(strDittaCorrente, j2, lIITthlea, strNomeCampo, nColore)

                            End If

                            j2 = j2 + 1

                        Next

                    End If

                    ' Counts the activities of the current day only; it is reset before each day.
                    nRiga += 1
                Next


                ' Advances to the next column's date.
                strData = NTSCStr(NTSCDate(strData).AddDays(1))

            Next

            ' Resets strData for the caller to the first column's date, not the last one read.
            strData = NTSCStr(NTSCDate(strHleaData).AddDays(-1))

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps a time to a grid row: h.00 to h.29 gives row 2 * (h - 8) + 2, and h.30 to h.59 gives
    ''' the next row. For example, 9.45 gives row 5 and 14.15 gives row 14.
    ''' </summary>
    Public Overridable Function NumeroRiga(ByVal strAp_oraprev As String) As Integer
        Dim n As Integer
        Dim dOraTmp As Decimal
        Try

            ' The checks below run on the value returned by ConvOra100Ora60.
            dOraTmp = ConvOra100Ora60(NTSCDec(strAp_oraprev))
            If dOraTmp >= 8 AndAlso dOraTmp <= NTSCDec(8.29) Then
                n = 2
                Return n
            End If

            If dOraTmp >= NTSCDec(8.3) AndAlso dOraTmp <= NTSCDec(8.59) Then
                n = 3
                Return n
            End If

            If dOraTmp >= 9 AndAlso dOraTmp <= NTSCDec(9.29) Then
                n = 4
                Return n
            End If

            If dOraTmp >= NTSCDec(9.3) AndAlso dOraTmp <= NTSCDec(9.59) Then
                n = 5
                Return n
            End If

            If dOraTmp >= 10 AndAlso dOraTmp <= NTSCDec(10.29) Then
                n = 6
                Return n
            End If

            If dOraTmp >= NTSCDec(10.3) AndAlso dOraTmp <= NTSCDec(10.59) Then
                n = 7
                Return n
            End If

            If dOraTmp >= 11 AndAlso dOraTmp <= NTSCDec(11.29) Then
                n = 8
                Return n
            End If

            If dOraTmp >= NTSCDec(11.3) AndAlso dOraTmp <= NTSCDec(11.59) Then
                n = 9
                Return n
            End If

            If dOraTmp >= 12 AndAlso dOraTmp <= NTSCDec(12.29) Then
                n = 10
                Return n
            End If

            If dOraTmp >= NTSCDec(12.3) AndAlso dOraTmp <= NTSCDec(12.59) Then
                n = 11
                Return n
            End If

            If dOraTmp >= 13 AndAlso dOraTmp <= NTSCDec(13.29) Then
                n = 12
                Return n
            End If

            If dOraTmp >= NTSCDec(13.3) AndAlso dOraTmp <= NTSCDec(13.59) Then
                n = 13
                Return n
            End If

            If dOraTmp >= 14 AndAlso dOraTmp <= NTSCDec(14.29) Then
                n = 14
                Return n
            End If

            If dOraTmp >= NTSCDec(14.3) AndAlso dOraTmp <= NTSCDec(14.59) Then
                n = 15
                Return n
            End If

            If dOraTmp >= 15 AndAlso dOraTmp <= NTSCDec(15.29) Then
                n = 16
                Return n
            End If

            If dOraTmp >= NTSCDec(15.3) AndAlso dOraTmp <= NTSCDec(15.59) Then
                n = 17
                Return n
            End If

            If dOraTmp >= 16 AndAlso dOraTmp <= NTSCDec(16.29) Then
                n = 18
                Return n
            End If

            If dOraTmp >= NTSCDec(16.3) AndAlso dOraTmp <= NTSCDec(16.59) Then
                n = 19
                Return n
            End If

            If dOraTmp >= 17 AndAlso dOraTmp <= NTSCDec(17.29) Then
                n = 20
                Return n
            End If

            If dOraTmp >= NTSCDec(17.3) AndAlso dOraTmp <= NTSCDec(17.59) Then
                n = 21
                Return n
            End If

            If dOraTmp >= 18 AndAlso dOraTmp <= NTSCDec(18.29) Then
                n = 22
                Return n
            End If

            If dOraTmp >= NTSCDec(18.3) AndAlso dOraTmp <= NTSCDec(18.59) Then
                n = 23
                Return n
            End If

            If dOraTmp >= 19 AndAlso dOraTmp <= NTSCDec(19.29) Then
                n = 24
                Return n
            End If

            If dOraTmp >= NTSCDec(19.3) AndAlso dOraTmp <= NTSCDec(19.59) Then
                n = 25
                Return n
            End If

            If dOraTmp >= 20 AndAlso dOraTmp <= NTSCDec(20.29) Then
                n = 26
                Return n
            End If

            If dOraTmp >= NTSCDec(20.3) AndAlso dOraTmp <= NTSCDec(20.59) Then
                n = 27
                Return n
            End If

            If dOraTmp >= 21 AndAlso dOraTmp <= NTSCDec(21.29) Then
                n = 28
                Return n
            End If

            If dOraTmp >= NTSCDec(21.3) AndAlso dOraTmp <= NTSCDec(21.59) Then
                n = 29
                Return n
            End If

            If dOraTmp >= 22 AndAlso dOraTmp <= NTSCDec(22.29) Then
                n = 30
                Return n
            End If

            If dOraTmp >= NTSCDec(22.3) AndAlso dOraTmp <= NTSCDec(22.59) Then
                n = 31
                Return n
            End If

            If dOraTmp >= 23 AndAlso dOraTmp <= NTSCDec(23.29) Then
                n = 32
                Return n
            End If

            If dOraTmp >= NTSCDec(23.3) AndAlso dOraTmp <= NTSCDec(23.59) Then
                n = 33
                Return n
            End If


            ' Any time from 23.30 to 23.59 has already returned 33, so only later times reach this
            ' branch. 999 matches none of the 34 rows that RiempiTmpTableHlea inserts.
            If dOraTmp > NTSCDec(23.3) Then
                'dopo
                n = 999
                Return n
            End If

            'prima
            n = 1
            ' Times before 8 fall to row 1, and so do values lying between two windows, such as
            ' 8.295.
            Return n

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the cell text for one activity row; CS activities end with their ap_codattp in
    ''' brackets.
    ''' </summary>
    Public Overridable Function ComponiStringaAttivitaTecnico(ByVal dtrAttprevc As DataRow, ByVal bDescrizioneAlternativa As Boolean) As String

        Dim strOggetto As String = ""

        Try
            ' Gives, for example, "Name - Place - ART1 (Description) - Subject [123]". When the
            ' row has no ap_luogo and no le_citta, the text keeps the trailing " - ".
            If bDescrizioneAlternativa Then
                strOggetto = NTSCStr(dtrAttprevc("le_descr1")).Trim & " - "

                If NTSCStr(dtrAttprevc("ap_luogo")).Trim <> "" Then
                    strOggetto &= NTSCStr(dtrAttprevc("ap_luogo")).Trim
                ElseIf NTSCStr(dtrAttprevc("le_citta")).Trim <> "" Then
                    strOggetto &= NTSCStr(dtrAttprevc("le_citta")).Trim
                End If

                If NTSCStr(dtrAttprevc("op_codart")).Trim <> "" Then
                    Dim dttArti As DataTable = Nothing

                    Dim strDes As String = ""
                    oCldCaop.ValCodiceDb(NTSCStr(dtrAttprevc("op_codart")), strDittaCorrente, "ARTICO", "S", strDes, dttArti, "", "", "")
                    strOggetto &= " - " & NTSCStr(dtrAttprevc("op_codart")).Trim & " (" & strDes & ")"

                End If


                ' Reads Rows(0) of the NNCHIAM lookup directly, so it needs the code to exist
                ' there.
                If NTSCInt(dtrAttprevc("ap_codchia")) > 0 Then
                    Dim dtblLoco As New DataTable
                    oCldCaop.ValCodiceDb(NTSCStr(dtrAttprevc("ap_codchia")), strDittaCorrente, "NNCHIAM", "N", "", dtblLoco, "", "", "")
                    strOggetto &= " - " & NTSCStr(dtblLoco.Rows(0)("op_oggetto"))
                End If

                If NTSCStr(dtrAttprevc("xx_tipo")) = "CS" Then
                    strOggetto &= " [" & NTSCStr(dtrAttprevc("ap_codattp")) & "]"
                End If
            Else

                ' Gives, for example, "Subject - Name - City - Area - scad: date ore: time".
                strOggetto = Trim(NTSCStr(dtrAttprevc("ap_oggetto"))) & " - " & _
                Trim(NTSCStr(dtrAttprevc("le_descr1")))

                If Trim(NTSCStr(dtrAttprevc("le_citta"))) <> "" Then
                    strOggetto &= " - " & Trim(NTSCStr(dtrAttprevc("le_citta")))
                End If

                If Trim(NTSCStr(dtrAttprevc("tb_destaco"))) <> "" Then
                    strOggetto &= " - " & Trim(NTSCStr(dtrAttprevc("tb_destaco")))
                End If

                If Trim(NTSCStr(dtrAttprevc("op_datscad"))) <> "" Then
                    strOggetto &= " - scad: " & NTSCStr(dtrAttprevc("op_datscad")) & " ore: " & ConvOra100Ora60(NTSCDec(dtrAttprevc("op_orascad")))
                End If

                If NTSCStr(dtrAttprevc("xx_tipo")) = "CS" Then
                    strOggetto &= " [" & NTSCStr(dtrAttprevc("ap_codattp")) & "]"
                End If

            End If


        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        ' When the error is raised as an event instead of thrown, the text built so far is
        ' returned.
        Return strOggetto
    End Function

    ''' <summary>
    ''' Loads the Hlea grid and then labels its rows with ConvertiOrario.
    ''' </summary>
    Public Overridable Function ApriFilesAziendaHlea(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.ApriFilesAziendaHlea(strDittaCorrente, lIITthlea, ds)
            ConvertiOrario(ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses strDaatElenco, which must be set beforehand.
    ''' </summary>
    Public Overridable Function DaatApriFilesAzienda(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.DaatApriFilesAzienda(strDittaCorrente, strDaatElenco, ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    Public Overridable Function RiempiControlli(ByRef ds As DataSet, ByVal strap_codattp As String) As Boolean

        Try
            oCldCaop.RiempiControlli(strDittaCorrente, strap_codattp, ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same as the four-argument overload with bAncheNonConfermato set to True.
    ''' </summary>
    Public Overridable Function HlpgRiempiTmpTable(ByRef lCodOperaio() As Integer, ByRef strDescrOperaio() As String, ByRef nOperai As Integer) As Boolean
        Try
            Return HlpgRiempiTmpTable(lCodOperaio, strDescrOperaio, nOperai, True)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the daily plan for strDataPianoGG into the shared lIITthlea rows and returns the
    ''' operators through the ByRef arguments.
    ''' </summary>
    Public Overridable Function HlpgRiempiTmpTable(ByRef lCodOperaio() As Integer, ByRef strDescrOperaio() As String, ByRef nOperai As Integer, ByVal bAncheNonConfermato As Boolean) As Boolean
        Try
            Dim oTmpObj As Object = Nothing
            Dim arrParams As New ArrayList(New Object() {lCodOperaio, strDescrOperaio, nOperai, bAncheNonConfermato})

            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, arrParams, oTmpObj) Then
                ' The custom function may replace the array entries, so the ByRef arguments are
                ' copied back before returning.
                lCodOperaio = CType(arrParams(0), Integer())
                strDescrOperaio = CType(arrParams(1), String())
                nOperai = CInt(arrParams(2))
                Return CBool(oTmpObj)
            End If

            oCldCaop.HlpgRiempiTmpTable(strDittaCorrente, lIITthlea, strDataPianoGG, lCodOperaio, strDescrOperaio, nOperai, bAncheNonConfermato)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same labelling step as ApriFilesAziendaHlea, applied to the daily plan grid.
    ''' </summary>
    Public Overridable Function HlpgApriFilesAzienda(ByRef ds As DataSet) As Boolean
        Try
            oCldCaop.HlpgApriFilesAzienda(strDittaCorrente, lIITthlea, ds)
            ConvertiOrario(ds)
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The first row is labelled "Prima", the last "Dopo", and every other row shows tt_ora.
    ''' </summary>
    Public Overridable Sub ConvertiOrario(ByVal ds As DataSet)

        Dim i As Integer = 0

        Try
            For i = 0 To ds.Tables("TTHLEA").Rows.Count - 1

                ' Case 0 is tested first, so a table with a single row is labelled "Prima".
                Select Case i

                    Case 0
                        ds.Tables("TTHLEA").Rows(i).Item("xx_ora") = "Prima"

                    Case ds.Tables("TTHLEA").Rows.Count - 1
                        ds.Tables("TTHLEA").Rows(i).Item("xx_ora") = "Dopo"

                    Case Else
                        ' Written with two-digit formats, so 8.5 becomes "08.50".
                        ds.Tables("TTHLEA").Rows(i).Item("xx_ora") = NTSCDec(ds.Tables("TTHLEA").Rows(i).Item("tt_ora")).ToString("00.00")

                End Select


            Next

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False)))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

End Class
