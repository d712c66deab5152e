' Drives a tree editor for registry settings kept on up to three levels under a root node whose
' full path is "BUSINESS". Each node's Name is its parent's Name, a "|", and its own text in
' lowercase, while its Text keeps the original case. Most methods turn the selected node's
' FullPath into a three-level array with oCleGreg.EstraiDaPath. They call oCleGreg.GuardaDip to
' capture the three dependency checkboxes and code boxes, then hand reads, writes and logging to
' oCleGreg. Child nodes are loaded lazily by ApriRamo, and FileApri is called on the selected node
' after each change.
Imports System.Type


Imports BusinessLogic.Report

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS


Imports System.Runtime.InteropServices


Partial Public Class FRM__GREG
  Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' When not empty, ApriRamo uses this in place of the first level read from the node path.
  ''' </summary>
  Public strChild As String
  ''' <summary>
  ''' Set by RemappaggioLivelli: False when remapping finished, True when a level value was too
  ''' short to examine.
  ''' </summary>
  Public bEsciDaZoom As Boolean

  ''' <summary>
  ''' Grid columns declared WithEvents so the form can handle their events.
  ''' </summary>
  Public WithEvents rp_nomprop As NTSGridColumn
  Public WithEvents rp_idut As NTSGridColumn
  Public WithEvents rp_idaz As NTSGridColumn
  Public WithEvents rp_idtdoc As NTSGridColumn

  ''' <summary>
  ''' Renames the selected folder: it saves the old path's levels, asks oCleGreg to rename the
  ''' stored data, rebuilds the node key, drops the loaded children and reopens the selection.
  ''' </summary>
  Public Overridable Sub RinominaCartella(ByVal strNewText As String, ByVal strOldText As String)
    Dim strArrCampi(2) As String, strArrSavPath(2) As String, strArrSavCamp(2) As String
    Try
      Dim nodRinomina As TreeNode = Me.trGreg.SelectedNode
      Dim strPathAnt As String = nodRinomina.FullPath
      nodRinomina.Collapse()

      Me.Cursor = Cursors.WaitCursor
      Me.oCleGreg.EstraiDaPath(strPathAnt, strArrSavPath)
      Me.oCleGreg.GuardaDip(strArrCampi, strArrSavCamp, Me.ckDip0.Checked, Me.ckDip1.Checked, Me.ckDip2.Checked, Me.ckDip0.Enabled, Me.ckDip1.Enabled, Me.ckDip2.Enabled, _
                            Me.edCode0.Text, Me.edCode1.Text, Me.edCode2.Text)
      Dim strIdCancellato As String = nodRinomina.Name
      ' contProp is the number of "|" separators in the old key, so "business|reports" gives 1; it
      ' is passed to oCleGreg.RinominaCartella along with the old levels.
      Dim scarFor As Integer, scarNodi As Integer, contProp As Integer = 0
      For scarFor = 1 To Len(strIdCancellato)
        If Mid(strIdCancellato, scarFor, 1) = "|" Then
          contProp = contProp + 1
        End If
      Next

      ' The stored data is renamed only when there was an old text; the node itself is renamed
      ' either way.
      If Not strOldText = "" Then _
        Me.oCleGreg.RinominaCartella(strArrSavPath, strNewText, contProp)

      Me.nodReg = nodRinomina
      Me.nodReg.Text = strNewText
      ' The key is rebuilt from the parent's key, so renaming "Rep1" to "Rep2" under
      ' "business|reports" gives "business|reports|rep2".
      Me.nodReg.Name = Me.nodReg.Parent.Name & "|" & strNewText.ToLower

      strIdCancellato = Me.nodReg.Name
      ' Children are removed from the last index down so each removal leaves the remaining indexes
      ' valid; they hold the old key prefix and are reloaded later.
      For scarNodi = Me.nodReg.Nodes.Count - 1 To 0 Step -1
        Me.nodReg.Nodes(scarNodi).Remove()
      Next

      Me.FileApri(trGreg.SelectedNode)
      Me.Cursor = Cursors.Default

    Catch ex As Exception

      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try
  End Sub

  ''' <summary>
  ''' Deletes the selected folder after confirmation, writing one log entry per stored property
  ''' before removing the stored rows and the tree node.
  ''' </summary>
  Public Overridable Sub CancellaCartella()
    Dim response As DialogResult
    Dim nodCancella As TreeNode
    Dim Reg_Props As DataSet = Nothing
    Dim strArrCampi(2) As String, strArrSavPath(2) As String, strArrSavCamp(2) As String
    Try
      nodCancella = Me.trGreg.SelectedNode
      Dim strPath As String = nodCancella.FullPath

      ' The root node's key is "business" and cannot be deleted.
      If nodCancella.Name.ToString = "business" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128328712953803825, "Non è possibile eliminare la cartella Root."))
        Exit Sub
      End If

      response = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128328755894719916, "Confermi l'eliminazione della cartella '" & "|" & Me.trGreg.SelectedNode.Text & "|'?"))
      Select Case response
        Case DialogResult.Yes
          Me.Cursor = Cursors.WaitCursor

          Me.oCleGreg.EstraiDaPath(strPath, strArrSavPath)
          oCleGreg.GuardaDip(strArrCampi, strArrSavCamp, Me.ckDip0.Checked, Me.ckDip1.Checked, Me.ckDip2.Checked, Me.ckDip0.Enabled, Me.ckDip1.Enabled, Me.ckDip2.Enabled, _
                            Me.edCode0.Text, Me.edCode1.Text, Me.edCode2.Text)

          ' Properties are read before DeleteRegprop, because the log entries need each row's
          ' values.
          Me.oCleGreg.GetRegProp(strArrSavPath, Reg_Props)

          Dim scarFor As Integer, curRow As DataRow
          For scarFor = 0 To Reg_Props.Tables("REGPROP").Rows.Count - 1
            curRow = Reg_Props.Tables("REGPROP").Rows(scarFor)

            oCleGreg.strLiv1Tmp = NTSCStr(curRow("rp_liv1"))
            oCleGreg.strLiv2Tmp = NTSCStr(curRow("rp_liv2"))
            oCleGreg.strLiv3Tmp = NTSCStr(curRow("rp_liv3"))
            oCleGreg.strIdutTmp = NTSCStr(curRow("rp_idut"))
            oCleGreg.strIdazTmp = NTSCStr(curRow("rp_idaz"))
            oCleGreg.strIdtdocTmp = NTSCStr(curRow("rp_idtdoc"))
            oCleGreg.strNompropTmp = NTSCStr(curRow("rp_nomprop"))
            curRow = Nothing

            ' The seven identifying values are quoted with CStrSQL and joined with commas, in the
            ' order levels 1 to 3, idut, idaz, idtdoc, nomprop.
            Me.oCleGreg.strSqlWhere = CStrSQL(Me.oCleGreg.strLiv1Tmp) & "," _
             & CStrSQL(Me.oCleGreg.strLiv2Tmp) & "," _
             & CStrSQL(Me.oCleGreg.strLiv3Tmp) & "," _
             & CStrSQL(Me.oCleGreg.strIdutTmp) & "," _
             & CStrSQL(Me.oCleGreg.strIdazTmp) & "," _
             & CStrSQL(Me.oCleGreg.strIdtdocTmp) & "," _
             & CStrSQL(Me.oCleGreg.strNompropTmp)

            Me.oCleGreg.strDesogglog = "Cancellazione impostazioni registro di Business " & Me.oCleGreg.strLiv1Tmp
            ' "." marks an unused level and is left out of the description, so levels "A", ".",
            ' "." log only "...Business A".
            If Not oCleGreg.strLiv2Tmp = "." Then
              Me.oCleGreg.strDesogglog = Me.oCleGreg.strDesogglog & "\" & Me.oCleGreg.strLiv2Tmp
            End If
            If Not oCleGreg.strLiv3Tmp = "." Then
              Me.oCleGreg.strDesogglog = Me.oCleGreg.strDesogglog & "\" & Me.oCleGreg.strLiv3Tmp
            End If
            Me.oCleGreg.strTipoop = "A"
            Me.oCleGreg.strTipoogg = "D"
            Me.oCleGreg.ScriviLog()
          Next

          Me.oCleGreg.DeleteRegprop(strArrSavPath)
          Me.trGreg.Nodes.Remove(nodCancella)
          Me.FileApri(trGreg.SelectedNode)
          Me.Cursor = Cursors.Default

        Case DialogResult.No

      End Select
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the child folders of curNode from REGDIR rows for the next level and expands it, adding
  ''' only children not already present.
  ''' </summary>
  Public Overridable Sub ApriRamo(ByRef curNode As TreeNode)
    Try
      Dim FileApply As String, strChiave As String
      Dim contFor As Integer, scarFor As Integer, NodPadre As TreeNode
      Dim strRamoApr As String = ""
      Dim strArrCampi(2) As String
      Dim softDataset As DataSet = Nothing
      Dim newNode As TreeNode = Nothing

      Me.Cursor = Cursors.WaitCursor

      NodPadre = curNode
      contFor = 1
      ' contFor becomes the node depth plus one: the root gives 1, its child 2, a grandchild 3.
      ' This is the level whose rd_liv column is read.
      Do While Not NodPadre.FullPath = "BUSINESS"
        contFor = contFor + 1
        NodPadre = NodPadre.Parent
      Loop

      ' Nodes already on the third level have no deeper level to load.
      If contFor = 4 Then
        Me.Cursor = Cursors.Default
        Exit Sub
      End If


      Me.oCleGreg.EstraiDaPath(curNode.FullPath, strArrCampi)

      If Not Me.strChild = "" Then
        strArrCampi(0) = Me.strChild
      End If

      Me.oCleGreg.ApriRamo(strArrCampi, contFor, softDataset)

      If softDataset.Tables("REGDIR").Rows.Count = 0 Then
        Me.Cursor = Cursors.Default
        Exit Sub
      End If

      strChiave = curNode.Name

      For scarFor = 0 To softDataset.Tables("REGDIR").Rows.Count - 1
        ' Only a value that differs from the previous row's is considered, so consecutive equal
        ' values add one child.
        If Not CLN__STD.NTSCStr(softDataset.Tables("REGDIR").Rows(scarFor)("rd_liv" & contFor)) = strRamoApr Then
          strRamoApr = CLN__STD.NTSCStr(softDataset.Tables("REGDIR").Rows(scarFor)("rd_liv" & contFor))
          If Not strRamoApr = "." Then

            ' A row with "Rep1" under key "business|reports" adds a child named
            ' "business|reports|rep1" with text "Rep1", unless a child with that key already
            ' exists.
            If Not EsisteFiglio(curNode, strChiave & "|" & strRamoApr.ToLower) Then
              FileApply = strChiave & "|" & strRamoApr.ToLower
              newNode = New TreeNode()
              newNode.Name = FileApply
              newNode.Text = strRamoApr
              curNode.Nodes.Add(newNode)
            End If
          End If
        End If
      Next scarFor

      curNode.Expand()

      Me.Cursor = Cursors.Default
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Scans the direct children of Padre for one whose Name equals strKey exactly, case included; it
  ''' returns False when there are no children or no match, and also after an error.
  ''' </summary>
  Public Overridable Function EsisteFiglio(ByVal Padre As TreeNode, ByVal strKey As String) As Boolean
    Try
      Dim FigliCnt As Integer, Figlio As TreeNode, Cont As Integer
      EsisteFiglio = False
      If Padre.Nodes.Count = 0 Then Exit Function
      FigliCnt = Padre.Nodes.Count
      Figlio = Padre.Nodes(0)
      Cont = -1
      Do While Cont < FigliCnt - 1
        Cont = Cont + 1
        Figlio = Padre.Nodes(Cont)
        If Figlio.Name = strKey Then   'Nome
          Return True
        End If
      Loop
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  ''' <summary>
  ''' Copies the three dependency checkbox states to oCleGreg.
  ''' </summary>
  Public Overridable Sub SalvaDipendenze()
    Try
      Me.oCleGreg.bCkDip0 = Me.ckDip0.Checked
      Me.oCleGreg.bCkDip1 = Me.ckDip1.Checked
      Me.oCleGreg.bCkDip2 = Me.ckDip2.Checked
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Saves the selected folder's settings: the REGDIR row for its levels is updated when found and
  ''' inserted otherwise, then the grid is refreshed from the saved path and fields.
  ''' </summary>
  Public Overridable Sub FileAggiorna()
    Try
      Dim strArrCampi(2) As String, nodAggiorna As TreeNode, strArrSavPath(2) As String
      Dim strArrSavCamp(2) As String
      Dim softDataset As DataSet = Nothing

      oCleGreg.GuardaDip(strArrCampi, strArrSavCamp, Me.ckDip0.Checked, Me.ckDip1.Checked, Me.ckDip2.Checked, Me.ckDip0.Enabled, Me.ckDip1.Enabled, Me.ckDip2.Enabled, _
                          Me.edCode0.Text, Me.edCode1.Text, Me.edCode2.Text)
      nodAggiorna = Me.trGreg.SelectedNode
      Dim strPath As String = nodAggiorna.FullPath
      oCleGreg.EstraiDaPath(strPath, strArrSavPath)

      oCleGreg.FileAggiornaSelectRegdir(strArrSavPath, softDataset)
      If softDataset.Tables("REGDIR").Rows.Count = 0 Then
        oCleGreg.FileAggiornaInsertIntoRegDir(strArrSavPath, strArrCampi)
      Else
        oCleGreg.FileAggiornaUpdateRegDir(strArrSavPath, strArrCampi)
      End If

      AggiornaGriglia(strArrSavPath, strArrSavCamp)
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Searches the tree below Nodo for a node whose lowercased text equals strCartella, so
  ''' strCartella must be given in lowercase. A match is opened with FileApri and selected.
  ''' </summary>
  Public Overridable Function Trova(ByVal Nodo As TreeNode, ByVal strCartella As String, ByVal nLev As Integer) As Boolean
    Dim FigliCnt As Integer, Cont As Integer, rtn As Boolean
    Dim bSalta0 As Boolean
    Try
      If Trova Then Exit Function
      If nLev = 3 Then Exit Function
      bSalta0 = False
      Nodo.Collapse()
      FigliCnt = Nodo.Nodes.Count
      If FigliCnt = 0 Then Exit Function
      Nodo = Nodo.Nodes(0)
      ' With nLev 0 only the direct children are compared, because bSalta0 stops recursion; with
      ' nLev 1 the children are compared and, after ApriRamo loads them, so are their children,
      ' since the nested call reaches 3 and recurses no further.
      If nLev = 0 Then nLev = 2 : bSalta0 = True Else nLev = nLev + 1

      For Cont = 1 To FigliCnt
        If LCase(Nodo.Text) = strCartella Then
          Me.FileApri(Nodo)
          Me.trGreg.SelectedNode = Nodo
          Trova = True
          Exit Function
        End If
        If nLev < 3 And Not bSalta0 Then
          ApriRamo(Nodo)
          rtn = Trova(Nodo, strCartella, nLev)
          If rtn Then
            Trova = True
            Exit Function
          End If
        End If
        Nodo = Nodo.NextNode
      Next
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  ''' <summary>
  ''' Rewrites the three levels in place into a shared group key, such as "Ctrl" for "Ctrl3".
  ''' Callers read the changed array and check bEsciDaZoom.
  ''' </summary>
  Public Overridable Sub RemappaggioLivelli(ByRef strCampi() As String)
    Try
      Dim strCnr1 As String

      ' With both lower levels unused there is nothing to remap and bEsciDaZoom is left unchanged.
      If strCampi(1) = "." And strCampi(2) = "." Then
        Exit Sub
      End If

      Me.bEsciDaZoom = False
      ' A value shorter than the Substring needs, such as fewer than 3 characters in level 1 or an
      ' empty level 2 at 337, throws here. The inner Catch then sets bEsciDaZoom instead of
      ' reporting an error.
      Try
        ' With only two levels, any level 2 starting "reports" becomes "REPORTS" and "dcom" in any
        ' case becomes "DCOM".
        If strCampi(2) = "." Then
          If strCampi(1).ToLower.StartsWith("reports", StringComparison.Ordinal) Then
            strCampi(0) = "."
            strCampi(1) = "REPORTS"
            strCampi(2) = "."
          ElseIf strCampi(1).ToUpper = "DCOM" Then
            strCampi(0) = "."
            strCampi(1) = "DCOM"
            strCampi(2) = "."
          End If
        Else
          ' Level 2 starting "ale" in any case, or level 3 "ENTRYPOINT", maps everything to the
          ' single group "ALE".
          If strCampi(1).Substring(0, 3).ToUpper = "ALE" _
            Or strCampi(2).ToUpper = "ENTRYPOINT" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "ALE"
          End If

          If strCampi(2).ToUpper = "ENTRYPOINT" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "ENTRYPOINT"
          End If

          ' The last character of level 3 is dropped before comparing, so "Ctrl3" gives "ctrl" and
          ' "Item15" gives "item1"; both are grouped.
          strCnr1 = strCampi(2).Substring(0, Len(strCampi(2)) - 1).ToLower
          If strCnr1 = "rep" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "Rep"
          ElseIf strCnr1 = "ctrl" OrElse strCnr1 = "ctrl1" OrElse strCnr1 = "ctrl2" OrElse _
            strCnr1 = "ctrl3" OrElse strCnr1 = "ctrl4" OrElse strCnr1 = "ctrl5" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "Ctrl"
          ElseIf strCnr1 = "item" OrElse strCnr1 = "item1" OrElse strCnr1 = "item2" OrElse _
            strCnr1 = "item3" OrElse strCnr1 = "item4" OrElse strCnr1 = "item5" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "Item"
          ElseIf strCnr1 = "entrypoin" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "ENTRYPOINT"
          End If
          ' "Rep10" loses only one character to "rep1", which matches no group above, so it is
          ' caught separately.
          If strCampi(2).ToLower = "rep10" Then
            strCampi(0) = "."
            strCampi(1) = "."
            strCampi(2) = "Rep"
          End If
        End If
      Catch ex As Exception
        Me.bEsciDaZoom = True
      End Try

    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Marks the zoom on the rp_nomprop column as handled and does nothing else.
  ''' </summary>
  Public Overridable Sub rp_nomprop_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try
      e.ZoomHandled = True
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  ''' <summary>
  ''' Marks the zoom on the rp_valprop column as handled and does nothing else.
  ''' </summary>
  Public Overridable Sub rp_valprop_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try
      e.ZoomHandled = True
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
