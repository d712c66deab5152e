' Generates the F24 file by forwarding every caller argument unchanged to the GeneraF24 overload
' that takes one extra trailing string, with an empty string as that value. Failures are not
' returned as a value: the exception is either rethrown or raised as a remote event, as chosen by
' GestErrorCallThrow.
Imports SytaVan.CLN__STD

Partial Public Class CLEF4GEST
  Inherits CLE__BASN

  '---------------------------------------------------------------------------------------
  ' Procedure : GeneraF24
  ' DateTime  : 28/10/2009 11.14
  ' Modifiche :  05/01/2011
  '      Modificata genera_F24 per input del codice BSF_CODSEDE
  '      (per l'applicazione ESB)
  ' Purpose   : Genera il file F24 da inviare all'esattoria.
  '---------------------------------------------------------------------------------------
  '
  Public Overridable Function GeneraF24(ByVal strNomeFile As String, ByVal nAnno As Integer, _
                                        ByVal nMese As Integer, ByVal lNum As Integer, _
                                        ByVal strModalitaDiSpedizione As String, _
                                        stredDatscad As String, _
                                        ByVal strDf24CF As String, ByVal strDf24Cognome As String, _
                                        ByVal strDf24Nome As String, ByVal strDf24Sesso As String, _
                                        ByVal strDf24DataNascita As String, ByVal strDf24ComuneNascita As String, _
                                        ByVal strDf24ProvinciaNascita As String, ByVal strDf24ComuneResidenza As String, _
                                        ByVal strDf24ProvinciaResidenza As String, ByVal strDf24CapResidenza As String, _
                                        ByVal strDf24IndirizzoResidenza As String, _
                                        ByVal strlbTotale As String, ByVal strlbEtotdeb As String, _
                                        ByVal strlbEtotcred As String, ByVal strlbItotdeb As String, _
                                        ByVal strlbItotcred As String, ByVal strlbRtotdeb As String, _
                                        ByVal strlbRtotcred As String, ByVal strlbLtotdeb As String, _
                                        ByVal strlbLtotcred As String, ByVal strlbNtotdeb As String, _
                                        ByVal strlbNtotcred As String, ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String) As Boolean
    ' The Try covers only the forwarded call, so any exception raised inside the other overload is
    ' handled here through the same error path.
    Try
      ' The argument order must match the target overload exactly, because all the parameters are
      ' plain strings and a swapped pair would still compile.
      Return GeneraF24(strNomeFile, nAnno, nMese, lNum, strModalitaDiSpedizione, _
                       stredDatscad, _
                       strDf24CF, strDf24Cognome, strDf24Nome, _
                       strDf24Sesso, strDf24DataNascita, strDf24ComuneNascita, _
                       strDf24ProvinciaNascita, strDf24ComuneResidenza, strDf24ProvinciaResidenza, strDf24CapResidenza, _
                       strDf24IndirizzoResidenza, _
                       strlbTotale, strlbEtotdeb, _
                       strlbEtotcred, strlbItotdeb, _
                       strlbItotcred, strlbRtotdeb, _
                       strlbRtotcred, strlbLtotdeb, _
                       strlbLtotcred, strlbNtotdeb, _
                       strlbNtotcred, strlbPtotdeb, _
                       strlbPtotcred, "")
    Catch ex As Exception
      ' GestErrorCallThrow picks how the error reaches the caller: as a thrown exception, or as an
      ' event with no exception.
      If GestErrorCallThrow() Then
        ' GestError turns the caught exception into the message carried by the NTSException, using
        ' this instance and oApp.InfoError.
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ' After the event is raised the function ends without a Return, so Visual Basic returns
        ' the Boolean default False.
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

End Class
