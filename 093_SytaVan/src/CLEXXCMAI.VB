Imports System.IO
Partial Public Class CLEXXCMAI
    Inherits CLE__BASE
    Public dsSharedAccc As DataSet
    Public strChildParent As String = "" 'serve ad individuare il nodo padre
    Public dttCser As New DataTable
    Public dttCond As New DataTable
    Public dttOpzi As New DataTable
    Public oCldCmai As CLDXXCMAI
    Public bCondividiSottocartelle As Boolean = False
    Public strFiltroEmail As String = ""
    Public strTipoFiltro As String = ""
    Public strCod As String = ""
    Public bNoCartelle As Boolean = False
    Public strTipoRk As String
    Public strSerie As String
    Public lAnno As Integer
    Public lNum As Integer
    Public lVers As Integer
    Public lRata As Integer
    Public lOppo As Integer
    Public lAtt As Integer
    Public lChia As Integer
    Public lContr As Integer
    Public lConto As Integer
    Public lCampagna As Integer
    Public strAllegatiDir As String
    Public dttTutteThread As DataTable
    Public dttAggThread As DataTable
    Public bStop As Boolean
    Public bHasChangesAccc As Boolean
    Public bHasChangesOpzi As Boolean
    Public strDittaCorrenteAccc As String
    Public dsSharedRegole As DataSet
    Public lUltimiMesi As Integer = 9999
    Public bInAgg As Boolean
    Public strLastEmailConnOpen As String = ""

    Public strImapPref As String = "$1"
    Public strImapSep As String = "/"
    Public swOut As StreamWriter = Nothing
    Public srIn As StreamReader = Nothing

    Public oCleGmai As CLEEMGMAI = Nothing

    Private Moduli_P As Integer = 0
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 32
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Private ModuliSup_P As Integer = 40
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXCMAI"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldCmai = CType(ocldBase, CLDXXCMAI)
        oCldCmai.Init(oApp)

        Return True
    End Function
