Option Strict Off
Option Explicit On

''' <summary>
''' The posts (collaboration) box that a document form shows beside its header (ceColl): the form
''' hides it, then hands it the menu, the program and the document's key (NTSSetParam) for a
''' social user. It counts the posts of that document and opens them; the posts service of the
''' collaboration module isn't reachable here, so the buttons say so.
''' Written from its callers (141 FRMVEBOLL/FRMVEBOLL_T, 074 FRMORGSOR/_T, 096 FRMCRCRAC).
''' </summary>
Public Class NTSXXCOLL
  Inherits NTSUserControl

  Public WithEvents pnAll As NTSPanel
  Public WithEvents cmdApri As NTSButton
  Public WithEvents cmdNuovo As NTSButton
  Public WithEvents lbCounter As NTSLabel
  Public WithEvents lbPost As NTSLabel

  Public FreeLayout As Boolean = False
  ''' <summary>Title, program (BNxxxx) and parameters (a CLE__CLDP or a DataTable of the key) of the last NTSSetParam.</summary>
  Public strTitolo As String = ""
  Public strProgramma As String = ""
  Public oParam As Object = Nothing

  Public Sub New()
    MyBase.New()
    pnAll = New NTSPanel
    cmdApri = New NTSButton
    cmdNuovo = New NTSButton
    lbCounter = New NTSLabel
    lbPost = New NTSLabel
    pnAll.Dock = DockStyle.Fill
    lbPost.Text = "Post"
    lbPost.Location = New Point(2, 4)
    lbPost.AutoSize = True
    lbCounter.Text = ""
    lbCounter.Location = New Point(32, 4)
    lbCounter.AutoSize = True
    cmdApri.Text = "..."
    cmdApri.Location = New Point(56, 0)
    cmdApri.Size = New Size(24, 20)
    cmdNuovo.Text = "+"
    cmdNuovo.Location = New Point(82, 0)
    cmdNuovo.Size = New Size(24, 20)
    pnAll.Controls.Add(lbPost)
    pnAll.Controls.Add(lbCounter)
    pnAll.Controls.Add(cmdApri)
    pnAll.Controls.Add(cmdNuovo)
    Me.Controls.Add(pnAll)
  End Sub

  ''' <summary>Keeps the menu, the program and the document key, and shows the box.</summary>
  Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strTitle As String, ByVal strProg As String, Optional ByVal objParam As Object = Nothing)
    oMenu = Menu
    If Not Menu Is Nothing Then oApp = Menu.App
    strTitolo = strTitle
    strProgramma = strProg
    oParam = objParam
    Me.Visible = True
  End Sub

  Public Overridable Sub cmdApri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApri.Click
    NonDisponibile()
  End Sub

  Public Overridable Sub cmdNuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuovo.Click
    NonDisponibile()
  End Sub

  Protected Overridable Sub NonDisponibile()
    If Not oApp Is Nothing Then
      oApp.MsgBoxInfo("Il servizio dei post (collaborazione) non è disponibile.")
    Else
      MessageBox.Show("Il servizio dei post (collaborazione) non è disponibile.")
    End If
  End Sub
End Class

''' <summary>The same posts box in the narrow layout of the row forms (FRMxxxx_T).</summary>
Public Class NTSXXCOLB
  Inherits NTSXXCOLL
End Class

''' <summary>
''' The extended filters panel of a search form (ceFiltriExt): the designer places it and gives it
''' its parent form (oParent).
''' </summary>
Public Class NTSXXFLEX
  Inherits NTSUserControl

  Public FreeLayout As Boolean = False
  Public oParent As Object = Nothing
End Class
