Option Strict Off
Option Explicit On

''' <summary>
''' The base of the NTS user controls that a form hosts (NTSXXLIST, NTSXXNODO, NTSXXPIVT ...):
''' their NTSSetParam keeps here the menu, its application and the name of the field the control
''' stands for.
''' </summary>
Partial Public Class NTSUserControl
  Inherits System.Windows.Forms.UserControl

  Public oApp As CLE__APP = Nothing
  Public oMenu As CLE__MENU = Nothing
  Public strNomeCampo As String = ""
End Class
