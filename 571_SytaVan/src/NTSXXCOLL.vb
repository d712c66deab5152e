Option Strict Off
Option Explicit On

''' <summary>
''' The posts (collaboration) box that a document form shows beside its header (ceColl): the form
''' hides it, then hands it the menu, the program and the document's key (NTSSetParam) for a
''' social user. It counts the posts of that document the operator may see (CLEXXSOCI.ElencoPost, 278, on
''' 170 CLDXXSOCI) and opens them (...) or a new one (+) in the posts window FRMXXPOST.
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
  ''' <summary>The social entity (BEXXSOCI) that reads and writes the posts, the posts of the document and their number (-1: unread).</summary>
  Public oCleSoci As CLEXXSOCI = Nothing
  Public dttPost As DataTable = Nothing
  Public lNumPost As Integer = -1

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
    AggiornaNumeroPost()
  End Sub

  ''' <summary>The key of the document the box is about: the row of the table the form gives (ctlPar1 of its CLE__CLDP, or the table itself).</summary>
  Public Overridable Function RigaOggetto() As DataRow
    Dim dtt As DataTable = TryCast(oParam, DataTable)
    If TypeOf oParam Is CLE__CLDP Then dtt = TryCast(DirectCast(oParam, CLE__CLDP).ctlPar1, DataTable)
    If dtt Is Nothing OrElse dtt.Rows.Count = 0 Then Return Nothing
    Return dtt.Rows(0)
  End Function

  ''' <summary>The social entity, made once as its part (BEXXSOCI) is made for the other programs.</summary>
  Protected Overridable Function CreaEntity() As Boolean
    If oCleSoci IsNot Nothing Then Return True
    Dim oTmp As Object = Nothing
    Dim strErr As String = ""
    If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXCOLL", "BEXXSOCI", oTmp, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 130000000000000011, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleSoci = CType(oTmp, CLEXXSOCI)
    AddHandler oCleSoci.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleSoci.Init(oApp, Nothing, If(oMenu Is Nothing, Nothing, oMenu.oCleComm), "", False, "", "") Then
      oCleSoci = Nothing
      Return False
    End If
    Return True
  End Function

  ''' <summary>The entity's messages, shown to the operator.</summary>
  Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    If e.Message <> "" Then oApp.MsgBoxInfo(e.Message)
  End Sub

  ''' <summary>Reads the posts of the document and shows their number (blank when there is no document or it can't be read).</summary>
  Public Overridable Function AggiornaNumeroPost() As Boolean
    lNumPost = -1
    dttPost = Nothing
    lbCounter.Text = ""
    Dim dtr As DataRow = RigaOggetto()
    If dtr Is Nothing OrElse oApp Is Nothing Then Return False
    If Not CreaEntity() Then Return False
    lNumPost = oCleSoci.ElencoPost(dtr, dttPost)
    If lNumPost < 0 Then Return False
    lbCounter.Text = lNumPost.ToString
    Return True
  End Function

  Public Overridable Sub cmdApri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApri.Click
    ApriPost(False)
  End Sub

  Public Overridable Sub cmdNuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuovo.Click
    ApriPost(True)
  End Sub

  ''' <summary>The posts window (FRMXXPOST) on the document's posts, on a new one with bNuovo; the number read again after.</summary>
  Public Overridable Sub ApriPost(ByVal bNuovo As Boolean)
    Dim frm As FRMXXPOST = Nothing
    Try
      If Not AggiornaNumeroPost() Then Return
      frm = CType(NTSNewFormModal("FRMXXPOST"), FRMXXPOST)
      frm.Init(oMenu, Nothing, If(TypeOf FindForm() Is FRM__CHIL, DirectCast(FindForm(), FRM__CHIL).DittaCorrente, ""), Nothing)
      frm.InitEntity(oCleSoci, RigaOggetto(), dttPost, strTitolo, bNuovo)
      frm.ShowDialog()
      AggiornaNumeroPost()
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      If frm IsNot Nothing Then frm.Dispose()
    End Try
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
