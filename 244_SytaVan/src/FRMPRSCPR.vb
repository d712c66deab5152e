' Holds the state of a child form based on FRM__CHIL: a CLEPRSCPR object, a DataSet with a
' BindingSource, a CLE__CLDP object, toolbar buttons, and numeric and text boxes with their
' labels. Most of the numeric boxes come in twelve numbered sets. Each set has a dasco, asco,
' pripa and pprov box. Sets 1 to 6 are declared after pnScpr16 and sets 7 to 12 after pnScpr712,
' so code that handles every set must cover both groups. Construction only runs the field
' initializers, and Dispose releases the component field before handing off to the base form.
Partial Class FRMPRSCPR
  Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' oCleScpr, dsScpr and oPar have no initializer, so each starts as Nothing, and code that reads
  ''' them must run after they have been assigned.
  ''' </summary>
  Public oCleScpr As CLEPRSCPR
  Public dsScpr As System.Data.DataSet
  ''' <summary>
  ''' Unlike the fields around it, this one is created by its initializer when the form is
  ''' constructed, so it is not Nothing even before any data source is bound to it.
  ''' </summary>
  Public dcScpr As System.Windows.Forms.BindingSource = New System.Windows.Forms.BindingSource()
  Public oPar As CLE__CLDP

  ''' <summary>
  ''' Declared as a single IComponent rather than a container, and Dispose below releases it only
  ''' when it is not Nothing.
  ''' </summary>
  Private components As System.ComponentModel.IComponent

  ''' <summary>
  ''' WithEvents lets methods attach to these controls' events through Handles clauses. Assigning a
  ''' new object to such a field moves those handlers to the new object, so each field should be set
  ''' only once.
  ''' </summary>
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbNuovo As NTSBarButtonItem
  Public WithEvents tlbSalva As NTSBarButtonItem
  Public WithEvents tlbRipristina As NTSBarButtonItem
  Public WithEvents tlbCancella As NTSBarButtonItem
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents tlbPrimo As NTSBarButtonItem
  Public WithEvents tlbPrecedente As NTSBarButtonItem
  Public WithEvents tlbSuccessivo As NTSBarButtonItem
  Public WithEvents tlbUltimo As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents lbTb_codscpr As NTSLabel
  Public WithEvents lbTb_desscpr As NTSLabel
  Public WithEvents edTb_codscpr As NTSTextBoxNum
  Public WithEvents edTb_desscpr As NTSTextBoxStr
  Public WithEvents pnFrame As NTSPanel
  Public WithEvents opXx_listino As NTSRadioButton
  Public WithEvents opXx_ultcos As NTSRadioButton
  Public WithEvents edTb_lisscpr As NTSTextBoxNum
  Public WithEvents tabScpr As NTSTabControl
  Public WithEvents tabSconti16 As NTSTabPage
  Public WithEvents tabSconti712 As NTSTabPage
  ''' <summary>
  ''' Each of the four numbered families (dasco, asco, pripa, pprov) has a box and a label per
  ''' number. A change to one family needs the same change for all twelve numbers across both
  ''' groups.
  ''' </summary>
  Public WithEvents pnScpr16 As NTSPanel
  Public WithEvents lbTb_dasco_6 As NTSLabel
  Public WithEvents lbTb_dasco_5 As NTSLabel
  Public WithEvents lbTb_dasco_4 As NTSLabel
  Public WithEvents lbTb_dasco_3 As NTSLabel
  Public WithEvents lbTb_dasco_2 As NTSLabel
  Public WithEvents lbTb_dasco_1 As NTSLabel
  Public WithEvents edTb_dasco_6 As NTSTextBoxNum
  Public WithEvents edTb_dasco_5 As NTSTextBoxNum
  Public WithEvents edTb_dasco_4 As NTSTextBoxNum
  Public WithEvents edTb_dasco_3 As NTSTextBoxNum
  Public WithEvents edTb_dasco_2 As NTSTextBoxNum
  Public WithEvents edTb_dasco_1 As NTSTextBoxNum
  Public WithEvents lbTb_asco_6 As NTSLabel
  Public WithEvents lbTb_asco_5 As NTSLabel
  Public WithEvents lbTb_asco_4 As NTSLabel
  Public WithEvents lbTb_asco_3 As NTSLabel
  Public WithEvents lbTb_asco_2 As NTSLabel
  Public WithEvents lbTb_asco_1 As NTSLabel
  Public WithEvents edTb_asco_6 As NTSTextBoxNum
  Public WithEvents edTb_asco_5 As NTSTextBoxNum
  Public WithEvents edTb_asco_4 As NTSTextBoxNum
  Public WithEvents edTb_asco_3 As NTSTextBoxNum
  Public WithEvents edTb_asco_2 As NTSTextBoxNum
  Public WithEvents edTb_asco_1 As NTSTextBoxNum
  Public WithEvents edTb_pripa_6 As NTSTextBoxNum
  Public WithEvents edTb_pripa_5 As NTSTextBoxNum
  Public WithEvents edTb_pripa_4 As NTSTextBoxNum
  Public WithEvents edTb_pripa_3 As NTSTextBoxNum
  Public WithEvents edTb_pripa_2 As NTSTextBoxNum
  Public WithEvents edTb_pripa_1 As NTSTextBoxNum
  Public WithEvents lbTb_pripa_6 As NTSLabel
  Public WithEvents lbTb_pripa_5 As NTSLabel
  Public WithEvents lbTb_pripa_4 As NTSLabel
  Public WithEvents lbTb_pripa_3 As NTSLabel
  Public WithEvents lbTb_pripa_2 As NTSLabel
  Public WithEvents lbTb_pripa_1 As NTSLabel
  Public WithEvents edTb_pprov_6 As NTSTextBoxNum
  Public WithEvents edTb_pprov_5 As NTSTextBoxNum
  Public WithEvents edTb_pprov_4 As NTSTextBoxNum
  Public WithEvents edTb_pprov_3 As NTSTextBoxNum
  Public WithEvents edTb_pprov_2 As NTSTextBoxNum
  Public WithEvents edTb_pprov_1 As NTSTextBoxNum
  Public WithEvents lbTb_pprov_6 As NTSLabel
  Public WithEvents lbTb_pprov_5 As NTSLabel
  Public WithEvents lbTb_pprov_4 As NTSLabel
  Public WithEvents lbTb_pprov_3 As NTSLabel
  Public WithEvents lbTb_pprov_2 As NTSLabel
  Public WithEvents lbTb_pprov_1 As NTSLabel
  Public WithEvents pnScpr712 As NTSPanel
  Public WithEvents edTb_pripa_12 As NTSTextBoxNum
  Public WithEvents edTb_pripa_11 As NTSTextBoxNum
  Public WithEvents edTb_pripa_10 As NTSTextBoxNum
  Public WithEvents edTb_pripa_9 As NTSTextBoxNum
  Public WithEvents edTb_pripa_8 As NTSTextBoxNum
  Public WithEvents edTb_pripa_7 As NTSTextBoxNum
  Public WithEvents lbTb_pripa_12 As NTSLabel
  Public WithEvents lbTb_pripa_11 As NTSLabel
  Public WithEvents lbTb_pripa_10 As NTSLabel
  Public WithEvents lbTb_pripa_9 As NTSLabel
  Public WithEvents lbTb_pripa_8 As NTSLabel
  Public WithEvents lbTb_pripa_7 As NTSLabel
  Public WithEvents edTb_pprov_12 As NTSTextBoxNum
  Public WithEvents edTb_pprov_11 As NTSTextBoxNum
  Public WithEvents edTb_pprov_10 As NTSTextBoxNum
  Public WithEvents edTb_pprov_9 As NTSTextBoxNum
  Public WithEvents edTb_pprov_8 As NTSTextBoxNum
  Public WithEvents edTb_pprov_7 As NTSTextBoxNum
  Public WithEvents lbTb_pprov_12 As NTSLabel
  Public WithEvents lbTb_pprov_11 As NTSLabel
  Public WithEvents lbTb_pprov_10 As NTSLabel
  Public WithEvents lbTb_pprov_9 As NTSLabel
  Public WithEvents lbTb_pprov_8 As NTSLabel
  Public WithEvents lbTb_pprov_7 As NTSLabel
  Public WithEvents edTb_asco_12 As NTSTextBoxNum
  Public WithEvents edTb_asco_11 As NTSTextBoxNum
  Public WithEvents edTb_asco_10 As NTSTextBoxNum
  Public WithEvents edTb_asco_9 As NTSTextBoxNum
  Public WithEvents edTb_asco_8 As NTSTextBoxNum
  Public WithEvents edTb_asco_7 As NTSTextBoxNum
  Public WithEvents lbTb_asco_12 As NTSLabel
  Public WithEvents lbTb_asco_11 As NTSLabel
  Public WithEvents lbTb_asco_10 As NTSLabel
  Public WithEvents lbTb_asco_9 As NTSLabel
  Public WithEvents lbTb_asco_8 As NTSLabel
  Public WithEvents lbTb_asco_7 As NTSLabel
  Public WithEvents edTb_dasco_12 As NTSTextBoxNum
  Public WithEvents edTb_dasco_11 As NTSTextBoxNum
  Public WithEvents edTb_dasco_10 As NTSTextBoxNum
  Public WithEvents edTb_dasco_9 As NTSTextBoxNum
  Public WithEvents edTb_dasco_8 As NTSTextBoxNum
  Public WithEvents edTb_dasco_7 As NTSTextBoxNum
  Public WithEvents lbTb_dasco_12 As NTSLabel
  Public WithEvents lbTb_dasco_11 As NTSLabel
  Public WithEvents lbTb_dasco_10 As NTSLabel
  Public WithEvents lbTb_dasco_9 As NTSLabel
  Public WithEvents lbTb_dasco_8 As NTSLabel
  Public WithEvents lbTb_dasco_7 As NTSLabel
  Public WithEvents NtsBarManager1 As NTSBarManager

  ''' <summary>
  ''' Fixed values set by field initializers during construction, with only Moduli_P not zero. Being
  ''' private, they cannot be read or changed from outside this class.
  ''' </summary>
  Private Moduli_P As Integer = 8
  Private ModuliExt_P As Integer = 0
  Private ModuliSup_P As Integer = 0
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  ''' <summary>
  ''' The empty body still implicitly calls MyBase.New() of FRM__CHIL and then every field
  ''' initializer of this class, such as dcScpr and Moduli_P. DebuggerNonUserCode makes the debugger
  ''' step over it.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Follows the .NET dispose pattern, where disposing is True when called through Dispose() and
  ''' False when called from a finalizer. On the finalizer path, other managed objects must not be
  ''' touched.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' AndAlso short-circuits, so components is never touched on the finalizer path or when it is
    ' Nothing.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' Runs in every case after the local cleanup, so the base form still frees its own resources
    ' even when components was skipped.
    MyBase.Dispose(disposing)
  End Sub

#End Region

End Class
