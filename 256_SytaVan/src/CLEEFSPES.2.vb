' Manages the header rows of the SPTESTATE table and their detail rows in SPRIGHE, both held in
' the shared dataset. A change handler on the account column checks the proposed account against
' ANAGRA and, depending on strQuadro, fills the header's identifier, personal or company data and
' state codes. TestateSalva first calls TestatePreSalva, which requires a nonzero account and no
' duplicate quadro/identifier/account, then appends a copy of the edited row with zeroed amounts.
' TestateCancella removes every row for a quadro/identifier pair from both tables, and
' TestateRipristina undoes pending edits on one filtered row. TestateSalva and TestateRipristina
' both clear bTestateHasChanges, which TestateRecordIsChanged exposes.
Imports System.Math
Imports System.Data.SqlDbType
Imports System.Data.OleDb
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "Dichiarazioni"

#End Region
    'Variabile di appoggio

#Region "Colonne dei descrittori"
    ''' <summary>
    ''' On a zero, invalid or sub-account code the proposed value is set back to the current one,
    ''' which cancels the change and leaves the row's derived fields as they were.
    ''' </summary>
    Public Overridable Sub TestateBeforeColUpdate_spt_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbAnagra As New DataTable
        Dim dtbStato As New DataTable
        Dim strTemp As String = ""
        Dim varTemp As String
        Dim dtrAnagra1 As DataRow
        ' Company setting read once per change; when true, the account description is used as the
        ' identifier if no VAT number or tax code is found below.
        Dim bEsatti As Boolean = oCldSpes.GetSettingBusDitt(strDittaCorrente, "BSEFSPES", "OPZIONI", ".", "ConsentiPIeCFNulli", "-1", " ", "-1")

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130239930553685488, "Attenzione!" & vbCrLf & "Inserire un numero Conto valido.")))
                Exit Sub
            End If
            ' On success dtbAnagra holds the account record; every later step reads Rows(0) of it.
            If Not ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strTemp, dtbAnagra, "", "", "") Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130239930882702028, "Attenzione!" & vbCrLf & "Codice cliente/fornitore non corretto.")))
                Exit Sub
            End If
            If NTSCStr(dtbAnagra.Rows(0)("an_tipo")) = "S" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129349977198775273, "Attenzione!" & vbCrLf & "Il Conto indicato non può far parte dei Sottoconti.")))
                Exit Sub
            End If
            ' The proposed value has passed all checks, so the derived fields are overwritten from
            ' the account record.
            e.Row.Item("spt_tipoconto") = NTSCStr(dtbAnagra.Rows(0)("an_tipo"))
            e.Row.Item("xx_conto") = NTSCStr(dtbAnagra.Rows(0)("an_descr1"))
            ' Starts as valid and is set to "N" only by a failed identifier check in the branches
            ' below.
            e.Row.Item("spt_picfok") = "S"

            dtrAnagra1 = dtbAnagra.Rows(0)

            ' Picks the first usable identifier in a fixed order. For example, in quadro FA with
            ' an_pariva "0" and a filled an_codfis, the VAT branch is skipped because "0" counts
            ' as empty, and the tax code becomes spt_idenCF and is checked with CheckCfpi(3, ...).
            Select Case strQuadro
                Case "FA", "SA"
                    If Not NTSCStr(dtrAnagra1("an_pariva")).Trim = "" And Not NTSCStr(dtrAnagra1("an_pariva")).Trim = "0" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_pariva"))
                        If Not oApp.CheckCfpi(2, NTSCStr(dtrAnagra1("an_pariva"))) Then
                            e.Row.Item("spt_picfok") = "N"
                        End If
                    ElseIf Not NTSCStr(dtrAnagra1("an_codfis")).Trim = "" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_codfis"))
                        If Not oApp.CheckCfpi(3, NTSCStr(dtrAnagra1("an_codfis"))) Then
                            e.Row.Item("spt_picfok") = "N"
                        End If
                    ElseIf bEsatti Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_descr1")).Trim
                        If NTSCStr(dtrAnagra1("an_tpsogiva")) = "N" Then
                            e.Row.Item("spt_picfok") = "N"
                        End If
                    End If
                ' Same VAT-first order as FA/SA, but the tax code is checked only when an_tpsogiva
                ' is "N", and foreign VAT and foreign tax code are tried before the description
                ' fallback; none of these foreign values is checked.
                Case "BL"
                    If Not NTSCStr(dtrAnagra1("an_pariva")).Trim = "" And Not NTSCStr(dtrAnagra1("an_pariva")).Trim = "0" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_pariva"))
                        If Not oApp.CheckCfpi(2, NTSCStr(dtrAnagra1("an_pariva"))) Then
                            e.Row.Item("spt_picfok") = "N"
                        End If
                    ElseIf Not NTSCStr(dtrAnagra1("an_codfis")).Trim = "" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_codfis"))
                        If NTSCStr(dtrAnagra1("an_tpsogiva")) = "N" Then
                            If Not oApp.CheckCfpi(3, NTSCStr(dtrAnagra1("an_codfis"))) Then
                                e.Row.Item("spt_picfok") = "N"
                            End If
                        End If
                    ElseIf NTSCStr(dtrAnagra1("an_estpariva")).Trim <> "" And NTSCStr(dtrAnagra1("an_estpariva")).Trim <> "0" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_estpariva"))
                    ElseIf Not NTSCStr(dtrAnagra1("an_codfisest")).Trim = "" Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_codfisest"))
                    ElseIf bEsatti Then
                        e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_descr1")).Trim
                    End If
                ' Every other quadro uses the account number itself as the identifier.
                Case Else '"FR","NR"
                    e.Row.Item("spt_idenCF") = NTSCStr(dtrAnagra1("an_conto"))
            End Select

            dtrAnagra1 = Nothing

            dtrAnagra1 = dtbAnagra.Rows(0)

            ' Second pass fills the personal or company data; in BL, FN and SE it depends on
            ' an_persfg, and any other value than "F" or "G" leaves these fields untouched.
            Select Case strQuadro
                Case "BL", "FN", "SE"
                    varTemp = NTSCStr(dtrAnagra1("an_persfg"))
                    If varTemp = "F" Then
                        e.Row.Item("spt_cognome") = NTSCStr(dtrAnagra1("an_cognome"))
                        e.Row.Item("spt_nome") = NTSCStr(dtrAnagra1("an_nome"))
                        ' The birth date is stored as a short date string, so its format follows
                        ' the current culture.
                        e.Row.Item("spt_datnasc") = NTSCDate(dtrAnagra1("an_datnasc")).ToShortDateString
                        e.Row.Item("spt_comuest") = NTSCStr(dtrAnagra1("an_citnasc"))
                        e.Row.Item("spt_provest") = NTSCStr(dtrAnagra1("an_pronasc"))
                        If Not NTSCStr(dtrAnagra1("an_stato")).Trim = "" Then
                            ' The state code is looked up in TABSTAT; if it is not found, the
                            ' state fields keep their previous values.
                            If oCldSpes.ValCodiceDb(NTSCStr(dtrAnagra1("an_stato")), strDittaCorrente, "TABSTAT", "S", strTemp, dtbStato, "", "", "") Then
                                e.Row.Item("spt_statestnasc") = NTSCStr(dtbStato.Rows(0)("tb_cod770"))
                                e.Row.Item("xx_desstat") = NTSCStr(dtbStato.Rows(0)("tb_desstat"))
                            End If
                            dtbStato.Clear()
                            dtbStato.Dispose()
                        End If
                    ElseIf varTemp = "G" Then
                        e.Row.Item("spt_ragsoc") = NTSCStr(dtrAnagra1("an_descr1"))
                        e.Row.Item("spt_cittest") = NTSCStr(dtrAnagra1("an_citta"))
                        If Not NTSCStr(dtrAnagra1("an_stato")).Trim = "" Then
                            If oCldSpes.ValCodiceDb(NTSCStr(dtrAnagra1("an_stato")), strDittaCorrente, "TABSTAT", "S", strTemp, dtbStato, "", "", "") Then
                                e.Row.Item("spt_statest") = NTSCStr(dtbStato.Rows(0)("tb_cod770"))
                                e.Row.Item("xx_desstat") = NTSCStr(dtbStato.Rows(0)("tb_desstat"))
                            End If
                            dtbStato.Clear()
                            dtbStato.Dispose()
                        End If
                        e.Row.Item("spt_indirest") = NTSCStr(dtrAnagra1("an_indir"))
                    End If
                Case Else
                    e.Row.Item("spt_pariva") = NTSCStr(dtrAnagra1("an_pariva"))
            End Select
            ' The tax code is copied only for quadri outside this list.
            Select Case strQuadro
                Case "BL", "FN", "SE", "FR", "NR"
                Case Else
                    e.Row.Item("spt_codfis") = NTSCStr(dtrAnagra1("an_codfis"))
            End Select
            ' For BL and SE the foreign VAT number wins, then the foreign tax code, then the
            ' domestic tax code; if all are empty spT_idiva is left as it was.
            Select Case strQuadro
                Case "BL", "SE"
                    If Not NTSCStr(dtrAnagra1("an_estpariva")).Trim = "" Then
                        e.Row.Item("spT_idiva") = NTSCStr(dtrAnagra1("an_estpariva"))
                    ElseIf Not NTSCStr(dtrAnagra1("an_codfisest")).Trim = "" Then
                        e.Row.Item("spT_idiva") = NTSCStr(dtrAnagra1("an_codfisest"))
                    ElseIf Not NTSCStr(dtrAnagra1("an_codfis")).Trim = "" Then
                        e.Row.Item("spT_idiva") = NTSCStr(dtrAnagra1("an_codfis"))
                    End If
            End Select

            dtrAnagra1 = Nothing

        Catch exc As Exception
            ' Depending on GestErrorCallThrow the error is either rethrown to the caller or sent
            ' as a remote event and the handler returns normally.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, "", oApp.InfoError, "", False)))
        Finally
            ' Runs on every exit path, including the early Exit Sub branches.
            dtbAnagra.Clear()
            dtbAnagra.Dispose()
            dtbStato.Clear()
            dtbStato.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Removes detail rows and header rows whose quadro matches exactly and whose identifier
    ''' matches regardless of case; returns False only if an exception is handled without being
    ''' rethrown.
    ''' </summary>
    Public Overridable Function TestateCancella(ByVal strQuadro As String, ByVal strIdenCF As String) As Boolean
        Dim i As Integer = 0

        Try

            ' Walks backwards so indexes stay valid while rows are deleted.
            For i = dsShared.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsShared.Tables("SPRIGHE").Rows(i)("sp_quadro")) = strQuadro And NTSCStr(dsShared.Tables("SPRIGHE").Rows(i)("sp_idencf")).ToLower = strIdenCF.ToLower Then
                    dsShared.Tables("SPRIGHE").Rows(i).Delete()
                End If
            Next
            ' Accepting changes removes the deleted rows from the table at once instead of keeping
            ' them as pending deletions.
            dsShared.Tables("SPRIGHE").AcceptChanges()

            ' Headers are removed after their detail rows, with the same quadro/identifier match.
            For i = dsShared.Tables("SPTESTATE").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsShared.Tables("SPTESTATE").Rows(i)("spt_quadro")) = strQuadro And NTSCStr(dsShared.Tables("SPTESTATE").Rows(i)("spt_idencf")).ToLower = strIdenCF.ToLower Then
                    dsShared.Tables("SPTESTATE").Rows(i).Delete()
                End If
            Next
            dsShared.Tables("SPTESTATE").AcceptChanges()

            TestateCancella = True

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, "", oApp.InfoError, "", False)))
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Validation step of TestateSalva; it shows a message and returns False on the first failed
    ''' rule.
    ''' </summary>
    Public Overridable Function TestatePreSalva(ByRef dtrT As DataRow) As Boolean
        Try
            If NTSCInt(dtrT("spt_conto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130240697041649301, "Attenzione!" & vbCrLf & "Indicare un numero Conto valido.")))
                Return False
            End If

            ' Duplicate check over rows already in SPTESTATE: a row with the same quadro,
            ' identifier and account blocks the save. CStrSQL builds the string literals for the
            ' filter; the account is compared as a number.
            If dsShared.Tables("SPTESTATE").Select("spt_quadro = " & CStrSQL(NTSCStr(dtrT("spt_quadro"))) & _
                                                   " AND spt_idencf = " & CStrSQL(NTSCStr(dtrT("spt_idencf"))) & _
                                                   " AND spt_conto = " & NTSCInt(dtrT("spt_conto"))).Length > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130240697144729431, "Attenzione!" & vbCrLf & "Esistono già dati, con queste caratteristiche, per il quadro corrente.")))
                Return False
            End If

            TestatePreSalva = True

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, "", oApp.InfoError, "", False)))
            ' Unlike the other handlers, an error handled here returns False explicitly, so
            ' TestateSalva stops.
            Return False
        Finally
        End Try
    End Function

#End Region
#Region "Supporto comune"

    ''' <summary>
    ''' Reflects bTestateHasChanges, which TestateSalva and TestateRipristina reset to False.
    ''' </summary>
    Public ReadOnly Property TestateRecordIsChanged() As Boolean
        Get
            Return bTestateHasChanges
        End Get
    End Property

    ''' <summary>
    ''' nRow indexes the rows returned by the strFilter selection on dsTestateShared, not the whole
    ''' table. Any exception is swallowed, so a bad index or filter just returns False and leaves
    ''' the flag unchanged.
    ''' </summary>
    Public Overridable Function TestateRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsTestateShared.Tables("SPTESTATE").Select(strFilter)(nRow).RejectChanges()

            bTestateHasChanges = False

            TestateRipristina = True
        Catch exc As Exception
        End Try
    End Function

    ''' <summary>
    ''' Appends the edited row dtrT as a new SPTESTATE row; nothing is added if TestatePreSalva
    ''' rejects it.
    ''' </summary>
    Public Overridable Function TestateSalva(ByRef dtrT As DataRow) As Boolean
        'Insert della Testa, riverrà aggiornata qui
        Dim dtrNew As DataRow

        Try
            If Not TestatePreSalva(dtrT) Then Return False

            ' Rows.Add() with no values creates a row with column defaults; it is the last row and
            ' is fetched by index just below.
            dsShared.Tables("SPTESTATE").Rows.Add()

            dtrNew = dsShared.Tables("SPTESTATE").Rows(dsShared.Tables("SPTESTATE").Rows.Count - 1)

            With dtrNew
                .Item("codditt") = strDittaCorrente
                .Item("spt_quadro") = NTSCStr(dtrT("spt_quadro"))
                .Item("spt_idencf") = NTSCStr(dtrT("spt_idencf"))
                .Item("spt_tipoconto") = NTSCStr(dtrT("spt_tipoconto"))
                .Item("spt_conto") = NTSCInt(dtrT("spt_conto"))
                .Item("xx_conto") = NTSCStr(dtrT("xx_conto"))
                .Item("spt_pariva") = NTSCStr(dtrT("spt_pariva"))
                .Item("spt_codfis") = NTSCStr(dtrT("spt_codfis"))
                .Item("spt_cognome") = NTSCStr(dtrT("spt_cognome"))
                .Item("spt_nome") = NTSCStr(dtrT("spt_nome"))
                .Item("spt_ragsoc") = NTSCStr(dtrT("spt_ragsoc"))
                .Item("spt_datnasc") = NTSCStr(dtrT("spt_datnasc"))
                .Item("spt_comuest") = NTSCStr(dtrT("spt_comuest"))
                .Item("spt_provest") = NTSCStr(dtrT("spt_provest"))
                ' State codes are stored as integers, while the change handler writes them as
                ' strings.
                .Item("spt_statestnasc") = NTSCInt(dtrT("spt_statestnasc"))
                .Item("spt_cittest") = NTSCStr(dtrT("spt_cittest"))
                .Item("spt_statest") = NTSCInt(dtrT("spt_statest"))
                .Item("spt_indirest") = NTSCStr(dtrT("spt_indirest"))
                .Item("spt_idiva") = NTSCStr(dtrT("spt_idiva"))
                .Item("spt_nolleas") = NTSCStr(dtrT("spt_nolleas"))

                'Operativi: inizializzo a 0 gli importi
                .Item("spt_imponibatt") = 0
                ' Amount and total columns of a new header always start at 0; only the descriptive
                ' fields are copied from dtrT.
                .Item("spt_impostaatt") = 0
                .Item("spt_ivanonespatt") = 0
                .Item("spt_impserv") = 0
                .Item("spt_imponibvaratt") = 0
                .Item("spt_impvaratt") = 0

                .Item("spt_imponibpass") = 0
                .Item("spt_impostapass") = 0
                .Item("spt_ivanonesppass") = 0
                .Item("spt_imponibvarpass") = 0
                .Item("spt_impvarpass") = 0

                .Item("spt_tipopbl") = 0

                .Item("xx_opattive") = 0
                .Item("xx_oppassive") = 0

                ' A new header starts unselected.
                .Item("xxx_sel") = "N"

            End With

            ' The new row becomes Unchanged, and dtrT's edits are committed, so a later
            ' RejectChanges on dtrT has nothing to undo.
            dsShared.Tables("SPTESTATE").AcceptChanges()
            dtrT.AcceptChanges()

            bTestateHasChanges = False

            TestateSalva = True

        Catch exc As Exception
            ' When the error is not rethrown the function returns its default False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, "", oApp.InfoError, "", False)))
        Finally
        End Try
    End Function

#End Region

End Class
