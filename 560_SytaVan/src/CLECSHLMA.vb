Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the serial numbers zoom (FRMCSHLMA) and of the components window (FRMCSHLCO):
''' it reads the serial numbers (nnmatrics) and their components (nnmatrcom) through CLDCSHLMA.
''' </summary>
Public Class CLECSHLMA
  Inherits CLE__BASN

  Public oCldHlma As CLDCSHLMA

  ''' <summary>Filters the caller gives: article, account and its own WHERE text.</summary>
  Public strHlmaCodart As String = ""
  Public lHlmaConto As Integer = 0
  Public strHlmaQuery As String = ""
  ''' <summary>The WHERE text the form builds from strHlmaQuery and its check boxes (Filtri).</summary>
  Public strQuery As String = ""
  ''' <summary>Filter on the extended fields (anaext), set by the extensions window.</summary>
  Public strFxaxWhere As String = ""
  ''' <summary>The serial number whose components FRMCSHLCO shows.</summary>
  Public lHlcoConto As Integer = 0
  Public strHlcoCodart As String = ""
  Public strHlcoMatric As String = ""

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSHLMA"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldHlma = CType(ocldBase, CLDCSHLMA)
    oCldHlma.Init(oApp)
    Return True
  End Function

  ''' <summary>
  ''' Reads the serial numbers that meet strQuery (or strHlmaQuery when the form built none) and the
  ''' given filters into table NNMATRICS of ds.
  ''' </summary>
  Public Overridable Function Apri(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDescr As String, ByVal bckCoddest As Boolean, ByVal stredCoddest As String, _
                                   ByVal bckPadre As Boolean, ByVal stredPadre As String, ByVal stredMatricolaP As String, ByVal strMatrprod As String) As Boolean
    Try
      Dim strWhere As String = IIf(strQuery.Trim <> "", strQuery, strHlmaQuery).ToString.Trim
      ' The form's conditions begin with "AND" when the caller gave no query of its own.
      If strWhere = "" Then
        strWhere = "1 = 1"
      ElseIf strWhere.ToUpper.StartsWith("AND ") Then
        strWhere = "1 = 1 " & strWhere
      End If
      Return oCldHlma.GetData(strDitta, strHlmaCodart, lHlmaConto, strWhere, bckCoddest, stredCoddest, bckPadre, stredPadre, stredMatricolaP, strDescr, strFxaxWhere, strMatrprod, ds)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False
    End Try
  End Function

  ''' <summary>Reads the components of a serial number into table NNMATRICS of ds.</summary>
  Public Overridable Function GetComponenti(ByRef ds As DataSet, ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String) As Boolean
    Try
      Return oCldHlma.GetComponenti(strDitta, strCodart, strMatric, ds)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False
    End Try
  End Function

  ''' <summary>Reads the components of the serial number strHlcoCodart/strHlcoMatric into table NNMATRCOM of ds.</summary>
  Public Overridable Function HlcoApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      Return oCldHlma.GetDataHlco(strDitta, strHlcoCodart, strHlcoMatric, ds)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False
    End Try
  End Function
End Class
