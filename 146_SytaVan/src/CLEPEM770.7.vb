' Loads, checks and forwards the data of two grids, one held in dsPercShared and one in
' dsRighShared. Almost all persistence is delegated to oCldM770 with the current company code
' (strDittaCorrente) and an elaboration id. The GetDataApri methods fill a grid, store its DataSet
' in the shared field, hook column-change handlers and then accept changes, so that only later
' user edits count as changes. The TestPreSalva methods then inspect just those edited rows before
' a save and veto it by returning False. RighGetDataApri reads dtrPerc(0), so a Perc row must be
' available before rows of the second grid are loaded.
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLDPEM770

Partial Public Class CLEPEM770
    Inherits CLE__BASN
#Region " Declarations "
    '/////////////////////////
    '/////////////////////////
#End Region

#Region "Percipiento"

    '/////////////////////////
    '===========================================================
#End Region

#Region "Percipienti"

    '/////////////////////////
#End Region

#Region "Righe"


    '-----------------------------------------------------------
#End Region

#Region "TestPreSalva"

    ''' <summary>
    ''' Runs before saving the first grid and stops at the first changed row that fails a check. It
    ''' shows the message through ThrowRemoteEvent and returns False. When no row was added or
    ''' modified it returns True at once.
    ''' </summary>
    Public Overridable Function PercTestPreSalva() As Boolean
        Try
            Dim drChanged() As DataRow
            Dim i As Integer
            Dim nUpperBound As Integer
            Dim drTemp As DataRow

            ' The null filter and sort, combined with the row-state mask, return only Added and
            ' ModifiedCurrent rows. Unchanged and deleted rows are never checked. For example, if
            ' one of three loaded rows was edited and one was appended, two rows come back.
            drChanged = dsPercShared.Tables(strRigh).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If drChanged.Length = 0 Then
                Return True
            End If
            nUpperBound = drChanged.Length - 1
            For i = 0 To nUpperBound
                drTemp = drChanged(i)
                ' A conto that converts to 0 through NTSCInt is rejected, whether it was typed as
                ' 0 or left unconvertible.
                If NTSCInt(drTemp("cu_dconto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130674382353211666, "Indicare un numero conto valido.")))
                    Return False
                End If
                ' Trim makes a code made only of spaces count as missing.
                If (NTSCStr(drTemp("cu_dcodfisdip"))).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130674383016155847, "Indicare il Codice Fiscale.")))
                    Return False
                End If
                drTemp = Nothing
            Next i
            Return True
        Catch Exc As Exception
            ' This error pattern recurs in every method that has a Try block. If
            ' GestErrorCallThrow is true, the exception is rethrown wrapped in NTSException and
            ' the caller must catch it. Otherwise the message is raised as a remote event and
            ' False is returned.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs three checks for each added or modified row of the second grid. The row's causale must
    ''' not appear on more than one row of the table. The whole table may hold only one distinct
    ''' non-empty causale. If every amount on the row is zero, the user must confirm the row unless
    ''' an ASCII import is running.
    ''' </summary>
    Public Overridable Function RighTestPreSalva() As Boolean
        Dim drChanged() As DataRow
        Dim sCamp As CLEGROUPBY = Nothing
        Dim dt As New DataTable()
        Try
            Dim evnt As NTSEventArgs
            drChanged = dsRighShared.Tables(strRigh).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If drChanged.Length = 0 Then
                Return True
            End If
            For nI As Integer = 0 To drChanged.Length - 1
                ' deve essere indicata solo una riga con la causale valorizzata.
                If dsRighShared.Tables(strRigh).Select("cu_hcausale = " & CStrSQL(NTSCStr(drChanged(nI)("cu_hcausale"))) & " AND cu_hcausale <> ' '").Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130676283679640036, "Attenzione!" & vbCrLf & "Causale già esistente.")))
                    Return False
                End If
                ' deve essere indicata una sola causale valorizzata.
                sCamp = New CLEGROUPBY()
                dt.Clear()
                dt.Dispose()
                ' NTSGroupBy groups the rows whose causale is non-empty by cu_hcausale into dt,
                ' one row per distinct value. Example: rows with causale A and B pass the
                ' duplicate test above, because each appears once. They still give two groups here
                ' and are refused. The outcome does not depend on the current row. If NTSGroupBy
                ' returns False, this check is skipped.
                If sCamp.NTSGroupBy(dsRighShared.Tables(strRigh), dt, "cu_hcausale", "cu_hcausale <> ''", "cu_hcausale") Then
                    If dt.Rows.Count > 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130676971406154372, "Attenzione!" & vbCrLf & "E' possibile indicare una sola causale valorizzata.")))
                        Return False
                    End If
                End If
                dt.Clear()
                dt.Dispose()
                ' Every listed amount column must convert to zero for the confirmation to be
                ' asked. VB's And does not short-circuit, so all columns are read. A listed column
                ' missing from the table would throw and end in the Catch block. A new amount
                ' column has to be added here for it to count.
                If NTSCDec(drChanged(nI)("cu_htotlordo")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hnonsogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haltrinonsogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_himpon")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritacc")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritimp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritsosp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregacc")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregimp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregsosp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomacc")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomimp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomsosp")) = 0 And _
                NTSCDec(drChanged(nI)("cu_himponprec")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritprec")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hprritenutdit")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hprritenutper")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsperimb")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritrimb")) = 0 And _
                NTSCDec(drChanged(nI)("cu_himpaltricontrib")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hcontribdovuti")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hcontribversati")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsommefallimento")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsommecuratore")) = 0 And _
                NTSCDec(drChanged(nI)("cu_himponibaltrisogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritaccaltrisogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritimpaltrisogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritsospaltrisogg")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregaccaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregimpaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddregsospaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomaccaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomimpaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haddcomsospaltri")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsommeerogate1")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritenuteoperate1")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsommeerogate2")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritenuteoperate2")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hsommecorrespr")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hritenoperespr")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hindensommecorr")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hindenritenutop")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hindenessomme")) = 0 And _
                NTSCDec(drChanged(nI)("cu_hindenesritenute")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haltreindennsomme")) = 0 And _
                NTSCDec(drChanged(nI)("cu_haltreindennritenute")) = 0 Then
                    ' During an ASCII import the question is not asked, so rows whose amounts are
                    ' all zero are accepted silently.
                    If Not bInImportAscii Then
                        ' The MSG_NOYES event lets the UI answer through RetValue. Only the reply
                        ' "NO" stops the save. Any other value moves on to the next changed row.
                        evnt = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 130670922882099535, "Attenzione!" & vbCrLf & "Tutti gli importi di questa riga sono a zero" & vbCrLf & "Confermare ugualmente?"))
                        ThrowRemoteEvent(evnt)
                        If evnt.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If

            Next nI
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
            Return False
        Finally
            ' The Finally block runs on every exit path, including the early Return False
            ' statements and a rethrow, so dt is always cleared and disposed.
            dt.Clear()
            dt.Dispose()
        End Try
    End Function
    '-----------------------------------------------------------
#End Region

#Region "GetDataApri"

    ''' <summary>
    ''' Loads the first grid through oCldM770 for the current company and lSeceIDElab. On success it
    ''' becomes dsPercShared, the DataSet that PercTestPreSalva later reads.
    ''' </summary>
    Public Overridable Function PercGetDataApri(ByRef dsPerc As DataSet) As Boolean

        Dim bRes As Boolean = False

        Try
            bRes = oCldM770.PercGetDataApri(strDittaCorrente, lSeceIDElab, dsPerc)
            If Not bRes Then
                Return False
            End If
            ' Defaults are applied before the handlers are attached and before AcceptChanges.
            ' Setting them therefore triggers neither handler and leaves no row marked as
            ' modified.
            Me.PercSetDefaultValue(dsPerc)
            Me.dsPercShared = dsPerc
            ' PercBeforeColUpdate and PercAfterColUpdate receive every later column change on this
            ' table.
            AddHandler Me.dsPercShared.Tables(strRigh).ColumnChanging, AddressOf Me.PercBeforeColUpdate
            AddHandler Me.dsPercShared.Tables(strRigh).ColumnChanged, AddressOf Me.PercAfterColUpdate
            ' AcceptChanges marks every loaded row as Unchanged. From here on, only user edits are
            ' picked up by the Added/ModifiedCurrent select in PercTestPreSalva.
            Me.dsPercShared.Tables(strRigh).AcceptChanges()
            ' Resets the flag read through PercRecordIsChanged right after the load.
            bPercHasChanges = False
            Return True
        Catch Exc As Exception
            ' When the error is not rethrown, execution falls off the end of the function, which
            ' returns the Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Same load sequence as PercGetDataApri for the second grid. The data layer also receives
    ''' dtrPerc(0), so dtrPerc must hold at least one row or an exception reaches the Catch block.
    ''' </summary>
    Public Overridable Function RighGetDataApri(ByRef dsRigh As DataSet) As Boolean

        Dim bRes As Boolean = False

        Try
            bRes = oCldM770.RighGetDataApri(strDittaCorrente, lSeceIDElab, dtrPerc(0), dsRigh)
            If Not bRes Then
                Return False
            End If
            Me.RighSetDefaultValue(dsRigh)
            Me.dsRighShared = dsRigh
            AddHandler Me.dsRighShared.Tables(strRigh).ColumnChanging, AddressOf Me.RighBeforeColUpdate
            AddHandler Me.dsRighShared.Tables(strRigh).ColumnChanged, AddressOf Me.RighAfterColUpdate
            ' As in PercGetDataApri, this makes RighTestPreSalva see only rows edited after
            ' loading.
            Me.dsRighShared.Tables(strRigh).AcceptChanges()
            bRighHasChanges = False
            Return True
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try

    End Function
    '===========================================================
#End Region

#Region "PercRecordIsChanged RighRecordIsChanged"

    ''' <summary>
    ''' Reports the flag reset to False by PercGetDataApri. Its value afterwards depends on code
    ''' that sets bPercHasChanges.
    ''' </summary>
    Public ReadOnly Property PercRecordIsChanged() As Boolean
        Get
            Return Me.bPercHasChanges
        End Get
    End Property
    ''' <summary>
    ''' Counterpart of PercRecordIsChanged for the second grid, reset by RighGetDataApri.
    ''' </summary>
    Public ReadOnly Property RighRecordIsChanged() As Boolean
        Get
            Return Me.bRighHasChanges
        End Get
    End Property

