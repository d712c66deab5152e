Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the service call entry (183), with only what its selection dialog FRMCSSELC
''' uses: the lookup of a call by its ID (GetNnchiam) and the outcome of the selection
''' (bSelcAnnullato, lSelcCodchia). The call entry window FRMCSICHI has no layout and no Init
''' in the program's files, so nothing creates this entity there; a caller creates it with
''' NTSIstanziaDll(..., "BECSICHI", ...) and Init.
''' </summary>
Public Class CLECSICHI
  Inherits CLE__BASN

  Public oCldIchi As CLDCSICHI
  ''' <summary>True when the selection was closed without picking a call.</summary>
  Public bSelcAnnullato As Boolean = True
  ''' <summary>The ID of the call picked in the selection.</summary>
  Public lSelcCodchia As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSICHI"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldIchi = CType(ocldBase, CLDCSICHI)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>The call of ID strCodchia (as typed) into the table NNCHIAM of ds, empty when there is none.</summary>
  Public Overridable Function GetNnchiam(ByVal strCodchia As String, ByRef ds As DataSet) As Boolean
    Try
      Return oCldIchi.GetNnchiam(strDittaCorrente, NTSCInt(strCodchia), ds)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
      Return False
    End Try
  End Function
End Class
