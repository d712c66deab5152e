Option Strict Off
Option Explicit On

''' <summary>
''' FRM__ELDA in FRIENDLY mode (FRM__CEDI opens it then): the same choice without the groups that
''' this mode does not offer, the budget and the data warehouse (as FRM__IMPD drops the budget).
''' </summary>
Public Class FRM__ELDA_F
  Inherits FRM__ELDA

  Public Overrides Sub InitializeComponent()
    MyBase.InitializeComponent()
    ckBUD.Visible = False
    ckDWH.Visible = False
  End Sub
End Class
