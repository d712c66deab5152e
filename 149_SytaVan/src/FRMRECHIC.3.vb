Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLN__STD.CLDUtility
Imports SytaVan.CLN__STD.CLDConstNS

Partial Public Class FRMRECHIC
    Inherits SytaVan.FRM__CHIL

End Class
