' Declares part of the FRMCGLIQI form, which derives from FRM__CHIL: toolbar and selection
' controls, a Dispose override, six private Int32 settings and many public fields. The fields are
' Public, so any code holding a reference to the form can read or change them, and they act as
' shared state between that code and the form. Each field with an initializer gets that value when
' an instance is built. The oCleLiqi and oCallParams references and the strT array start as
' Nothing, so they must be assigned before use.
Imports BEFuncGrd
Imports BEFunzioni
Imports BEArchModuli
Imports BE__MENU
Imports SytaVan.CLN__STD

Partial Public Class FRMCGLIQI
   Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

   ''' <summary>
   ''' The body is empty, but field initializers in this class still run after the implicit base
   ''' constructor call and before this body.
   ''' </summary>
   <System.Diagnostics.DebuggerNonUserCode()> _
   Public Sub New()
   End Sub

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Components are disposed only on an explicit Dispose call (disposing True) and only if the
      ' container was created. On the finalizer path (False), just the base class cleanup runs.
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      ' The base call runs after the container cleanup so that FRM__CHIL can release its own
      ' resources last.
      MyBase.Dispose(disposing)
   End Sub

   ''' <summary>
   ''' Stays Nothing until something assigns it, which is why Dispose checks for Nothing before
   ''' using it.
   ''' </summary>
   Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' WithEvents lets methods with Handles clauses bind to these controls. Assigning a new object
   ''' to one of these fields moves those handlers to the new object.
   ''' </summary>
   Friend WithEvents NtsBarManager1 As NTSBarManager
   Friend WithEvents tlbMain As NTSBar
   Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
   Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
   Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
   Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
   Friend WithEvents tlbStampa As NTSBarButtonItem
   Friend WithEvents tlbStampaVideo As NTSBarButtonItem
   Friend WithEvents tlbGuida As NTSBarButtonItem
   Friend WithEvents tlbEsci As NTSBarButtonItem
   Friend WithEvents tlbUltimo As NTSBarButtonItem
   Friend WithEvents tlbStrumenti As NTSBarSubItem
   Friend WithEvents tlbImpostaStampante As NTSBarButtonItem
   Friend WithEvents tlbCambioDitta As NTSBarMenuItem
   Friend WithEvents tlbDatiDitta As NTSBarMenuItem
   ''' <summary>
   ''' This group box, button and pair of radio buttons share one container. Radio buttons in the
   ''' same container are mutually exclusive, so selecting one clears the other.
   ''' </summary>
   Friend WithEvents fmSelditte As SytaVan.NTSGroupBox
   Friend WithEvents cmdSelditte As SytaVan.NTSButton
   Friend WithEvents opDittesel As SytaVan.NTSRadioButton
   Friend WithEvents opDittacorrente As SytaVan.NTSRadioButton
   Friend WithEvents lbAnno As SytaVan.NTSLabel
   Friend WithEvents tlbVislog As NTSBarMenuItem
#End Region

#Region " AREAZOOM "

   ''' <summary>
   ''' Of these six private Int32 values, only Moduli_P and ModuliExt_P start non-zero. The other
   ''' four start at zero.
   ''' </summary>
   Private Moduli_P        As Global.System.Int32 = 1
   Private ModuliExt_P     As Global.System.Int32 = 1024
   Private ModuliSup_P     As Global.System.Int32 = 0
   Private ModuliSupExt_P  As Global.System.Int32 = 0

   Private ModuliPtn_P     As Global.System.Int32 = 0
   Private ModuliPtnExt_P  As Global.System.Int32 = 0

#End Region

