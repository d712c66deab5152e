Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' The Intrastat movements (intrac) of one presentation period and side (strTipork "A"
''' purchases, "C" sales), edited in the grid of screen 207 FRMICSDAT: opened from the menu
''' (FRMICSEDA picks the period) or from an accounting registration (the call parameters).
''' </summary>
Public Class CLEICSDAT
    Inherits CLE__BASE

    Public oCldSdat As CLDICSDAT

    ''' <summary>"A" purchases, "C" sales.</summary>
    Public strTipork As String = "C"
    ''' <summary>The company's periodicity for strTipork: M, T, A, or N (not liable, none set).</summary>
    Public strPeriodicita As String = "N"
    ''' <summary>"N" normal movements only, "S" adjustments only, "X" both.</summary>
    Public strRettifica As String = "X"
    ''' <summary>0 every account, -1 none (a new set of movements), otherwise that account.</summary>
    Public lConto As Integer = 0
    Public nAnnpar As Integer = 0
    Public strAlfpar As String = " "
    Public lNumpar As Integer = 0
    Public strDatreg As String = ""
    Public lNumreg As Integer = 0
    Public nMesePres As Integer = 0
    Public nTrimPres As Integer = 0
    Public nAnnoPres As Integer = 0
    Public strDatdoc As String = ""
    Public lNumdoc As Integer = 0
    Public strAlfdoc As String = " "
    Public lNumpro As Integer = 0
    Public strAlfpro As String = " "
    Public lNumpro2 As Integer = 0
    Public strAlfpro2 As String = " "
    Public nNaturaDa As Integer = 0
    Public nNaturaA As Integer = 0

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDICSDAT"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldSdat = CType(ocldBase, CLDICSDAT)
        If strNomeTabella = "" Then strNomeTabella = "INTRAC"
        Return True
    End Function

    Private Sub Errore(ByVal ex As Exception)
        If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
    End Sub

    ''' <summary>"A" (purchases) when the causal's register is the purchase one, otherwise "C".</summary>
    Public Overridable Function GetTiporkFomCausale(ByVal nCausale As Integer) As String
        Try
            Return If(oCldSdat.LeggiTipregCausale(strDittaCorrente, nCausale) = "A", "A", "C")
        Catch ex As Exception
            Errore(ex)
        End Try
        Return "C"
    End Function

    ''' <summary>Sets strPeriodicita to the company's periodicity for side strTipo in year nAnno ("N" when none is set).</summary>
    Public Overridable Sub TrovaPeriodicità(ByVal nAnno As Integer, ByVal strTipo As String)
        Try
            strPeriodicita = oCldSdat.LeggiPeriodicita(strDittaCorrente, strTipo)
            If strPeriodicita = "" Then strPeriodicita = "N"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            Dim dtDatreg As Date = If(IsDate(strDatreg), NTSCDate(strDatreg), NTSCDate("01/01/1900"))
            If Not oCldSdat.LeggiIntrac(strDitta, strTipork, nAnnoPres, nMesePres, nTrimPres, strRettifica, lConto, dtDatreg, lNumreg, nNaturaDa, nNaturaA, ds) Then Return False
            SetDefaultValue(ds)
            dsShared = ds
            AddHandler dsShared.Tables("INTRAC").ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables("INTRAC").ColumnChanged, AddressOf Me.AfterColUpdate
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>A new row belongs to the company, side and period opened, and to the registration when opened from one.</summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            With ds.Tables("INTRAC")
                For Each dc As DataColumn In .Columns
                    If Not dc.ColumnName.StartsWith("ik_") Then Continue For
                    If dc.DataType Is GetType(String) Then
                        dc.DefaultValue = " "
                    ElseIf dc.DataType IsNot GetType(Date) Then
                        dc.DefaultValue = 0
                    End If
                Next
                .Columns("codditt").DefaultValue = strDittaCorrente
                .Columns("ik_tipork").DefaultValue = strTipork
                .Columns("ik_annopres").DefaultValue = nAnnoPres
                .Columns("ik_mesepres").DefaultValue = nMesePres
                .Columns("ik_trimpres").DefaultValue = nTrimPres
                .Columns("ik_rettif").DefaultValue = If(strRettifica = "S", "S", "N")
                .Columns("ik_solovalstat").DefaultValue = "N"
                If lConto > 0 Then .Columns("ik_conto").DefaultValue = lConto
                .Columns("ik_annpar").DefaultValue = nAnnpar
                .Columns("ik_alfpar").DefaultValue = strAlfpar
                .Columns("ik_numpar").DefaultValue = lNumpar
                .Columns("ik_pnnumreg").DefaultValue = lNumreg
                If lNumreg > 0 AndAlso IsDate(strDatreg) Then .Columns("ik_pndatreg").DefaultValue = NTSCDate(strDatreg)
            End With
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If ValoriUguali(NTSCStr(e.ProposedValue), NTSCStr(e.Row(e.Column.ColumnName))) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            Dim metodo As MethodInfo = Me.GetType.GetMethod("BeforeColUpdate_" & e.Column.ColumnName.ToLower)
            If metodo IsNot Nothing Then metodo.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The account must be a customer/supplier of the company; its name, state and VAT number come along.</summary>
    Public Overridable Sub BeforeColUpdate_ik_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCInt(e.ProposedValue) = 0 Then Exit Sub
            Dim dtt As DataTable = oCldSdat.LeggiAnagra(strDittaCorrente, NTSCInt(e.ProposedValue))
            If dtt.Rows.Count = 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130990467064246601, "Cliente/fornitore inesistente.")))
                Exit Sub
            End If
            e.Row("xx_conto") = NTSCStr(dtt.Rows(0)("an_descr1"))
            e.Row("xx_stato") = NTSCStr(dtt.Rows(0)("an_stato"))
            e.Row("xx_pariva") = NTSCStr(dtt.Rows(0)("an_pariva"))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Each new or changed movement needs its customer/supplier and the presentation period of the periodicity.</summary>
    Public Overrides Function TestPreSalva() As Boolean
        Try
            For Each dtr As DataRow In dsShared.Tables("INTRAC").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                If NTSCInt(dtr("ik_conto")) <= 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130990467064246602, "Indicare il cliente/fornitore del movimento.")))
                    Return False
                End If
                If NTSCInt(dtr("ik_annopres")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130990467064246603, "Indicare l'anno di presentazione.")))
                    Return False
                End If
                If strPeriodicita = "M" AndAlso (NTSCInt(dtr("ik_mesepres")) < 1 Or NTSCInt(dtr("ik_mesepres")) > 12) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130990467064246604, "Indicare il mese di presentazione (da 1 a 12).")))
                    Return False
                End If
                If strPeriodicita = "T" AndAlso (NTSCInt(dtr("ik_trimpres")) < 1 Or NTSCInt(dtr("ik_trimpres")) > 4) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130990467064246605, "Indicare il trimestre di presentazione (da 1 a 4).")))
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Writes the grid's changes; a new movement takes the company's next progressive.</summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Try
            If Not bDelete AndAlso Not TestPreSalva() Then Return False
            Dim nProgr As Integer = oCldSdat.UltimoProgr(strDittaCorrente)
            For Each dtr As DataRow In dsShared.Tables("INTRAC").Select(Nothing, Nothing, DataViewRowState.Added)
                If NTSCInt(dtr("ik_progr")) = 0 Then
                    nProgr += 1
                    dtr("ik_progr") = nProgr
                End If
            Next
            Dim dtt As DataTable = dsShared.Tables("INTRAC")
            If Not oCldSdat.ScriviTabellaSemplice(strDittaCorrente, "intrac", dtt, strActLogProg, strActLogNomOggLog, strActLogDesLog) Then Return False
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function

    ''' <summary>Undoes the edits of row nRow of those strFilter shows.</summary>
    Public Overridable Overloads Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("INTRAC").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Errore(ex)
        End Try
        Return False
    End Function
End Class
