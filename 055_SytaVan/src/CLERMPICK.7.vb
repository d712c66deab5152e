' Picking-side logic that turns data read through oCldPick into values and tables for the caller:
' cut configurations, GS1 barcode and lot resolution, suggested locations, pallet row numbers,
' order references with row colouring, and combo entries. Every query is scoped to
' strDittaCorrente, and several methods also read the in-memory tables MOVPIC and TESTPIC in
' dsShared, so those must already be loaded. Results come back through ByRef parameters, while the
' Boolean return only reports success. On an exception each method either rethrows as NTSException
' or raises a remote event, and in the latter case ends without a Return and so yields False.
Imports System.Data.SqlClient
Imports System.Math


Partial Public Class CLERMPICK
    Inherits CLE__BASE

    ''' <summary>
    ''' Loads only what the item's flags ask for: the phase table when gesFase is exactly "S", and
    ''' the cut configuration when gesTagl is non-zero; with gesFase "N" and gesTagl 0 nothing is
    ''' read and True is returned.
    ''' </summary>
    Public Overridable Function PreparaDati(ByVal strArt As String, ByVal dtrDati As DataRow, ByRef dttFase As DataTable, ByRef lFase As Integer, ByRef dttTco As DataTable) As Boolean
        Try
            If CLN__STD.NTSCStr(dtrDati.Item("gesFase")) = "S" Then
                If Not oCldPick.PreparaFase(strDittaCorrente, strArt, dttFase, lFase) Then Return False
            End If
            If CLN__STD.NTSCInt(dtrDati.Item("gesTagl")) <> 0 Then
                'Ho bisogno di recuperare le configurazioni del taglio
                If Not PreparaTco(strArt, dttTco) Then Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Only the first returned row is used: its columns tb_dest01 to tb_dest24 are copied in order
    ''' until the first blank one, with the same value in both cod and val. For example tb_dest01
    ''' "A", tb_dest02 "B" and a blank tb_dest03 give two rows, A/A and B/B.
    ''' </summary>
    Public Overridable Function PreparaTco(ByVal strArt As String, ByRef dttTco As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Try
            If Not oCldPick.PreparaTco(strDittaCorrente, strArt, dttTmp) Then Return False
            If dttTmp.Rows.Count <> 0 Then
                ' dttTco must arrive without cod and val columns and with no rows, since the
                ' columns are added here and rows are addressed by lCont - 1.
                dttTco.Columns.Add("cod")
                dttTco.Columns.Add("val")
                For lCont As Integer = 1 To 24
                    If dttTmp.Rows(0).Item("tb_dest" & lCont.ToString.PadLeft(2, "0"c)).ToString.Trim = "" Then Exit For
                    dttTco.Rows.Add()
                    dttTco.Rows(lCont - 1).Item("val") = dttTmp.Rows(0).Item("tb_dest" & lCont.ToString.PadLeft(2, "0"c))
                    dttTco.Rows(lCont - 1).Item("cod") = dttTmp.Rows(0).Item("tb_dest" & lCont.ToString.PadLeft(2, "0"c))
                Next
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function VerificaGS1(ByVal strCode As String, ByRef strBarcodeOut As String, ByRef lLottoOut As Integer) As Boolean
        Dim dttTmp As New DataTable
        Try
            ' At least 18 characters are needed: AI "01" at index 0, the 14-digit field up to
            ' index 15, and AI "10" at index 16, after which the lot text starts at index 18.
            If strCode.Length < 18 Then Return False
            If strCode.IndexOf("01") = 0 And strCode.IndexOf("10", 16) = 16 Then
                ' Takes the 13 characters starting at index 3, the EAN-13 with its check digit. This
                ' is the code looked up in the BARCODE table; it is not the full 14-character field.
                strBarcodeOut = strCode.Substring(3, 13)
                ' + Leggo codice articolo
                If oCldPick.ValCodiceDb(strBarcodeOut, strDittaCorrente, "BARCODE", "S", "", dttTmp, "", "", "") Then
                    ' Everything after the "10" identifier is treated as the lot and checked
                    ' against the article found for the barcode; a code ending right after "10"
                    ' passes an empty lot.
                    Return VerificaLotto(strCode.Substring(18), CLN__STD.NTSCStr(dttTmp.Rows(0).Item("bc_codart")), lLottoOut)
                End If
            End If
            Return False
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The lot is first looked up as alphanumeric text; only when that finds no row is it retried
    ''' as a number. For example "123456" with no alphanumeric match is looked up as lot 123456,
    ''' while "ABC" or a ten-digit string fails at once.
    ''' </summary>
    Public Overridable Function VerificaLotto(ByVal strLotto As String, ByVal strArt As String, ByRef lLotto As Integer) As Boolean
        Dim dttTmp As New DataTable
        Try
            ' + Gestione lotto alfanumerico
            If Not oCldPick.VerificaLottoAlfanum(strDittaCorrente, strLotto, strArt, dttTmp) Then Return False
            If dttTmp.Rows.Count = 0 Then
                ' + Cerco in base al numerico
                If Not IsNumeric(strLotto) OrElse (strLotto.Length > 9) Then Return False
                If Not oCldPick.VerificaLotto(strDittaCorrente, CLN__STD.NTSCInt(strLotto), strArt, dttTmp) Then Return False
                If dttTmp.Rows.Count = 0 Then Return False
            End If
            ' + Assegnamenti
            lLotto = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("alo_lotto"))
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function TrascoUbicaz(ByRef strUbicaz As String, ByVal lMaga As Integer) As Boolean
        Try
            ' strUbicaz is passed by reference, so the caller may get back the translated location
            ' code in place of the one it sent.
            Return oCleBoll.TrascodificaUbicazione(lMaga, strUbicaz, True, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function UbicazioneConsigliata(ByVal lMaga As Integer, ByVal dtrDati As DataRow, ByRef strTesto As String) As Boolean
        Dim dtrT() As DataRow
        Dim dttTmp As New DataTable
        Try
            ' Before the last load the suggestion comes from pending MOVPIC rows and then from the
            ' database; after it, only MOVPIC is searched.
            If Not bUltimoCarico Then
                With dtrDati
                    ' Filters pending rows (status not 'V') of the article, adding a condition for
                    ' each tracked dimension. For example, with only gesFase not "N", lFase 2 and
                    ' a blank strTagl, the filter is the article condition, xx_status <> 'V' AND
                    ' mp_fase = 2. Rows are sorted by proposal, pick row and row so the first one
                    ' wins.
                    dtrT = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("strArt"))) & " AND xx_status <> 'V'" & _
                        CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("gesFase")) <> "N", " AND mp_fase = " & CLN__STD.NTSCInt(.Item("lFase")), "")) & _
                        CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("gesComm")) <> "N", " AND mp_commeca = " & CLN__STD.NTSCInt(.Item("lComm")), "")) & _
                        CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("gesLotti")) <> "N", " AND mp_lotto = " & CLN__STD.NTSCInt(.Item("lLotto")), "")) & _
                        CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("strTagl")).Trim <> "", " AND mp_tctaglia = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("strTagl"))), "")) & _
                        CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(.Item("gesMatr")) <> "N", " AND mp_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("strMatr"))), "")), "xx_proposta, mp_rigapick, mp_riga")
                End With
                If dtrT.Length > 0 Then
                    strTesto = oApp.Tr(Me, 129670323764730000, "Ubicazione") & vbNewLine & CLN__STD.NTSCStr(dtrT(0).Item("xx_ubica"))
                    Return True
                End If
                ' Reached only when no pending MOVPIC row matches; the first row returned by the
                ' location query supplies lp_ubicaz.
                If Not oCldPick.UbicazioneConsigliata(strDittaCorrente, lMaga, dtrDati, dttTmp) Then Return False
                If dttTmp.Rows.Count = 0 Then Return False
                strTesto = oApp.Tr(Me, 128872130368835896, "Ubicazione") & vbNewLine & CLN__STD.NTSCStr(dttTmp.Rows(0).Item("lp_ubicaz"))
            Else
                'Di fatto Posteriore al carico, quindi tutti i dati sono già in tabella di appoggio
                dtrT = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(dtrDati.Item("strArt")))
                If dtrT.Length = 0 Then Return False
                strTesto = oApp.Tr(Me, 129407014874145588, "Ubicazione") & vbNewLine & CLN__STD.NTSCStr(dtrT(0).Item("xx_ubica"))
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the next free row number for the pallet: 1 when the query gives no row, otherwise
    ''' the maximum plus one, so a maximum of 7 yields 8.
    ''' </summary>
    Public Overridable Function MaxRigaPall(ByVal strIdPall As String, ByRef lMax As Integer) As Boolean
        Dim dttTmp As New DataTable
        Try
            If Not oCldPick.MaxRigaPall(strDittaCorrente, strIdPall, dttTmp) Then Return False
            If dttTmp.Rows.Count = 0 Then
                lMax = 1
            Else
                lMax = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("xx_maxriga")) + 1
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Builds the reference text from the pick header, the source order it points to and that
    ''' order's registry data, then colours each row of dttEstremi. The first rows of the order and
    ''' registry tables are read without a count check, so both lookups must return at least one
    ''' row.
    ''' </summary>
    Public Overridable Function Estremi(ByVal lIdPick As Integer, ByVal lRigaPick As Integer, ByRef strEstremi As String, ByRef dttEstremi As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Dim dttOrdBase As New DataTable
        Dim dttAnagra As New DataTable
        Dim lCont As Integer
        Dim strErr As String = ""
        Dim dtrT, dtrA As DataRow
        Dim dtrTmp As DataRow
        Try
            'Leggo info sulla testata del Pick
            If Not oCldPick.TrovaEstremi(strDittaCorrente, lIdPick, lRigaPick, dttTmp, dttEstremi, "N") Then Return False
            If dttTmp.Rows.Count = 0 Then Return False
            dtrT = dttTmp.Rows(0)
            'Leggo le info del documento di origine
            If Not oCldPick.LeggiContoEDest(strDittaCorrente, CLN__STD.NTSCInt(dtrT.Item("tm_anno")), CLN__STD.NTSCStr(dtrT.Item("tm_serie")), _
                                                              CLN__STD.NTSCInt(dtrT.Item("tm_numdoc")), dttOrdBase) Then Return False
            'Leggo i dati anagrafici
            If Not TrovaDatiAnagrafici(dttOrdBase, dttAnagra) Then Return False
            'Compongo il testo
            dtrT = Nothing
            dtrA = dttAnagra.Rows(0)
            strEstremi = dttOrdBase.Rows(0).Item("tm_conto").ToString & " (Dest. Div. " & dttOrdBase.Rows(0).Item("tm_coddest").ToString & ")" & vbNewLine & _
                         dtrA.Item("xx_descr1").ToString & " " & dtrA.Item("xx_descr2").ToString & vbNewLine & _
                         dtrA.Item("xx_indir").ToString & " " & dtrA.Item("xx_cap").ToString & " " & dtrA.Item("xx_citta").ToString & " (" & dtrA.Item("xx_prov").ToString & ")" & vbNewLine
            'Devo benificiare anche dell'informazione estesa per mostrare automaticamente il corriere
            If oCldPick.ValCodiceDb(dttTmp.Rows(0).Item("tm_vettor").ToString, strDittaCorrente, "TABVETT", "N", strErr, Nothing, "", "", "") Then
                strEstremi &= strErr
            End If
            dtrA = Nothing
            ' dttEstremi must not already have an xx_colore column, or the Add throws and the
            ' method fails.
            dttEstremi.Columns.Add("xx_colore")
            For lCont = 0 To dttEstremi.Rows.Count - 1
                dtrTmp = dttEstremi.Rows(lCont)
                ' The completeness test runs first, so a row with quantity 0 and nothing read yet
                ' is V. Examples: 10 against 10 read gives V, 10 against 0 gives G, 10 against 4
                ' gives N.
                If CLN__STD.NTSCDec(dtrTmp.Item("xx_qta")) <= CLN__STD.NTSCDec(dtrTmp.Item("xx_quantriscr")) Then
                    ' + Riga completa
                    dtrTmp.Item("xx_colore") = "V"
                ElseIf CLN__STD.NTSCDec(dtrTmp.Item("xx_quantriscr")) = 0 Then
                    ' + Riga Fantasma
                    dtrTmp.Item("xx_colore") = "G"
                Else
                    dtrTmp.Item("xx_colore") = "N"
                End If
                dtrTmp = Nothing
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' dttCmb must already have cod and val columns; one entry per row is appended after any
    ''' existing ones.
    ''' </summary>
    Public Overridable Function ComponiComboEstremi(ByVal lIdPick As Integer, ByRef dttCmb As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Try
            If Not oCldPick.ComboEstremi(strDittaCorrente, lIdPick, dttTmp) Then Return False
            Dim dtrT As DataRow
            For lCont As Integer = 0 To dttTmp.Rows.Count - 1
                dtrT = dttTmp.Rows(lCont)
                dttCmb.Rows.Add()
                dttCmb.Rows(dttCmb.Rows.Count - 1).Item("cod") = CLN__STD.NTSCInt(dtrT.Item("tp_rigapick"))
                ' Label is document number, "/series" only when the series is not blank, then "
                ' del " and the date in the current culture's short format, e.g. 125/A or plain
                ' 125.
                dttCmb.Rows(dttCmb.Rows.Count - 1).Item("val") = CLN__STD.NTSCInt(dtrT.Item("tp_mxnumdoc")) & _
                    CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(dtrT.Item("tp_mxserie")).Trim <> "", "/" & CLN__STD.NTSCStr(dtrT.Item("tp_mxserie")), "")) & " del " & _
                    CLN__STD.NTSCDate(dtrT.Item("tp_datdoc")).ToShortDateString
                dtrT = Nothing
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function TrovaDifferenzeQta(ByRef dttDiff As DataTable) As Boolean
        Try
            ' The pick id comes from the first row of TESTPIC, so that table must hold the current
            ' pick header before this is called.
            Return oCldPick.TrovaDifferenzeQta(strDittaCorrente, CLN__STD.NTSCInt(dsShared.Tables("TESTPIC").Rows(0).Item("tp_idpick")), dttDiff)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Steps run in order and stop at the first failure: source document of the row, carrier
    ''' description, registry data, then the insert. Unlike Estremi, an invalid carrier here aborts
    ''' the whole insert.
    ''' </summary>
    Public Overridable Function InserisciTTSTCO_Articolo(ByVal lInstId As Integer, ByVal lQuant As Integer, ByVal dtrRow As DataRow) As Boolean
        Dim dttDocOr, dttAnag As New DataTable
        Try
            'Comicio con il leggere le info del documento da caricare, per gli eventuali destinatari
            With dtrRow
                If Not oCldPick.LeggiContoEDest(strDittaCorrente, CLN__STD.NTSCInt(.Item("mp_mxanno")), CLN__STD.NTSCStr(.Item("mp_mxserie")), _
                                                CLN__STD.NTSCInt(.Item("mp_mxnumdoc")), dttDocOr) Then Return False
            End With
            Dim strTrasp As String = ""
            ' + Prendo l'info del corriere
            If Not oCldPick.ValCodiceDb(CLN__STD.NTSCStr(dttDocOr.Rows(0).Item("tm_vettor")), strDittaCorrente, "TABVETT", "N", strTrasp, Nothing, "", "", "") Then Return False
            'Assegno
            If Not TrovaDatiAnagrafici(dttDocOr, dttAnag) Then Return False
            'Cerco di caricare effettivamente il TTSTCO
            If Not oCldPick.InserisciTTSTCO_Articolo(strDittaCorrente, lInstId, lQuant, dtrRow, dttDocOr, dttAnag, strTrasp) Then Return False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
End Class
