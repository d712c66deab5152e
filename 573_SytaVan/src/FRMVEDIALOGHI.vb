Option Strict Off
Option Explicit On

''' <summary>
''' The side windows of the sales document form (141 FRMVEBOLL) that no part held, written from
''' its calls: each edits or shows part of the open document of the entity it is given.
''' </summary>
Public MustInherit Class FRMVEDIALOGBASE
  Inherits FRM__CHIL

  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton
  Public bOk As Boolean = False

  Protected Sub CreaPulsanti()
    cmdOk = New NTSButton
    cmdAnnulla = New NTSButton
    cmdOk.Text = "OK" : cmdOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdAnnulla.Text = "Annulla" : cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdOk.SetBounds(ClientSize.Width - 176, ClientSize.Height - 34, 80, 26)
    cmdAnnulla.SetBounds(ClientSize.Width - 88, ClientSize.Height - 34, 80, 26)
    Controls.Add(cmdOk)
    Controls.Add(cmdAnnulla)
  End Sub

  Protected Function NuovaGriglia(ByVal dtt As DataTable, ByVal bSolaLettura As Boolean) As DataGridView
    Dim grd As New DataGridView
    grd.SetBounds(8, 8, ClientSize.Width - 16, ClientSize.Height - 52)
    grd.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    grd.AllowUserToAddRows = False
    grd.AllowUserToDeleteRows = False
    grd.ReadOnly = bSolaLettura
    grd.DataSource = dtt
    Controls.Add(grd)
    Return grd
  End Function

  ''' <summary>OK: Conferma decides whether the window may close with its changes.</summary>
  Protected Overridable Function Conferma() As Boolean
    Return True
  End Function

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Me.Validate()
    If Not Conferma() Then Return
    bOk = True
    Me.Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Me.Close()
  End Sub
End Class

''' <summary>
''' The production unloads linked to a row (FRMVEBOLL's tlbScarichiCollegati): the tables of ds the
''' entity prepared, the first one edited in a grid; the caller saves them (SalvaScarichiCollegatiRiga).
''' </summary>
Public Class FRMVESCAL
  Inherits FRMVEDIALOGBASE

  Public dttUm As DataTable = Nothing
  Public bEt_Scorpo As Boolean = False
  Public nEt_valuta As Integer = 0
  Public nEt_listino As Integer = 0
  Public dtEt_datdoc As DateTime = DateTime.Today
  Public nAnnoDoc As Integer = 0
  Public strSerieDoc As String = ""
  Public lNumdoc As Integer = 0
  Public nEt_magaz As Integer = 0
  Public lEt_conto As Integer = 0
  Public oCleBoll As CLEVEBOLL = Nothing
  Public ds As DataSet = Nothing
  Public frmDoc As Object = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMVESCAL" : Text = "Scarichi collegati alla riga"
    ClientSize = New Size(720, 360)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal Menu As CLE__MENU, ByVal frmChiamante As Object, ByVal dsIn As DataSet)
    oMenu = Menu
    If Menu IsNot Nothing Then oApp = Menu.App
    frmDoc = frmChiamante
    ds = dsIn
  End Sub

  Public Overridable Sub InitEntityEx(ByVal oCle As CLEVEBOLL, ByVal dsIn As DataSet)
    oCleBoll = oCle
    ds = dsIn
    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then NuovaGriglia(ds.Tables(0), False)
  End Sub
End Class

''' <summary>The settings of the cash register file (BSVEBOLL/RegCassa of the company): the file the documents are written to and the command that sends it.</summary>
Public Class FRMVERECA
  Inherits FRMVEDIALOGBASE

  Public edFile As NTSTextBoxStr
  Public edComando As NTSTextBoxStr
  ''' <summary>The caller's document entity (FRMVEBOLL_F hands it over).</summary>
  Public oCleBoll As CLEVEBOLL = Nothing

  ''' <summary>True when the window was left without saving the configuration (Cancel or closed).</summary>
  Public ReadOnly Property bRecaAnnullato As Boolean
    Get
      Return Not bOk
    End Get
  End Property

  Public Sub New()
    MyBase.New()
    Name = "FRMVERECA" : Text = "Configurazione registratore di cassa"
    ClientSize = New Size(460, 130)
    edFile = New NTSTextBoxStr : edComando = New NTSTextBoxStr
    Dim lb1 As New NTSLabel : lb1.Text = "File" : lb1.SetBounds(8, 12, 90, 20)
    Dim lb2 As New NTSLabel : lb2.Text = "Comando" : lb2.SetBounds(8, 44, 90, 20)
    edFile.SetBounds(100, 8, 350, 20) : edComando.SetBounds(100, 40, 350, 20)
    Controls.AddRange(New Control() {lb1, lb2, edFile, edComando})
    CreaPulsanti()
  End Sub

  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    Dim bRet As Boolean = MyBase.Init(Menu, Param, Ditta, SharedControls)
    edFile.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RegCassa", ".", "File", "", " ", "")
    edComando.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "RegCassa", ".", "Comando", "", " ", "")
    Return bRet
  End Function

  Protected Overrides Function Conferma() As Boolean
    oMenu.SaveSettingBusDitt(DittaCorrente, "BSVEBOLL", "RegCassa", ".", "File", edFile.Text, " ")
    oMenu.SaveSettingBusDitt(DittaCorrente, "BSVEBOLL", "RegCassa", ".", "Comando", edComando.Text, " ")
    Return True
  End Function
