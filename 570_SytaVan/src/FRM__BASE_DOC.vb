Option Strict Off
Option Explicit On

''' <summary>
''' The base of a form that hosts document forms inside itself (a document form's frmParent, set
''' when the document form stands in a control of another form). The hosted document tells it of
''' its state through ChiediAChild ("DocSalvato", "FineModifiche", "InizioModifiche", with the
''' document's message: FRM__CHIL.ChiediAChild); it raises RichiestaDaChild with them for the heir to act on, and keeps
''' the last one.
''' Written from its callers (141 FRMVEBOLL).
''' </summary>
Public Class FRM__BASE_DOC
  Inherits FRM__CHIL

  Public Event RichiestaDaChild(ByVal sender As Object, ByVal strTipoEvento As String, ByVal strMessage As String)

  Public strUltimaRichiestaTipo As String = ""
  Public strUltimaRichiestaMessaggio As String = ""
  ''' <summary>True between the hosted document's InizioModifiche and its FineModifiche/DocSalvato.</summary>
  Public bChildInModifica As Boolean = False

  Public Overrides Function ChiediAChild(ByVal strTipoEvento As String, ByVal strMessage As String) As String
    strUltimaRichiestaTipo = strTipoEvento
    strUltimaRichiestaMessaggio = strMessage
    Select Case strTipoEvento
      Case "InizioModifiche" : bChildInModifica = True
      Case "FineModifiche", "DocSalvato" : bChildInModifica = False
    End Select
    RaiseEvent RichiestaDaChild(Me, strTipoEvento, strMessage)
    Return MyBase.ChiediAChild(strTipoEvento, strMessage)
  End Function
End Class
