''' <summary>
''' A single diagram node: a picture box, a caption label and a note label, plus public fields that
''' hold the record keys and query the form reads back on click. Picture maps a numeric code to a
''' gif in oApp.ChildImageDir. nImage remembers the base image so codes 9 and 10 can switch between
''' the highlighted and plain versions of it. VisNote stores the notes state as the control height,
''' and Enter and Leave recolour the picture background.
''' </summary>
Public Class NTSXXNODO
    Public strIdNodo As String = ""
    Public strQueryNodo As String = ""
    Public nLivello As Integer = 0
    Public nNumprogr As Integer = 0
    Public strTipork As String = ""
    Public oParent As FRM__CHIL = Nothing
    Public nImage As Integer = 0

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.MinimumSize = Me.Size
    End Sub


    Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, ByVal ChildChiamante As String, Optional ByRef Param As CLE__CLDP = Nothing)
        Try
            ' oApp comes from the menu, so Menu must not be Nothing here.
            oMenu = Menu
            oApp = oMenu.oApp
            strNomeCampo = NomeCampo
            oParent = Me.FindForm
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public WriteOnly Property Note() As String
        Set(ByVal Value As String)
            lbNote.Text = Value
        End Set
    End Property
    Public WriteOnly Property Caption() As String
        Set(ByVal Value As String)
            lbTesto.Text = Value
        End Set
    End Property
    Public WriteOnly Property Picture() As Integer
        Set(ByVal Value As Integer)
            Dim strNomeImage As String = ""
            ' Code 9 turns 13 into 11 and 14 into 12, and code 10 does the reverse. Codes 11 to 14
            ' are stored as they are, and any other code leaves nImage unchanged.
            Select Case Value
                Case 9
                    If nImage = 13 Then
                        nImage = 11
                    End If
                    If nImage = 14 Then
                        nImage = 12
                    End If
                Case 10
                    If nImage = 11 Then
                        nImage = 13
                    End If
                    If nImage = 12 Then
                        nImage = 14
                    End If
                Case 11, 12, 13, 14
                    nImage = Value
            End Select
            Select Case nImage
                Case 11
                    strNomeImage = "mpstart"
                Case 12
                    strNomeImage = "slstart"
                Case 13
                    strNomeImage = "mp"
                Case 14
                    strNomeImage = "sl"
            End Select
            ' The image is replaced only when the gif file exists. Otherwise the current image
            ' stays.
            If Not System.IO.File.Exists(oApp.ChildImageDir & "\" & strNomeImage & ".gif") Then
                strNomeImage = ""
            End If
            If strNomeImage <> "" Then
                Dim oldImage As Image = Me.pcImage.Image
                Me.pcImage.Image = Image.FromFile(oApp.ChildImageDir & "\" & strNomeImage & ".gif")
                ' The previous image is disposed only after the new one is assigned, so the
                ' picture box never holds a disposed image.
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Set
    End Property

    Public Property VisNote() As Boolean
        Get
            ' Height stands in for the notes state: 46 reads as hidden and 150 as shown.
            If Me.Height < 100 Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.Height = 150
            Else
                Me.Height = 46
            End If
        End Set
    End Property

#Region " Eventi "
    Public Overridable Sub NTSXXNODO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        pcImage.BackColor = Color.LightGreen
    End Sub
    Public Overridable Sub NTSXXNODO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        pcImage.BackColor = Color.Black
    End Sub

#End Region
End Class
