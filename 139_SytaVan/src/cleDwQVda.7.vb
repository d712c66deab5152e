' Validates statistic numbers against the reserved ranges, builds SQL WHERE fragments for
' dimension filters, and reads and appends layout properties held in the shared DWLAYOUTE dataset.
' The methods share state declared elsewhere in the partial class, including dsTabDimeShared,
' dsDwfiltShared, dsDwlayouteShared, listTabdimeBlock, listColumnsStorico, lCoddimd and lOrder.
' CaricaTabdimeBlock has to run before ControlloPresenzaCodiciTabdime, because the latter walks
' the list it fills. Each method hands exceptions to GestError. The error is either rethrown as
' NTSException or raised as a remote event, and in the second case the Boolean functions that have
' no Return in their Catch yield False by default.
Imports System.Data.OleDb
Imports System.Collections.Generic

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE
#Region "Dichiarazioni variabili"

    'dataset shared

    'lista per ritornare i codici tabdime relativi ai dimensionali non modificabili

    'Lista per gestire le colonne storiche (classificazioni)

    'DwselvisHasChanges e AlimHasChanges verrano spenti nella post delle griglie

    'valore massimo della tabella temporanea

    'Usata per capire qual è lo scenario di riferimento 
    'Usata nella CaricoDwaritRelaz per VDA e alcuni valori per il DEP e il MER

    'Questi valori variano da 10000 a 20000
    Public Const lNTSTabdwimRange1Da As Integer = 10000
    ''' <summary>
    ''' Both bounds are inclusive in CheckNumStatisticaStandardNTS, and its error message is built
    ''' from these constants, so changing them keeps the check and the text in step.
    ''' </summary>
    Public Const lNTSTabdwimRange1A As Integer = 20000

