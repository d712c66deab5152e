Partial Class FRM__AEXT
	Inherits FRM__CHIL

#Region "Component Designer generated code"
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__AEXT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbApri = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnAext1 = New SytaVan.NTSPanel()
        Me.mbTb_helptipo3 = New SytaVan.NTSMemoBox()
        Me.mbTb_helptipo2 = New SytaVan.NTSMemoBox()
        Me.mbTb_helptipo1 = New SytaVan.NTSMemoBox()
        Me.edTb_tipo3 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helptipo3 = New SytaVan.NTSLabel()
        Me.lbTb_tipo3 = New SytaVan.NTSLabel()
        Me.edTb_tipo2 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helptipo2 = New SytaVan.NTSLabel()
        Me.lbTb_tipo2 = New SytaVan.NTSLabel()
        Me.edTb_tipo1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab1 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helptipo1 = New SytaVan.NTSLabel()
        Me.lbTb_tipo1 = New SytaVan.NTSLabel()
        Me.lbTb_destab1 = New SytaVan.NTSLabel()
        Me.tabAext = New SytaVan.NTSTabControl()
        Me.NtsTabPage1 = New SytaVan.NTSTabPage()
        Me.NtsTabPage2 = New SytaVan.NTSTabPage()
        Me.pnAext2 = New SytaVan.NTSPanel()
        Me.lbTb_descr10 = New SytaVan.NTSLabel()
        Me.lbTb_data3 = New SytaVan.NTSLabel()
        Me.lbTb_descr5 = New SytaVan.NTSLabel()
        Me.lbTb_descr9 = New SytaVan.NTSLabel()
        Me.lbTb_data5 = New SytaVan.NTSLabel()
        Me.lbTb_data2 = New SytaVan.NTSLabel()
        Me.lbTb_descr4 = New SytaVan.NTSLabel()
        Me.lbTb_descr8 = New SytaVan.NTSLabel()
        Me.lbTb_data4 = New SytaVan.NTSLabel()
        Me.lbTb_data1 = New SytaVan.NTSLabel()
        Me.lbTb_descr3 = New SytaVan.NTSLabel()
        Me.lbTb_descr7 = New SytaVan.NTSLabel()
        Me.lbTb_descr2 = New SytaVan.NTSLabel()
        Me.lbTb_descr6 = New SytaVan.NTSLabel()
        Me.lbTb_descr1 = New SytaVan.NTSLabel()
        Me.edTb_data3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_data5 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr10 = New SytaVan.NTSTextBoxStr()
        Me.edTb_data2 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr5 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr4 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr8 = New SytaVan.NTSTextBoxStr()
        Me.edTb_data4 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr2 = New SytaVan.NTSTextBoxStr()
        Me.edTb_data1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr9 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr7 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_descr6 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab2 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_destab2 = New SytaVan.NTSLabel()
        Me.edTb_desext3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_desext2 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_desext3 = New SytaVan.NTSLabel()
        Me.lbTb_desext2 = New SytaVan.NTSLabel()
        Me.edTb_desext1 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_desext1 = New SytaVan.NTSLabel()
        Me.NtsTabPage3 = New SytaVan.NTSTabPage()
        Me.pnAext3 = New SytaVan.NTSPanel()
        Me.lbTb_check10 = New SytaVan.NTSLabel()
        Me.lbTb_check5 = New SytaVan.NTSLabel()
        Me.lbTb_check9 = New SytaVan.NTSLabel()
        Me.lbTb_check4 = New SytaVan.NTSLabel()
        Me.lbTb_check8 = New SytaVan.NTSLabel()
        Me.lbTb_check3 = New SytaVan.NTSLabel()
        Me.lbTb_check7 = New SytaVan.NTSLabel()
        Me.lbTb_check2 = New SytaVan.NTSLabel()
        Me.lbTb_check6 = New SytaVan.NTSLabel()
        Me.lbTb_check1 = New SytaVan.NTSLabel()
        Me.edTb_check10 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check5 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check4 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check8 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check2 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check9 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check7 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_check6 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab6 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_destab6 = New SytaVan.NTSLabel()
        Me.lbTb_num10 = New SytaVan.NTSLabel()
        Me.lbTb_num5 = New SytaVan.NTSLabel()
        Me.lbTb_num9 = New SytaVan.NTSLabel()
        Me.lbTb_num4 = New SytaVan.NTSLabel()
        Me.lbTb_num8 = New SytaVan.NTSLabel()
        Me.lbTb_num3 = New SytaVan.NTSLabel()
        Me.lbTb_memo2 = New SytaVan.NTSLabel()
        Me.lbTb_num7 = New SytaVan.NTSLabel()
        Me.lbTb_num2 = New SytaVan.NTSLabel()
        Me.lbTb_memo1 = New SytaVan.NTSLabel()
        Me.lbTb_num6 = New SytaVan.NTSLabel()
        Me.lbTb_num1 = New SytaVan.NTSLabel()
        Me.edTb_num10 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num5 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num4 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num8 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num2 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num9 = New SytaVan.NTSTextBoxStr()
        Me.edTb_memo2 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num7 = New SytaVan.NTSTextBoxStr()
        Me.edTb_memo1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num1 = New SytaVan.NTSTextBoxStr()
        Me.edTb_num6 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab3 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab4 = New SytaVan.NTSTextBoxStr()
        Me.edTb_destab5 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_destab3 = New SytaVan.NTSLabel()
        Me.lbTb_destab4 = New SytaVan.NTSLabel()
        Me.lbTb_destab5 = New SytaVan.NTSLabel()
        Me.NtsTabPage4 = New SytaVan.NTSTabPage()
        Me.pnAext4 = New SytaVan.NTSPanel()
        Me.lbTb_combo2 = New SytaVan.NTSLabel()
        Me.edTb_combo2 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_combo1 = New SytaVan.NTSLabel()
        Me.edTb_combo1 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helpcom1_L = New SytaVan.NTSLabel()
        Me.lbTb_helpcom2_E = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_E = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_I = New SytaVan.NTSLabel()
        Me.lbTb_helpcom2_D = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_D = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_H = New SytaVan.NTSLabel()
        Me.lbTb_helpcom2_C = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_C = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_G = New SytaVan.NTSLabel()
        Me.lbTb_helpcom2_B = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_B = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_F = New SytaVan.NTSLabel()
        Me.lbTb_helpcom2_A = New SytaVan.NTSLabel()
        Me.lbTb_helpcom1_A = New SytaVan.NTSLabel()
        Me.edTb_helpcom2_E = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_L = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom2_D = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_E = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_D = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom2_B = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_H = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_B = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom2_C = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_I = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_C = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom2_A = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_G = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_A = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom1_F = New SytaVan.NTSTextBoxStr()
        Me.NtsTabPage5 = New SytaVan.NTSTabPage()
        Me.pnAext5 = New SytaVan.NTSPanel()
        Me.lbTb_combo3 = New SytaVan.NTSLabel()
        Me.edTb_combo3 = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helpcom3_V = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_L = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_Q = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_E = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_U = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_I = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_P = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_D = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_T = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_H = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_O = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_C = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_S = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_G = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_N = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_B = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_R = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_F = New SytaVan.NTSLabel()
        Me.edTb_helpcom3_V = New SytaVan.NTSTextBoxStr()
        Me.lbTb_helpcom3_M = New SytaVan.NTSLabel()
        Me.lbTb_helpcom3_A = New SytaVan.NTSLabel()
        Me.edTb_helpcom3_Q = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_L = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_E = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_P = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_T = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_D = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_H = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_N = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_U = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_B = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_I = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_O = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_S = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_C = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_G = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_M = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_R = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_A = New SytaVan.NTSTextBoxStr()
        Me.edTb_helpcom3_F = New SytaVan.NTSTextBoxStr()
        Me.lbTipork = New SytaVan.NTSLabel()
        Me.pnAext = New SytaVan.NTSPanel()
        Me.pnInfo = New SytaVan.NTSPanel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAext1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext1.SuspendLayout()
        CType(Me.mbTb_helptipo3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mbTb_helptipo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mbTb_helptipo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipo3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_tipo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabAext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAext.SuspendLayout()
        Me.NtsTabPage1.SuspendLayout()
        Me.NtsTabPage2.SuspendLayout()
        CType(Me.pnAext2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext2.SuspendLayout()
        CType(Me.edTb_data3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_data5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_data2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_data4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_data1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_descr6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desext3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desext2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_desext1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage3.SuspendLayout()
        CType(Me.pnAext3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext3.SuspendLayout()
        CType(Me.edTb_check10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_check6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_memo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_memo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_num6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_destab5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage4.SuspendLayout()
        CType(Me.pnAext4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext4.SuspendLayout()
        CType(Me.edTb_combo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_combo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom2_E.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_L.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom2_D.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_E.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_D.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom2_B.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_H.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_B.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom2_C.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_I.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_C.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom2_A.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_G.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_A.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom1_F.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsTabPage5.SuspendLayout()
        CType(Me.pnAext5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext5.SuspendLayout()
        CType(Me.edTb_combo3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_V.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_Q.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_L.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_E.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_P.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_T.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_D.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_H.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_N.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_U.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_B.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_I.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_O.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_S.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_C.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_G.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_M.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_R.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_A.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edTb_helpcom3_F.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAext.SuspendLayout()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        Me.frmPopup.ClientSize = New System.Drawing.Size(30, 56)
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbNuovo, Me.tlbSalva, Me.tlbApri, Me.tlbCancella})
        Me.NtsBarManager1.MaxItemId = 11
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 6
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.GlyphPath = ""
        Me.tlbApri.Id = 9
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 8
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 1
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 10
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 3
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 4
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnAext1
        '
        Me.pnAext1.AllowDrop = True
        Me.pnAext1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext1.Appearance.Options.UseBackColor = True
        Me.pnAext1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext1.Controls.Add(Me.mbTb_helptipo3)
        Me.pnAext1.Controls.Add(Me.mbTb_helptipo2)
        Me.pnAext1.Controls.Add(Me.mbTb_helptipo1)
        Me.pnAext1.Controls.Add(Me.edTb_tipo3)
        Me.pnAext1.Controls.Add(Me.lbTb_helptipo3)
        Me.pnAext1.Controls.Add(Me.lbTb_tipo3)
        Me.pnAext1.Controls.Add(Me.edTb_tipo2)
        Me.pnAext1.Controls.Add(Me.lbTb_helptipo2)
        Me.pnAext1.Controls.Add(Me.lbTb_tipo2)
        Me.pnAext1.Controls.Add(Me.edTb_tipo1)
        Me.pnAext1.Controls.Add(Me.edTb_destab1)
        Me.pnAext1.Controls.Add(Me.lbTb_helptipo1)
        Me.pnAext1.Controls.Add(Me.lbTb_tipo1)
        Me.pnAext1.Controls.Add(Me.lbTb_destab1)
        Me.pnAext1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext1.Location = New System.Drawing.Point(0, 0)
        Me.pnAext1.Name = "pnAext1"
        Me.pnAext1.NTSActiveTrasparency = True
        Me.pnAext1.Size = New System.Drawing.Size(685, 352)
        Me.pnAext1.TabIndex = 0
        Me.pnAext1.Text = "NtsPanel1"
        '
        'mbTb_helptipo3
        '
        Me.mbTb_helptipo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.mbTb_helptipo3.Location = New System.Drawing.Point(151, 260)
        Me.mbTb_helptipo3.Name = "mbTb_helptipo3"
        Me.mbTb_helptipo3.NTSDbField = ""
        Me.mbTb_helptipo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbTb_helptipo3.Size = New System.Drawing.Size(528, 69)
        Me.mbTb_helptipo3.TabIndex = 10
        '
        'mbTb_helptipo2
        '
        Me.mbTb_helptipo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.mbTb_helptipo2.Location = New System.Drawing.Point(151, 160)
        Me.mbTb_helptipo2.Name = "mbTb_helptipo2"
        Me.mbTb_helptipo2.NTSDbField = ""
        Me.mbTb_helptipo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbTb_helptipo2.Size = New System.Drawing.Size(528, 69)
        Me.mbTb_helptipo2.TabIndex = 10
        '
        'mbTb_helptipo1
        '
        Me.mbTb_helptipo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.mbTb_helptipo1.Location = New System.Drawing.Point(151, 60)
        Me.mbTb_helptipo1.Name = "mbTb_helptipo1"
        Me.mbTb_helptipo1.NTSDbField = ""
        Me.mbTb_helptipo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbTb_helptipo1.Size = New System.Drawing.Size(528, 69)
        Me.mbTb_helptipo1.TabIndex = 10
        '
        'edTb_tipo3
        '
        Me.edTb_tipo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipo3.Location = New System.Drawing.Point(151, 236)
        Me.edTb_tipo3.Name = "edTb_tipo3"
        Me.edTb_tipo3.NTSDbField = ""
        Me.edTb_tipo3.NTSForzaVisZoom = False
        Me.edTb_tipo3.NTSOldValue = ""
        Me.edTb_tipo3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipo3.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipo3.Properties.AutoHeight = False
        Me.edTb_tipo3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipo3.Properties.MaxLength = 65536
        Me.edTb_tipo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipo3.Size = New System.Drawing.Size(250, 20)
        Me.edTb_tipo3.TabIndex = 9
        '
        'lbTb_helptipo3
        '
        Me.lbTb_helptipo3.AutoSize = True
        Me.lbTb_helptipo3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helptipo3.Location = New System.Drawing.Point(9, 262)
        Me.lbTb_helptipo3.Name = "lbTb_helptipo3"
        Me.lbTb_helptipo3.NTSDbField = ""
        Me.lbTb_helptipo3.Size = New System.Drawing.Size(136, 13)
        Me.lbTb_helptipo3.TabIndex = 7
        Me.lbTb_helptipo3.Text = "Help tipo da un carattere 3"
        Me.lbTb_helptipo3.Tooltip = ""
        Me.lbTb_helptipo3.UseMnemonic = False
        '
        'lbTb_tipo3
        '
        Me.lbTb_tipo3.AutoSize = True
        Me.lbTb_tipo3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipo3.Location = New System.Drawing.Point(9, 239)
        Me.lbTb_tipo3.Name = "lbTb_tipo3"
        Me.lbTb_tipo3.NTSDbField = ""
        Me.lbTb_tipo3.Size = New System.Drawing.Size(114, 13)
        Me.lbTb_tipo3.TabIndex = 8
        Me.lbTb_tipo3.Text = "Tipo da un carattere 3"
        Me.lbTb_tipo3.Tooltip = ""
        Me.lbTb_tipo3.UseMnemonic = False
        '
        'edTb_tipo2
        '
        Me.edTb_tipo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipo2.Location = New System.Drawing.Point(151, 136)
        Me.edTb_tipo2.Name = "edTb_tipo2"
        Me.edTb_tipo2.NTSDbField = ""
        Me.edTb_tipo2.NTSForzaVisZoom = False
        Me.edTb_tipo2.NTSOldValue = ""
        Me.edTb_tipo2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipo2.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipo2.Properties.AutoHeight = False
        Me.edTb_tipo2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipo2.Properties.MaxLength = 65536
        Me.edTb_tipo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipo2.Size = New System.Drawing.Size(250, 20)
        Me.edTb_tipo2.TabIndex = 5
        '
        'lbTb_helptipo2
        '
        Me.lbTb_helptipo2.AutoSize = True
        Me.lbTb_helptipo2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helptipo2.Location = New System.Drawing.Point(9, 162)
        Me.lbTb_helptipo2.Name = "lbTb_helptipo2"
        Me.lbTb_helptipo2.NTSDbField = ""
        Me.lbTb_helptipo2.Size = New System.Drawing.Size(136, 13)
        Me.lbTb_helptipo2.TabIndex = 3
        Me.lbTb_helptipo2.Text = "Help tipo da un carattere 2"
        Me.lbTb_helptipo2.Tooltip = ""
        Me.lbTb_helptipo2.UseMnemonic = False
        '
        'lbTb_tipo2
        '
        Me.lbTb_tipo2.AutoSize = True
        Me.lbTb_tipo2.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipo2.Location = New System.Drawing.Point(9, 139)
        Me.lbTb_tipo2.Name = "lbTb_tipo2"
        Me.lbTb_tipo2.NTSDbField = ""
        Me.lbTb_tipo2.Size = New System.Drawing.Size(114, 13)
        Me.lbTb_tipo2.TabIndex = 4
        Me.lbTb_tipo2.Text = "Tipo da un carattere 2"
        Me.lbTb_tipo2.Tooltip = ""
        Me.lbTb_tipo2.UseMnemonic = False
        '
        'edTb_tipo1
        '
        Me.edTb_tipo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_tipo1.Location = New System.Drawing.Point(151, 36)
        Me.edTb_tipo1.Name = "edTb_tipo1"
        Me.edTb_tipo1.NTSDbField = ""
        Me.edTb_tipo1.NTSForzaVisZoom = False
        Me.edTb_tipo1.NTSOldValue = ""
        Me.edTb_tipo1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_tipo1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_tipo1.Properties.AutoHeight = False
        Me.edTb_tipo1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_tipo1.Properties.MaxLength = 65536
        Me.edTb_tipo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_tipo1.Size = New System.Drawing.Size(250, 20)
        Me.edTb_tipo1.TabIndex = 1
        '
        'edTb_destab1
        '
        Me.edTb_destab1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTb_destab1.Location = New System.Drawing.Point(151, 5)
        Me.edTb_destab1.Name = "edTb_destab1"
        Me.edTb_destab1.NTSDbField = ""
        Me.edTb_destab1.NTSForzaVisZoom = False
        Me.edTb_destab1.NTSOldValue = ""
        Me.edTb_destab1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTb_destab1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTb_destab1.Properties.AutoHeight = False
        Me.edTb_destab1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTb_destab1.Properties.MaxLength = 65536
        Me.edTb_destab1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTb_destab1.Size = New System.Drawing.Size(200, 20)
        Me.edTb_destab1.TabIndex = 1
        '
        'lbTb_helptipo1
        '
        Me.lbTb_helptipo1.AutoSize = True
        Me.lbTb_helptipo1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_helptipo1.Location = New System.Drawing.Point(9, 62)
        Me.lbTb_helptipo1.Name = "lbTb_helptipo1"
        Me.lbTb_helptipo1.NTSDbField = ""
        Me.lbTb_helptipo1.Size = New System.Drawing.Size(136, 13)
        Me.lbTb_helptipo1.TabIndex = 0
        Me.lbTb_helptipo1.Text = "Help tipo da un carattere 1"
        Me.lbTb_helptipo1.Tooltip = ""
        Me.lbTb_helptipo1.UseMnemonic = False
        '
        'lbTb_tipo1
        '
        Me.lbTb_tipo1.AutoSize = True
        Me.lbTb_tipo1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_tipo1.Location = New System.Drawing.Point(9, 39)
        Me.lbTb_tipo1.Name = "lbTb_tipo1"
        Me.lbTb_tipo1.NTSDbField = ""
        Me.lbTb_tipo1.Size = New System.Drawing.Size(114, 13)
        Me.lbTb_tipo1.TabIndex = 0
        Me.lbTb_tipo1.Text = "Tipo da un carattere 1"
        Me.lbTb_tipo1.Tooltip = ""
        Me.lbTb_tipo1.UseMnemonic = False
        '
        'lbTb_destab1
        '
        Me.lbTb_destab1.AutoSize = True
        Me.lbTb_destab1.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_destab1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbTb_destab1.Location = New System.Drawing.Point(9, 8)
        Me.lbTb_destab1.Name = "lbTb_destab1"
        Me.lbTb_destab1.NTSDbField = ""
        Me.lbTb_destab1.Size = New System.Drawing.Size(106, 13)
        Me.lbTb_destab1.TabIndex = 0
        Me.lbTb_destab1.Text = "Descrizione Tab 1"
        Me.lbTb_destab1.Tooltip = ""
        Me.lbTb_destab1.UseMnemonic = False
        '
        'tabAext
        '
        Me.tabAext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAext.Location = New System.Drawing.Point(0, 20)
        Me.tabAext.Name = "tabAext"
        Me.tabAext.SelectedTabPage = Me.NtsTabPage1
        Me.tabAext.Size = New System.Drawing.Size(694, 382)
        Me.tabAext.TabIndex = 0
        Me.tabAext.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2, Me.NtsTabPage3, Me.NtsTabPage4, Me.NtsTabPage5})
        Me.tabAext.Text = "tabAext"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.NtsTabPage1.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage1.Controls.Add(Me.pnAext1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(685, 352)
        Me.NtsTabPage1.Text = "Pagina 1"
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Controls.Add(Me.pnAext2)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(685, 352)
        Me.NtsTabPage2.Text = "Pagina 2"
        '
        'pnAext2
        '
        Me.pnAext2.AllowDrop = True
        Me.pnAext2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAext2.Appearance.Options.UseBackColor = True
        Me.pnAext2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAext2.Controls.Add(Me.lbTb_descr10)
        Me.pnAext2.Controls.Add(Me.lbTb_data3)
        Me.pnAext2.Controls.Add(Me.lbTb_descr5)
        Me.pnAext2.Controls.Add(Me.lbTb_descr9)
        Me.pnAext2.Controls.Add(Me.lbTb_data5)
        Me.pnAext2.Controls.Add(Me.lbTb_data2)
        Me.pnAext2.Controls.Add(Me.lbTb_descr4)
        Me.pnAext2.Controls.Add(Me.lbTb_descr8)
        Me.pnAext2.Controls.Add(Me.lbTb_data4)
        Me.pnAext2.Controls.Add(Me.lbTb_data1)
        Me.pnAext2.Controls.Add(Me.lbTb_descr3)
        Me.pnAext2.Controls.Add(Me.lbTb_descr7)
        Me.pnAext2.Controls.Add(Me.lbTb_descr2)
        Me.pnAext2.Controls.Add(Me.lbTb_descr6)
        Me.pnAext2.Controls.Add(Me.lbTb_descr1)
        Me.pnAext2.Controls.Add(Me.edTb_data3)
        Me.pnAext2.Controls.Add(Me.edTb_data5)
        Me.pnAext2.Controls.Add(Me.edTb_descr10)
        Me.pnAext2.Controls.Add(Me.edTb_data2)
        Me.pnAext2.Controls.Add(Me.edTb_descr5)
        Me.pnAext2.Controls.Add(Me.edTb_descr4)
        Me.pnAext2.Controls.Add(Me.edTb_descr8)
        Me.pnAext2.Controls.Add(Me.edTb_data4)
        Me.pnAext2.Controls.Add(Me.edTb_descr2)
        Me.pnAext2.Controls.Add(Me.edTb_data1)
        Me.pnAext2.Controls.Add(Me.edTb_descr9)
        Me.pnAext2.Controls.Add(Me.edTb_descr3)
        Me.pnAext2.Controls.Add(Me.edTb_descr7)
        Me.pnAext2.Controls.Add(Me.edTb_descr1)
        Me.pnAext2.Controls.Add(Me.edTb_descr6)
        Me.pnAext2.Controls.Add(Me.edTb_destab2)
        Me.pnAext2.Controls.Add(Me.lbTb_destab2)
        Me.pnAext2.Controls.Add(Me.edTb_desext3)
        Me.pnAext2.Controls.Add(Me.edTb_desext2)
        Me.pnAext2.Controls.Add(Me.lbTb_desext3)
        Me.pnAext2.Controls.Add(Me.lbTb_desext2)
        Me.pnAext2.Controls.Add(Me.edTb_desext1)
        Me.pnAext2.Controls.Add(Me.lbTb_desext1)
        Me.pnAext2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAext2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAext2.Location = New System.Drawing.Point(0, 0)
        Me.pnAext2.Name = "pnAext2"
        Me.pnAext2.NTSActiveTrasparency = True
        Me.pnAext2.Size = New System.Drawing.Size(685, 352)
        Me.pnAext2.TabIndex = 5
        Me.pnAext2.Text = "NtsPanel1"
        '
        'lbTb_descr10
        '
        Me.lbTb_descr10.AutoSize = True
        Me.lbTb_descr10.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr10.Location = New System.Drawing.Point(358, 209)
        Me.lbTb_descr10.Name = "lbTb_descr10"
        Me.lbTb_descr10.NTSDbField = ""
        Me.lbTb_descr10.Size = New System.Drawing.Size(108, 13)
        Me.lbTb_descr10.TabIndex = 6
        Me.lbTb_descr10.Text = "Campo descrittivo 10"
        Me.lbTb_descr10.Tooltip = ""
        Me.lbTb_descr10.UseMnemonic = False
        '
        'lbTb_data3
        '
        Me.lbTb_data3.AutoSize = True
        Me.lbTb_data3.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_data3.Location = New System.Drawing.Point(9, 290)
        Me.lbTb_data3.Name = "lbTb_data3"
        Me.lbTb_data3.NTSDbField = ""
        Me.lbTb_data3.Size = New System.Drawing.Size(74, 13)
        Me.lbTb_data3.TabIndex = 6
        Me.lbTb_data3.Text = "Campo data 3"
        Me.lbTb_data3.Tooltip = ""
        Me.lbTb_data3.UseMnemonic = False
        '
        'lbTb_descr5
        '
        Me.lbTb_descr5.AutoSize = True
        Me.lbTb_descr5.BackColor = System.Drawing.Color.Transparent
        Me.lbTb_descr5.Location = New System.Drawing.Point(9, 209)
        Me.lbTb_descr5.Name = "lbTb_descr5"
        Me.lbTb_descr5.NTSDbField = ""
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub
#End Region

End Class
