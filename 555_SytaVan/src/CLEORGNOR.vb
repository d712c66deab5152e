Option Strict Off

''' <summary>
''' Entity of the generation of orders from order proposals (library BEORGNOR, data class CLDORGNOR
''' 212), as far as its dialog FRMORSEOS (246) uses it: the order type the proposals are turned
''' into, the proposed number of the new order, and the checks of bill/invoice type and season.
''' </summary>
Public Class CLEORGNOR
  Inherits CLE__BASN

  Public oCldGnor As CLDORGNOR

  ''' <summary>The type of the orders to make (O supplier, H production, X transfer commitment).</summary>
  Public strOrdlistTipork As String = "O"
  ''' <summary>Production orders are internal ones (OP instead of OT).</summary>
  Public bOpInterni As Boolean = False
  ''' <summary>The bill/invoice type of the customer/supplier comes before the one given in the dialog.</summary>
  Public bPrivilegiaTipoBF_CF As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDORGNOR"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldGnor = CType(ocldBase, CLDORGNOR)
    Return True
  End Function

  ''' <summary>The next number of the orders of type strTipo, series strSerie, year nAnno.</summary>
  Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
    Try
      Return oCldGnor.LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, True)
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow() Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>Bill/invoice type nCod exists (0: none given); its description in strDescr.</summary>
  Public Overridable Function edTipoBf_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
    Return ValCodice(nCod, "TABTPBF", strDescr, oApp.Tr(Me, 130100000000055501, "Codice tipo bolla/fattura |'" & nCod.ToString() & "'| inesistente"))
  End Function

  ''' <summary>Season nCod exists (0: none given); its description in strDescr.</summary>
  Public Overridable Function edStagione_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
    Return ValCodice(nCod, "TABSTAG", strDescr, oApp.Tr(Me, 130100000000055502, "Codice stagione |'" & nCod.ToString() & "'| inesistente"))
  End Function

  Private Function ValCodice(ByVal nCod As Integer, ByVal strTabella As String, ByRef strDescr As String, ByVal strErr As String) As Boolean
    Try
      strDescr = ""
      If nCod = 0 Then Return True
      If Not oCldGnor.ValCodiceDb(nCod.ToString(), strDittaCorrente, strTabella, "N", strDescr, Nothing, "", "", "") Then
        ThrowRemoteEvent(New NTSEventArgs("", strErr))
        Return False
      End If
      Return True
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow() Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function
End Class