#End Region
#Region "Proprieta"

    ''' <summary>
    ''' Exposes bDwselvisHasChanges as read-only; this file only reads the flag and never sets it.
    ''' </summary>
    Public ReadOnly Property DwselvisRecordIsChanged() As Boolean
        Get
            Return Me.bDwselvisHasChanges
        End Get
    End Property

    Public ReadOnly Property AlimRecordIsChanged() As Boolean
        Get
            Return Me.bAlimHasChanges
        End Get
    End Property

#End Region
#Region "Metodi"

    ''' <summary>
    ''' Accepts any number up to 1000 (negatives included) or from 10000 to 20000. For example
    ''' "15000" and "800" pass at once, while "5000" passes only when CheckUtenteNTS is True;
    ''' otherwise the user is warned and False is returned.
    ''' </summary>
    Public Overridable Function CheckNumStatisticaStandardNTS(ByVal stredNumord As String) As Boolean
        Try
            If CLN__STD.NTSCInt(stredNumord) <= 1000 Or (CLN__STD.NTSCInt(stredNumord) >= lNTSTabdwimRange1Da And CLN__STD.NTSCInt(stredNumord) <= lNTSTabdwimRange1A) Then
                '10000  e 20000 range valori statistiche standard
                Return True
            Else
                If Not Me.CheckUtenteNTS Then
                    ' The warning is raised as a remote event rather than thrown, so the caller
                    ' must act on the False return value.
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129206532031593816, "Attenzione valore riservato al produttore." & vbNewLine & "Il numero della statistica deve essere minore uguale di |" & 1000 & "|" & vbNewLine & "oppure nel intervallo tra |" & lNTSTabdwimRange1Da & "| e |" & lNTSTabdwimRange1A & "| compresi.")))
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            ' Shared error pattern: when GestErrorCallThrow is set the error is rethrown wrapped
            ' in NTSException, otherwise it is reported through ThrowRemoteEvent and the function
            ' falls back to its default or explicit return value.
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Passes an empty type, so unless a custom override handles the call, the value is always
    ''' emitted as a quoted text comparison.
    ''' </summary>
    Public Overridable Function SFilter(ByVal f As String, ByVal dv As String) As String
        Try
            Return Me.SFilter(f, dv, "")
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns an " AND field = value" fragment meant to be appended to a WHERE clause. A custom
    ''' implementation on CustomClass gets the first chance, and its result is returned as a string.
    ''' Otherwise single quotes in the value are doubled: f="tb_des", dv="O'Neil" gives " AND
    ''' tb_des='O''Neil'". The unquoted numeric form through CDblSQL is used only when
    ''' bTabdimeCustom is True and the type is "N".
    ''' </summary>
    Public Overridable Function SFilter(ByVal f As String, ByVal dv As String, ByVal strTt_tipo As String) As String
        Try
            Dim uno As Object = Nothing
            ' The argument array must list f, dv and strTt_tipo in parameter order, because it is
            ' passed with the current method to the custom-function dispatcher.
            Dim [paramArray](2) As Object
            [paramArray](0) = f
            [paramArray](1) = dv
            [paramArray](2) = strTt_tipo
            Dim args As New ArrayList([paramArray])
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, uno) Then
                Return CLN__STD.NTSCStr(uno)
            Else
                ' Without bTabdimeCustom the type is ignored and every value, numeric ones
                ' included, is compared as quoted text.
                If Not bTabdimeCustom Then
                    Return " AND " & f & "='" & Replace(dv, "'", "''") & "'"
                End If

                'Clausola di where modificata per le voci standard
                'Gli standard si concentrano solo su TT_TIPO

                Select Case strTt_tipo
                    Case "N"
                        Return " AND " & f & "= " & CLN__STD.CDblSQL(dv)
                    Case Else
                        Return " AND " & f & "='" & Replace(dv, "'", "''") & "'"
                End Select
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the filter that matches a field's empty value. "N" compares with 0, as a number or as
    ''' '0' depending on bTabdimeCustom in SFilter. "S" compares with an empty string, and "D" with
    ''' 01/01/1900 formatted by CDataSQL. Any other type returns "", which adds no condition.
    ''' </summary>
    Public Overridable Function GetStringSqlDefault(ByVal strTt_fieldname As String, ByVal strTt_tipo As String) As String
        Try
            Select Case strTt_tipo
                Case "N"
                    Return Me.SFilter(strTt_fieldname, "0", "N")
                Case "S"
                    Return Me.SFilter(strTt_fieldname, "", "")
                Case "D"
                    Return " AND " & strTt_fieldname & "=" & CLN__STD.CDataSQL("01/01/1900")
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sets lOrder to the highest xx_order among selected TABDIME rows of the current scenario. It
    ''' sorts descending and takes the first row. If no row matches, lOrder keeps its previous value
    ''' and the result is still True.
    ''' </summary>
    Public Overridable Function SetMaxlOrder() As Boolean
        Try
            ' nTipoScenario is concatenated without quotes, so tb_scenario is compared as a number
            ' in the DataTable expression.
            Dim rowArray() As DataRow = Me.dsTabDimeShared.Tables("TABDIME").Select("xx_selez = 'S' AND tb_scenario = " & nTipoScenario, "xx_order DESC")
            If rowArray.Length > 0 Then
                lOrder = CLN__STD.NTSCInt(rowArray(0).Item("xx_order"))
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Delegates the conversion to the CLELBMENU instance in oCleComm. If oCleComm is not that
    ''' type, the cast throws and the Catch returns "".
    ''' </summary>
    Public Overridable Function ConvertiInData(ByVal strValoreFiltro As String) As String
        Dim strMsg As String = ""
        Dim strValoreInData As String = ""
        Try
            strValoreInData = CType(Me.oCleComm, CLELBMENU).ConvertiInData(Nothing, strValoreFiltro, strMsg)

            ' A non-empty message from the conversion is shown to the user, but the converted
            ' value is still returned, so callers get both.
            If strMsg <> "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If

            Return strValoreInData
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checks in order that CheckDWE succeeds, that dsDwarehe is loaded, that DWAREHE has at most
    ''' one row (zero rows passes) and that a data field is given. The first failure raises its own
    ''' message and returns False.
    ''' </summary>
    Public Overridable Function CheckImpostazioneCruscotti(ByVal strDataField As String) As Boolean
        Try

            If CheckDWE() = False Then Return False
            If Me.dsDwarehe Is Nothing Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234121313254517, "Prima di caricare le impostazioni cruscotti caricare Dati Griglia o Dati Pivot")))
                Return False
            End If

            If Me.dsDwarehe.Tables("DWAREHE").Rows.Count > 1 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234041146740899, "Utilizzare una statistica che restituisca un unica riga di valore aggregato.")))
                Return False
            End If

            If strDataField = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129234233203621861, "Posizionarsi in Dati Pivot in una colonna fact o colonna calcolata")))
                Return False
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the user name is "supporto" and the password matches a fixed value;
    ''' both sides are lowered with ToLower, so letter case is ignored.
    ''' </summary>
    Public Overridable Function CheckUtenteNTS() As Boolean
        Try
            If oApp.User.Nome.ToLower = "supporto" And oApp.User.Pwd.ToLower = "<password>" Then Return True
            Return False
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds listTabdimeBlock from scratch on each call, so repeated calls leave the same nine
    ''' codes and no duplicates.
    ''' </summary>
    Public Overridable Function CaricaTabdimeBlock() As Boolean
        Try

            listTabdimeBlock = Nothing
            listTabdimeBlock = New List(Of Integer)

            listTabdimeBlock.Add(1019)
            listTabdimeBlock.Add(2019)
            listTabdimeBlock.Add(3019)
            listTabdimeBlock.Add(3420)
            listTabdimeBlock.Add(3421)
            listTabdimeBlock.Add(3422)
            listTabdimeBlock.Add(3423)
            listTabdimeBlock.Add(4019)
            listTabdimeBlock.Add(9019)

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Linear search of listTabdimeBlock for lCoddimd. If CaricaTabdimeBlock has not run, the list
    ''' is Nothing, and the resulting exception goes through the Catch and yields False.
    ''' </summary>
    Public Overridable Function ControlloPresenzaCodiciTabdime() As Boolean
        Dim i As Integer
        Try
            For i = 0 To Me.listTabdimeBlock.Count - 1
                If listTabdimeBlock(i) = Me.lCoddimd Then Return True
            Next
            Return False
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Scans every DWFILT row and returns True at the first whose fi_coddimd, converted with
    ''' NTSCInt, equals the given code. An empty table gives False.
    ''' </summary>
    Public Overridable Function ControlloPresenzaCodiciDwfilt(ByVal lCoddwimDwfilt As Integer) As Boolean
        Dim i As Integer
        Try
            For i = 0 To Me.dsDwfiltShared.Tables("DWFILT").Rows.Count - 1
                If CLN__STD.NTSCInt(Me.dsDwfiltShared.Tables("DWFILT").Rows(i).Item("fi_coddimd")) = lCoddwimDwfilt Then Return True
            Next
            Return False
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the name equals an entry of listColumnsStorico under the = operator; no
    ''' trimming or other normalisation is applied.
    ''' </summary>
    Public Overridable Function ControlloPresenzaColonneStoricizzate(ByVal strColumnsName As String) As Boolean
        Dim i As Integer
        Try
            For i = 0 To Me.listColumnsStorico.Count - 1
                If Me.listColumnsStorico(i) = strColumnsName Then Return True
            Next
            Return False
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Appends one layout property row with dl_progr set to the current maximum plus one. With
    ''' progressives 1, 2 and 7 the new row gets 8, and an empty table gives 1.
    ''' </summary>
    Public Overridable Function AggioLayoute(ByVal strTipoogg As String, ByVal strNomeogg As String, ByVal strNomeprop As String, ByVal strValprop As String) As Boolean
        Try
            Dim lMaxProgr As Integer = 0
            ' An empty filter selects every row, so the sort alone gives the maximum as the first
            ' element.
            Dim rowArray() As DataRow = Me.dsDwlayouteShared.Tables("DWLAYOUTE").Select("", "dl_progr DESC")
            If rowArray.Length > 0 Then
                lMaxProgr = CLN__STD.NTSCInt(rowArray(0).Item("dl_progr"))
            Else
                lMaxProgr = 0
            End If

            Me.dsDwlayouteShared.Tables("DWLAYOUTE").Rows.Add(Me.dsDwlayouteShared.Tables("DWLAYOUTE").NewRow)
            ' The row just added is always the last one in Rows, which is why the last index is
            ' taken.
            Dim dtr As DataRow = Me.dsDwlayouteShared.Tables("DWLAYOUTE").Rows(Me.dsDwlayouteShared.Tables("DWLAYOUTE").Rows.Count - 1)
            dtr.Item("dl_progr") = lMaxProgr + 1
            dtr.Item("dl_tipoogg") = strTipoogg
            dtr.Item("dl_nomeogg") = strNomeogg
            dtr.Item("dl_nomeprop") = strNomeprop
            dtr.Item("dl_valprop") = strValprop
            dtr = Nothing

            ' AcceptChanges covers the whole shared dataset, so this row and any other pending
            ' edits lose their Added or Modified state. Anything that later relies on RowState
            ' will not see them as changes.
            Me.dsDwlayouteShared.AcceptChanges()

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ' Restituisce il dataset filtrato sulle proprietà della dimensione fact (con la stessa logica del crescente ma acquisendo il sort direttamente dalla tabella DWLAYOUTE)
    Public Overridable Function GetLayouteAxisOrder(ByRef ds As DataSet) As Boolean
        ' Works in two passes. DimFact rows whose property is Axis are copied into a clone of the
        ' shared dataset. Each copy gets a helper column holding the object's "Pos" property, and
        ' the copies are then sorted by axis value and by that position. The caller's ds is
        ' replaced, not filled.
        Try

            Dim rowArray() As DataRow

            Dim i As Integer
            Dim column_pos As String = ""
            Dim new_name As String = ""
            Dim strValore As String = ""
            Dim dsLayoutTemp As DataSet = Nothing
            Dim dtrLayoutTemp As DataRow

            rowArray = dsDwlayouteShared.Tables("DWLAYOUTE").Select("dl_tipoogg = 'DimFact' AND dl_nomeprop = 'Axis'", "dl_valprop")

            dsLayoutTemp = dsDwlayouteShared.Clone

            For i = 0 To rowArray.Length - 1
                dsLayoutTemp.Tables("DWLAYOUTE").ImportRow(rowArray(i))
            Next
            dsLayoutTemp.AcceptChanges()

            'Aggiungo campo su dws per appoggiare la posizione
            column_pos = "xx_position"
            new_name = column_pos

            Dim c As Integer = 0
            ' Picks a helper column name not already in the schema: xx_position, then
            ' xx_position1, xx_position2 and so on.
            While dsLayoutTemp.Tables("DWLAYOUTE").Columns.Contains(column_pos)
                c += 1
                column_pos = new_name & c
            End While

            new_name = column_pos


            ' Columns.Add with a name only creates a String column, so positions sort as text:
            ' "10" comes before "2".
            dsLayoutTemp.Tables("DWLAYOUTE").Columns.Add(new_name)
            dsLayoutTemp.AcceptChanges()

            For i = 0 To dsLayoutTemp.Tables("DWLAYOUTE").Rows.Count - 1
                dtrLayoutTemp = dsLayoutTemp.Tables("DWLAYOUTE").Rows(i)
                ' When an object has no Pos property, the helper cell stays null and that row's
                ' order within its axis is left to the sort's handling of nulls.
                If Me.GetLayouteProprietaValore("DimFact", CLN__STD.NTSCStr(dtrLayoutTemp.Item("dl_nomeogg")), "Pos", strValore) Then
                    dtrLayoutTemp.Item(new_name) = strValore
                End If
                dtrLayoutTemp = Nothing
            Next
            dsLayoutTemp.AcceptChanges()

            rowArray = dsLayoutTemp.Tables("DWLAYOUTE").Select("", "dl_valprop, " & new_name)

            ' ds receives the schema of the whole shared dataset but rows only for DWLAYOUTE. The
            ' helper column does not exist there, so the imported rows carry only the original
            ' columns.
            ds = Me.dsDwlayouteShared.Clone

            For i = 0 To rowArray.Length - 1
                ds.Tables("DWLAYOUTE").ImportRow(rowArray(i))
            Next

            ds.AcceptChanges()
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the dl_valprop of the first row matching object type, object name and property.
    ''' Values are quoted with CStrSQL for the Select expression. With several matches only the
    ''' first in table order is used, and with none strValore becomes "" and the result is False.
    ''' </summary>
    Public Overridable Function GetLayouteProprietaValore(ByVal strTipoOggetto As String, ByVal strAlis As String, ByVal strProprieta As String, ByRef strValore As String) As Boolean
        Try
            Dim rowArray() As DataRow = Me.dsDwlayouteShared.Tables("DWLAYOUTE").Select("dl_tipoogg = " & CLN__STD.CStrSQL(strTipoOggetto) & " AND dl_nomeogg = " & CLN__STD.CStrSQL(strAlis) & " AND dl_nomeprop = " & CLN__STD.CStrSQL(strProprieta))
            If rowArray.Length > 0 Then
                strValore = CLN__STD.NTSCStr(rowArray(0).Item("dl_valprop"))
                Return True
            Else
                strValore = ""
                Return False
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Hands back every matching row, unlike GetLayouteProprietaValore. On no match dtrValue is
    ''' left as the caller passed it.
    ''' </summary>
    Public Overridable Function GetLayouteProprietaRange(ByVal strTipoOggetto As String, ByVal strAlis As String, ByVal strProprieta As String, ByRef dtrValue() As DataRow) As Boolean
        Try
            Dim rowArray() As DataRow = Me.dsDwlayouteShared.Tables("DWLAYOUTE").Select("dl_tipoogg = " & CLN__STD.CStrSQL(strTipoOggetto) & " AND dl_nomeogg = " & CLN__STD.CStrSQL(strAlis) & " AND dl_nomeprop = " & CLN__STD.CStrSQL(strProprieta))
            If rowArray.Length > 0 Then
                dtrValue = rowArray
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Returns True even when nothing matches, so a count of zero must be read from nRec rather
    ''' than from the return value.
    ''' </summary>
    Public Overridable Function GetLayouteProprietaCount(ByVal strTipoOggetto As String, ByVal strAlis As String, ByVal strProprieta As String, ByRef nRec As Integer) As Boolean
        Try
            Dim rowArray() As DataRow = Me.dsDwlayouteShared.Tables("DWLAYOUTE").Select("dl_tipoogg = " & CLN__STD.CStrSQL(strTipoOggetto) & " AND dl_nomeogg = " & CLN__STD.CStrSQL(strAlis) & " AND dl_nomeprop = " & CLN__STD.CStrSQL(strProprieta))
            nRec = rowArray.Length
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

End Class
