''' <summary>
''' The cash points of the point of sale (library BEREPUCA), for the screen FRMREPUCA and its dialog
''' FRMREFILP (206): the table TABREPC edited in a grid (a code, the computer that works as it, its
''' department, cash register device and POS terminal, checked against their tables), the check that a
''' cash point no document, cash movement or closing names is the only one that can go, and the
''' payment methods enabled on a cash point with the account of their takings (repcpaga). No file
''' defined it; written from the screens' calls and its data class CLDREPUCA (486). It stands on
''' CLERECORE (373), which gives it the name of this computer (GetPcNameNoImpersonifica).
''' </summary>
Public Class CLEREPUCA
    Inherits CLERECORE

    Public oCldPuca As CLDREPUCA
    ''' <summary>The payment methods of the cash point strCodrepcFilp that ApriFilp loaded.</summary>
    Public dttFilp As DataTable
    Public strCodrepcFilp As String = ""
    Public bHasChangesFilp As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDREPUCA"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldPuca = CType(ocldBase, CLDREPUCA)
        Return True
    End Function

    Private Sub Errore(ByVal ex As Exception)
        If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Sub

#Region " Punti cassa "
    ''' <summary>The cash points of strDitta (TABREPC of ds, with the descriptions xx_codrere, xx_codreec, xx_codcpos).</summary>
    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not oCldPuca.ApriPuntiCassa(strDitta, ds) Then Return False
            oCldPuca.SetTableDefaultValueFromDB("TABREPC", ds)
            SetDefaultValue(ds)
            dsShared = ds
            AddHandler dsShared.Tables("TABREPC").ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables("TABREPC").ColumnChanged, AddressOf Me.AfterColUpdate
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        With ds.Tables("TABREPC")
            .Columns("codditt").DefaultValue = strDittaCorrente
            .Columns("tb_codrepc").DefaultValue = ""
            .Columns("tb_desrepc").DefaultValue = ""
            .Columns("tb_nomepc").DefaultValue = ""
            .Columns("tb_stampd").DefaultValue = ""
            .Columns("tb_note").DefaultValue = ""
            .Columns("tb_fittizio").DefaultValue = "N"
            .Columns("tb_codrere").DefaultValue = 0
            .Columns("tb_codreec").DefaultValue = 0
            .Columns("tb_codcpos").DefaultValue = 0
            .Columns("tb_numregi").DefaultValue = 0
            .Columns("xx_codrere").DefaultValue = ""
            .Columns("xx_codreec").DefaultValue = ""
            .Columns("xx_codcpos").DefaultValue = ""
        End With
    End Sub

    ''' <summary>A change of a column goes through BeforeColUpdate_column, when there is one (the codes checked against their tables).</summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If ValoriUguali(NTSCStr(e.ProposedValue), NTSCStr(e.Row.Item(e.Column.ColumnName))) Then Return
            Dim oMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod("BeforeColUpdate_" & e.Column.ColumnName.ToLower)
            If oMethod IsNot Nothing Then oMethod.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Checks the code e.ProposedValue in strTabella and writes its description into strColDes; an unknown code is refused with strMsg.</summary>
    Private Sub ControllaCodice(ByVal e As DataColumnChangeEventArgs, ByVal strTabella As String, ByVal strColDes As String, ByVal strMsg As String)
        Dim strDes As String = ""
        If NTSCInt(e.ProposedValue) = 0 Then
            e.Row.Item(strColDes) = ""
        ElseIf oCldPuca.ValCodiceDb(NTSCStr(NTSCInt(e.ProposedValue)), strDittaCorrente, strTabella, "N", strDes, Nothing) Then
            e.Row.Item(strColDes) = strDes
        Else
            ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            e.ProposedValue = e.Row.Item(e.Column.ColumnName)
        End If
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codrere(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ControllaCodice(e, "TABRERE", "xx_codrere", oApp.Tr(Me, 130100000000020601, "Reparto inesistente."))
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codreec(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ControllaCodice(e, "TABREEC", "xx_codreec", oApp.Tr(Me, 130100000000020602, "Registratore di cassa inesistente."))
    End Sub

    Public Overridable Sub BeforeColUpdate_tb_codcpos(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ControllaCodice(e, "TABCPOS", "xx_codcpos", oApp.Tr(Me, 130100000000020603, "Terminale POS inesistente."))
    End Sub

    ''' <summary>A fictitious cash point has no department of its own and no cash register device.</summary>
    Public Overridable Sub BeforeColUpdate_tb_fittizio(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        If NTSCStr(e.ProposedValue) = "S" Then
            e.Row.Item("tb_codreec") = 0
        End If
    End Sub

    ''' <summary>The added and changed cash points need a code not used by another and the computer that works as them.</summary>
    Public Overrides Function TestPreSalva() As Boolean
        Try
            For Each dtr As DataRow In dsShared.Tables("TABREPC").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                Dim strCod As String = NTSCStr(dtr!tb_codrepc).Trim
                If strCod = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020604, "Indicare il codice del punto cassa (nome PC o sessione terminal).")))
                    Return False
                End If
                If dsShared.Tables("TABREPC").Select("tb_codrepc = " & CStrSQL(strCod)).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020605, "Esiste già un punto cassa con il codice |" & strCod & "|.")))
                    Return False
                End If
                If NTSCStr(dtr!tb_nomepc).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020606, "Indicare il nome del PC del punto cassa |" & strCod & "|.")))
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function

    ''' <summary>Writes the cash points; the payment methods of those deleted go with them.</summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Try
            Dim lstCanc As New List(Of String)
            For Each dtr As DataRow In dsShared.Tables("TABREPC").Select("", "", DataViewRowState.Deleted)
                lstCanc.Add(NTSCStr(dtr.Item("tb_codrepc", DataRowVersion.Original)))
            Next
            If Not MyBase.Salva(bDelete) Then Return False
            For Each strCod As String In lstCanc
                oCldPuca.CancellaFilp(strDittaCorrente, strCod)
            Next
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function

    ''' <summary>True when cash point strCodrepc can be deleted: no document, cash movement or closing names it.</summary>
    Public Overridable Function TestInUso(ByVal strCodrepc As String) As Boolean
        Try
            If NTSCStr(strCodrepc).Trim = "" Then Return True
            If oCldPuca.ContaUtilizzi(strDittaCorrente, strCodrepc) > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020607, "Il punto cassa |" & strCodrepc & "| è utilizzato in documenti, movimenti o chiusure di cassa. Impossibile cancellarlo.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function

    ''' <summary>The departments of plant nCodstab.</summary>
    Public Overridable Function GetRepaDaStab(ByVal nCodstab As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldPuca.GetRepaDaStab(strDittaCorrente, nCodstab, dttOut)
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function
#End Region

#Region " Forme di pagamento del punto cassa "
    ''' <summary>The payment methods of cash point strCodrepc (dttOut, kept as dttFilp).</summary>
    Public Overridable Function ApriFilp(ByVal strCodrepc As String, ByRef dttOut As DataTable) As Boolean
        Try
            strCodrepcFilp = NTSCStr(strCodrepc)
            If Not oCldPuca.ApriFilp(strDittaCorrente, strCodrepcFilp, dttOut) Then Return False
            dttOut.Columns("codditt").DefaultValue = strDittaCorrente
            dttOut.Columns("pp_codrepc").DefaultValue = strCodrepcFilp
            dttOut.Columns("pp_codpaga").DefaultValue = 0
            dttOut.Columns("pp_contrinc").DefaultValue = 0
            dttOut.Columns("xx_codpaga").DefaultValue = ""
            dttOut.Columns("xx_contrinc").DefaultValue = ""
            dttFilp = dttOut
            AddHandler dttFilp.ColumnChanging, AddressOf Me.BeforeColUpdateFilp
            AddHandler dttFilp.ColumnChanged, Sub(sender As Object, e As DataColumnChangeEventArgs) bHasChangesFilp = True
            AddHandler dttFilp.RowDeleted, Sub(sender As Object, e As DataRowChangeEventArgs) bHasChangesFilp = True
            bHasChangesFilp = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function

    ''' <summary>The payment (TABPAGA) and the account of the takings (ANAGRA) must exist; their descriptions follow.</summary>
    Public Overridable Sub BeforeColUpdateFilp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strDes As String = ""
        Try
            Select Case e.Column.ColumnName.ToLower
                Case "pp_codpaga"
                    If NTSCInt(e.ProposedValue) = 0 Then
                        e.Row.Item("xx_codpaga") = ""
                    ElseIf oCldPuca.ValCodiceDb(NTSCStr(NTSCInt(e.ProposedValue)), strDittaCorrente, "TABPAGA", "N", strDes, Nothing) Then
                        e.Row.Item("xx_codpaga") = strDes
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020608, "Pagamento inesistente.")))
                        e.ProposedValue = e.Row.Item("pp_codpaga")
                    End If
                Case "pp_contrinc"
                    If NTSCInt(e.ProposedValue) = 0 Then
                        e.Row.Item("xx_contrinc") = ""
                    ElseIf oCldPuca.ValCodiceDb(NTSCStr(NTSCInt(e.ProposedValue)), strDittaCorrente, "ANAGRA", "N", strDes, Nothing) Then
                        e.Row.Item("xx_contrinc") = strDes
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020609, "Conto inesistente.")))
                        e.ProposedValue = e.Row.Item("pp_contrinc")
                    End If
            End Select
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the payment methods of the cash point when they changed. Each needs a payment, once
    ''' only, and the account of its takings (checks skipped with bDelete).
    ''' </summary>
    Public Overridable Function SalvaFilp(ByVal bDelete As Boolean) As Boolean
        Try
            If dttFilp Is Nothing OrElse Not bHasChangesFilp Then Return True
            If Not bDelete Then
                For Each dtr As DataRow In dttFilp.Select("", "", DataViewRowState.CurrentRows)
                    If NTSCInt(dtr!pp_codpaga) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020610, "Indicare il pagamento.")))
                        Return False
                    End If
                    If dttFilp.Select("pp_codpaga = " & NTSCInt(dtr!pp_codpaga)).Length > 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020611, "Il pagamento |" & NTSCInt(dtr!pp_codpaga) & "| è già abilitato sul punto cassa.")))
                        Return False
                    End If
                    If NTSCInt(dtr!pp_contrinc) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000020612, "Indicare la contropartita di incasso del pagamento |" & NTSCInt(dtr!pp_codpaga) & "|.")))
                        Return False
                    End If
                Next
            End If
            If Not oCldPuca.SalvaFilp(strDittaCorrente, strCodrepcFilp, dttFilp) Then Return False
            dttFilp.AcceptChanges()
            bHasChangesFilp = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
    End Function
#End Region
End Class
