' Handles column-change events on contract body rows before each new value is committed. Each
' lookup handler checks the proposed value through oCldGsco.ValCodiceDb and copies the found
' description into the matching xx_ column. On failure it puts back the column's current value and
' raises a message with ThrowRemoteEvent. The article handler also reads the contract header, the
' first row of dsShared table NNCONTRAS, to decide which defaults to copy from the article, while
' the price, discount and quantity handlers only pass the change to CalcolaCanoneRiga with
' different arguments.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math

#If Not OVCSGSCO Then
#End If
Partial Public Class CLECSGSCO
    Inherits CLE__BASE


#Region "CONTRATTI"

#Region "RIGHE CONTRATTO"

#Region "BEFORE COL UPDATE"

    ''' <summary>
    ''' Runs when the row's article column is about to change. An empty value just clears the
    ''' description. Otherwise the code is upper-cased, checked by ControllaArticoloCanoneRighe, and
    ''' its data fill defaults before the row is recomputed.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_cartcanas(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim DtbCodArtCano As New DataTable
        Dim DtbCodArt As DataTable
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.Row("xx_cartcanas") = ""
            Else
                ' Upper-casing before the lookup makes the stored value and the checked value the
                ' same, e.g. "abc1" becomes "ABC1".
                e.ProposedValue = UCase(e.ProposedValue.ToString())
                DtbCodArt = New DataTable
                If ControllaArticoloCanoneRighe(e.ProposedValue.ToString(), DtbCodArt) = False Then
                    ' Writing back the row's current value cancels the change, because the
                    ' DataTable commits ProposedValue after this event. The message has already
                    ' been raised by ControllaArticoloCanoneRighe.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Exit Sub
                Else
                    ' DtbCodArt holds the article row, so row 0 is present whenever the check
                    ' returned True.
                    e.Row("xx_cartcanas") = DtbCodArt.Rows(0).Item("ar_descr")
                    ' Header values win: the article's VAT code is copied to the row only when the
                    ' header has 0 there. For example, header nnc_codiva 0 and article ar_codiva
                    ' 22 gives nnr_codiva 22. The next line applies the same rule to the
                    ' counterpart.
                    If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_codiva")) = 0 Then e.Row("nnr_codiva") = DtbCodArt.Rows(0).Item("ar_codiva")
                    If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_controp")) = 0 Then e.Row("nnr_controp") = DtbCodArt.Rows(0).Item("ar_controp")
                    'riportare contropartita CA solo se intestata cliente è vuota e se articolo canone è una canoni attivi-passivi
                    If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_contocontr")) = 0 And (NTSCInt(DtbCodArt.Rows(0).Item("ar_controp")) <> 0) Then
                        ' The article's ar_controp is looked up in TABCOVE, and that record's
                        ' tb_concova becomes the row's nnr_contocontr. If the lookup fails, the
                        ' row's value is left unchanged.
                        If oCldGsco.ValCodiceDb(NTSCStr(DtbCodArt.Rows(0).Item("ar_controp")), strDittaCorrente, "TABCOVE", "N", "", DtbCodArtCano) Then
                            e.Row("nnr_contocontr") = NTSCInt(DtbCodArtCano.Rows(0).Item("tb_concova"))
                        End If
                    End If
                    ' SettaCondCommerciali runs before CalcolaCanoneRiga, so any values it writes
                    ' to the row are in place when the row is recomputed.
                    SettaCondCommerciali(True, True, True, e, True)
                    CalcolaCanoneRiga(e, True, 0, False)
                End If
            End If
        Catch ex As Exception
            ' When GestErrorCallThrow is true the error is rethrown as NTSException. Otherwise it
            ' is reported as an event and the handler ends normally, leaving the proposed value as
            ' it was.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the article exists and none of lot, location, phase or size/colour
    ''' handling is active. In every other case, including a caught exception that is not rethrown,
    ''' it raises a message and returns the default False. dttCodArtCano is ByRef, so the caller
    ''' gets the loaded article row.
    ''' </summary>
    Public Overridable Function ControllaArticoloCanoneRighe(ByVal strCodArtCano As String, ByRef dttCodArtCano As DataTable) As Boolean
        Dim strBadInfo As String = ""
        Dim drwArticolo As DataRow
        Try
            ' ValCodiceDb must succeed and also yield at least one row; a null or empty table is
            ' treated as a missing article.
            If oCldGsco.ValCodiceDb(strCodArtCano, strDittaCorrente, "ARTICO", "S", "", dttCodArtCano) AndAlso Not dttCodArtCano Is Nothing AndAlso dttCodArtCano.Rows.Count > 0 Then
                'Articolo esistente
                strBadInfo = ""
                drwArticolo = dttCodArtCano.Rows(0)
                ' Each active handling adds one line to strBadInfo, so an article with lots and
                ' phases gives two lines. ar_codtagl is compared as text with "0".
                If NTSCStr(drwArticolo("ar_geslotti")) <> "N" Then strBadInfo = oApp.Tr(Me, 128556843301152237, "- lotti") & vbCrLf
                If NTSCStr(drwArticolo("ar_gesubic")) <> "N" Then strBadInfo = strBadInfo & oApp.Tr(Me, 128556843301152238, "- ubicazioni") & vbCrLf
                If NTSCStr(drwArticolo("ar_gesfasi")) <> "N" Then strBadInfo = strBadInfo & oApp.Tr(Me, 128556843301152239, "- fasi") & vbCrLf
                If NTSCStr(drwArticolo("ar_codtagl")) <> "0" Then strBadInfo = strBadInfo & oApp.Tr(Me, 128556843301152240, "- taglie e colori") & vbCrLf
                ' A non-empty strBadInfo lists every blocking handling in a single message rather
                ' than stopping at the first.
                If strBadInfo <> "" Then
                    'MESSAGGIO : L'articolo |123456|selezionato ha le seguenti gestioni attive:|- lotti|- ubicazioni|- fasi|
                    'e non può essere indicato nel campo articolo canone.
                    'L'unica gestione eventualmente permessa è quella a commessa o a matricole.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128556843301152241, "L'articolo |" & strCodArtCano & "| selezionato ha le seguenti gestioni attive:|" & vbCrLf & vbCrLf & strBadInfo & vbCrLf & _
                                                      "|e non può essere indicato nel campo articolo canone." & vbCrLf & "L'unica gestione eventualmente permessa è quella a commessa o a matricole.")))
                Else
                    Return True
                End If
                drwArticolo = Nothing
            Else
                'L'articolo indicato nel campo articolo canone non esiste 
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128556843301152242, "L'articolo |" & strCodArtCano & "| indicato nel campo articolo canone è inesistente.")))
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Function

    ''' <summary>
    ''' A price change recomputes the row with the last flag True, unlike the discount handlers,
    ''' which pass False.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_prezzoun(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 0, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Each discount handler passes its own index, 1 to 6, as the third argument to
    ''' CalcolaCanoneRiga. The scont2 to scont6 handlers differ from this one only in that number.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 1, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 2, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 3, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 4, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont5(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 5, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_scont6(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            CalcolaCanoneRiga(e, False, 6, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Empty input is stored as an empty string and clears xx_codiva. Otherwise TABCIVA must
    ''' contain the code, and the description returned in strBadInfo fills xx_codiva.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strBadInfo As String = ""
        Dim dttCodIva As DataTable
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = ""
                e.Row("xx_codiva") = ""
            Else
                If oCldGsco.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCIVA", "N", strBadInfo, dttCodIva) Then
                    e.Row("xx_codiva") = strBadInfo
                Else
                    ' Restoring the current value rejects the edit before the message about the
                    ' missing code is raised.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435480534961813, "Codice iva inesistente")))
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the VAT code pattern, but the code is checked against ANAGCA and described in
    ''' xx_contocontr.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_contocontr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strBadInfo As String = ""
        Dim dttContrOper As DataTable
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = ""
                e.Row("xx_contocontr") = ""
            Else
                If oCldGsco.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGCA", "N", strBadInfo, dttContrOper) Then
                    e.Row("xx_contocontr") = strBadInfo
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435482315901529, "Contropartita CA inesistente")))
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern, checked against TABCOVE, the table also used above for the
    ''' article's counterpart.
    ''' </summary>
    Public Overridable Sub CorpoBeforeColUpdate_nnr_controp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strBadInfo As String = ""
        Dim dttContrOper As DataTable
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = ""
                e.Row("xx_controp") = ""
            Else
                If oCldGsco.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCOVE", "N", strBadInfo, dttContrOper) Then
                    e.Row("xx_controp") = strBadInfo
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435499311276975, "Contropartita inesistente")))
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_tiporiga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' An empty row type is stored as a single space, so after this handler the column does
            ' not hold an empty string.
            If e.ProposedValue.ToString() = "" Then e.ProposedValue = " "
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_canonean(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' The value is copied to nnr_canone only when it is non-zero and nnr_canone is still
            ' 0. For example, 120 with nnr_canone 0 sets 120, while 120 with nnr_canone 80 leaves
            ' 80.
            If NTSCDec(e.ProposedValue.ToString()) <> 0 And NTSCDec(e.Row("nnr_canone")) = 0 Then
                e.Row("nnr_canone") = e.ProposedValue.ToString()
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

    Public Overridable Sub CorpoBeforeColUpdate_nnr_quant(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' The quantity handler is the only one that passes a fifth argument, True, with index
            ' 0 and the other flags False.
            CalcolaCanoneRiga(e, False, 0, False, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex)))
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
#If Not OVCSGSCO Then
#End If
