Option Strict Off
Option Explicit On

''' <summary>
''' The entity of the pivot control (NTSXXPIVT): the pivot itself is computed by the control from
''' the rows it is given (table DWAREHE); the entity tells the hosting program of a double click on
''' a cell (RemoteEvent "PIVTCELLDBLCLICK", the program's name as message) and gives the
''' customization class (CustomClass) the moments before and after each export.
''' </summary>
Public Class CLEXXPIVT
  Inherits CLE__BASE

  ''' <summary>The program that hosts the pivot.</summary>
  Public strChildParent As String = ""

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>A cell was double clicked: the hosting program reads the cell from the control (dsDoubleClick).</summary>
  Public Overridable Sub PivtCellDoubleClick()
    ThrowRemoteEvent(New NTSEventArgs("PIVTCELLDBLCLICK", strChildParent))
  End Sub

  ''' <summary>Calls the method strNome of the customization class, when it has one.</summary>
  Public Overridable Sub Personalizzazione(ByVal strNome As String)
    If CustomClass Is Nothing Then Return
    Dim mi As System.Reflection.MethodInfo = CustomClass.GetType.GetMethod(strNome, Type.EmptyTypes)
    If mi IsNot Nothing Then mi.Invoke(CustomClass, Nothing)
  End Sub

  Public Overridable Sub BeforeExportPdf()
    Personalizzazione("BeforeExportPdf")
  End Sub
  Public Overridable Sub AfterExportPdf()
    Personalizzazione("AfterExportPdf")
  End Sub
  Public Overridable Sub BeforeExportXls()
    Personalizzazione("BeforeExportXls")
  End Sub
  Public Overridable Sub AfterExportXls()
    Personalizzazione("AfterExportXls")
  End Sub
  Public Overridable Sub BeforeExportXlsx()
    Personalizzazione("BeforeExportXlsx")
  End Sub
  Public Overridable Sub AfterExportXlsx()
    Personalizzazione("AfterExportXlsx")
  End Sub
  Public Overridable Sub BeforeExportRtf()
    Personalizzazione("BeforeExportRtf")
  End Sub
  Public Overridable Sub AfterExportRtf()
    Personalizzazione("AfterExportRtf")
  End Sub
  Public Overridable Sub BeforeExportHtml()
    Personalizzazione("BeforeExportHtml")
  End Sub
  Public Overridable Sub AfterExportHtml()
    Personalizzazione("AfterExportHtml")
  End Sub
  Public Overridable Sub BeforeExportText()
    Personalizzazione("BeforeExportText")
  End Sub
  Public Overridable Sub AfterExportText()
    Personalizzazione("AfterExportText")
  End Sub
End Class
