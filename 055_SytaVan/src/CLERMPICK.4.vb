' Compares picking movement rows with one another, matches them against order-evasion rows, and
' works out whether an order line counts as closed and how much quantity to release. The row
' checks (RigheUguali, EsisteRigaTCO, StessaRiga) act only on the DataRows and DataTables they are
' passed. NotePrelievoSenzaFlagChiusa and SalvaMov work on the shared dataset dsShared, read from
' TESTPIC and MOVPIC, and reach the database through oCldPick with strDittaCorrente. Every method
' uses the same Catch: GestErrorCallThrow decides between throwing an NTSException and raising a
' remote event, and in the second case the function ends with its default value, False.
Imports System.Math
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS
Imports System.Data.SqlDbType
Partial Public Class CLERMPICK
    Inherits CLE__BASE

    '******* OGGETTI *****************************
    '******* OGGETTI *****************************

    Public Overridable Function RigheUguali(ByVal dtrA As DataRow, ByVal dtrB As DataRow) As Boolean
        Try

            ' Uses bNoDocu = False, so the document-reference part of the comparison runs on the
            ' mm_ order fields, not on the mp_mx fields.
            Return RigheUguali(dtrA, dtrB, False)

        Catch ex As Exception
            ' The error is either rethrown as an NTSException or reported through
            ' ThrowRemoteEvent. When it is reported, execution falls off the end of the function
            ' and the caller gets False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when every listed key field of the two movement rows matches. The fields
    ''' are checked in order and the first difference returns False. bNoDocu chooses which group of
    ''' document-reference fields takes part in the test.
    ''' </summary>
    Public Overridable Function RigheUguali(ByVal dtrA As DataRow, ByVal dtrB As DataRow, ByVal bNoDocu As Boolean) As Boolean
        Try

            'AUTOMATIC HOOK START: CUSTOM SERVER FUNCTION
            Dim hPars As New ArrayList(New Object() {dtrA, dtrB, _
                  bNoDocu})
            Dim VORRIEN As Object = Nothing
            ' When the custom-function check returns True, VORRIEN converted with CBool becomes
            ' the result and none of the built-in comparison below runs.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), hPars, VORRIEN) Then
                RigheUguali = CBool(VORRIEN)
                Exit Function
            End If
            'AUTOMATIC HOOK END: CUSTOM SERVER FUNCTION

            'Verifica se una riga dei lavorati è uguale (chiave primaria = 1) ad un altra
            'passata come parametro

            If dtrA.RowState = DataRowState.Deleted Or dtrB.RowState = DataRowState.Deleted Then
                ' A deleted row never equals anything. The check also has to come first, because
                ' reading the current values of a Deleted DataRow throws.
                Return False
            End If

            ' Each pair is converted with the same NTSC function before comparing, so a field is
            ' compared by its converted value, not by its raw object.
            If NTSCStr(dtrA("mp_codart")) <> NTSCStr(dtrB("mp_codart")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_unmis")) <> NTSCStr(dtrB("mp_unmis")) Then
                Return False
            End If

            If NTSCInt(dtrA("mp_lotto")) <> NTSCInt(dtrB("mp_lotto")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_note")) <> NTSCStr(dtrB("mp_note")) Then
                Return False
            End If

            If NTSCInt(dtrA("mp_fase")) <> NTSCInt(dtrB("mp_fase")) Then
                Return False
            End If

            If NTSCInt(dtrA("mp_commeca")) <> NTSCInt(dtrB("mp_commeca")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_codalflot")) <> NTSCStr(dtrB("mp_codalflot")) Then
                Return False
            End If

            ' The lot expiry date is compared as a converted date, so two rows with different
            ' expiry dates for the same lot code are not equal.
            If NTSCDate(dtrA("mp_datscadlot")) <> NTSCDate(dtrB("mp_datscadlot")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_tctaglia")) <> NTSCStr(dtrB("mp_tctaglia")) Then
                Return False
            End If

            If NTSCInt(dtrA("mp_tcindtagl")) <> NTSCInt(dtrB("mp_tcindtagl")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_matric")) <> NTSCStr(dtrB("mp_matric")) Then
                Return False
            End If

            If NTSCStr(dtrA("mp_ubicaz")) <> NTSCStr(dtrB("mp_ubicaz")) Then
                Return False
            End If

            ' With bNoDocu True the rows are matched on the mp_mx document fields. Otherwise the
            ' mm_ line and order reference are used. Example: two rows alike in every mp_ field
            ' but with mm_riga 1 and 2 are equal only when bNoDocu is True.
            If bNoDocu Then
                If NTSCStr(dtrA("mp_mxtipork")) <> NTSCStr(dtrB("mp_mxtipork")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mp_mxanno")) <> NTSCStr(dtrB("mp_mxanno")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mp_mxserie")) <> NTSCStr(dtrB("mp_mxserie")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mp_mxnumdoc")) <> NTSCStr(dtrB("mp_mxnumdoc")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mp_mxriga")) <> NTSCStr(dtrB("mp_mxriga")) Then
                    Return False
                End If
            Else
                If NTSCStr(dtrA("mm_riga")) <> NTSCStr(dtrB("mm_riga")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mm_oranno")) <> NTSCStr(dtrB("mm_oranno")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mm_orserie")) <> NTSCStr(dtrB("mm_orserie")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mm_ortipo")) <> NTSCStr(dtrB("mm_ortipo")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mm_ornum")) <> NTSCStr(dtrB("mm_ornum")) Then
                    Return False
                End If

                If NTSCStr(dtrA("mm_orriga")) <> NTSCStr(dtrB("mm_orriga")) Then
                    Return False
                End If

            End If

            ' Reached only when no compared field differed.
            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Finds the rows of dttIn whose ec_ key columns equal the matching mp_ and mm_ columns of
    ''' dtrWho, and returns them in dtrOut. The result is True only when at least one row matches.
    ''' </summary>
    Public Overridable Function EsisteRigaTCO(ByVal dtrWho As DataRow, _
                                              ByVal dttIn As DataTable, _
                                              ByRef dtrOut() As DataRow) As Boolean
        Try

            ' On this early exit dtrOut is not assigned, so callers must test the return value
            ' before reading it.
            If dtrWho.RowState = DataRowState.Deleted Or dttIn.Rows.Count = 0 Then
                Return False
            End If

            With dtrWho
                ' Text values are quoted with CStrSQL, and numeric ones go through NTSCInt and
                ' CStr so the filter holds integer literals. Example: mp_lotto 12 and mm_ornum 345
                ' become "ec_lotto = 12" and "ec_ornum = 345".
                dtrOut = dttIn.Select("ec_codart = " & CStrSQL(.Item("mp_codart")) & " AND " & _
                                      "ec_unmis = " & CStrSQL(.Item("mp_unmis")) & " AND " & _
                                      "ec_lotto = " & CStr(NTSCInt(.Item("mp_lotto"))) & " AND " & _
                                      "ec_fase = " & CStr(NTSCInt(.Item("mp_fase"))) & " AND " & _
                                      "ec_commeca = " & CStr(NTSCInt(.Item("mp_commeca"))) & " AND " & _
                                      "ec_ubicaz = " & CStrSQL(.Item("mp_ubicaz")) & " AND " & _
                                      "ec_ortipo = " & CStrSQL(.Item("mm_ortipo")) & " AND " & _
                                      "ec_oranno = " & CStr(NTSCInt(.Item("mm_oranno"))) & " AND " & _
                                      "ec_orserie = " & CStrSQL(.Item("mm_orserie")) & " AND " & _
                                      "ec_ornum = " & CStr(NTSCInt(.Item("mm_ornum"))) & " AND " & _
                                      "ec_orriga = " & CStr(NTSCInt(.Item("mm_orriga"))))
            End With

            ' DataTable.Select returns an empty array when nothing matches, so the length tells
            ' whether a row exists.
            If dtrOut.Length = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Compares two ec_ rows only on article, phase and the order key (type, year, series, number,
    ''' line). Unit, lot, commessa and location are ignored, so rows that differ only in those count
    ''' as the same line.
    ''' </summary>
    Public Overridable Function StessaRiga(ByVal dtrA As DataRow, ByVal dtrB As DataRow) As Boolean
        Try

            If NTSCStr(dtrA("ec_codart")) <> NTSCStr(dtrB("ec_codart")) Then Return False
            If NTSCInt(dtrA("ec_fase")) <> NTSCInt(dtrB("ec_fase")) Then Return False

            If NTSCStr(dtrA("ec_ortipo")) <> NTSCStr(dtrB("ec_ortipo")) Then Return False
            If NTSCInt(dtrA("ec_oranno")) <> NTSCInt(dtrB("ec_oranno")) Then Return False
            If NTSCStr(dtrA("ec_orserie")) <> NTSCStr(dtrB("ec_orserie")) Then Return False
            If NTSCInt(dtrA("ec_ornum")) <> NTSCInt(dtrB("ec_ornum")) Then Return False
            If NTSCInt(dtrA("ec_orriga")) <> NTSCInt(dtrB("ec_orriga")) Then Return False

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets strSalcon to "S" (closed) or leaves it at "C", and sets dQtaDesimp to the quantity to
    ''' release for the order line of dtrRow. It looks up that line in dttOldGr and in dttGr by the
    ''' same key as StessaRiga, and both tables must contain a matching row.
    ''' </summary>
    Public Overridable Function ValutaEvaso(ByVal dtrRow As DataRow, _
                                            ByVal dttOldGr As DataTable, _
                                            ByVal dttGr As DataTable, _
                                            ByRef strSalcon As String, _
                                            ByRef dQtaDesimp As Decimal) As Boolean

        Dim adtrCounted() As DataRow
        Dim adtrPrenot() As DataRow
        Dim dttImp As New DataTable
        Try
            With dtrRow

                ' The default is set before any lookup, so strSalcon is "C" even when QuantOrdine
                ' fails and the function returns False. dQtaDesimp is left untouched in that case.
                strSalcon = "C"

                adtrCounted = dttOldGr.Select("ec_codart = '" & NTSCStr(.Item("ec_codart")).Replace("'", "''") & "' AND " & _
                                "ec_fase = " & CStr(NTSCInt(.Item("ec_fase"))) & " AND " & _
                                "ec_oranno = " & CStr(NTSCInt(.Item("ec_oranno"))) & " AND " & _
                                "ec_ortipo = '" & NTSCStr(.Item("ec_ortipo")).Replace("'", "''") & "' AND " & _
                                "ec_ornum = " & CStr(NTSCInt(.Item("ec_ornum"))) & " AND " & _
                                "ec_orserie = '" & NTSCStr(.Item("ec_orserie")).Replace("'", "''") & "' AND " & _
                                "ec_orriga = " & CStr(NTSCInt(.Item("ec_orriga"))))

                adtrPrenot = dttGr.Select("ec_codart = '" & NTSCStr(.Item("ec_codart")).Replace("'", "''") & "' AND " & _
                                "ec_fase = " & CStr(NTSCInt(.Item("ec_fase"))) & " AND " & _
                                "ec_oranno = " & CStr(NTSCInt(.Item("ec_oranno"))) & " AND " & _
                                "ec_ortipo = '" & NTSCStr(.Item("ec_ortipo")).Replace("'", "''") & "' AND " & _
                                "ec_ornum = " & CStr(NTSCInt(.Item("ec_ornum"))) & " AND " & _
                                "ec_orserie = '" & NTSCStr(.Item("ec_orserie")).Replace("'", "''") & "' AND " & _
                                "ec_orriga = " & CStr(NTSCInt(.Item("ec_orriga"))))


                ' QuantOrdine fills dttImp, and only the xx_quares of its first row is used below.
                If Not oCldPick.QuantOrdine(strDittaCorrente, dtrRow, dttImp) Then Return False

                ' The line is closed when the old row's xx_qtadisimp is greater than its xx_quant.
                If NTSCDec(adtrCounted(0).Item("xx_qtadisimp")) > NTSCDec(adtrCounted(0).Item("xx_quant")) Then
                    strSalcon = "S"
                End If

                ' The line is also closed when the reserved quantity reaches the residual plus the
                ' old counted quantity, rounded to oApp.NDecQta decimals. Example: xx_quares 3,
                ' counted 2, reserved 5 gives 5 >= 5, so "S".
                If NTSCDec(adtrPrenot(0).Item("xx_quant")) >= ArrDbl(NTSCDec(dttImp.Rows(0).Item("xx_quares")) + NTSCDec(adtrCounted(0).Item("xx_quant")), oApp.NDecQta) Then
                    strSalcon = "S"
                End If

                ' dQtaDesimp is the smaller of the reserved quantity and the rounded residual plus
                ' counted. With residual 3 and counted 2, a reservation of 5 or more yields 5, and
                ' a reservation of 4 yields 4.
                If NTSCDec(adtrPrenot(0).Item("xx_quant")) >= ArrDbl(NTSCDec(dttImp.Rows(0).Item("xx_quares")) + NTSCDec(adtrCounted(0).Item("xx_quant")), oApp.NDecQta) Then
                    dQtaDesimp = ArrDbl(NTSCDec(dttImp.Rows(0).Item("xx_quares")) + NTSCDec(adtrCounted(0).Item("xx_quant")), oApp.NDecQta)
                Else
                    dQtaDesimp = NTSCDec(adtrPrenot(0).Item("xx_quant"))
                End If

            End With

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the tp_idpick of the first TESTPIC row, so the shared TESTPIC table must hold a row.
    ''' The result is True only when the data-layer call succeeds and returns at least one row. A
    ''' failed call and an empty result both give False.
    ''' </summary>
    Public Overridable Function NotePrelievoSenzaFlagChiusa() As Boolean
        Dim dttFlagPick As New DataTable

        Try

            If Not oCldPick.NotePrelievoSenzaFlagChiusa(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0).Item("tp_idpick")), dttFlagPick) Then
                Return False
            End If

            If dttFlagPick.Rows.Count <> 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends the whole dsShared to the data layer. Only after a successful save are the MOVPIC
    ''' changes accepted.
    ''' </summary>
    Public Overridable Function SalvaMov() As Boolean

        Try

            If Not oCldPick.SalvaMov(strDittaCorrente, dsShared) Then
                Return False
            Else
                ' AcceptChanges resets the row states of MOVPIC, so the same changes are not sent
                ' again on the next save. Other tables of dsShared keep their pending states, and
                ' after a failed save MOVPIC keeps its changes so the save can be tried again.
                dsShared.Tables("MOVPIC").AcceptChanges()
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Call ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
End Class
