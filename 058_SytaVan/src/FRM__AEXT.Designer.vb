Partial Class FRM__AEXT
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleAext As CLE__AEXT
    Public dsAext As DataSet
    Public dcAext As BindingSource = New BindingSource
    Public oCallParams As CLE__CLDP
    Public nEditMode As Integer
    Public charTipork As Char

    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tlbMain As SytaVan.NTSBar
    Friend WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnAext1 As SytaVan.NTSPanel
    Friend WithEvents tabAext As SytaVan.NTSTabControl
    Friend WithEvents NtsTabPage1 As SytaVan.NTSTabPage
    Friend WithEvents NtsTabPage2 As SytaVan.NTSTabPage
    Friend WithEvents NtsTabPage3 As SytaVan.NTSTabPage
    Friend WithEvents NtsTabPage4 As SytaVan.NTSTabPage
    Friend WithEvents NtsTabPage5 As SytaVan.NTSTabPage
    Friend WithEvents pnAext2 As SytaVan.NTSPanel
    Friend WithEvents pnAext3 As SytaVan.NTSPanel
    Friend WithEvents pnAext4 As SytaVan.NTSPanel
    Friend WithEvents pnAext5 As SytaVan.NTSPanel
    Friend WithEvents lbTb_helptipo1 As SytaVan.NTSLabel
    Friend WithEvents lbTb_tipo1 As SytaVan.NTSLabel
    Friend WithEvents lbTb_destab1 As SytaVan.NTSLabel
    Friend WithEvents edTb_tipo1 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab1 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTipork As SytaVan.NTSLabel
    Friend WithEvents edTb_tipo3 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helptipo3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_tipo3 As SytaVan.NTSLabel
    Friend WithEvents edTb_tipo2 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helptipo2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_tipo2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr1 As SytaVan.NTSLabel
    Friend WithEvents edTb_descr10 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr5 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr4 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr8 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr2 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr9 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr7 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr1 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_descr6 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab2 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_destab2 As SytaVan.NTSLabel
    Friend WithEvents edTb_desext3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_desext2 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_desext3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_desext2 As SytaVan.NTSLabel
    Friend WithEvents edTb_desext1 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_desext1 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr10 As SytaVan.NTSLabel
    Friend WithEvents lbTb_data3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr5 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr9 As SytaVan.NTSLabel
    Friend WithEvents lbTb_data5 As SytaVan.NTSLabel
    Friend WithEvents lbTb_data2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr4 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr8 As SytaVan.NTSLabel
    Friend WithEvents lbTb_data4 As SytaVan.NTSLabel
    Friend WithEvents lbTb_data1 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr7 As SytaVan.NTSLabel
    Friend WithEvents lbTb_descr6 As SytaVan.NTSLabel
    Friend WithEvents edTb_data3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_data5 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_data2 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_data4 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_data1 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_check10 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check5 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check9 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check4 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check8 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check7 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check6 As SytaVan.NTSLabel
    Friend WithEvents lbTb_check1 As SytaVan.NTSLabel
    Friend WithEvents edTb_check10 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check5 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check4 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check8 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check2 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check9 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check7 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check1 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_check6 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab6 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_destab6 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num10 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num5 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num9 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num4 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num8 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num7 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num6 As SytaVan.NTSLabel
    Friend WithEvents lbTb_num1 As SytaVan.NTSLabel
    Friend WithEvents edTb_num10 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num5 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num4 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num8 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num2 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num9 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num7 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num1 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_num6 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab5 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_destab5 As SytaVan.NTSLabel
    Friend WithEvents lbTb_memo2 As SytaVan.NTSLabel
    Friend WithEvents lbTb_memo1 As SytaVan.NTSLabel
    Friend WithEvents edTb_memo2 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_memo1 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab3 As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_destab4 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_destab3 As SytaVan.NTSLabel
    Friend WithEvents lbTb_destab4 As SytaVan.NTSLabel
    Friend WithEvents lbTb_combo2 As SytaVan.NTSLabel
    Friend WithEvents edTb_combo2 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_combo1 As SytaVan.NTSLabel
    Friend WithEvents edTb_combo1 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helpcom1_L As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_E As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_I As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_D As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_H As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_C As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_G As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_B As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_F As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom1_A As SytaVan.NTSLabel
    Friend WithEvents edTb_helpcom1_L As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_E As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_D As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_H As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_B As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_I As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_C As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_G As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_A As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom1_F As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_combo3 As SytaVan.NTSLabel
    Friend WithEvents edTb_combo3 As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helpcom3_V As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_L As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_Q As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_E As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_U As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_I As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_P As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_D As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_T As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_H As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_O As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_C As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_S As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_G As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_N As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_B As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_R As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_F As SytaVan.NTSLabel
    Friend WithEvents edTb_helpcom3_V As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helpcom3_M As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom3_A As SytaVan.NTSLabel
    Friend WithEvents edTb_helpcom3_Q As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_L As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_E As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_P As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_T As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_D As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_H As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_N As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_U As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_B As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_I As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_O As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_S As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_C As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_G As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_M As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_R As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_A As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom3_F As SytaVan.NTSTextBoxStr
    Friend WithEvents lbTb_helpcom2_E As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom2_D As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom2_C As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom2_B As SytaVan.NTSLabel
    Friend WithEvents lbTb_helpcom2_A As SytaVan.NTSLabel
    Friend WithEvents edTb_helpcom2_E As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom2_D As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom2_B As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom2_C As SytaVan.NTSTextBoxStr
    Friend WithEvents edTb_helpcom2_A As SytaVan.NTSTextBoxStr
    Friend WithEvents mbTb_helptipo3 As SytaVan.NTSMemoBox
    Friend WithEvents mbTb_helptipo2 As SytaVan.NTSMemoBox
    Friend WithEvents mbTb_helptipo1 As SytaVan.NTSMemoBox
    Friend WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Friend WithEvents pnAext As SytaVan.NTSPanel
    Friend WithEvents pnInfo As SytaVan.NTSPanel
    Friend WithEvents NtsBarManager1 As SytaVan.NTSBarManager
End Class
