Option Strict Off
Option Explicit On

''' <summary>
''' The social entity, as the mail receiver (CLEEMGMAI) uses it to turn social commands received
''' by e-mail into comments and files of a post: it stores them through CLDXXSOCI.
''' </summary>
Public Class CLEXXSOCI
  Inherits CLE__BASN

  Public oCldSoci As CLDXXSOCI

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXSOCI"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldSoci = CType(ocldBase, CLDXXSOCI)
    Return True
  End Function

  ''' <summary>Stores the comment of dsCommento (table SUPOSTCO, one row) on its post, dated now when it has no date.</summary>
  Public Overridable Function SalvaCommento(ByRef dsCommento As DataSet) As Boolean
    Try
      With dsCommento.Tables("SUPOSTCO").Rows(0)
        If NTSCInt(.Item("spc_postid")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000000001, "Post non indicato: impossibile salvare il commento.")))
          Return False
        End If
        If .Item("spc_dtorcomm") Is DBNull.Value Then .Item("spc_dtorcomm") = Now
      End With
      Return oCldSoci.SalvaCommento(dsCommento)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Links the file of dtrFile (SUPOSTDO row) to the post lPostId.</summary>
  Public Overridable Function AggiungiFileAPost(ByVal lPostId As Integer, ByVal dtrFile As DataRow) As Boolean
    Try
      Return oCldSoci.AggiungiFileAPost(lPostId, dtrFile)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The number of posts the operator may see that are attached to the object dtrDati (codditt, spd_tipo and
  ''' its key: spd_tipork, spd_anno, spd_serie, spd_numdoc for a document "D" or an order "O"), and their list
  ''' in dttPost (a row a post: spt_postid, spt_opnome, spt_ultagg, spt_testo; the newest first), read through
  ''' CLDXXSOCI (the posts' attachments, supostd). -1 on error.
  ''' </summary>
  Public Overridable Function ElencoPost(ByVal dtrDati As DataRow, ByRef dttPost As DataTable) As Integer
    Dim lNum As Integer = 0
    Dim dttId As DataTable = Nothing
    Try
      dttPost = oCldSoci.OpenRecordset("SELECT * FROM supostt WHERE 1 = 0")
      If Not oCldSoci.GetNumPostVisibiliPerOggetto(dtrDati, lNum, dttId) Then Return -1
      For Each dtrId As DataRow In dttId.Rows
        If dttPost.Select("spt_postid = " & NTSCInt(dtrId!spt_postid)).Length > 0 Then Continue For
        Dim ds As DataSet = Nothing
        If Not oCldSoci.GetNotizieData(NTSCInt(dtrId!spt_postid), ds) Then Return -1
        For Each dtr As DataRow In ds.Tables("SUPOSTT").Rows
          dttPost.ImportRow(dtr)
        Next
      Next
      dttPost.DefaultView.Sort = "spt_ultagg DESC, spt_postid DESC"
      dttPost = dttPost.DefaultView.ToTable
      Return lNum
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' A new post of the operator with text strTesto attached to the object dtrDati (as ElencoPost), written
  ''' through CLDXXSOCI.SalvaTopic (supostt, its attachment in supostd). An empty text is refused.
  ''' </summary>
  Public Overridable Function NuovoPost(ByVal dtrDati As DataRow, ByVal strTesto As String) As Boolean
    Try
      If strTesto.Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000000002, "Indicare il testo del post.")))
        Return False
      End If
      Dim ds As New DataSet
      For Each strTab As String In New String() {"SUPOSTT", "SUPOSTD", "SUPOSTAL", "SUPOSTAR", "SUPOSTC"}
        Dim dtt As DataTable = oCldSoci.OpenRecordset("SELECT * FROM " & strTab.ToLower & " WHERE 1 = 0")
        dtt.TableName = strTab
        ds.Tables.Add(dtt)
      Next
      Dim dtrT As DataRow = ds.Tables("SUPOSTT").NewRow
      dtrT!codditt = dtrDati!codditt
      dtrT!spt_postid = 0
      dtrT!spt_opnome = oApp.User.Nome
      dtrT!spt_ultagg = Now
      dtrT!spt_testo = strTesto
      ds.Tables("SUPOSTT").Rows.Add(dtrT)
      Dim dtrD As DataRow = ds.Tables("SUPOSTD").NewRow
      For Each dc As DataColumn In dtrDati.Table.Columns
        If ds.Tables("SUPOSTD").Columns.Contains(dc.ColumnName) AndAlso Not IsDBNull(dtrDati(dc)) Then dtrD(dc.ColumnName) = dtrDati(dc)
      Next
      dtrD!spd_riga = 1
      ds.Tables("SUPOSTD").Rows.Add(dtrD)
      Return oCldSoci.SalvaTopic(ds)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
