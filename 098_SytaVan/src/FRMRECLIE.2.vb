' Exposes six read-only module values from their backing fields and overrides entity event
' handling, which passes the event to the base handler and then splits the pipe-separated event
' type into ten-character codes.
Imports BERECLIE
Imports BERECORE

Partial Public Class FRMRECLIE

  Inherits FRM__CHIL

#Region " Costanti "
#End Region

#Region " Variabili "
#End Region

  ''' <summary>
  ''' Each of these properties only returns its matching _P field, so callers can read the value
  ''' through them but not set it.
  ''' </summary>
  Public ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Public ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Public ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Public ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)

    Dim Risultato As String = ""
    Dim IndTmp As Integer = 0

    ' Events not meant for this form stop here, before the base handler runs.
    If IsMyThrowRemoteEvent() = False Then
      Exit Sub
    End If

    MyBase.GestisciEventiEntity(sender, e)

    Try

      ' Text shorter than ten characters cannot hold a full code, so "ABC" exits here while
      ' "ABCDEFGHIJ|X" goes on.
      If e.TipoEvento.Length < 10 Then Exit Sub

      Dim ListEventi() As String = e.TipoEvento.Split("|"c)
      Dim Evento As String

      For IndTmp = 0 To ListEventi.Length - 1
        ' A piece shorter than ten characters, such as "X" above, makes Substring throw, and the
        ' Catch reports that through GestError.
        Evento = ListEventi(IndTmp).Substring(0, 10)
      Next

    Catch objExc As Exception

      Risultato = GestError(objExc, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

End Class