End Class

''' <summary>The size/colour quantities of the document's rows (read only): the rows of CORPO with a size table.</summary>
Public Class FRMVEDQT1
  Inherits FRMVEDIALOGBASE

  Public oCleBoll As CLEVEBOLL = Nothing
  Public dtrRiga As DataRow = Nothing
  Public bVisDoc As Boolean = True
  Protected dsBoll_P As DataSet = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMVEDQT1" : Text = "Dettaglio taglie e colori del documento"
    ClientSize = New Size(720, 360)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEVEBOLL, ByVal dtr As DataRow)
    oCleBoll = oCle
    dtrRiga = dtr
  End Sub

  ''' <summary>The document's DataSet: its rows with a size table (xxo_codtagl) are shown (only the row given to InitEntity, when one was).</summary>
  Public Property dsBoll As DataSet
    Get
      Return dsBoll_P
    End Get
    Set(ByVal value As DataSet)
      dsBoll_P = value
      If value Is Nothing OrElse Not value.Tables.Contains("CORPO") Then Return
      Dim dv As New DataView(value.Tables("CORPO"))
      If value.Tables("CORPO").Columns.Contains("xxo_codtagl") Then dv.RowFilter = "xxo_codtagl <> 0"
      If dtrRiga IsNot Nothing AndAlso dtrRiga.Table.Columns.Contains("ec_riga") Then dv.RowFilter = If(dv.RowFilter = "", "", dv.RowFilter & " AND ") & "ec_riga = " & NTSCInt(dtrRiga!ec_riga)
      NuovaGriglia(dv.ToTable("TCO"), Not (dtrRiga IsNot Nothing AndAlso bVisDoc = False))
    End Set
  End Property
End Class

''' <summary>The size/colour quantities of the current row (FRMVEDQT1 on one row).</summary>
Public Class FRMVEDQTA
  Inherits FRMVEDQT1

  Public Sub New()
    MyBase.New()
    Name = "FRMVEDQTA" : Text = "Dettaglio taglie e colori della riga"
  End Sub
End Class

''' <summary>The further expenses of a received document: the head's expense columns (et_spe*) edited, written back on OK.</summary>
Public Class FRMVESPEX
  Inherits FRMVEDIALOGBASE

  Protected oCleBoll_P As CLEVEBOLL = Nothing
  Protected dttSpese As DataTable = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMVESPEX" : Text = "Spese ulteriori"
    ClientSize = New Size(420, 300)
    CreaPulsanti()
  End Sub

  Public Property oCleBoll As CLEVEBOLL
    Get
      Return oCleBoll_P
    End Get
    Set(ByVal value As CLEVEBOLL)
      oCleBoll_P = value
      dttSpese = New DataTable("SPESE")
      dttSpese.Columns.Add("campo", GetType(String))
      dttSpese.Columns.Add("importo", GetType(Decimal))
      If value Is Nothing OrElse value.dttET Is Nothing OrElse value.dttET.Rows.Count = 0 Then Return
      For Each c As DataColumn In value.dttET.Columns
        If c.ColumnName.StartsWith("et_spe") AndAlso (c.DataType Is GetType(Decimal) OrElse c.DataType Is GetType(Double)) Then
          dttSpese.Rows.Add(c.ColumnName, NTSCDec(value.dttET.Rows(0)(c)))
        End If
      Next
      dttSpese.Columns("campo").ReadOnly = True
      NuovaGriglia(dttSpese, False)
    End Set
  End Property

  Protected Overrides Function Conferma() As Boolean
    For Each dtr As DataRow In dttSpese.Rows
      oCleBoll.dttET.Rows(0)(NTSCStr(dtr!campo)) = NTSCDec(dtr!importo)
    Next
    oCleBoll.SetHasChangesET = True
    Return True
  End Function
End Class

