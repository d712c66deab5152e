' Business-side routines for the FACA procedure. They pass company code strDittaCorrente and
' shared fields such as lIIGefadi to the data object oCldFaca to fill datasets and build queries.
' They also enrich GEFADI rows with contract and renewal numbers, and delete documents through
' oCleBoll by opening each one and saving it with "D". The progressive number lNumFat moves down
' or up according to nDatiTipoStampa. The CheckSelection overloads chain toward the longest
' signature, where a custom-class hook may replace the standard check. Every method traps
' exceptions the same way: it either rethrows them or raises a remote event, and in the event path
' Boolean functions end without Return and yield False.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports SytaVan.CLN__CFG

Partial Public Class CLECSFACA
    Inherits CLE__BASN

    '****************************************************************
    '*  Incrementa Numero Progressivo
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function IncrementaNumeroProgressivo() As Boolean

        ' The direction depends only on nDatiTipoStampa: 0 steps down and any other value steps
        ' up. For example, lNumFat 10 becomes 9 when nDatiTipoStampa is 0 and 11 when it is 1 or
        ' 2. No bound is checked, so the value can reach zero or below.
        Try
            If nDatiTipoStampa = 0 Then
                lNumFat = lNumFat - 1
            Else
                lNumFat = lNumFat + 1
            End If

            Return True

        Catch Exc As Exception
            ' GestErrorCallThrow picks the channel. Either the wrapped error is thrown to the
            ' caller as an NTSException, or a remote event is raised and execution falls out of
            ' the function, which then returns the Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    '****************************************************************
    '*  Estrae GEFADI
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function GetGefadi(ByRef ds As DataSet) As Boolean

        Dim i As Integer
        ' Starts as Nothing and is expected to be filled by GetContrRinn on each pass. If it were
        ' left Nothing, the Tables access below would throw and control would go to the Catch.
        Dim dsApp As DataSet = Nothing
        Dim rowGefadi As DataRow

        Try

            'Passa alle cld 
            oCldFaca.GetGefadi(strDittaCorrente, lIIGefadi, ds)

            ' ds must already hold a GEFADI table filled by oCldFaca.GetGefadi for lIIGefadi. Each
            ' of its rows is enriched in place, because the rows belong to the caller's dataset
            ' passed ByRef.
            For i = 0 To ds.Tables("GEFADI").Rows.Count - 1

                ' The row reference points into ds itself, so the column writes below change the
                ' caller's data directly.
                rowGefadi = ds.Tables("GEFADI").Rows(i)

                ' Legge contratto e rinnovo
                oCldFaca.GetContrRinn(strDittaCorrente, ds.Tables("GEFADI").Rows(i), dsApp)

                ' Only the first TESTMAG row counts. Its tm_numcontr and tm_rinnid go through
                ' NTSCInt into xx_contratto and xx_rinnovo. With no rows both columns are set to
                ' 0, so every GEFADI row ends with a numeric value.
                If dsApp.Tables("TESTMAG").Rows.Count > 0 Then
                    rowGefadi("xx_contratto") = NTSCInt(dsApp.Tables("TESTMAG").Rows(0)("tm_numcontr"))
                    rowGefadi("xx_rinnovo") = NTSCInt(dsApp.Tables("TESTMAG").Rows(0)("tm_rinnid"))
                Else
                    rowGefadi("xx_contratto") = 0
                    rowGefadi("xx_rinnovo") = 0
                End If

                ' Only the local reference is dropped; the row stays in the table.
                rowGefadi = Nothing
            Next
            ' AcceptChanges marks the xx_ values written in the loop as unchanged. Any later work
            ' based on row state will therefore not treat these derived columns as pending edits.
            ds.AcceptChanges()

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Cancella registrazioni di prova
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function CancellaRegistrazioniDiProva() As Boolean

        Dim dsApp As DataSet = Nothing
        Dim i As Integer

        Try
            ' Deletion runs only when nDatiTipoStampa is not 1 and bGeneraDoc is set. Otherwise
            ' the function returns False without touching any document.
            If nDatiTipoStampa = 1 Then
                Return False
            End If

            If Not bGeneraDoc Then
                Return False
            End If

            ' The loop counts downward from lNumfatINI to lNumfatFIN, so it runs only when
            ' lNumfatINI is not below lNumfatFIN. For example, INI 105 and FIN 103 process numbers
            ' 105, 104 and 103, while INI 100 and FIN 103 process none.
            For i = lNumfatINI To lNumfatFIN Step -1
                ' Each document is keyed by the company, strDatiTipork, nDatiAnno, strDatiSerie
                ' and the loop number i. It must be opened first because SalvaDocumento acts on
                ' the document that oCleBoll currently holds.
                oCleBoll.ApriDoc(strDittaCorrente, False, strDatiTipork, nDatiAnno, _
                                 strDatiSerie, i, dsApp)

                oCleBoll.SalvaDocumento("D")
            Next

            ' Clearing the flag makes a second call return False at the check above, so the same
            ' number range is not processed twice.
            bGeneraDoc = False

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Cancella registrazioni di prova (utile per il ciclo di studio)
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function CancellaProva() As Boolean

        Dim dsApp As DataSet = Nothing
        Dim dsPro As New DataSet
        Dim i As Integer
        Dim strApp As String
        Dim dtrPro As DataRow

        Try
            ' The data layer fills dsApp with the TESTMAG rows to be removed. The check that
            ' follows relies on that table being present.
            oCldFaca.CancellaProva(strDittaCorrente, dsApp)

            ' Se non ce ne sono esco
            If dsApp.Tables("TESTMAG").Rows.Count = 0 Then
                ' An empty result is not an error. The message is translated through oApp.Tr with
                ' its numeric key, sent as a remote event, and the function returns False.
                strApp = "Non esistono registrazioni di prova da eliminare." & vbCrLf & _
                         "Operazione annullata."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443095336600993, strApp)))
                Return False
            End If

            ' Copio il dataset originale affinchè non venga alterato per eventuali 
            ' esigenze di cancellazione relativa alla data di ultima stampa
            dsPro = dsApp.Copy

            ' The loop reads its keys from the copy dsPro because dsApp is handed to ApriDoc on
            ' every pass. Reading from dsApp could mean reading rows from a dataset that ApriDoc
            ' has just refilled.
            For i = 0 To dsPro.Tables("TESTMAG").Rows.Count - 1
                dtrPro = dsPro.Tables("TESTMAG").Rows(i)

                ' tm_tipork, tm_anno, tm_serie and tm_numdoc of each row identify the document to
                ' open. Conversion goes through NTSCStr and NTSCInt before the call.
                oCleBoll.ApriDoc(strDittaCorrente, False, NTSCStr(dtrPro("tm_tipork")), _
                                 NTSCInt(dtrPro("tm_anno")), NTSCStr(dtrPro("tm_serie")), _
                                 NTSCInt(dtrPro("tm_numdoc")), dsApp)

                oCleBoll.SalvaDocumento("D")

                dtrPro = Nothing
            Next

            ' Clear empties the tables of the copy; the deletions already made are not affected.
            dsPro.Clear()

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Stampa dei fogli mensili
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function StampaGetGefadi(ByRef ds As DataSet) As Boolean

        Try
            ' This is a pure pass-through: the data layer fills ds for the current company and
            ' lIIGefadi.
            oCldFaca.StampaGetGefadi(strDittaCorrente, lIIGefadi, ds)

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Stampa dei fogli mensili
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function StampaGetGefadi2(ByRef ds As DataSet) As Boolean

        Try
            ' This is the same pass-through as StampaGetGefadi, but it uses the data layer's
            ' second query.
            oCldFaca.StampaGetGefadi2(strDittaCorrente, lIIGefadi, ds)

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  GetQueryStampaPdf
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function GetQueryStampaPdf(ByRef dtrRows() As DataRow) As String

        Try
            ' The query text comes from the data layer and depends on lIIGefadi and bUsaKeymag.
            ' dtrRows is passed on ByRef, so the data layer may hand rows back through it.
            Return oCldFaca.GetQueryStampaPdf(strDittaCorrente, lIIGefadi, bUsaKeymag, dtrRows)

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
                ' The event path returns an explicit empty string, so callers get a String rather
                ' than Nothing.
                Return ""
            End If
        End Try

    End Function

    '****************************************************************
    '*  Stampa dei fogli mensili
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function GetTabtpbf(ByRef ds As DataSet) As Boolean

        Try
            ' Fills ds through the data layer for the current company only, with no other filter
            ' taken from this class.
            oCldFaca.GetTabtpbf(strDittaCorrente, ds)

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Check Selection Function (default value)
    '
    '  Tag:  
    '
    '****************************************************************
    Public Overridable Function CheckSelection(ByVal stredCodnntc As String, ByVal stredContoini As String, _
                                               ByVal stredContofin As String, ByVal stredDatadecini As String, _
                                               ByVal stredDatadecfin As String, ByVal stredNumcontrini As String, _
                                               ByVal stredNumcontrfin As String, ByVal bckPeriodfcA As Boolean, _
                                               ByVal bckPeriodfcU As Boolean, ByVal bckPeriodfcR As Boolean, _
                                               ByVal bckPeriodfcT As Boolean, ByVal bckPeriodfcB As Boolean, _
                                               ByVal bckPeriodfcM As Boolean, _
                                               ByVal bopTipocanone1 As Boolean, ByVal bopTipocanone2 As Boolean) As Boolean
        Try
            ' This shortest overload supplies bckListSel False, stredListSel "" and bckPeriodfcX
            ' False. It calls the longest overload directly, so the custom hook there still runs.
            CheckSelection = CheckSelection(stredCodnntc, stredContoini, _
                                            stredContofin, stredDatadecini, _
                                            stredDatadecfin, stredNumcontrini, _
                                            stredNumcontrfin, bckPeriodfcA, bckPeriodfcU, _
                                            bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, _
                                            bckPeriodfcM, _
                                            bopTipocanone1, bopTipocanone2, False, "", False)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function


    '****************************************************************
    '*  Check Selection Function (default value)
    '
    '  Tag:  
    '
    '****************************************************************
    Public Overridable Function CheckSelection(ByVal stredCodnntc As String, ByVal stredContoini As String, _
                                               ByVal stredContofin As String, ByVal stredDatadecini As String, _
                                               ByVal stredDatadecfin As String, ByVal stredNumcontrini As String, _
                                               ByVal stredNumcontrfin As String, ByVal bckPeriodfcA As Boolean, _
                                               ByVal bckPeriodfcU As Boolean, ByVal bckPeriodfcR As Boolean, _
                                               ByVal bckPeriodfcT As Boolean, ByVal bckPeriodfcB As Boolean, _
                                               ByVal bckPeriodfcM As Boolean, _
                                               ByVal bopTipocanone1 As Boolean, ByVal bopTipocanone2 As Boolean, _
                                               ByVal bckListSel As Boolean, ByVal stredListSel As String) As Boolean
        Try
            Dim obj As Object = Nothing
            ' args lists the parameters in declaration order for CheckInvokeCustomFunction, which
            ' also receives the current method. When it returns True, obj converted with CBool
            ' becomes the result and the standard check is skipped.
            Dim args As New ArrayList(New Object() {stredCodnntc, stredContoini, _
                                                    stredContofin, stredDatadecini, _
                                                    stredDatadecfin, stredNumcontrini, _
                                                    stredNumcontrfin, bckPeriodfcA, bckPeriodfcU, _
                                                    bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, _
                                                    bckPeriodfcM, _
                                                    bopTipocanone1, bopTipocanone2, _
                                                    bckListSel, stredListSel})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, args, obj) Then
                Return CBool(obj)
            End If

            ' Forwards to the longest overload with bckPeriodfcX False, so that overload's custom
            ' hook gets its own chance to take over.
            CheckSelection = CheckSelection(stredCodnntc, stredContoini, _
                                            stredContofin, stredDatadecini, _
                                            stredDatadecfin, stredNumcontrini, _
                                            stredNumcontrfin, bckPeriodfcA, bckPeriodfcU, _
                                            bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, _
                                            bckPeriodfcM, _
                                            bopTipocanone1, bopTipocanone2, _
                                            bckListSel, stredListSel, False)

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function


    '****************************************************************
    '*  Check Selection Function (default value)
    '
    '  Tag:  
    '
    '****************************************************************
    Public Overridable Function CheckSelection(ByVal stredCodnntc As String, ByVal stredContoini As String, _
                                               ByVal stredContofin As String, ByVal stredDatadecini As String, _
                                               ByVal stredDatadecfin As String, ByVal stredNumcontrini As String, _
                                               ByVal stredNumcontrfin As String, ByVal bckPeriodfcA As Boolean, _
                                               ByVal bckPeriodfcU As Boolean, ByVal bckPeriodfcR As Boolean, _
                                               ByVal bckPeriodfcT As Boolean, ByVal bckPeriodfcB As Boolean, _
                                               ByVal bckPeriodfcM As Boolean, _
                                               ByVal bopTipocanone1 As Boolean, ByVal bopTipocanone2 As Boolean, _
                                               ByVal bckListSel As Boolean, ByVal stredListSel As String, _
                                               ByVal bckPeriodfcX As Boolean) As Boolean
        Try
            Dim obj As Object = Nothing
            ' bckPeriodfcX is appended last, so this args list has one more element than the list
            ' in the overload above.
            Dim args As New ArrayList(New Object() {stredCodnntc, stredContoini, _
                                                    stredContofin, stredDatadecini, _
                                                    stredDatadecfin, stredNumcontrini, _
                                                    stredNumcontrfin, bckPeriodfcA, bckPeriodfcU, _
                                                    bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, _
                                                    bckPeriodfcM, _
                                                    bopTipocanone1, bopTipocanone2, _
                                                    bckListSel, stredListSel, bckPeriodfcX})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, args, obj) Then
                Return CBool(obj)
            End If

            ' The data layer gives the final answer, with strDittaCorrente placed before the
            ' caller's values. The edit-field strings are passed as received, without conversion
            ' here.
            CheckSelection = oCldFaca.CheckSelection(strDittaCorrente, stredCodnntc, stredContoini, _
                                                     stredContofin, stredDatadecini, _
                                                     stredDatadecfin, stredNumcontrini, _
                                                     stredNumcontrfin, bckPeriodfcA, bckPeriodfcU, _
                                                     bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, _
                                                     bckPeriodfcM, _
                                                     bopTipocanone1, bopTipocanone2, _
                                                     bckListSel, stredListSel, bckPeriodfcX)
        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    '****************************************************************
    '*  Estrae TABLSEL
    '
    '  Tag:  FACA
    '
    '****************************************************************
    Public Overridable Function GetTablsel(ByVal stredListSel As String, ByRef ds As DataSet) As Boolean

        ' stredListSel reaches the data layer unchanged, and ds comes back filled for the current
        ' company.
        Try
            ' Compila dataset dei clienti selezionati
            oCldFaca.GetTablsel(strDittaCorrente, stredListSel, ds)

            Return True

        Catch Exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Exc, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Exc, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
End Class
