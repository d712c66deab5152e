' Adds two public grid-column fields to the partial form class that inherits FRM__CHIL; no logic
' sits here, and other parts of the class can use or handle them.
Imports System.Data.OleDb
Imports System.Math
Imports System.Security.Cryptography
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports SytaVan.Elementi

Partial Public Class FRM__NUME
    Inherits FRM__CHIL

#Region " Da DataBase "
    ''' <summary>
    ''' WithEvents lets methods in the class attach to this column's events through Handles clauses.
    ''' </summary>
    Public WithEvents xx_numserie3 As NTSGridColumn
    ''' <summary>
    ''' Declared the same way as the column above, so both columns are public and can raise handled
    ''' events.
    ''' </summary>
    Public WithEvents tb_numflag As NTSGridColumn
#End Region

End Class