#Region "EVENTI GESTISCI"
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ThrowRemoteEvent(e)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Function CaricaCartelle(ByVal strOperat As String, ByRef dsCartelle As DataSet) As Boolean
        Try

            Throw New Exception("MESSAGGIO PER PROGRAMMATORE: questa funzione è stata sostituita da: Public Overridable Function CaricaCartelle(ByVal strDitta As String, ByVal strOperat As String, ByRef dsCartelle As DataSet) As Boolean")

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CaricaCartelle(ByVal strDitta As String, ByVal strOperat As String, ByRef dsCartelle As DataSet) As Boolean
        Try

            If Not oCldCmai.CercaCartelle(strDitta, strOperat, dsCartelle) Then Return False

            If bCondividiSottocartelle Then
                CaricaSottocartelleCondivise(dsCartelle.Tables("EMAILDAC"))
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CaricaSottocartelleCondivise(ByVal dttCondivise As DataTable) As Boolean
        Dim dttCart As DataTable = Nothing
        Try
            For Each RowGrande As DataRow In dttCondivise.Copy().Rows
                'sulle cartelle condivise carico le sottocartelle perchè il comportamente Outlook sulla posta in arrivo è questo
                dttCart = oCldCmai.CercaSottocartelle(CLN__STD.NTSCStr(RowGrande("eda_mailserver")), CLN__STD.NTSCStr(RowGrande("ed_liv1")), CLN__STD.NTSCStr(RowGrande("ed_liv2")), CLN__STD.NTSCStr(RowGrande("ed_liv3")))

                For Each DatarowPkin As DataRow In dttCart.Rows
                    If dttCondivise.Select("eda_mailserver = " & CLN__STD.CStrSQL(RowGrande("eda_mailserver")) & " AND eda_cartella = " & CLN__STD.CStrSQL(DatarowPkin("ed_cartella"))).Length > 0 Then
                        Continue For
                    End If
                    dttCondivise.Rows.Add()
                    Dim rowNuova As DataRow = dttCondivise.Rows(dttCondivise.Rows.Count - 1)

                    rowNuova("codditt") = RowGrande("codditt")
                    rowNuova("eda_mailserver") = RowGrande("eda_mailserver")
                    rowNuova("eda_cartella") = DatarowPkin("ed_cartella")
                    rowNuova("eda_operat") = RowGrande("eda_operat")
                    rowNuova("eda_readonly") = RowGrande("eda_readonly")
                    rowNuova("ed_liv1") = DatarowPkin("ed_liv1")
                    rowNuova("ed_liv2") = DatarowPkin("ed_liv2")
                    rowNuova("ed_liv3") = DatarowPkin("ed_liv3")
                    rowNuova("ed_tipo") = DatarowPkin("ed_tipo")

                    rowNuova("xx_agg") = "N"
                    Select Case CLN__STD.NTSCStr(rowNuova("ed_tipo"))
                        Case "A"
                            rowNuova("xx_ordin") = 1
                        Case "U"
                            rowNuova("xx_ordin") = 2
                        Case "I"
                            rowNuova("xx_ordin") = 3
                        Case "B"
                            rowNuova("xx_ordin") = 4
                        Case "C"
                            rowNuova("xx_ordin") = 5
                        Case Else
                            rowNuova("xx_ordin") = 6
                    End Select
                Next
            Next
            dttCondivise.AcceptChanges()
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        Finally
        End Try
    End Function

    Public Overridable Function CaricaEmail(ByVal strDitta As String, ByVal strUser As String, ByRef dsCmai As DataSet, ByVal bCmai As Boolean, ByVal strL1 As String, Optional ByVal strL2 As String = "", Optional ByVal strL3 As String = "") As Boolean
        Dim dttlocal As New DataTable
        Try

            Dim strDittaTmp As String
            Dim strLiv As String

            strDittaTmp = strDitta
            strDitta = ""

            strLiv = strL1

            If strL2 <> "" Then
                strLiv = strLiv & "\" & strL2
                If strL3 <> "" Then
                    strLiv = strLiv & "\" & strL3
                End If
            End If

            If Not oCldCmai.CaricaEmail(strDitta, strDittaTmp, strLiv, strFiltroEmail, strTipoFiltro, strCod, oApp.User.Nome, bNoCartelle, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChia, lConto, lUltimiMesi, dsCmai, lCampagna) Then Return False

            dsCmai.Tables("EMAILS").Columns.Add("xx_testo") 'è la colonna che contiene il testo delle email

            If Not bCmai Then
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILS"), "EMAILS", "EMAILSI", "em_", "emi_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "eda_", "edai_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "xx_", "xxi_") Then Return False
            End If

            dsShared = dsCmai
            If bCmai Then
                AddHandler dsShared.Tables("EMAILS").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILS").ColumnChanged, AddressOf AfterColUpdate

            Else
                AddHandler dsShared.Tables("EMAILSI").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILSI").ColumnChanged, AddressOf AfterColUpdate
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        Finally
            dttlocal.Clear()
        End Try
    End Function

    Public Overridable Function CaricaEmailDaPercorso(ByVal strDitta As String, ByVal strPath As String, ByVal strUser As String, ByRef dsCmai As DataSet, ByVal bCmai As Boolean) As Boolean
        Try

            If strPath = "Posta in arrivo" Then strDitta = ""

            If Not oCldCmai.CaricaEmailDaPercorso(strDitta, strPath, strUser, strFiltroEmail, strTipoFiltro, strCod, oApp.User.Nome, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChia, lConto, bNoCartelle, lUltimiMesi, dsCmai, lCampagna) Then Return False

            dsCmai.Tables("EMAILS").Columns.Add("xx_testo")
            If Not bCmai Then
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILS"), "EMAILS", "EMAILSI", "em_", "emi_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "eda_", "edai_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "xx_", "xxi_") Then Return False
            End If

            dsShared = dsCmai
            If bCmai Then
                AddHandler dsShared.Tables("EMAILS").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILS").ColumnChanged, AddressOf AfterColUpdate

            Else
                AddHandler dsShared.Tables("EMAILSI").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILSI").ColumnChanged, AddressOf AfterColUpdate
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CaricaEmailDaCerca(ByRef dttCart As DataTable, ByRef dsCmai As DataSet, ByVal bCmai As Boolean) As Boolean
        Try

            If Not oCldCmai.CaricaEmailDaCerca(dttCart, strFiltroEmail, strTipoFiltro, strCod, oApp.User.Nome, strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChia, lConto, lUltimiMesi, dsCmai, lCampagna) Then Return False

            dsCmai.Tables("EMAILS").Columns.Add("xx_testo")
            If Not bCmai Then
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILS"), "EMAILS", "EMAILSI", "em_", "emi_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "eda_", "edai_") Then Return False
                If Not CLN__STD.CambiaPrefissoCampiDatatable(dsCmai.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "xx_", "xxi_") Then Return False
            End If

            dsShared = dsCmai
            If bCmai Then
                AddHandler dsShared.Tables("EMAILS").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILS").ColumnChanged, AddressOf AfterColUpdate

            Else
                AddHandler dsShared.Tables("EMAILSI").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("EMAILSI").ColumnChanged, AddressOf AfterColUpdate
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Sub GeneraTestoSemplice(ByVal bCmai As Boolean)
        Try
            GeneraTestoSemplice(bCmai, "", False, New DataTable)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub GeneraTestoSemplice(ByVal bCmai As Boolean, ByVal strFields As String, ByRef bColonnaText As Boolean, ByRef dttCmai As DataTable)
        Try
            Dim oResult As Object = Nothing
            Dim arrParam As New ArrayList(New Object() {bCmai, strFields, bColonnaText, dttCmai})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrParam, oResult) Then
                bColonnaText = CBool(arrParam(2))
                dttCmai = CType(arrParam(3), DataTable)
                Return
            End If

            If strFields.Trim = "" Then
                Exit Sub
            End If

            bColonnaText = True
            oCldCmai.LeggiTestoEmail(dttCmai, lUltimiMesi, strFields, bColonnaText)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub


    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try

            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString()) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            Dim file As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim method As System.Reflection.MethodInfo = Me.GetType.GetMethod(file)

            If Not (method Is Nothing) Then
                method.Invoke(Me, New Object() {sender, e})
            End If

            Return
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            e.Row.EndEdit()
            e.Row.EndEdit()
            Dim file As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim method As System.Reflection.MethodInfo = Me.GetType.GetMethod(file)

            If Not (method Is Nothing) Then
                method.Invoke(Me, New Object() {sender, e})
            End If
            dsShared.AcceptChanges()

            Return
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))

        End Try
    End Sub

#Region "AFTER_xx_sel"
    Public Overridable Sub AfterColUpdate_xx_sel(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            dsShared.AcceptChanges()
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

#End Region

#Region "AFTER_em_letta"
    Public Overridable Sub AfterColUpdate_em_letta(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            dsShared.AcceptChanges()
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

#End Region

#Region "AFTER_em_numord"
    Public Overridable Sub AfterColUpdate_em_numord(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    End Sub

#End Region


#End Region


End Class
