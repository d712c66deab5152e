Imports SytaVan.CLN__STD

''' <summary>
''' Members of FRMCSSTAA that Load and the filter grid call: InitControls, the filter grid's row change and ConvertiInData.
''' </summary>
Partial Public Class FRMCSSTAA
  Inherits FRM__CHIL

  ''' <summary>
  ''' Sets up the toolbar, the filter grid (field combo on dttCampi, which Load reads first) and
  ''' every editor of the filter pages, each with the name the designer gave it as caption (its
  ''' label for messages) and, for check boxes, the values "S"/"N" the designer sets; the list of the
  ''' activities' confirmation (S, N or E for both).
  ''' </summary>
  Public Overridable Sub InitControls()
    Dim nonci As Exception
    InitControlsBeginEndInit(Me, False)
    Try
      Try
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\preview.gif"
        tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
      Catch nonci
      End Try
      tlbMain.NTSSetToolTip()

      grvFiltri1.NTSSetParam(oMenu, oApp.Tr(Me, 129457974292676500, "Griglia filtri"))
      ' The rows come from CreaDatatableFiltri: they can be changed, not added or removed.
      grvFiltri1.NTSAllowDelete = False
      grvFiltri1.NTSAllowInsert = False
      xx_nome.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129457974292676501, "Nome campo"), dttCampi, "xx_nome", "cb_nomcampo")
      xx_valoreda.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129457974292676502, "Valore da"), 0)
      xx_valorea.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129457974292676503, "Valore a"), 0)

      InitEditori(Me)
      ' Activities confirmed, not confirmed, or both ("E": the searches then take no ap_confermato filter).
      Dim dttConfermato As New DataTable
      dttConfermato.Columns.Add("cod", GetType(String))
      dttConfermato.Columns.Add("val", GetType(String))
      dttConfermato.Rows.Add(New Object() {"S", "Sì"})
      dttConfermato.Rows.Add(New Object() {"N", "No"})
      dttConfermato.Rows.Add(New Object() {"E", "Entrambe"})
      cbAp_confermato.DataSource = dttConfermato
      cbAp_confermato.ValueMember = "cod"
      cbAp_confermato.DisplayMember = "val"
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  ''' <summary>The editors inside ctlParent (its pages and groups too), each by its kind.</summary>
  Public Overridable Sub InitEditori(ByVal ctlParent As Control)
    For Each ctl As Control In ctlParent.Controls
      Dim strCapt As String = ctl.Name
      If TypeOf ctl Is NTSTextBoxNum Then
        DirectCast(ctl, NTSTextBoxNum).NTSSetParam(oMenu, strCapt, "0", 9, 0, 999999999)
      ElseIf TypeOf ctl Is NTSTextBoxData Then
        DirectCast(ctl, NTSTextBoxData).NTSSetParam(oMenu, strCapt, False)
      ElseIf TypeOf ctl Is NTSTextBoxStr Then
        DirectCast(ctl, NTSTextBoxStr).NTSSetParam(oMenu, strCapt, 0, True)
      ElseIf TypeOf ctl Is NTSCheckBox Then
        DirectCast(ctl, NTSCheckBox).NTSSetParam(oMenu, strCapt, "S", "N")
      ElseIf TypeOf ctl Is NTSRadioButton Then
        DirectCast(ctl, NTSRadioButton).NTSSetParam(oMenu, strCapt, "S")
      ElseIf ctl.HasChildren AndAlso Not TypeOf ctl Is NTSGrid Then
        InitEditori(ctl)
      End If
    Next
  End Sub

  ''' <summary>
  ''' A filter row with no field (".") takes no values: its value cells can't be typed, those of a
  ''' row with a field can.
  ''' </summary>
  Public Overridable Sub grvFiltri1_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvFiltri1.NTSFocusedRowChanged
    Try
      Dim dtrRiga As DataRow = grvFiltri1.NTSGetCurrentDataRow
      Dim bCampo As Boolean = dtrRiga IsNot Nothing AndAlso NTSCStr(dtrRiga!xx_nome) <> "."
      xx_valoreda.OptionsColumn.AllowEdit = bCampo
      xx_valorea.OptionsColumn.AllowEdit = bCampo
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>A date saved as text in a filter (movifil) as the date fields show it; blank stays blank.</summary>
  Public Overridable Function ConvertiInData(ByVal strValore As String) As String
    If strValore.Trim = "" OrElse Not IsDate(strValore) Then Return strValore.Trim
    Return NTSCDate(strValore).ToString(NTSTextBoxData.FORMATO)
  End Function

End Class
