Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The entity of the menu access screen (FRM__GACC, and its dialog FRM__GMEM): reads the menu with
''' the block state of an operator or of a group of operators/role (the filter of the screen), and
''' blocks or opens one program for them. The data go through CLD__GACC (BD__GACC).
''' </summary>
Public Class CLE__GACC
  Inherits CLE__BASE

  Public oCldGacc As CLD__GACC

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BD__GACC"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldGacc = CType(ocldBase, CLD__GACC)
    Return True
  End Function

  ''' <summary>Sends a message to the form.</summary>
  Private Sub Messaggio(ByVal strMsg As String)
    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
  End Sub

  ''' <summary>
  ''' The group that strFiltro names (bGruppo) or checks operator strFiltro; "*" (all) gives -2.
  ''' False, with a message, when the operator or group does not exist.
  ''' </summary>
  Private Function Risolvi(ByVal strFiltro As String, ByVal bGruppo As Boolean, ByRef nGruppo As Integer) As Boolean
    nGruppo = -2
    If strFiltro = "*" Then Return True
    If bGruppo Then
      nGruppo = oCldGacc.GetGruppo(strFiltro)
      If nGruppo = -2 Then
        Messaggio(oApp.Tr(Me, 130800460000000001, "Gruppo operatori/ruolo |" & strFiltro & "| inesistente"))
        Return False
      End If
    ElseIf Not oCldGacc.EsisteOperatore(strFiltro) Then
      Messaggio(oApp.Tr(Me, 130800460000000002, "Operatore |" & strFiltro & "| inesistente"))
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' The menu rows for the tree, with xx_operat / xx_gruppo 'N' where the program is blocked: for
  ''' operator strFiltro and his group, or (bGruppo) for the group/role strFiltro; "*" shows no block.
  ''' </summary>
  Public Overridable Function GetMenupop(ByVal strFiltro As String, ByVal bGruppo As Boolean, ByRef dttOut As DataTable) As Boolean
    Dim nGruppo As Integer
    Try
      If Not Risolvi(strFiltro, bGruppo, nGruppo) Then Return False
      If bGruppo OrElse strFiltro = "*" Then
        Return oCldGacc.GetMenupop("", nGruppo, dttOut)
      End If
      Return oCldGacc.GetMenupop(strFiltro, -1, dttOut)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
    Return False
  End Function

  ''' <summary>Blocks (bBlocca) or opens program strProg for operator strFiltro, or (bGruppo) for the group/role strFiltro.</summary>
  Public Overridable Function BloccaSblocca(ByVal strProg As String, ByVal strFiltro As String, ByVal bGruppo As Boolean, ByVal bBlocca As Boolean) As Boolean
    Dim nGruppo As Integer
    Try
      If strFiltro = "*" OrElse strFiltro.Trim = "" Then
        Messaggio(oApp.Tr(Me, 130800460000000003, "Indicare un operatore o un gruppo operatori/ruolo"))
        Return False
      End If
      If Not Risolvi(strFiltro, bGruppo, nGruppo) Then Return False
      ' A heading of the menu (mnprogr '.') has no access of its own: its programs have.
      If strProg = "." Then Return True
      If bGruppo Then
        Return oCldGacc.ScriviAccesso("ACCOPER", strProg, nGruppo.ToString, If(bBlocca, "N", "S"))
      End If
      Return oCldGacc.ScriviAccesso("ACCOPEU", strProg, strFiltro, If(bBlocca, "N", "S"))
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
    Return False
  End Function

  ''' <summary>For FRM__GMEM: every operator (ACCOPEU) or group (ACCOPER) with its state for strProg.</summary>
  Public Overridable Function GetAccessi(ByVal strProg As String, ByVal strTabella As String, ByRef dttOut As DataTable) As Boolean
    Try
      dttOut = oCldGacc.GetAccessi(strTabella, strProg)
      dttOut.AcceptChanges()
      Return True
    Catch ex As Exception
      Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
    Return False
  End Function

  ''' <summary>For FRM__GMEM: writes the states changed in dtt (xx_abilit 'S'/'N') for strProg.</summary>
  Public Overridable Function SalvaAccessi(ByVal strProg As String, ByVal strTabella As String, ByVal dtt As DataTable) As Boolean
    Try
      For Each dr As DataRow In dtt.Select("", "", DataViewRowState.ModifiedCurrent)
        If NTSCStr(dr!xx_abilit) <> "S" AndAlso NTSCStr(dr!xx_abilit) <> "N" Then
          Messaggio(oApp.Tr(Me, 130800460000000004, "Abilitazione |" & NTSCStr(dr!xx_abilit) & "| non ammessa: S o N"))
          Return False
        End If
      Next
      For Each dr As DataRow In dtt.Select("", "", DataViewRowState.ModifiedCurrent)
        oCldGacc.ScriviAccesso(strTabella, strProg, NTSCStr(dr!codice), NTSCStr(dr!xx_abilit))
      Next
      dtt.AcceptChanges()
      Return True
    Catch ex As Exception
      Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
    Return False
  End Function
End Class