''' <summary>The change of the document's total: becomes an amount, or decreases by a percentage or by an amount; the caller applies it.</summary>
Public Class FRMVERTTD
  Inherits FRMVEDIALOGBASE

  Public oCleBoll As CLEVEBOLL = Nothing
  ''' <summary>The point of sale's entity, when the point of sale opens the window (FRMREGSRE.cmdRettifica).</summary>
  Public oCleGsre As CLEREGSRE = Nothing
  Public lbAttuale As NTSLabel
  Public opDiventi As NTSRadioButton
  Public opDiminuiscaDel As NTSRadioButton
  Public opDiminuiscaDi As NTSRadioButton
  Public edDiventi As NTSTextBoxNum
  Public edDiminuiscaDel As NTSTextBoxNum
  Public edDiminuiscaDi As NTSTextBoxNum

  Public Sub New()
    MyBase.New()
    Name = "FRMVERTTD" : Text = "Rettifica totale documento"
    ClientSize = New Size(420, 170)
    lbAttuale = New NTSLabel : lbAttuale.SetBounds(8, 8, 400, 20)
    opDiventi = New NTSRadioButton : opDiventi.Text = "Diventi" : opDiventi.SetBounds(8, 36, 180, 22) : opDiventi.Checked = True
    opDiminuiscaDel = New NTSRadioButton : opDiminuiscaDel.Text = "Diminuisca del (%)" : opDiminuiscaDel.SetBounds(8, 66, 180, 22)
    opDiminuiscaDi = New NTSRadioButton : opDiminuiscaDi.Text = "Diminuisca di" : opDiminuiscaDi.SetBounds(8, 96, 180, 22)
    edDiventi = New NTSTextBoxNum : edDiventi.SetBounds(200, 36, 120, 20)
    edDiminuiscaDel = New NTSTextBoxNum : edDiminuiscaDel.SetBounds(200, 66, 120, 20)
    edDiminuiscaDi = New NTSTextBoxNum : edDiminuiscaDi.SetBounds(200, 96, 120, 20)
    Controls.AddRange(New Control() {lbAttuale, opDiventi, opDiminuiscaDel, opDiminuiscaDi, edDiventi, edDiminuiscaDel, edDiminuiscaDi})
    CreaPulsanti()
  End Sub

  Protected Overrides Function Conferma() As Boolean
    If opDiminuiscaDel.Checked AndAlso (NTSCDec(edDiminuiscaDel.Text) <= 0 OrElse NTSCDec(edDiminuiscaDel.Text) > 100) Then
      oApp.MsgBoxErr("Indicare una percentuale tra 0 e 100.")
      Return False
    End If
    Return True
  End Function
End Class

''' <summary>The VAT and contra-account summaries of the document (tables IVA and CONTROP of ds), locked unless the footer is forced, with the date of VAT competence.</summary>
Public Class FRMVECAST
  Inherits FRMVEDIALOGBASE

  Public ds As New DataSet
  Public bBloccaGriglie As Boolean = True
  Public dDiffCorpoRighe As Decimal = 0
  Public edDtcomiva As NTSTextBoxData
  Public oCleBoll As CLEVEBOLL = Nothing
  Protected lbDiff As NTSLabel

  Public Sub New()
    MyBase.New()
    Name = "FRMVECAST" : Text = "Castelletti IVA e contropartite"
    ClientSize = New Size(720, 420)
    edDtcomiva = New NTSTextBoxData
    edDtcomiva.SetBounds(140, ClientSize.Height - 32, 100, 20) : edDtcomiva.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    Dim lb As New NTSLabel : lb.Text = "Data competenza IVA" : lb.SetBounds(8, ClientSize.Height - 30, 130, 20) : lb.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    lbDiff = New NTSLabel : lbDiff.SetBounds(250, ClientSize.Height - 30, 200, 20) : lbDiff.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    Controls.AddRange(New Control() {lb, edDtcomiva, lbDiff})
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEVEBOLL)
    oCleBoll = oCle
    If oCle IsNot Nothing AndAlso oCle.dttET IsNot Nothing AndAlso oCle.dttET.Rows.Count > 0 AndAlso oCle.dttET.Columns.Contains("et_dtcomiva") Then
      edDtcomiva.Text = NTSCStr(oCle.dttET.Rows(0)!et_dtcomiva)
    End If
  End Sub

  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    Dim nTop As Integer = 8
    Dim nAlt As Integer = (ClientSize.Height - 60) \ Math.Max(1, ds.Tables.Count)
    For Each dtt As DataTable In ds.Tables
      Dim grd As DataGridView = NuovaGriglia(dtt, bBloccaGriglie)
      grd.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      grd.SetBounds(8, nTop, ClientSize.Width - 16, nAlt - 8)
      nTop += nAlt
    Next
    If dDiffCorpoRighe <> 0 Then lbDiff.Text = "Differenza corpo/righe: " & dDiffCorpoRighe.ToString("N2")
  End Sub
End Class
