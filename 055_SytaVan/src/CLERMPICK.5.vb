' Wraps the picking data object oCldPick and passes strDittaCorrente as the first argument to each
' call. Together the methods save the picking header held in the shared dataset dsShared, record
' barcodes, and read stock by article or by warehouse location. When bConsideraMovInCorso is set,
' they also subtract movements still in progress from that stock. Further methods split pick rows
' and reload the pick through ApriPick, create or empty packages, and correct pallet ids. Results
' come back as a Boolean, and error text is raised to the caller as a remote event rather than
' returned.
Imports System.Data.SqlClient
Imports SytaVan.Global
Imports SytaVan.CLN__STD
Imports SytaVan.VB6Utils
Imports SytaVan.CLN_SQL
Imports SytaVan.CLDUtility
Imports SytaVan.CLN_PRINT
Imports SytaVan.CLDBATCH

Partial Public Class CLERMPICK
    Inherits CLE__BASE

    '------------------------------------------------------------------------------
    '------------------------------------------------------------------------------
    Public Overridable Function SalvaTest() As Boolean

        Try

            ' AcceptChanges on TESTPIC runs only after the data layer reports success. If the save
            ' fails, the rows keep their modified state, so a later call can send the same changes
            ' again.
            If Not oCldPick.SalvaTest(strDittaCorrente, dsShared) Then Return False

            'Accetto le modifiche
            dsShared.Tables("TESTPIC").AcceptChanges()

            Return True

        Catch Err As Exception

            ' Each method either throws an NTSException or raises the error as an event. In the
            ' event case Exit Function returns the default False, so callers must check the
            ' result.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If

        End Try

    End Function
    '------------------------------------------------------------------------------
    Public Overridable Function MemorizzaBC(ByVal strBC As String, ByVal strCodart As String, ByVal strUnmis As String, ByVal lFase As Integer, ByVal strTaglia As String) As Boolean

        Try
            Dim lOra As Integer
            Dim dtmData As Date
            ' Now is read once so that the date and the time encoding below describe the same
            ' instant and cannot straddle midnight.
            Dim dtmAdesso As Date = Now()

            dtmData = dtmAdesso.Date
            ' Packs the time of day into one HHMMSS integer; for example, 14:05:09 gives 9 + 5*100
            ' + 14*10000 = 140509.
            lOra = dtmAdesso.Second + (dtmAdesso.Minute * 100) + (dtmAdesso.Hour * 10000)

            ' The data-layer call takes the phase before the unit of measure, which is the reverse
            ' of this method's own parameter order.
            If Not oCldPick.MemorizzaBC(strDittaCorrente, strBC, strCodart, lFase, strUnmis, strTaglia, lOra, dtmData) Then Return False

            Return True


        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function
    '------------------------------------------------------------------------------
    Public Overridable Function TrovaBC(ByVal strCodart As String, ByRef dttTmp As DataTable) As Boolean

        Try
            ' dttTmp is filled by the data layer through ByRef, and its Boolean result is passed
            ' straight back.
            Return oCldPick.TrovaBC(strDittaCorrente, strCodart, dttTmp)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function

    '------------------------------------------------------------------------------
    Public Overridable Function TrovaEsistArt(ByVal dtrRow As DataRow, ByRef dttTmp As DataTable) As Boolean

        Try

            Dim dttArt As New DataTable
            Dim strSel() As DataRow

            ' Loads stock per warehouse (keyed on xx_maga) into dttTmp. Without the flag below,
            ' this is the whole result.
            If Not oCldPick.TrovaEsistArt(strDittaCorrente, dtrRow, dttTmp) Then Return False
            ' The in-progress rows go into a separate table, dttArt, and are then merged into
            ' dttTmp one warehouse at a time.
            If bConsideraMovInCorso Then

                If Not oCldPick.TrovaEsistArtInCorso(strDittaCorrente, dtrRow, dttArt) Then Return False

                'Considero i movimenti in corso 
                For K As Integer = 0 To dttArt.Rows.Count - 1

                    ' The warehouse is converted with NTSCInt, so the filter compares against a
                    ' numeric literal.
                    strSel = dttTmp.Select("xx_maga = " & NTSCInt(dttArt.Rows(K)("xx_maga")))
                    ' A warehouse with in-progress movements but no stock row gets a new row. Its
                    ' quantity is negated, so for example an in-progress quantity of 4 shows up as
                    ' stock of -4.
                    If strSel.Length = 0 Then
                        dttTmp.Rows.Add()
                        ' ItemArray copies values by position, so dttArt must have the same column
                        ' order as dttTmp for the copied row to be read correctly.
                        dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttArt.Rows(K).ItemArray
                        dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant"))
                    Else
                        ' An existing warehouse row has the in-progress quantity subtracted; for
                        ' example, stock 10 with 3 in progress becomes 7. Only the first matching
                        ' row is adjusted.
                        strSel(0)("xx_quant") = NTSCDec(strSel(0)("xx_quant")) - NTSCDec(dttArt.Rows(K)("xx_quant"))
                    End If

                Next

            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function

    '------------------------------------------------------------------------------
    Public Overridable Function TrovaEsistUbic(ByVal dtrRow As DataRow, ByRef dttTmp As DataTable) As Boolean

        Try

            Dim dttArt As New DataTable
            Dim strSel() As DataRow

            ' Same merge as TrovaEsistArt, but the stock is keyed on warehouse plus location, so
            ' each location's in-progress quantity is netted separately.
            If Not oCldPick.TrovaEsistUbic(strDittaCorrente, dtrRow, dttTmp) Then Return False
            If bConsideraMovInCorso Then

                If Not oCldPick.TrovaEsistUbicInCorso(strDittaCorrente, dtrRow, dttArt) Then Return False

                'Considero i movimenti in corso 
                For K As Integer = 0 To dttArt.Rows.Count - 1

                    ' The location is passed through CStrSQL before being placed in the filter,
                    ' and both conditions must match for a row to count as existing.
                    strSel = dttTmp.Select("xx_maga = " & NTSCInt(dttArt.Rows(K)("xx_maga")) & " AND " & _
                                            "xx_ubicaz = " & CStrSQL(dttArt.Rows(K)("xx_ubicaz")))
                    If strSel.Length = 0 Then
                        dttTmp.Rows.Add()
                        dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttArt.Rows(K).ItemArray
                        ' A location missing from the stock gets a new row holding the negated
                        ' in-progress quantity, as in the article version.
                        dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant"))
                    Else
                        strSel(0)("xx_quant") = NTSCDec(strSel(0)("xx_quant")) - NTSCDec(dttArt.Rows(K)("xx_quant"))
                    End If
                Next

            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function Spezza(ByVal dtrRigaPick As DataRow, _
                                        ByVal dQta As Decimal, _
                                        ByVal strWhere As String, _
                                        ByVal strPacco As String, _
                                        ByRef dsPick As DataSet) As Boolean

        Try
            ' A zero quantity splits nothing, so the method returns success without calling the
            ' data layer and without reloading dsPick.
            If dQta = 0 Then Return True

            If Not oCldPick.Spezza(strDittaCorrente, dtrRigaPick, dQta) Then Return False
            ' After the split, the pick is reopened from the row's mp_idpick with the same filter
            ' and package. This refreshes dsPick through ByRef so that it contains the rows the
            ' split created.
            If Not ApriPick(NTSCInt(dtrRigaPick("mp_idpick")), strWhere, strPacco, dsPick) Then Return False

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If

        End Try

    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function CreaUdC(ByVal lIdPick As Integer, _
                                        ByVal bImpa As Boolean) As Boolean

        Dim strErrore As String = ""

        Try

            ' A failed call raises a fixed, translated message instead of any detail the data
            ' layer might have put in strErrore.
            If Not oCldPick.CreaUdC(strDittaCorrente, lIdPick, bImpa, strErrore) Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", oApp.Tr(Me, 128873733410784064, "Si è verificato un errore durante la generazione del pacco. Impossibile continuare.")))
                Return False
            End If

            ' The data layer can report success and still fill strErrore. Any non-blank text
            ' counts as failure and is raised as an event.
            If strErrore.Trim <> "" Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", strErrore))
                Return False
            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function CreaNuovoPacco(ByRef lUdC As Integer) As Boolean

        Dim strErrore As String = ""

        Try

            ' Unlike CreaUdC, a False from the data layer is passed back here without raising any
            ' message of its own. Only non-blank strErrore text reaches the caller as an event.
            If Not oCldPick.CreaNuovoPacco(strDittaCorrente, lUdC, strErrore) Then Return False
            If strErrore.Trim <> "" Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", strErrore))
                Return False
            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function

    ''' <summary>
    ''' Overload that returns the new package id as a string through ByRef. Its error handling is
    ''' the same as the integer version.
    ''' </summary>
    Public Overridable Function CreaNuovoPacco(ByRef strUdC As String) As Boolean

        Dim strErrore As String = ""

        Try

            If Not oCldPick.CreaNuovoPacco(strDittaCorrente, strUdC, strErrore) Then Return False
            If strErrore.Trim <> "" Then
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", strErrore))
                Return False
            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function

    '-----------------------------------------------------------------------------
    Public Overridable Function EliminaPacchiVuoti() As Boolean

        Try

            ' Returns the data layer's result directly, with no checks or messages added here.
            Return oCldPick.EliminaPacchiVuoti(strDittaCorrente)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function MonoMultiProdotto() As Boolean

        Try

            ' Reads tp_idpick from the first row of TESTPIC, so the header must already be loaded.
            ' With an empty table, Rows(0) throws and the catch block below handles the error.
            Return oCldPick.MonoMultiProdotto(strDittaCorrente, NTSCStr(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick")))

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try

    End Function
    '-----------------------------------------------------------------------------
    Public Overridable Function CorreggiIdPallet(ByVal strIdPallet As String, ByVal lRiga As Integer, _
                                                 ByVal strOldId As String, ByVal lOldRiga As Integer) As Boolean

        Try
            ' Passes both the new pallet id and row and the old ones, so the data layer can find
            ' the existing record and change it.
            Return oCldPick.CorreggiIdPallet(strDittaCorrente, strIdPallet, lRiga, strOldId, lOldRiga)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me)))
                Exit Function
            End If
        End Try
    End Function
    '-----------------------------------------------------------------------------

End Class
