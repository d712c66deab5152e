Option Strict Off
Option Explicit On

''' <summary>
''' The posts window of the posts box (NTSXXCOLL's ... and +): the posts of a document the operator may see,
''' newest first (date, author, text), and a new post written on it through the social entity (CLEXXSOCI).
''' Written for the box, which no part's window held.
''' </summary>
Public Class FRMXXPOST
  Inherits FRM__CHIL

  Public WithEvents grdPost As DataGridView
  Public WithEvents edTesto As NTSMemoBox
  Public WithEvents cmdPubblica As NTSButton
  Public WithEvents cmdChiudi As NTSButton

  Public oCleSoci As CLEXXSOCI = Nothing
  ''' <summary>The document's key (codditt, spd_tipo, spd_tipork, spd_anno, spd_serie, spd_numdoc) and its posts.</summary>
  Public dtrOggetto As DataRow = Nothing
  Public dttPost As DataTable = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMXXPOST"
    Text = "Post"
    ClientSize = New Size(560, 380)
    grdPost = New DataGridView
    grdPost.SetBounds(8, 8, 544, 230)
    grdPost.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    grdPost.AllowUserToAddRows = False
    grdPost.AllowUserToDeleteRows = False
    grdPost.ReadOnly = True
    grdPost.AutoGenerateColumns = False
    For Each a As String() In New String()() {New String() {"spt_ultagg", "Data", "110"}, New String() {"spt_opnome", "Autore", "90"}, New String() {"spt_testo", "Testo", "320"}}
      Dim col As New DataGridViewTextBoxColumn
      col.Name = a(0) : col.DataPropertyName = a(0) : col.HeaderText = a(1) : col.Width = CInt(a(2))
      grdPost.Columns.Add(col)
    Next
    Dim lbNuovo As New NTSLabel
    lbNuovo.Text = "Nuovo post"
    lbNuovo.SetBounds(8, 246, 200, 18)
    lbNuovo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    edTesto = New NTSMemoBox
    edTesto.SetBounds(8, 266, 544, 70)
    edTesto.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdPubblica = New NTSButton
    cmdPubblica.Text = "Pubblica"
    cmdPubblica.SetBounds(384, 344, 80, 26)
    cmdPubblica.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdChiudi = New NTSButton
    cmdChiudi.Text = "Chiudi"
    cmdChiudi.SetBounds(472, 344, 80, 26)
    cmdChiudi.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Controls.AddRange(New Control() {grdPost, lbNuovo, edTesto, cmdPubblica, cmdChiudi})
  End Sub

  ''' <summary>The entity, the document (strTitolo in the caption) and its posts; with bNuovo the new post's text takes the focus.</summary>
  Public Overridable Sub InitEntity(ByVal oCle As CLEXXSOCI, ByVal dtrDati As DataRow, ByVal dttIn As DataTable, ByVal strTitolo As String, ByVal bNuovo As Boolean)
    oCleSoci = oCle
    dtrOggetto = dtrDati
    If strTitolo <> "" Then Text = "Post - " & strTitolo
    MostraPost(dttIn)
    If bNuovo Then ActiveControl = edTesto
  End Sub

  Protected Overridable Sub MostraPost(ByVal dttIn As DataTable)
    dttPost = dttIn
    grdPost.DataSource = dttPost
  End Sub

  ''' <summary>Publishes the text typed as a new post of the document and reads its posts again.</summary>
  Public Overridable Sub cmdPubblica_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPubblica.Click
    Try
      If Not oCleSoci.NuovoPost(dtrOggetto, NTSCStr(edTesto.Text)) Then Return
      edTesto.Text = ""
      Dim dtt As DataTable = Nothing
      If oCleSoci.ElencoPost(dtrOggetto, dtt) >= 0 Then MostraPost(dtt)
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub cmdChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChiudi.Click
    Me.Close()
  End Sub
End Class
