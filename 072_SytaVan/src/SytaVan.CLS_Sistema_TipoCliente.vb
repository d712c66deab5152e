' Handles entity events after the base class does, and shows the event's message in lbStatus for
' each pipe-separated STATUSBAR: tag.
Imports SytaVan.CLN__STD
Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region " Codice generato dal Progettazione Windows Form "
#End Region
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim i As Integer = 0

        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        End If

        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' Event types shorter than ten characters cannot hold a full tag, so they are ignored.
            If e.TipoEvento.Length < 10 Then Exit Sub
            Dim ListaParam() As String = e.TipoEvento.Split("|"c)
            For i = 0 To ListaParam.Length - 1
                ' Padding to ten keeps Substring from throwing on short tokens; "STATUSBAR:x"
                ' still matches "STATUSBAR:".
                Select Case ListaParam(i).PadRight(10).Substring(0, 10)
                    Case "STATUSBAR:"
                        lbStatus.Text = e.Message
                        Me.Refresh()
                End Select
            Next

        Catch objException As Exception
            ' Exceptions go to GestError with the application's error info and log file.
            Dim msg As String = GestError(objException, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
