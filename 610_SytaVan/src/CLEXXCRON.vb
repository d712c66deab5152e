Option Strict Off
Option Explicit On

''' <summary>
''' The activity history of a lead or person (CRM): loads its activities in a date range, keeps the
''' types ticked in the panel (NTSXXCRON) and orders them for the diary (by date) or the activity
''' view (by type, then date); gives the texts of the tree nodes.
''' </summary>
Public Class CLEXXCRON
  Inherits CLE__BASE

  Public oCldCron As CLDXXCRON
  ''' <summary>The program that opened the panel.</summary>
  Public strProgrChiamante As String = ""
  ''' <summary>True: oldest first; False: most recent first.</summary>
  Public bCronologico As Boolean = False
  ''' <summary>True: the diary view (by date); False: grouped by activity type.</summary>
  Public bDiario As Boolean = False
  Public lLead As Integer = 0
  Public lOrganig As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXCRON"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldCron = CType(MyBase.ocldBase, CLDXXCRON)
    Return True
  End Function

  ''' <summary>
  ''' The type letter (tb_tipolc) that each type checkbox of the panel stands for; ckAltro takes
  ''' every type not listed here.
  ''' </summary>
  Public Overridable Function TipoDaCampo(ByVal strCampo As String) As String
    Select Case strCampo
      Case "ckAppuntamenti" : Return "A"
      Case "ckEmail" : Return "E"
      Case "ckFax" : Return "F"
      Case "ckNote" : Return "N"
      Case "ckOfferte" : Return "O"
      Case "ckOpportun" : Return "U"
      Case "ckOrganig" : Return "C"
      Case "ckPosta" : Return "P"
      Case "ckStatusComm" : Return "S"
      Case "ckTelefonate" : Return "T"
      Case Else : Return ""
    End Select
  End Function

  ''' <summary>
  ''' The activities of lLead / lOrganig between dtDa and dtA whose type is ticked in dttCampi (rows
  ''' campo, valore S/N), ordered for the view chosen by bDiario and bCronologico. The grid columns
  ''' of the detail form are all there; xx_oraes is ca_oraes as hh:mm.
  ''' </summary>
  Public Overridable Function CaricaDati(ByVal dtDa As Date, ByVal dtA As Date, ByVal dttCampi As DataTable) As DataTable
    Dim dttOut As DataTable = Nothing
    Try
      Dim arTipiSi As New List(Of String)
      Dim arTipiNoti As New List(Of String)
      Dim bAltro As Boolean = False
      For Each dtrT As DataRow In dttCampi.Rows
        Dim strTipo As String = TipoDaCampo(NTSCStr(dtrT!campo))
        Dim bSi As Boolean = NTSCStr(dtrT!valore) = "S"
        If strTipo = "" Then
          If NTSCStr(dtrT!campo) = "ckAltro" Then bAltro = bSi
        Else
          arTipiNoti.Add(strTipo)
          If bSi Then arTipiSi.Add(strTipo)
        End If
      Next

      Dim dttAtt As DataTable = oCldCron.GetAttivita(strDittaCorrente, lLead, lOrganig, dtDa, dtA)
      dttAtt.Columns.Add("xx_oraes", GetType(String))
      For Each dtrA As DataRow In dttAtt.Rows
        If dtrA("tb_tipolc") Is DBNull.Value Then dtrA("tb_tipolc") = " "
        dtrA("tb_tipolc") = NTSCStr(dtrA("tb_tipolc")).Trim.PadRight(1)
        Dim nOra As Integer = NTSCInt(dtrA("ca_oraes"))
        dtrA("xx_oraes") = (nOra \ 100).ToString("00") & ":" & (nOra Mod 100).ToString("00")
        If dtrA("ca_dataes") Is DBNull.Value Then dtrA("ca_dataes") = New Date(1900, 1, 1)
      Next

      dttOut = dttAtt.Clone
      Dim strOrdine As String = "xx_dataeff " & IIf(bCronologico, "ASC", "DESC").ToString & ", ca_codcrac"
      If Not bDiario Then strOrdine = "tb_tipolc, " & strOrdine
      For Each dtrA As DataRow In dttAtt.Select("", strOrdine)
        Dim strTipo As String = NTSCStr(dtrA("tb_tipolc"))
        If arTipiSi.Contains(strTipo) OrElse (bAltro AndAlso Not arTipiNoti.Contains(strTipo)) Then dttOut.ImportRow(dtrA)
      Next
      dttOut.AcceptChanges()
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      dttOut = New DataTable
    End Try
    Return dttOut
  End Function

  ''' <summary>"gennaio" gives "Gennaio".</summary>
  Public Overridable Function PrimaLetteraMaiuscola(ByVal strTesto As String) As String
    If String.IsNullOrEmpty(strTesto) Then Return ""
    Return strTesto.Substring(0, 1).ToUpper & strTesto.Substring(1)
  End Function

  ''' <summary>The text of an activity node: its hour (under a date node) or its date, then the subject, or the type when it has none.</summary>
  Public Overridable Function DescrizioneAttivita(ByVal dtrCron As DataRow, ByVal bSottoData As Boolean) As String
    Dim strOggetto As String = NTSCStr(dtrCron("ca_oggetto")).Trim
    If strOggetto = "" Then strOggetto = NTSCStr(dtrCron("tb_destaco")).Trim
    If bSottoData Then Return NTSCStr(dtrCron("xx_oraes")) & " - " & strOggetto
    Return NTSCDate(dtrCron("xx_dataeff")).ToShortDateString & " - " & strOggetto
  End Function

  ''' <summary>The heading of a type node (tb_tipolc), as the type checkboxes name it.</summary>
  Public Overridable Function DescrizioneTipoAttivita(ByVal strTipo As String) As String
    Select Case strTipo
      Case "A" : Return oApp.Tr(Me, 130491950182598341, "Appuntamenti")
      Case "E" : Return oApp.Tr(Me, 130491950182578343, "Invii Email")
      Case "F" : Return oApp.Tr(Me, 130491950182558345, "Invii FAX")
      Case "N" : Return oApp.Tr(Me, 130491950182518353, "Note")
      Case "O" : Return oApp.Tr(Me, 130491950182608338, "Emissione Offerte")
      Case "U" : Return oApp.Tr(Me, 130491950182538347, "Opportunità")
      Case "C" : Return oApp.Tr(Me, 130491950182588340, "Cambi Organizzazione")
      Case "P" : Return oApp.Tr(Me, 130491950182548344, "Invii per Posta")
      Case "S" : Return oApp.Tr(Me, 130491950182568342, "Cambi Status Commerciale")
      Case "T" : Return oApp.Tr(Me, 130491950182528346, "Telefonate")
      Case Else : Return oApp.Tr(Me, 130491950182508348, "Altro")
    End Select
  End Function
End Class
