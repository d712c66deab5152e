''' <summary>
''' A step of the sale that the operator's retail settings refuse, brought to the screen by the entity's event
''' "ERRORPERS:&lt;setting&gt;:&lt;value&gt;:&lt;title&gt;" (FRMREGSRE's and FRMRETOTA's GestisciEventiEntity): strPar3 the message,
''' strPar1 the retail setting (repers re_tipo) that allows the step, strPar2 the value of it that does, strPar4 the
''' window's title. Another operator may authorize it with his name and password (checked as FRMRECAMU checks them)
''' when his own value of the setting is that one: Conferma then gives back bPar1 True and the caller answers the
''' entity "OK". Annulla gives bPar1 False: the step stays refused.
''' </summary>
Public Class FRMREERRO
  Inherits FRMRECAMU

  Public oCleRecore As CLERECORE

  Public Sub New()
    MyBase.New()
    Name = "FRMREERRO"
    cmdConferma.Text = "A&utorizza"
  End Sub

  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    oCleRecore = EntityRecore(Me)
    Return oCleRecore IsNot Nothing
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Text = If(oCallParams.strPar4.Trim <> "", oCallParams.strPar4, oApp.Tr(Me, 680000000000000201, "Operazione non consentita"))
    lbMessaggio.Text = oCallParams.strPar3
  End Sub

  ''' <summary>The operator strNome authorizes the step when his value of the setting strPar1 is strPar2.</summary>
  Protected Overrides Function Accetta(ByVal strNome As String) As Boolean
    Dim dtt As DataTable = Nothing
    If Not oCleRecore.LeggiPersOperatore(strNome, oCallParams.strPar1, dtt) OrElse NTSCStr(dtt.Rows(0)!val).Trim <> oCallParams.strPar2.Trim Then
      oApp.MsgBoxErr(oApp.Tr(Me, 680000000000000202, "L'operatore |" & strNome & "| non può autorizzare l'operazione."))
      Return False
    End If
    oCallParams.bPar1 = True
    Return True
  End Function
End Class
