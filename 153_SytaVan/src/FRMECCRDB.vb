' Declares the state and controls of a child form, inheriting FRM__CHIL, that connects to a
' database server and works with a grid of tables. Six private integers are exposed unchanged
' through read-only properties. A BindingSource and a DataTable are kept for the grid's data. The
' control fields make up a connection tab (server, login, password, database, two authentication
' options and a connect button), data and log file paths with a create button, and a grid with
' columns xx_sel, xx_tabella, xx_script and xx_exist.
Partial Public Class FRMECCRDB
    Inherits FRM__CHIL

    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    ''' <summary>
    ''' Only ModuliSup_P starts non-zero. None of these six fields is assigned anywhere else in this
    ''' class part, so the properties below return these starting values as they stand.
    ''' </summary>
    Private ModuliSup_P As Integer = 4194304
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' These start as Nothing and are public so the code that opens the form can fill them, which
    ''' means any use of oCleCrdb or oCallParams has to come after they are set.
    ''' </summary>
    Public oCleCrdb As CLEECCRDB = Nothing
    Public oCallParams As CLE__CLDP = Nothing
    ''' <summary>
    ''' dcCrdb exists from construction, while dttCrdb stays Nothing until a table is assigned to
    ''' it.
    ''' </summary>
    Public dcCrdb As New BindingSource()
    Public dttCrdb As DataTable = Nothing
    ''' <summary>
    ''' The caption string starts empty, both release numbers start at zero and bConnesso starts
    ''' False.
    ''' </summary>
    Public strCaptionFormOriginale As String = ""
    Public nReleaseMajor As Integer = 0
    Public nReleaseMinor As Integer = 0
    Public bConnesso As Boolean = False

#Region " Codice generato da Progettazione maschere Windows Form "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Frees the components container only on an explicit Dispose call and only when it exists,
    ''' then always hands the call to the base form so its resources are released as well.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each of the six read-only properties returns its private field directly, with no check or
    ''' conversion.
    ''' </summary>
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

    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents tsCrdb As SytaVan.NTSTabControl
    Public WithEvents tpConnessione As SytaVan.NTSTabPage
    Public WithEvents tpGrigliaTabelle As SytaVan.NTSTabPage
    Public WithEvents pnMainConn As SytaVan.NTSPanel
    Public WithEvents lbDatabase As SytaVan.NTSLabel
    Public WithEvents lbPassword As SytaVan.NTSLabel
    Public WithEvents lbLogin As SytaVan.NTSLabel
    Public WithEvents lbServerIstanza As SytaVan.NTSLabel
    Public WithEvents edServerIstanza As SytaVan.NTSTextBoxStr
    Public WithEvents edLogin As SytaVan.NTSTextBoxStr
    Public WithEvents edPassword As SytaVan.NTSTextBoxStr
    Public WithEvents edDatabase As SytaVan.NTSTextBoxStr
    Public WithEvents cmdConnetti As SytaVan.NTSButton
    Public WithEvents pnGrid As SytaVan.NTSPanel
    ''' <summary>
    ''' These two options choose between Windows authentication and login with an ID and password.
    ''' </summary>
    Public WithEvents opAutenticazioneWindows As SytaVan.NTSRadioButton
    Public WithEvents opAutenticazioneIDPassword As SytaVan.NTSRadioButton
    Public WithEvents pnConnettiDatabase As SytaVan.NTSPanel
    Public WithEvents pnFilesDF As SytaVan.NTSPanel
    Public WithEvents cmdCrea As SytaVan.NTSButton
    Public WithEvents edLDF As SytaVan.NTSTextBoxStr
    Public WithEvents lbLDF As SytaVan.NTSLabel
    Public WithEvents edMDF As SytaVan.NTSTextBoxStr
    Public WithEvents lbMDF As SytaVan.NTSLabel
    Public WithEvents grCrdb As SytaVan.NTSGrid
    Public WithEvents grvCrdb As SytaVan.NTSGridView
    Public WithEvents xx_sel As SytaVan.NTSGridColumn
    Public WithEvents xx_tabella As SytaVan.NTSGridColumn
    Public WithEvents xx_script As SytaVan.NTSGridColumn
    Public WithEvents xx_exist As SytaVan.NTSGridColumn
    Public WithEvents ntsMain As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbImposta As SytaVan.NTSBarMenuItem
#End Region

End Class
