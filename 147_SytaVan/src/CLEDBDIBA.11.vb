' Business-layer helpers for the distinta base tree. They expand a branch, validate root, parent
' and child codes, and read article attributes, turning the node key and filter values into
' arguments for oCldDiba. Most article checks go through ValCodiceDb on "ARTICO" (or "ARTROOT")
' with the shared strDittaCorrente, then read fields such as ar_gesvar, ar_codtagl, ar_coddb or
' ar_gesfasi from the first returned row. The last four methods convert between a decimal H.MMSS
' hour value, a minutes string and its text form. Every method uses the same Catch, which either
' rethrows as NTSException or raises a remote event and returns the type's default.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    Public Overridable Function EspandiRamo(ByRef strComRoot As String, ByVal stredFilCodArtPad As String, ByRef strCompadloc As String, ByVal strNodoPadreKey As String, ByRef strCodpadre As String, ByVal stredDb_coddb As String, ByRef strCoddb1 As String, ByVal stredFilDataValid As String, ByVal stredFilLotto As String, ByVal stredFilCodClienti As String, ByVal stredFilComm As String, ByRef ds As DataSet) As Boolean

        Try

            ' The root passed to the data layer is always the parent-code filter, even when the
            ' node belongs to a deeper branch.
            strComRoot = stredFilCodArtPad
            ' Field 3 of the first key segment is the node's local parent code; TrovaGesvar below
            ' and the data layer both receive it.
            strCompadloc = EstraiDaNome(EstraiDaKey(strNodoPadreKey, 0, True), 3)

            ' An empty second key segment marks the node this branch starts from, so the parent
            ' code comes from the filter, or from the distinta base code when no filter is set,
            ' instead of from the key.
            If Len(EstraiDaKey(strNodoPadreKey, 1, True)) = 0 Then
                If Len(stredFilCodArtPad) > 0 Then
                    ' Padding with CodartMaxLen spaces and then cutting to CodartMaxLen gives a
                    ' fixed-width, upper-cased code; with a length of 5, "ab" becomes "AB   ".
                    strCodpadre = UCase(Left$(stredFilCodArtPad & "".PadLeft(CLN__STD.CodartMaxLen, " "c), CLN__STD.CodartMaxLen))
                Else
                    strCodpadre = UCase(Left$(stredDb_coddb & "".PadLeft(CLN__STD.CodartMaxLen, " "c), CLN__STD.CodartMaxLen))
                End If
            Else
                strCodpadre = UCase(Left$(EstraiDaNome(EstraiDaKey(strNodoPadreKey, 0, True), 3) & "".PadLeft(CLN__STD.CodartMaxLen, " "c), CLN__STD.CodartMaxLen))
            End If
            ' A leading "!" is dropped and a trailing space added, so the code keeps its fixed
            ' width: "!AB  " becomes "AB   ".
            If Left(strCodpadre, 1) = "!" Then strCodpadre = Mid$(strCodpadre, 2) & " "

            ' Field 1 of the first key segment holds the distinta base code, which may also carry
            ' a leading "!" that is removed before the lookup.
            strCoddb1 = CLN__STD.NTSCStr(IIf(Left$(EstraiDaNome(EstraiDaKey(strNodoPadreKey, 0, True), 1), 1) = "!", Mid$(EstraiDaNome(EstraiDaKey(strNodoPadreKey, 0, True), 1), 2), EstraiDaNome(EstraiDaKey(strNodoPadreKey, 0, True), 1)))
            strCoddb1 = TrovaCoddb(strCoddb1)

            ' strGesvar is a class field and is overwritten on every expansion before it is passed
            ' to the data layer.
            strGesvar = TrovaGesvar(strCompadloc)

            ' The data layer fills ds; the order, option type and filter switches come from class
            ' state, not from the caller.
            oCldDiba.EspandiRamo(strDittaCorrente, strGesvar, strComRoot, stredFilDataValid, strCompadloc, stredFilLotto, bUsaFiltroPadre, strTipoOpz, strCodpadre, stredFilCodArtPad, stredFilCodClienti, bUsaFiltroCommessa, stredFilComm, ds, strOrder)

            ' True is set only after the data-layer call has returned without an exception.
            EspandiRamo = True

        Catch ex As Exception
            ' When GestErrorCallThrow is false, the error is reported as a remote event and the
            ' function falls through with its default result, False here.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function CheckCodrootPadre(ByVal stredCoddb As String) As Boolean

        Try

            ' Single quotes are rejected before the lookup, so such a code never reaches
            ' ValCodiceDb.
            If InStr(1, stredCoddb, "'") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128783023563650768, "Il codice distinta base non può contenere apici semplici.")))
                CheckCodrootPadre = False
                Exit Function
            End If

            ' The code is checked against "ARTROOT" in upper case; a missing root raises a message
            ' event and returns False rather than throwing.
            If Not DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(UCase(stredCoddb), strDittaCorrente, "ARTROOT", "S", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128783025739730963, "Codice root inesistente.")))
                CheckCodrootPadre = False
                Exit Function
            End If

            CheckCodrootPadre = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Decides whether a child may sit under a parent by comparing their ar_gesvar and ar_codtagl
    ''' values. An article that is not found keeps "" and 0, so its pair can match none of the
    ''' accepted cases.
    ''' </summary>
    Public Overridable Function CheckPadreFiglio(ByVal strPadre As String, ByVal strFiglio As String) As Boolean

        Dim dttTmp As New DataTable
        Dim strGesvarPad As String = ""
        Dim strGesvarFig As String = ""
        Dim intCodTaglioPad As Integer
        Dim intCodTaglioFig As Integer

        Try

            'carica GESVAR e codice taglio per padre
            If DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(strPadre, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
                strGesvarPad = CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_gesvar"))
                intCodTaglioPad = CLN__STD.NTSCInt(dttTmp.Rows(0)("ar_codtagl"))
            End If

            'carica GESVAR e codice taglio per figlio
            If DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(strFiglio, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
                strGesvarFig = CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_gesvar"))
                intCodTaglioFig = CLN__STD.NTSCInt(dttTmp.Rows(0)("ar_codtagl"))
            End If

            'se l'articolo padre e quello figlio sono a costo completo TG e GV
            If strGesvarPad = "S" And intCodTaglioPad <> 0 And strGesvarFig = "S" And intCodTaglioFig <> 0 Then
                Return True
            End If

            'oppure se non sono a costo completo TG e GV
            If strGesvarPad = "S" And intCodTaglioPad = 0 And strGesvarFig = "S" And intCodTaglioFig = 0 Then
                Return True
            End If

            'oppure se padre e figlio hanno entrambi ar_gesvar = 'N'
            If strGesvarPad = "N" And strGesvarFig = "N" Then
                Return True
            End If

            Return False

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' True only when the article exists and its ar_coddb is non-empty and different from its own
    ''' code. An article whose ar_coddb equals its own code therefore returns False.
    ''' </summary>
    Public Overridable Function IsDBdiGruppo(ByVal strCodfiglio As String) As Boolean

        Dim dttTmp As New DataTable

        Try

            If DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(strCodfiglio, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
                If strCodfiglio <> CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_coddb")) And CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_coddb")) <> "" Then
                    IsDBdiGruppo = True
                    Exit Function
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Empty input, or an article that is not found, leaves the default False.
    ''' </summary>
    Public Overridable Function IsSemiLavorato(ByVal strCodFigli As String) As Boolean

        Dim dttTmp As New DataTable

        Try

            If strCodFigli <> "" Then
                ' A leading "!" on the child code is stripped before the lookup, matching how
                ' EspandiRamo treats key codes.
                If DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(CLN__STD.NTSCStr(IIf(Left(strCodFigli, 1) = "!", Mid$(strCodFigli, 2), strCodFigli)), strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
                Else
                    ' Exit Try skips the row read, so a failed lookup never touches an empty
                    ' table.
                    Exit Try
                End If
                ' Any non-empty ar_coddb counts, including the article's own code, unlike
                ' IsDBdiGruppo.
                If CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_coddb")) <> "" Then IsSemiLavorato = True
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function NuovaTestata(ByVal strCoddb1 As String) As Boolean

        Try

            ' The code is only checked for existence in "ARTICO"; no row data is read.
            If Not DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(strCoddb1, strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128783240102997694, "Distinta Base inesistente.")))
                NuovaTestata = False
                Exit Function
            End If

            NuovaTestata = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' True only for an existing article with a non-zero ar_codtagl; an empty code or a failed
    ''' lookup gives False.
    ''' </summary>
    Public Overridable Function TaglieColoriPFSL(ByVal strCodart As String) As Boolean

        Dim dttTmp As New DataTable

        Try

            If strCodart = "" Then
                Return False
            End If

            If DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
                If CLN__STD.NTSCInt(dttTmp.Rows(0)("ar_codtagl")) <> 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function ArticoRecordImportaFasi(ByVal stredCoddb As String) As Boolean

        Dim dttTmp As New DataTable

        Try

            ' Only an article that is found and whose ar_gesfasi is not "S" blocks the import; a
            ' code that is not found falls through and returns True.
            If Not DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(stredCoddb, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then
            Else
                If CLN__STD.NTSCStr(dttTmp.Rows(0)("ar_gesfasi")) <> "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128783881391298873, "L'articolo padre non è un articolo a fasi." & vbCrLf & _
                                                          "Impossibile procedere con l'operazione richiesta.")))
                    ArticoRecordImportaFasi = False
                    Exit Function
                End If
            End If
            ArticoRecordImportaFasi = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function RecordImportaFasi(ByVal stredCoddb As String, ByVal stredFilComm As String, ByVal stredFilCodClienti As String, ByRef dRigaIni As Decimal) As Boolean

        Try

            ' The class field dInizioValLavorazioni supplies the start value; dRigaIni is passed
            ' through by reference, and a False from the data layer leaves the result False.
            If Not oCldDiba.RecordImportaFasi(strDittaCorrente, stredCoddb, dInizioValLavorazioni, stredFilComm, stredFilCodClienti, dRigaIni) Then
                Exit Function
            End If

            RecordImportaFasi = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function GetDescrArtico(ByVal stredCoddb As String, ByRef strOut As String, ByRef dttTmp As DataTable) As Boolean

        Try

            ' The lookup's own Boolean is ignored, so True here means only that no exception
            ' occurred, not that the code exists.
            DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(stredCoddb, strDittaCorrente, "ARTICO", "S", strOut, dttTmp, "", "", "")

            GetDescrArtico = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function GetDttArtico(ByVal stredCoddb As String, ByRef dttTmp As DataTable) As Boolean

        Try

            ' As in GetDescrArtico, the lookup result is discarded and True is returned even when
            ' nothing is found.
            DirectCast(oCldDiba, CLD__BASE).ValCodiceDb(stredCoddb, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "")

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Unlike the two methods above, this returns the data layer's own result.
    ''' </summary>
    Public Overridable Function GetDistbas(ByVal strCoddb As String, ByRef dttTmp As DataTable) As Boolean

        Try

            GetDistbas = oCldDiba.GetDistbas(strDittaCorrente, strCoddb, dttTmp)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function


    ''' <summary>
    ''' Converts an H.MMSS decimal into total minutes with the seconds written as hundredths of a
    ''' minute. Trace for 2.3045: whole hours give 120, the minutes are 30 and the seconds 45. Then
    ''' 30 + 120 = 150, and 45 / 60 * 100 = 75, giving "150,75" when the culture separator is a
    ''' comma.
    ''' </summary>
    Public Overridable Function ConvOra100MinStr(ByVal dValore As Decimal) As String

        Dim dMin As Decimal
        Dim dOta As Decimal
        Dim dSec As Decimal
        Dim strSepUsato As String = ""

        ConvOra100MinStr = ""

        Try

            strSepUsato = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator

            ' dSec holds the whole hours already turned into minutes: 2 becomes 120.
            dSec = Fix(dValore) * 60
            dMin = CLN__STD.ArrDbl((dValore - Fix(dValore)) * 100, 2)
            dMin = Fix(dMin)
            ' Removing the minute part and scaling by 10000 leaves the seconds: (0.3045 - 0.30) *
            ' 10000 = 45.
            dOta = CLN__STD.ArrDbl(((dValore - Fix(dValore) - dMin / 100) * 10000), 0)

            dMin = CLN__STD.ArrDbl(dMin + dSec, 0)
            dOta = CLN__STD.ArrDbl(dOta / 60 * 100, 2)

            ' The separator is the culture's currency decimal separator, read once above.
            ConvOra100MinStr = dMin & strSepUsato & Format(dOta, "00")

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reverses ConvOra100MinStr: 150.75 minutes becomes "02,3045" with a comma separator. dSec
    ''' receives the leftover minutes and dMin the seconds.
    ''' </summary>
    Public Overridable Function ConvMinOra60(ByVal dValore As Decimal) As String

        Dim dTmp1 As Decimal
        Dim dSec As Decimal
        Dim dMin As Decimal
        Dim dOta As Decimal

        ConvMinOra60 = ""

        Try

            dTmp1 = Fix(dValore)
            ' Whole hours: Fix(150 / 60) = 2.
            dOta = Fix(dTmp1 / 60)
            ' Minutes left after the hours: 150 - 120 = 30.
            dSec = CLN__STD.ArrDbl(dTmp1 - (dOta * 60), 2)
            ' The fraction of a minute becomes seconds: 0.75 * 60 = 45.
            dMin = CLN__STD.ArrDbl((dValore - dTmp1) * 60, 2)
            ' Hours, separator, then minutes and seconds joined with no separator between them.
            ConvMinOra60 = Format(dOta, "00") & Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator & Format(dSec, "00") & Format(dMin, "00")

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Parses "H.MMSS" or "H,MMSS" text back into the decimal form. "2,3045" becomes 2 + 30/100 +
    ''' 45/10000 = 2.3045; an empty string gives 0, and text with no separator is converted whole.
    ''' </summary>
    Public Overridable Function ConvOraStrDbl(ByVal strOra As String) As Decimal

        Dim intPos As Integer
        Dim nOre As Decimal
        Dim nPunteggiatura As Integer
        Dim nVirgola As Integer
        Dim strSepDec As String

        Try

            If Len(strOra) = 0 Then
                ConvOraStrDbl = 0
                Exit Function

            Else
                ' If any dot is present, it is taken as the separator; a comma is used only when
                ' no dot exists.
                nPunteggiatura = NumOccorrenze(strOra, ".")
                nVirgola = NumOccorrenze(strOra, ",")

                'non ha ne punti ne virgole
                If nPunteggiatura = 0 And nVirgola = 0 Then
                    nOre = CLN__STD.NTSCDec(strOra)
                    ConvOraStrDbl = nOre
                    Exit Function

                Else

                    'si basa sulle punteggiatura
                    If nPunteggiatura > 0 Then
                        strSepDec = "."
                    Else
                        strSepDec = ","
                    End If
                End If
            End If

            ' The first occurrence of the separator splits the hours from the rest.
            intPos = InStr(1, strOra, strSepDec, CompareMethod.Text)

            'ore
            nOre = CLN__STD.NTSCDec(Left(strOra, intPos - 1))

            'minuti
            nOre = nOre + (CLN__STD.NTSCDec(Mid(strOra, intPos + 1, 2)) / 100)

            'sec/ore
            If Len(Mid(strOra, intPos + 1)) = 4 Then
                ' Seconds are added only when exactly four characters follow the separator. "2.30"
                ' gives 2.30, while "2.3" gives 2.03, because its single digit is read as minutes.
                nOre = nOre + (CLN__STD.NTSCDec(Right(strOra, 2)) / 10000)
            End If

            ConvOraStrDbl = nOre
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Counts the characters equal to cCar. Each character is compared on its own, so a cCar of
    ''' more than one character never matches, and empty input gives 0.
    ''' </summary>
    Public Overridable Function NumOccorrenze(ByVal strPara As String, ByVal cCar As String) As Integer

        Dim intNOccorrenze As Integer
        Dim x As Integer

        Try

            intNOccorrenze = 0
            For x = 1 To Len(strPara)
                If Mid(strPara, x, 1) = cCar Then intNOccorrenze = intNOccorrenze + 1
            Next

            NumOccorrenze = intNOccorrenze
            Exit Function

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

End Class
