' Validates values typed into columns of the row table before they are stored, and restores rows
' of two shared datasets to their last accepted values. Each column handler receives the pending
' value through DataColumnChangeEventArgs, leaves blank or zero values alone, upper-cases text,
' and then accepts it, swaps it back to the value already in the row, or only warns. Warnings and
' error texts go out through ThrowRemoteEvent, with messages passed through oApp.Tr, so the caller
' sees them as events rather than exceptions unless GestErrorCallThrow asks for a throw. The
' handlers read nRighAnno, and the two restore functions clear the bPercHasChanges and
' bRighHasChanges flags shared with the rest of the class.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports QueryCreator
Imports SytaVan.SystemConst
Imports SytaVan.CLEI__SED
Imports System.Math


Partial Public Class CLEPEM770
	Inherits CLE__BASN

    ''' <summary>
    ''' Accepts a blank value unchanged; otherwise upper-cases it and keeps it only if it is one of
    ''' the fixed one- or two-character codes, with M2 and V2 also allowed when nRighAnno is above
    ''' 2014. For example, with nRighAnno = 2015 typing "m2" becomes "M2" and is accepted, while
    ''' with nRighAnno = 2014 the same input reaches the Select, matches no case and is rolled back.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcausale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            ' Trim is used only for the emptiness test, so whitespace-only input skips every check
            ' and is stored as typed, while a non-empty value keeps any surrounding spaces and so
            ' matches none of the codes below.
            If NTSCStr(e.ProposedValue).Trim() <> "" Then

                ' Writing the upper-cased text back means the comparisons below see only upper
                ' case, and lower-case input is saved in upper case.
                e.ProposedValue = e.ProposedValue.ToString.ToUpper

                ' The year gate comes before the Select because M2 and V2 are not among its cases;
                ' returning here is the only way those two codes are accepted.
                If nRighAnno > 2014 Then
                    If NTSCStr(e.ProposedValue) = "M2" Or NTSCStr(e.ProposedValue) = "V2" Then
                        Exit Sub
                    End If
                End If

                ' The value compared here is the upper-cased text just written into ProposedValue.
                Select Case NTSCStr(e.ProposedValue)
                    ' An empty case body lets a listed code through with ProposedValue already
                    ' upper-cased, so the change goes ahead.
                    Case "A", "B", "C", "D", "E", "G", "H", "I", "L", "L1", "M", "M1", "N", "O", "O1", "P", "Q", "R", "S", "T", "U", "V", "V1", "W", "X", "Y", "Z"

                    Case Else

                        ' Replacing the proposed value with the row's current item makes the
                        ' pending change write back what the column already holds, so an invalid
                        ' code leaves the row as it was.
                        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                        ' The message uses the same year condition as the check above, so M2 and
                        ' V2 are listed only when they would be accepted; ToString turns the
                        ' Object returned by IIf into text for the concatenation.
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675125158375831, "Attenzione!" & vbCrLf & _
                                                                         "La causale, se indicata, può assumere i seguenti valori:" & vbCrLf & _
                                                                         " . A" & vbCrLf & _
                                                                         " . B" & vbCrLf & _
                                                                         " . C" & vbCrLf & _
                                                                         " . D" & vbCrLf & _
                                                                         " . E" & vbCrLf & _
                                                                         " . G" & vbCrLf & _
                                                                         " . H" & vbCrLf & _
                                                                         " . I" & vbCrLf & _
                                                                         " . L" & vbCrLf & _
                                                                         " . L1" & vbCrLf & _
                                                                         " . M" & vbCrLf & _
                                                                         " . M1" & vbCrLf & _
                                                                         IIf(nRighAnno > 2014, " . M2" & vbCrLf, "").ToString & _
                                                                         " . N" & vbCrLf & _
                                                                         " . O" & vbCrLf & _
                                                                         " . O1" & vbCrLf & _
                                                                         " . P" & vbCrLf & _
                                                                         " . Q" & vbCrLf & _
                                                                         " . R" & vbCrLf & _
                                                                         " . S" & vbCrLf & _
                                                                         " . T" & vbCrLf & _
                                                                         " . U" & vbCrLf & _
                                                                         " . V" & vbCrLf & _
                                                                         " . V1" & vbCrLf & _
                                                                         IIf(nRighAnno > 2014, " . V2" & vbCrLf, "").ToString & _
                                                                         " . W" & vbCrLf & _
                                                                         " . X" & vbCrLf & _
                                                                         " . Y" & vbCrLf & _
                                                                         " . Z" & vbCrLf & _
                                                                         "Per visualizzare/selezionare i valori corretti, utilizzare lo Zoom (F5)." _
                                                                         )))
                        Exit Sub
                End Select

             End If
        Catch exc As Exception
            ' Shared error path: when GestErrorCallThrow returns True the processed error is
            ' rethrown as NTSException, which leaves the method and skips the event below;
            ' otherwise the error text is only reported through a remote event and the handler
            ' returns normally.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Zero means no year and is accepted; any other value must lie between 1900 and 2099
    ''' inclusive. For example 1899 and 2100 are rolled back to the stored year with a warning,
    ''' while 1900 and 2099 pass.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hanno(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            ' Each comparison converts the value again with NTSCInt, so the checks work on its
            ' integer form, but ProposedValue itself is not replaced by that integer.
            If NTSCInt(e.ProposedValue) <> 0 Then

                If NTSCInt(e.ProposedValue) < 1900 Or NTSCInt(e.ProposedValue) > 2099 Then
                    ' Rolling back to the column's current value keeps an out-of-range year from
                    ' reaching the row, as in the list checks.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                     130704519339453531, _
                                                                     "Attenzione!" & vbCrLf & _
                                                                     "L'anno, se indicato, deve essere compreso fra 1900 e 2099." _
                                                                     )))
                    Exit Sub
                End If

            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same blank-skip, upper-case and fixed-list pattern as the cu_hcausale handler,
    ''' with only 2, 4 and A allowed; typing "a" stores "A", while "3" is rolled back with a message
    ''' listing the three codes.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcodenteprev(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            If NTSCStr(e.ProposedValue).Trim() <> "" Then

                e.ProposedValue = e.ProposedValue.ToString.ToUpper

                Select Case NTSCStr(e.ProposedValue)
                    ' Codes are compared as strings after NTSCStr, so 2 and 4 are text cases here,
                    ' not numbers.
                    Case "2", "4", "A"
                    Case Else
                        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                         130979370961283469, _
                                                                         "Attenzione!" & vbCrLf & _
                                                                         "Il Codice Ente Previdenziale, se indicato, può assumere i seguenti valori:" & vbCrLf & _
                                                                         " . 2" & vbCrLf & _
                                                                         " . 4" & vbCrLf & _
                                                                         " . A" & vbCrLf & _
                                                                         "Per visualizzare/selezionare i valori corretti, utilizzare lo Zoom (F5)." _
                                                                         )))
                        Exit Sub
                End Select
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))

        End Try
    End Sub

    ''' <summary>
    ''' Accepts blank, otherwise only the letters O through U after upper-casing; for example "p" is
    ''' stored as "P", while "N" or "V" is rolled back with a message listing the seven letters.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcategoria(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            If NTSCStr(e.ProposedValue).Trim() <> "" Then

                e.ProposedValue = e.ProposedValue.ToString.ToUpper

                Select Case NTSCStr(e.ProposedValue)
                    Case "O", "P", "Q", "R", "S", "T", "U"
                    Case Else
                        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                         130979422736988670, _
                                                                         "Attenzione!" & vbCrLf & _
                                                                         "La Categoria (Dati Previdenziali), se indicata, può assumere i seguenti valori:" & vbCrLf & _
                                                                         " . O" & vbCrLf & _
                                                                         " . P" & vbCrLf & _
                                                                         " . Q" & vbCrLf & _
                                                                         " . R" & vbCrLf & _
                                                                         " . S" & vbCrLf & _
                                                                         " . T" & vbCrLf & _
                                                                         " . U" & vbCrLf & _
                                                                         "Per visualizzare/selezionare i valori corretti, utilizzare lo Zoom (F5)." _
                                                                         )))
                        Exit Sub
                End Select
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))

        End Try
    End Sub

    ''' <summary>
    ''' Checks a free-form code with oApp.CheckCfpi, first argument 3, instead of a fixed list. A
    ''' blank value exits before anything is touched, so clearing the field always passes.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfentreprev(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            ' Upper-casing happens before the check, so CheckCfpi sees the same text that will be
            ' stored.
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            ' On failure only a warning is raised: ProposedValue is not restored from the row, so
            ' the upper-cased code is still written even when the check rejects it.
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979449109979506, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale Ente Previdenziale non corretto." _
                                                                 )))
                Exit Sub
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Same blank-skip, upper-case and CheckCfpi(3, ...) warning as the cu_hcfentreprev handler;
    ''' only the translation key and message differ, and a rejected code is still kept.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfaltrisogg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979449566985662, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale (Redditi erogati da altri soggetti) non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try

    End Sub

    ''' <summary>
    ''' Another instance of the CheckCfpi warning flow; the column changes whether or not the check
    ''' passes.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfpartauton(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979450298349695, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale sezione lavoro autonomo e redditi diversi non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try

    End Sub

    ''' <summary>
    ''' Identical flow to the other codice-fiscale checks, differing only in its message text.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfpartpressoterzi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979450575820151, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale sezione pignoramento presso terzi non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try

    End Sub

    ''' <summary>
    ''' Identical flow again; a failed check produces a message but does not stop the edit.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfpartesproprio(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979450820242403, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale sezione indennità di esproprio non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try

    End Sub

    ''' <summary>
    ''' The first and second debtor codes are validated by separate handlers, and nothing here
    ''' compares the two.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfdebitoreprinc1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979451032443388, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale debitore principale (prima parte) non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try
    End Sub

    ''' <summary>
    ''' Same check for the second debtor code, independent of the value held in
    ''' cu_hcfdebitoreprinc1.
    ''' </summary>
    Public Overridable Sub RighBeforeColUpdate_cu_hcfdebitoreprinc2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim() = "" Then
                Exit Sub
            End If
            e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            If Not oApp.CheckCfpi(3, e.ProposedValue.ToString) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                 130979451521232336, _
                                                                 "Attenzione!" & vbCrLf & _
                                                                 "Codice Fiscale debitore principale (seconda parte) non corretto." _
                                                                 )))
                Exit Sub
            End If
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me)))
        End Try

    End Sub

    ''' <summary>
    ''' Reverts one filtered row of the strRigh table in dsPercShared to its original values and
    ''' clears bPercHasChanges. nRow indexes the array returned by Select(strFilter), not the table,
    ''' so with three matching rows nRow = 2 is the third match and nRow = 3 fails.
    ''' </summary>
    Public Overridable Function PercRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        ' Any failure, such as a bad filter expression or nRow past the last match, is swallowed;
        ' the function then returns False, the Boolean default, with the flag left as it was.
        Try
            ' RejectChanges discards every pending edit on that row, not just the last field, and
            ' an added row that was never accepted is removed from the table instead.
            dsPercShared.Tables(strRigh).Select(strFilter)(nRow).RejectChanges()
            ' The flag is cleared even if other rows in the dataset still hold changes.
            bPercHasChanges = False
            Return True

        Catch exc As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same restore as PercRipristina, applied to dsRighShared and clearing bRighHasChanges; both
    ''' look the table up by strRigh.
    ''' </summary>
    Public Overridable Function RighRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' nRow must be counted over the rows matched by the same filter string, because it
            ' indexes the Select result.
            dsRighShared.Tables(strRigh).Select(strFilter)(nRow).RejectChanges()
            bRighHasChanges = False
            Return True

        Catch exc As Exception

        End Try
    End Function

End Class
