' Validates and post-processes cell edits on a data table and passes printing and import-saving
' work on to the oCldIedf data object. BeforeColUpdate and AfterColUpdate run as a pair for each
' column change, sharing the strPrevCelValue marker string so an unchanged value skips both
' phases. Each phase finds its per-column handler by reflection, using the prefix plus the
' lowercased column name. Every method sends exceptions through GestErrorCallThrow, which either
' rethrows them as NTSException or raises them as a remote event.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL

Imports System.Reflection
Partial Public Class CLETXIEDF
    Inherits CLE__BASE

#Region "Dichiarazione Oggetti Database "
#End Region

#Region "Dichiarazioni Eventi Database"

	''' <summary>
	''' If the exception is raised as a remote event instead of rethrown, no Return runs, so the
	''' function yields the Boolean default False.
	''' </summary>
	Public Overridable Function AggiornaOperatDopoStampa() As Boolean

        Try

            Return oCldIedf.AggiornaOperatDopoStampa()

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))

        End Try

    End Function


    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Controllo Standard di colonna di stringa "SHORT"

        Dim strErrore As String = ""
        Dim method As System.Reflection.MethodInfo
        Dim strNomeProcedura As String
        Try
            ' An unchanged value is recorded as the uppercase column name plus ";" (for example
            ' "PN_CONTO;") so that AfterColUpdate can recognise the same column and skip its work.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' If this check fails, its message is thrown and the column-specific handler below is
            ' never invoked.
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            ' Type.GetMethod with only a name finds public methods and matches case-sensitively,
            ' so column "PN_DATINI" dispatches to BeforeColUpdate_pn_datini; columns without such
            ' a method get no extra validation.
            strNomeProcedura = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            method = Me.GetType.GetMethod(strNomeProcedura)

            If Not method Is Nothing Then
                method.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_pn_datini(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            'Imposta data di inizio a 01/01/1900 se vuota
            If NTSCStr(e.ProposedValue).Trim = "" Then
                e.ProposedValue = New Date(1900, 1, 1)
                Exit Sub
            End If

            ' se la data di inizio è minore di 1/1/1900
            If NTSCDate(e.ProposedValue).Date < NTSCDate(New Date(1900, 1, 1)).Date Then e.ProposedValue = New Date(1900, 1, 1)


        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))

        End Try


    End Sub
    '
    Public Overridable Sub BeforeColUpdate_pn_datfin(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            'Imposta data di fine a 31/12/2099 se vuota
            If NTSCStr(e.ProposedValue).Trim = "" Then
                e.ProposedValue = New Date(2099, 12, 31)
                Exit Sub
            End If

            ' se la data di Fine è maggiore di 31/12/2099
            If NTSCDate(e.ProposedValue).Date > NTSCDate(New Date(2099, 12, 31)).Date Then e.ProposedValue = New Date(2099, 12, 31)


        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))

        End Try


    End Sub
    '
    Public Overridable Sub BeforeColUpdate_pn_controp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim dttare As New DataTable

            ' The account is accepted only when the ANAGRA lookup succeeds and also returns at
            ' least one row; every other outcome falls through to rejection.
            If oCldIedf.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", "", dttare) Then
                If Not dttare Is Nothing Then If dttare.Rows.Count > 0 Then Exit Sub
            End If
            ' The warning is shown only when the flag bMessggioBeforeColUpdate_pn_controp is set,
            ' but the value is rejected either way.
            If bMessggioBeforeColUpdate_pn_controp Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128595749233911234, "Conto inesistente.")))
            ' Rejection puts the row's current value back as the proposed value, which cancels the
            ' edit.
            e.ProposedValue = e.Row(e.Column.ColumnName)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub
    '
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim method As System.Reflection.MethodInfo
        Dim strNomeProcedura As String

        Try
            ' When BeforeColUpdate marked this column as unchanged, exactly one marker occurrence
            ' is removed and no change is recorded.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)

                Exit Sub
            End If

            ' bHasChanges records that a real edit occurred, and EndEdit commits the pending row
            ' edit before the column handler runs.
            bHasChanges = True
            e.Row.EndEdit()
            e.Row.EndEdit()

            strNomeProcedura = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            method = Me.GetType.GetMethod(strNomeProcedura)

            If Not method Is Nothing Then
                method.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_pn_controp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim str As String
        Try
            str = ""
            ' str starts empty and is filled from the ANAGRA lookup; its text is then copied into
            ' the display column xx_controp.
            oCldIedf.ValCodiceDb(e.Row("pn_controp").ToString, strDittaCorrente, "ANAGRA", "N", str)
            e.Row("xx_controp") = str
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_pn_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim str As String

        Try
            str = ""
            ' The same lookup fills the description column xx_conto for the main account.
            oCldIedf.ValCodiceDb(e.Row("pn_conto").ToString, strDittaCorrente, "ANAGRA", "N", str)
            e.Row("xx_conto") = str

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Left empty but overridable; because AfterColUpdate finds it by reflection, a subclass can
    ''' attach logic here.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_pn_datini(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_pn_datfin(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub

    Public Overridable Function SalvaDatiImportati(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Try
            ' The class-level flags bCa2 and bRitenuteIntegrate go to the data layer together with
            ' the company code and the imported DataSet.
            Return oCldIedf.SalvaDatiImportati(strDitta, ds, bCa2, bRitenuteIntegrate)
        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me)) Else ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))

        End Try

    End Function


#End Region


End Class
