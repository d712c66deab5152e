' BeforeColUpdate handlers for the Movdis row table of CLEDBDIBA, each receiving
' DataColumnChangeEventArgs for one md_ column. Each handler validates the proposed value and
' rejects it by copying the row's current value back into e.ProposedValue. It also fills the
' matching xx_ description column, or recomputes md_quantump (quantity in the primary unit)
' through oCleComm.ConvQuantUMP. The md_quant and md_quantump handlers share the bNonRicalcolare
' flag: each raises it before writing the other column, and each exits at once while it is True.
' Every handler passes errors to GestErrorCallThrow, which chooses between rethrowing them as
' NTSException and reporting them through ThrowRemoteEvent.
Imports SytaVan.CLN__STD

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    'Classi Database


    Public Overridable Sub MovdisBeforeColUpdate_md_ultmaga(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""

        Try

            ' Positive codes are looked up in TABMAGA, 0 and -1 get fixed descriptions, and any
            ' other negative value is reverted with no message. For example, -5 is reverted
            ' silently.
            Dim ultmaga As Integer = NTSCInt(e.ProposedValue)
            If ultmaga > 0 Then
                ' ValCodiceDb returns False when the code does not exist for strDittaCorrente; on
                ' success it fills strDescr, which becomes xx_ultmaga.
                If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABMAGA", "N", strDescr) Then
                    ' Assigning the current cell value to ProposedValue cancels the change without
                    ' ending the edit.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786431554861714, "Codice magazzino inesistente")))
                    Exit Sub
                Else
                    e.Row.Item("xx_ultmaga") = strDescr
                End If
            ElseIf ultmaga = 0 Then 'quello predefinito mag n° 1
                e.Row.Item("xx_ultmaga") = "Predefinito"
            ElseIf ultmaga = -1 Then 'quello predefinito fornitore
                e.Row.Item("xx_ultmaga") = "Fornitore"
            Else
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                Exit Sub
            End If

            'controllo aggiunto per evitare che in caso di contoterzista il codice di magazzino ulteriore sia nullo 
            If NTSCStr(e.Row.Item("md_proven")) = "C" Then
                If NTSCInt(e.ProposedValue.ToString()) = 0 Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786432665926204, "'Codice Magazzino Ulteriore' NON può essere nullo.")))
                    Exit Sub
                End If
            End If
            'controllo aggiunto per evitare che in caso di conto terzi il codice di magazzino ulteriore sia diverso da zero
            If NTSCStr(e.Row.Item("md_proven")) = "T" Then
                If NTSCInt(e.ProposedValue.ToString()) <> 0 Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786434202890829, "'Codice Magazzino Ulteriore' deve essere nullo.")))
                    Exit Sub
                End If
            End If

        Catch exc As Exception
            ' GestErrorCallThrow decides whether the error propagates as NTSException or is only
            ' reported through ThrowRemoteEvent; every handler below uses this same pattern.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the customer code against ANAGRA and copies its description into xx_coclie. A
    ''' value that NTSCInt turns into 0 clears the customer instead of being looked up.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_coclie(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                ' Stores a literal 0, so any input that NTSCInt maps to zero is saved as the
                ' integer 0.
                e.ProposedValue = 0
                e.Row.Item("xx_coclie") = ""
                Exit Sub
            End If

            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strDescr) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128788162619634007, "Codice cliente inesistente")))
                Exit Sub
            Else
                e.Row.Item("xx_coclie") = strDescr
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as md_coclie, but the code is checked against COMMESS and the description goes
    ''' into xx_commeca.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_commeca(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_commeca") = ""
                Exit Sub
            End If

            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strDescr) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786440972499978, "Codice commessa inesistente")))
                Exit Sub
            Else
                e.Row.Item("xx_commeca") = strDescr
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the unit needs an article code. For article codes "D" or "M" there is no
    ''' conversion: md_quantump is set to md_quant and the unit change itself is reverted. For any
    ''' other article, md_quant is converted into the primary unit using the new unit.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_unmis(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean
        Dim decQuantUmp As Decimal
        Dim strCodice As String = ""
        Dim strMessagConv As String = ""
        Try
            If Trim(NTSCStr(e.Row.Item("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128789241921126708, "Indicare il Codice Articolo prima di inserire l'unità di misura.")))
                Exit Sub
            End If

            If NTSCStr(e.Row.Item("md_codfigli")) <> "" Then
                strCodice = UCase(NTSCStr(e.Row.Item("md_codfigli")))
                ' UCase makes the test case-insensitive, so "m" is handled like "M". In that case
                ' md_quantump receives md_quant, and then the else branch below reverts the unit.
                If strCodice = "D" Or (strCodice = "M") Then
                    e.Row.Item("md_quantump") = e.Row.Item("md_quant")
                End If
                If Not (strCodice = "D" Or (strCodice = "M")) Then
                    'Conversione della quantità nell'unità di misura principale

                    If Not oCleComm.ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("md_codfigli")), NTSCStr(e.ProposedValue), NTSCDec(e.Row.Item("md_quant")), NTSCDec(e.Row.Item("md_misura1")), NTSCDec(e.Row.Item("md_misura2")), NTSCDec(e.Row.Item("md_misura3")), decQuantUmp, bOk, strMessagConv, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                        If strMessagConv <> "" Then
                            ThrowRemoteEvent(New NTSEventArgs(, strMessagConv))
                        End If
                        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                        Exit Sub
                    Else
                        e.Row.Item("md_quantump") = decQuantUmp
                    End If
                Else
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                End If
            Else
                e.ProposedValue = " "
            End If


        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts a quantity entered in the primary unit back into md_unmis and writes it to
    ''' md_quant. This happens only when bModifColliSuQuant is set and md_unmis is non-empty and
    ''' differs from md_ump. Otherwise only the flag is cleared.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_quantump(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim dQuant As Decimal
        Dim sMsg As String = ""
        Try
            ' True only while the md_quant handler is itself writing md_quantump, so that write
            ' does not convert back and overwrite the quantity the user just entered.
            If bNonRicalcolare = True Then
                Exit Sub
            End If
            If bModifColliSuQuant Then
                If ((NTSCStr(e.Row.Item("md_unmis")) <> NTSCStr(e.Row.Item("md_ump"))) And (NTSCStr(e.Row.Item("md_unmis")) <> "")) Then
                    ' The source unit is md_ump and the target is md_unmis, the reverse of the
                    ' ConvQuantUMP calls elsewhere in this class.
                    If Not oCleComm.ConvQuantUM(strDittaCorrente, UCase(NTSCStr(e.Row.Item("md_codfigli"))), _
                    NTSCStr(e.Row.Item("md_ump")), _
                    NTSCDec(e.ProposedValue), _
                    NTSCDec(e.Row.Item("md_misura1")), _
                    NTSCDec(e.Row.Item("md_misura2")), _
                    NTSCDec(e.Row.Item("md_misura3")), _
                    NTSCStr(e.Row.Item("md_unmis")), _
                    dQuant, sMsg, 3, ".", ".", -1D, ".", -1D, ".", ".") Then
                        If sMsg <> "" Then
                            ThrowRemoteEvent(New NTSEventArgs(, sMsg))
                        End If
                        ' On failure md_quant is zeroed under the flag, so the md_quant handler
                        ' leaves md_quantump at the value just proposed.
                        bNonRicalcolare = True
                        e.Row.Item("md_quant") = 0
                        bNonRicalcolare = False
                        Exit Sub
                    Else
                        ' The flag stays True while md_quant is written and is cleared only at the
                        ' line below. Example: the user enters md_quantump 10 and the conversion
                        ' gives dQuant. md_quant becomes dQuant, the md_quant handler exits at its
                        ' first check, and the flag then returns to False.
                        bNonRicalcolare = True
                        e.Row.Item("md_quant") = dQuant
                    End If
                End If
            End If
            bNonRicalcolare = False

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts the proposed quantity into the primary unit and stores it in md_quantump. An
    ''' article code is required. Articles "D" and "M" are skipped, as is a blank unit, and in those
    ''' cases md_quantump is left unchanged.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_quant(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean
        Dim decQuantUmp As Decimal
        Dim strMessagConv As String = ""
        Try
            If bNonRicalcolare = True Then
                Exit Sub
            End If

            If Trim(NTSCStr(e.Row.Item("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786533168869920, "Indicare il Codice Articolo prima di inserire la quantità.")))
                Exit Sub
            End If

            If ((UCase(NTSCStr(e.Row.Item("md_codfigli"))) <> "") _
            And (NTSCStr(e.Row.Item("md_unmis")) <> "")) Then

                If Not (UCase(NTSCStr(e.Row.Item("md_codfigli"))) = "D") And Not (UCase(NTSCStr(e.Row.Item("md_codfigli"))) = "M") Then

                    ' The proposed quantity itself is never rejected here. If conversion fails,
                    ' md_quantump becomes 0 and strMessagConv is not shown.
                    If oCleComm.ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("md_codfigli")), NTSCStr(e.Row.Item("md_unmis")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("md_misura1")), NTSCDec(e.Row.Item("md_misura2")), NTSCDec(e.Row.Item("md_misura3")), decQuantUmp, bOk, strMessagConv, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                        ' The flag is raised before md_quantump is written, so the md_quantump
                        ' handler exits instead of converting back into md_quant.
                        bNonRicalcolare = True
                        e.Row.Item("md_quantump") = decQuantUmp
                    Else
                        bNonRicalcolare = True
                        e.Row.Item("md_quantump") = 0
                    End If

                End If

            End If
            bNonRicalcolare = False

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Without an article code the start phase is forced to 0. Otherwise strDibaCoddb is loaded
    ''' from ARTICO, and a failed lookup also forces the phase to 0.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_faseiniz(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim tbArticoli As New DataTable
        Dim strDescr As String = ""

        Try
            If Trim(NTSCStr(e.Row.Item("md_codfigli"))) <> "" Then

                '*** ctr fasi ***

                'cerco l'articolo della distinta base
                If Not oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", tbArticoli) Then
                    e.ProposedValue = 0
                    Exit Sub
                End If

                ' Reads the first row of the table that ValCodiceDb filled. Only when ar_gesfasi
                ' is "S" is the phase looked up in ARTFASI for that same strDibaCoddb, not for
                ' md_codfigli.
                If NTSCStr(tbArticoli.Rows(0).Item("ar_gesfasi")) = "S" Then

                    'cerco la descrizione della fase inserita dall'utente
                    If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTFASI", "N", strDescr, Nothing, strDibaCoddb) Then
                    Else
                        e.Row.Item("xx_faseiniz") = strDescr
                    End If
                End If

            Else
                e.ProposedValue = 0
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes md_quantump from the stored quantity, unit and measures, with the proposed value
    ''' taking the place of measure 1. The measure itself is accepted even when conversion fails.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_misura1(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean
        Dim decQuantUmp As Decimal
        Dim strMessagConv As String = ""
        Try

            If Trim(NTSCStr(e.Row.Item("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786469261171396, "Indicare il Codice Articolo prima di inserire Misura 1.")))
                Exit Sub
            End If
            If ((UCase(NTSCStr(e.Row.Item("md_codfigli"))) <> "D") _
            And UCase(NTSCStr(e.Row.Item("md_codfigli"))) <> "M") Then
                If oCleComm.ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("md_codfigli")), NTSCStr(e.Row.Item("md_unmis")), NTSCDec(e.Row.Item("md_quant")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("md_misura2")), NTSCDec(e.Row.Item("md_misura3")), decQuantUmp, bOk, strMessagConv, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                    ' md_quantump is written only when ConvQuantUMP sets bOk: to the converted
                    ' amount if the call succeeds, or to 0 if it fails. When bOk is False,
                    ' md_quantump keeps its previous value.
                    If bOk Then
                        e.Row.Item("md_quantump") = decQuantUmp
                    End If
                Else
                    If bOk Then e.Row.Item("md_quantump") = 0
                End If
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as the measure 1 handler, with the proposed value passed in the measure 2 position and
    ''' measures 1 and 3 read from the row.
    ''' </summary>
    Public Overridable Sub MovdisBeforeColUpdate_md_misura2(ByVal sender As Object, ByVal e As Data.DataColumnChangeEventArgs)
        Dim bOk As Boolean
        Dim decQuantUmp As Decimal
        Dim strMessagConv As String = ""
        Try

            If Trim(NTSCStr(e.Row.Item("md_codfigli"))) = "" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 128786490182393400, "Indicare il Codice Articolo prima di inserire Misura 2.")))
                Exit Sub
            End If
            If ((UCase(NTSCStr(e.Row.Item("md_codfigli"))) <> "D") _
            And UCase(NTSCStr(e.Row.Item("md_codfigli"))) <> "M") Then
                If oCleComm.ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("md_codfigli")), NTSCStr(e.Row.Item("md_unmis")), NTSCDec(e.Row.Item("md_quant")), NTSCDec(e.Row.Item("md_misura1")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("md_misura3")), decQuantUmp, bOk, strMessagConv, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                    If bOk Then
                        e.Row.Item("md_quantump") = decQuantUmp
                    End If
                Else
                    If bOk Then e.Row.Item("md_quantump") = 0
                End If
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(exc, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

End Class
