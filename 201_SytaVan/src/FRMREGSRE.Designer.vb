Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region

#Region "Variabili globali privata form"
    Private Moduli_P As Integer
    Private ModuliExt_P As Integer
    Private ModuliSup_P As Integer
    Private ModuliSupExt_P As Integer
    Private ModuliPtn_P As Integer
    Private ModuliPtnExt_P As Integer
#End Region

#Region "Variabili globali condivise"
    Public oCleGsre As CLEREGSRE
    Public dsGsre As DataSet '--- DATASET ---
    Public oCallParams As CLE__CLDP

    Public lMinDescrClie As Integer
    Public lMaxDescrClie As Integer
    Public bChangeFocusAfter As Boolean
    Public strkey As String
    Public dttUm As DataTable
    Public dttTaglie As DataTable
    Public strRecent As String
    Public bSkipValidation As Boolean
    Public dcTesta As New BindingSource
    Public dcCorpo As New BindingSource
    Public ptMouseRichTextBox As System.Drawing.Point
#End Region

#Region "Form"
    Private components As System.ComponentModel.IContainer
#End Region

End Class