#Region " Dichiarazione variabili "
   ''' <summary>
   ''' Starts as Nothing, since it has no initializer. Any member access before assignment throws
   ''' NullReferenceException.
   ''' </summary>
   Public oCleLiqi As CLECGLIQI
   Public oCallParams As CLE__CLDP
   ''' <summary>
   ''' Built empty at construction, so callers can Add to it or read Count without first checking
   ''' for Nothing.
   ''' </summary>
   Public strDitte As List(Of String) = New List(Of String)
   Public strDitteDaElab As String = ""
   Public bAnagen As Boolean = False
   Public lIILiqiva As Integer = 0
   Public strlIIregriep As String = ""
   Public lIITTProvent As Integer = 0
   Public lIITTIncsosp As Integer = 0
   Public lIITrapiva As Integer = 0
   Public lIITrapiva2 As Integer = 0
   Public lIITtliqusat As Integer = 0
   Public dCredebpre As Decimal = 0
   Public dCrivacomp As Decimal = 0
   Public dCrcompus As Decimal = 0
   Public dCrivaCut As Decimal = 0
   Public dSaldoiva As Decimal = 0
   Public dAcdicembre As Decimal = 0
   Public dCrediva As Decimal = 0
   Public dInteressi As Decimal = 0
   Public dCredaimp As Decimal = 0
   ''' <summary>
   ''' Unlike the other string fields, this one has no initializer, so it holds Nothing rather than
   ''' an empty string until assigned.
   ''' </summary>
   Public strDescredaimp As String
   Public dCredmarglob As Decimal = 0
   Public dImponcorvent As Decimal = 0
   Public dImposcorvent As Decimal = 0
   Public dTotIvadov As Decimal = 0
   Public dTotivaded As Decimal = 0
   Public dTotivaindes As Decimal = 0
   Public dIvaVersata As Decimal = 0
   Public dDebNonVersLiqPrec As Decimal = 0
   Public dCredVersLiqPrec As Decimal = 0
   Public dRimbann As Decimal = 0
   Public dRimbinfran As Decimal = 0
   Public dTotivsosp As Decimal = 0
   Public dTotivincs As Decimal = 0
   Public dTotivsospacq As Decimal = 0
   Public dTotivincsacq As Decimal = 0
   Public dIvaCompensaz As Decimal = 0
   Public dTotimpatt As Decimal = 0
   Public dTotimpattIC As Decimal = 0
   Public dTotimppas As Decimal = 0
   Public dTotimppasIC As Decimal = 0
   Public dTotIVADeb As Decimal = 0
   Public dTotivadetr As Decimal = 0
   Public dCredspeciali As Decimal = 0
   Public str74Ter As String = ""
   ''' <summary>
   ''' From here the 74ter fields form three parallel sets with the same layout: no suffix, suffix 2
   ''' and suffix 3. The first set also has three extra fields: dCredcosto74tprec and the "x"
   ''' variants. Code that updates one set may need to handle the matching fields of the other two.
   ''' </summary>
   Public dAliq74ter As Decimal = 0
   Public dCredcosto74tprec As Decimal = 0
   Public dCredcosto74t As Decimal = 0
   Public dPercCosti74t As Decimal = 0
   Public dVen74terUE As Decimal = 0
   Public dVen74terExUE As Decimal = 0
   Public dVen74terMisti As Decimal = 0
   Public dAcq74terUE As Decimal = 0
   Public dAcq74terExUE As Decimal = 0
   Public dAcq74terUEvm As Decimal = 0
   Public dAcq74terExUEvm As Decimal = 0
   Public dVend74terMistiNetti As Decimal = 0
   Public d74terTotCorrCee As Decimal = 0
   Public d74terTotCorrNoCee As Decimal = 0
   Public d74TerTotCostiDed As Decimal = 0
   Public d74TerBaseImpLorda As Decimal = 0
   Public d74TerBaseImpNetta As Decimal = 0
   Public d74TerIva As Decimal = 0
   Public d74TerBaseImpLordax As Decimal = 0
   Public d74TerBaseImpNettax As Decimal = 0
   Public d74TerIvax As Decimal = 0
   Public dAliq74ter2 As Decimal = 0
   Public dCredcosto74t2 As Decimal = 0
   Public dPercCosti74t2 As Decimal = 0
   Public dVen74terUE2 As Decimal = 0
   Public dVen74terExUE2 As Decimal = 0
   Public dVen74terMisti2 As Decimal = 0
   Public dAcq74terUE2 As Decimal = 0
   Public dAcq74terExUE2 As Decimal = 0
   Public dAcq74terUEvm2 As Decimal = 0
   Public dAcq74terExUEvm2 As Decimal = 0
   Public dVend74terMistiNetti2 As Decimal = 0
   Public d74terTotCorrCee2 As Decimal = 0
   Public d74terTotCorrNoCee2 As Decimal = 0
   Public d74TerTotCostiDed2 As Decimal = 0
   Public d74TerBaseImpLorda2 As Decimal = 0
   Public d74TerBaseImpNetta2 As Decimal = 0
   Public d74TerIva2 As Decimal = 0
   Public dAliq74ter3 As Decimal = 0
   Public dCredcosto74t3 As Decimal = 0
   Public dPercCosti74t3 As Decimal = 0
   Public dVen74terUE3 As Decimal = 0
   Public dVen74terExUE3 As Decimal = 0
   Public dVen74terMisti3 As Decimal = 0
   Public dAcq74terUE3 As Decimal = 0
   Public dAcq74terExUE3 As Decimal = 0
   Public dAcq74terUEvm3 As Decimal = 0
   Public dAcq74terExUEvm3 As Decimal = 0
   Public dVend74terMistiNetti3 As Decimal = 0
   Public d74terTotCorrCee3 As Decimal = 0
   Public d74terTotCorrNoCee3 As Decimal = 0
   Public d74TerTotCostiDed3 As Decimal = 0
   Public d74TerBaseImpLorda3 As Decimal = 0
   Public d74TerBaseImpNetta3 As Decimal = 0
   Public d74TerIva3 As Decimal = 0

   ''' <summary>
   ''' The Boolean, Integer and Decimal fields all default to False or 0. A value read before any
   ''' assignment is therefore indistinguishable from a value that was explicitly set to zero.
   ''' </summary>
   Public bRegriep As Boolean = False
   Public bIsDittaInGruppo As Boolean = False
   Public nPeriodoElab As Integer = 0
   Public nAnnoElab As Integer = 0
   Public lAlipVersdipe As Integer = 0
   Public lAlipVersazie As Integer = 0
   Public nPeriodo As Integer = 0
   Public nOut As Integer = 0
   Public lCountLog As Integer = 0
   Public dPercint As Decimal = 0
   Public dAlipVersimpo As Decimal = 0
   Public strProdef As String = ""
   Public strDatIniLiqui As String = ""
   Public strDatFinLiqui As String = ""
   Public strDittaControllante As String = ""
   Public strUtilcred As String = ""
   Public strWhereprintreport As String = ""
   Public strDatRegIni As String = ""
   Public strDatRegFin As String = ""
   Public strTipoAcconto As String = ""
   Public strTipoIntestaz As String = ""
   Public strDtulliq As String = ""
   Public strAlipVersdata As String = ""
   Public strAlipVersazcr As String = ""
   ''' <summary>
   ''' Declared without bounds, so it is Nothing until an array is assigned. Indexing it or reading
   ''' Length before then throws.
   ''' </summary>
   Public strT() As String
   ''' <summary>
   ''' Starts as an empty string rather than Nothing, so string comparisons on it work before any
   ''' assignment.
   ''' </summary>
   Public strLastCtrl As String = ""
#End Region

End Class