#End Region

#Region "AssegnaValoriPerc"

    ''' <summary>
    ''' Besides the company code, it forwards strAsseIdinviosost and strAsseTiposost. Both fields
    ''' have to be set before the call.
    ''' </summary>
    Public Overridable Function AssegnaValoriPerc(ByVal dttIn As DataTable) As Boolean
        Try
            Return oCldM770.AssegnaValoriPerc(strDittaCorrente, strAsseIdinviosost, strAsseTiposost, dttIn)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "AssegnaDescrizione"

    ''' <summary>
    ''' Uses the id passed in rather than a stored elaboration id.
    ''' </summary>
    Public Overridable Function AssegnaDescrizione(ByVal lIdelab As Integer, ByVal strDescriz As String) As Boolean
        Try
            Return oCldM770.AssegnaDescrizione(strDittaCorrente, lIdelab, strDescriz)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "LeggiDatiCURIGHE"

    ''' <summary>
    ''' Uses lDatiIdelab, not lSeceIDElab as the grid loads do. dttOut and lNumeroRecords are ByRef
    ''' so that the caller can receive what the data layer fills in.
    ''' </summary>
    Public Overridable Function LeggiDatiCURIGHE(ByRef dttOut As DataTable, ByRef lNumeroRecords As Integer) As Boolean
        Try
            Return oCldM770.LeggiDatiCURIGHE(strDittaCorrente, lDatiIdelab, dttOut, lNumeroRecords)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function


#End Region

#Region "AggiornaFrontespizio"

    ''' <summary>
    ''' Forwards every argument unchanged and in the same order, after the company code and
    ''' lDatiIdelab. A changed parameter list must be matched in the call below.
    ''' </summary>
    Public Overridable Function AggiornaFrontespizio(ByVal bPersonaFisica As Boolean,
                                                     ByVal strCodfis As String,
                                                     ByVal strCognome As String,
                                                     ByVal strNome As String,
                                                     ByVal strComune As String,
                                                     ByVal strProv As String,
                                                     ByVal strCap As String,
                                                     ByVal strIndir As String,
                                                     ByVal strCodatt As String,
                                                     ByVal strTel As String,
                                                     ByVal strEmail As String,
                                                     ByVal strCodfisappr As String,
                                                     ByVal nCodcarrappr As Integer,
                                                     ByVal strCodfisentedich As String,
                                                     ByVal strCognrappr As String,
                                                     ByVal strNomerappr As String,
                                                     ByVal bFirma As Boolean,
                                                     ByVal strDdatfirm As String,
                                                     ByVal strCodfisinter As String,
                                                     ByVal bImpinter As Boolean,
                                                     ByVal strDatimp As String,
                                                     ByVal bFirmaimp As Boolean) As Boolean

        Try
            Return oCldM770.AggiornaFrontespizio(strDittaCorrente,
                                                 lDatiIdelab,
                                                 bPersonaFisica,
                                                 strCodfis,
                                                 strCognome,
                                                 strNome,
                                                 strComune, strProv, strCap, strIndir, strCodatt, strTel, strEmail,
                                                 strCodfisappr,
                                                 nCodcarrappr,
                                                 strCodfisentedich,
                                                 strCognrappr,
                                                 strNomerappr,
                                                 bFirma,
                                                 strDdatfirm,
                                                 strCodfisinter,
                                                 bImpinter,
                                                 strDatimp,
                                                 bFirmaimp)

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "CancellaRigheSelezionate"

    ''' <summary>
    ''' Works on the elaboration held in lSeceIDElab, the same id used to load both grids.
    ''' </summary>
    Public Overridable Function CancellaRigheSelezionate(ByVal dttIn As DataTable) As Boolean
        Try
            Return oCldM770.CancellaRigheSelezionate(strDittaCorrente, lSeceIDElab, dttIn)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "AggiornaDataiDaANAGRA"

    ''' <summary>
    ''' The elaboration id comes from the caller, not from a stored field.
    ''' </summary>
    Public Overridable Function AggiornaDataiDaANAGRA(lIDElab As Integer, dttT As Data.DataTable) As Boolean
        Try
            Return oCldM770.AggiornaDataiDaANAGRA(strDittaCorrente, lIDElab, dttT)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "RigheConImportiAZero"

    ''' <summary>
    ''' Returns the Integer from the data layer. On an error that is not rethrown, the function ends
    ''' without a Return and yields 0.
    ''' </summary>
    Public Overridable Function RigheConImportiAZero(ByVal lIdelab As Integer) As Integer
        Try
            Return oCldM770.RigheConImportiAZero(strDittaCorrente, lIdelab)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "AggiornaCodiceAltriNonSogg"

    ''' <summary>
    ''' Forwards the given id and code to the data layer together with the company code.
    ''' </summary>
    Public Overridable Function AggiornaCodiceAltriNonSogg(ByVal lIDElab As Integer, ByVal nCodice As Integer) As Boolean
        Try
            Return oCldM770.AggiornaCodiceAltriNonSogg(strDittaCorrente, lIDElab, nCodice)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "RitornaAnno"

    ''' <summary>
    ''' Reads the value for lSeceIDElab. A handled error that is not rethrown yields 0, so 0 can
    ''' mean failure.
    ''' </summary>
    Public Overridable Function RitornaAnno() As Integer
        Try
            Return oCldM770.RitornaAnno(strDittaCorrente, lSeceIDElab)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "RitornaCURIGHE_Raggr"

    ''' <summary>
    ''' bTiposostA, bTiposostS and dttOut are ByRef, so the caller can receive values assigned
    ''' through them.
    ''' </summary>
    Public Overridable Function RitornaCURIGHE_Raggr(lIDElab As Integer, ByRef bTiposostA As Boolean, ByRef bTiposostS As Boolean, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldM770.RitornaCURIGHE_Raggr(strDittaCorrente, lIDElab, bTiposostA, bTiposostS, dttOut)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "RitornaCURIGHE_Righe"

    ''' <summary>
    ''' Forwards dtrT as given and returns the result through the ByRef dttOut.
    ''' </summary>
    Public Overridable Function RitornaCURIGHE_Righe(lIDElab As Integer, dtrT As DataRow, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldM770.RitornaCURIGHE_Righe(strDittaCorrente, lIDElab, dtrT, dttOut)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

End Class
