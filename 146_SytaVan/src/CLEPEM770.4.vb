' Per-column checks run before a value is stored in a DataRow; each one gets the
' DataColumnChangeEventArgs and rewrites e.ProposedValue in place. The category and events
' handlers check the value against fixed lists. On a rejected value they put back the row's
' current value and raise a remote event carrying a translated warning. The other handlers
' upper-case any non-blank text but do nothing while bInInserimentoConto is set, so values written
' in that state go in exactly as given. Every handler routes its errors the same way through
' GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Partial Public Class CLEPEM770
    Inherits CLE__BASN

#Region " Include" 'NTS: TIPO=INCLUDE
    '#If Include <EpiEstrazioneTOOLComune.vb>
    '############# INIZIO INCLUDE : EpiEstrazioneTOOLComune.vb
#End Region

#Region " Procedure Aggiuntive"
    ''' <summary>
    ''' Upper-cases a non-blank category and accepts it only if it exactly matches one of the listed
    ''' codes. For example "t2" becomes "T2" and passes, while "X" or "T5" are rejected. Blank or
    ''' whitespace-only input is left untouched and never checked against the list.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcateg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                ' Upper-casing before the Select Case makes the match case-insensitive, and an
                ' accepted value goes on to the row in its upper-cased form.
                e.ProposedValue = e.ProposedValue.ToString.ToUpper
                Select Case CLN__STD.NTSCStr(e.ProposedValue)
                    ' Empty branch: a listed code simply keeps the upper-cased proposed value.
                    Case "A", "B", "C", "D", "E", "F", "G", "H", "K", "L", "M", "N", "P", "Q", "R", "S", "T", "T1", "T2", "T3", "T4", "U", "V", "W", "Y", "Z", "Z2"
                    Case Else
                        ' Writing the row's current value back into ProposedValue cancels the edit
                        ' without throwing. The column keeps what it held before, so "B" stays "B"
                        ' after typing "X".
                        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                        ' The warning text is fetched through oApp.Tr with a numeric key and
                        ' reaches the user as a remote event, not as an exception.
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675380690611413, "Attenzione!" & vbCrLf & _
                                      "La categoria, se indicata, può assumere i seguenti valori:" & vbCrLf & _
                                      " . A" & vbCrLf & _
                                      " . B" & vbCrLf & _
                                      " . C" & vbCrLf & _
                                      " . D" & vbCrLf & _
                                      " . E" & vbCrLf & _
                                      " . G" & vbCrLf & _
                                      " . H" & vbCrLf & _
                                      " . K" & vbCrLf & _
                                      " . L" & vbCrLf & _
                                      " . M" & vbCrLf & _
                                      " . N" & vbCrLf & _
                                      " . P" & vbCrLf & _
                                      " . Q" & vbCrLf & _
                                      " . R" & vbCrLf & _
                                      " . S" & vbCrLf & _
                                      " . T" & vbCrLf & _
                                      " . T1" & vbCrLf & _
                                      " . T2" & vbCrLf & _
                                      " . T3" & vbCrLf & _
                                      " . T4" & vbCrLf & _
                                      " . U" & vbCrLf & _
                                      " . V" & vbCrLf & _
                                      " . W" & vbCrLf & _
                                      " . Y" & vbCrLf & _
                                      " . Z" & vbCrLf & _
                                      " . Z2" & vbCrLf & _
                                      "Per visualizzare/selezionare i valori corretti, utilizzare lo Zoom (F5).")))
                End Select
            End If
        Catch Exception As System.Exception
            ' When GestErrorCallThrow returns true, the formatted error is raised to the caller as
            ' an NTSException. Otherwise execution falls through to the remote event below, so
            ' exactly one of the two paths reports the failure.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Converts the proposed value with NTSCInt and allows only 0, 1, 3 or 8. For example 3 is
    ''' kept, while 2 is replaced with the row's current value and a warning is raised. Unlike the
    ''' category check there is no blank test, so every proposed value goes through the conversion
    ''' and the list.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_deventi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Select Case CLN__STD.NTSCInt(e.ProposedValue)
                Case 0, 1, 3, 8
                Case Else
                    ' Same revert as for the category: the current row value replaces
                    ' ProposedValue, so the rejected number never reaches the row.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130675381953206026, "Attenzione!" & vbCrLf & _
                                  "Il codice eventi eccezionali se diverso da zero, può assumere i seguenti valori:" & vbCrLf & _
                                  " . 1" & vbCrLf & _
                                  " . 3" & vbCrLf & _
                                  " . 8" & vbCrLf & _
                                  "Per visualizzare/selezionare i valori corretti, utilizzare lo Zoom (F5).")))
            End Select
        Catch Exception As System.Exception
            ' Same throw-or-remote-event routing as in the category handler.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Upper-cases a non-blank cu_dcomune14, so "roma" becomes "ROMA"; blank text is stored as
    ''' proposed.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcomune14(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Returning early while bInInserimentoConto is set leaves the proposed value exactly
            ' as supplied, lower case included.
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same upper-casing rule and bInInserimentoConto guard, applied to cu_dprov14.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dprov14(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcodcomu14. The early return comes before the blank test, so while
    ''' bInInserimentoConto is true nothing is converted or altered.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcodcomu14(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcomune15.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcomune15(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dprov15.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dprov15(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcodcomu15.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcodcomu15(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcodfisrapp; mixed-case input such as "abc" is stored as "ABC" unless
    ''' bInInserimentoConto is true.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcodfisrapp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcodfisest.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcodfisest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dcitest.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dcitest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for cu_dindirest, the last of the upper-casing handlers. Like the others, it only
    ''' changes the value and never rejects it.
    ''' </summary>
    Public Overridable Sub PercBeforeColUpdate_cu_dindirest(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInInserimentoConto Then Return
            If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
                e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).ToUpper
            End If
        Catch Exception As System.Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Exception, Me, "", oApp.InfoError))
            End If
            ' Errors here are reported through the same throw-or-remote-event choice used by every
            ' handler in this file.
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Exception, Me, "", oApp.InfoError)))
        End Try
    End Sub

    '#EndIf 'Include <EpiEstrazioneTOOLComune.vb>
#End Region


End Class
