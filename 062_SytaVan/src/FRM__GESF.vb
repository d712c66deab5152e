' Shows server folders and files in a grid and works in two modes. With no oCallParamsZoom it is a
' file manager that can download, upload, delete, create folders and filter. With oCallParamsZoom
' set it is a picker for a folder, an existing file or a save name, and it returns the choice
' through that object. Init must run before Load, and the zoom overload must set bOnlyDir and
' bSaveFile first. Every action reloads the grid through CaricaLista, which rebuilds the FILES
' table from strCurDir and strFilter. When bModCRM is on and ckAccessoCompleto is unchecked,
' browsing is limited to folders under OfficeDir and, at OfficeDir, to the subfolders this user
' may see.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD

Public Class FRM__GESF
    Inherits SytaVan.FRM__CHIL

    '.....................................................................................................................................
    'SHARED VAR') REQUIRED
    '.....................................................................................................................................
    Public oCleGesf As CLE__BASN 'entity 

    'PARAMETRI DA USARE SOLO NEL CASO DI CHIAMATA INTERATTIVA (SE PRESENTI SONO I PARAMETRI DA CONSIDERARE)
    ''' <summary>
    ''' Parametri passati dalla chiamata a questa form 
    ''' </summary>
    ''' <remarks></remarks>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Parametri passati dalla chiamata a questa form in modalità zoom interattivo
    ''' </summary>
    ''' <remarks></remarks>
    Public oCallParamsZoom As CLE__PATB


    '.....................................................................................................................................
    'NO SHARED VAR') REQUIRED
    '.....................................................................................................................................

    Public dcFile As New BindingSource 'datacollection associato alla griglia
    ''' <summary>
    ''' In-memory buffer behind the grid; Load adds its FILES table once, and CaricaLista clears and
    ''' refills it on each reload.
    ''' </summary>
    Public dsFile As New DataSet 'buffer1

    ''' <summary>
    ''' Folder now listed, without a trailing backslash; empty while the drive list is shown. Every
    ''' action that reloads or builds a path depends on it.
    ''' </summary>
    Public strCurDir As String = "" 'directory corrente
    ''' <summary>
    ''' Active name pattern, which may hold several patterns separated by ';'. CaricaLista replaces
    ''' it only when it is given a non-blank filter, so later reloads keep the last one used.
    ''' </summary>
    Public strFilter As String = "*.*"
    ''' <summary>
    ''' When True, CaricaLista lists folders only and cmdSeleziona_Click accepts a folder row.
    ''' </summary>
    Public bOnlyDir As Boolean = False
    ''' <summary>
    ''' Save mode: the user types or picks a file name in edNomeFile instead of choosing an existing
    ''' row.
    ''' </summary>
    Public bSaveFile As Boolean = False

    ''' <summary>
    ''' Set in Load only when the bit test and IsCrmUser both pass. Together with an unchecked
    ''' ckAccessoCompleto it turns on the folder limits around OfficeDir.
    ''' </summary>
    Public bModCRM As Boolean = False

    ''' <summary>
    ''' Creates the form and its entity. It returns False, and the caller should not show the form,
    ''' if the entity cannot be created or its Init fails.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                       ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", _
                       Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' oMenu and oApp must be set before anything else, because every later step reads them.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        'DITTA
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        'TIPODOC
        GctlTipoDoc = ""

        InitializeComponent()
        ' Uses the design size as the smallest allowed size, so the user can only make the form
        ' larger.
        Me.MinimumSize = Me.Size

        ' bSaveFile is still False here unless the zoom overload set it before delegating. Only
        ' the non-save layout shrinks the top panel.
        If Me.bSaveFile = True Then
        Else
            Me.pnTop.Height = 50
        End If

        Dim strErr As String = ""
        '.....................................................................................................................................
        'CREA ENTITY 
        '.....................................................................................................................................
        Dim objEntity As Object = Nothing
        ' Creates the entity object dynamically and reports the returned error text if that fails.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__GESF", "BE__BASN", objEntity, strErr) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127930271093451112, "ERRORE in fase di creazione Entity:" & vbCrLf & _
            "|" & strErr & "|"))
            Return False
        Else
            'per l'integrazione con il crm.si utilizza l'oggetto messo a disposizione dello script anziche caricare la dll
            'mod del 11-04-2010 procedura frame per metegro con il crm
            Dim o As Object = CRMGetScriptEntity("BN__FILE")
            ' An object returned by CRMGetScriptEntity takes priority over the one just created.
            If o IsNot Nothing Then
                oCleGesf = o
            Else
                oCleGesf = objEntity
            End If

            With oCleGesf
                ' When Remoting reports True, bRemoting is set, and the remote server and port are
                ' passed to the entity's Init below.
                If Menu.Remoting("BN__FILE", strRemoteServer, strRemotePort) Then
                    bRemoting = True
                End If
                ' The handler is attached before .Init, so any RemoteEvent raised during
                ' initialisation already reaches GestisciEventiEntity.
                AddHandler .RemoteEvent, New NTSEventHandler(AddressOf Me.GestisciEventiEntity)

                ' A False result from the entity aborts the whole form initialisation.
                If .Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then
                    Return False
                End If
            End With

        End If


        Return True
    End Function

    ''' <summary>
    ''' Entry point for zoom mode. It copies the picker flags from Param and then runs the normal
    ''' Init.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, _
                         Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'associa i parametri passati
        oCallParamsZoom = Param

        ' bFlag1 asks for a folder. bLiv2 asks for a save name, and cmdSeleziona_Click reads the
        ' same flag again when it builds the result.
        bOnlyDir = Param.bFlag1
        bSaveFile = Param.bLiv2

        ' The flags must be set before this call, because the main Init reads bSaveFile to lay out
        ' the top panel. oCallParams becomes Nothing in this mode, and SharedControls is not
        ' passed on.
        Return Init(Menu, Nothing, Ditta)

    End Function
    ''' <summary>
    ''' Sets captions, formats and checked/unchecked values for the grid columns and editors, then
    ''' runs the script hook. Called at the start of Load.
    ''' </summary>
    Public Overridable Sub InitControls()

        Try

            grvFile.NTSSetParam(oMenu, oApp.Tr(Me, 128995715082421875, "Griglia file"))
            ' The checked and unchecked values "-1" and "0" match the text CaricaLista writes into
            ' the xx_dir and xx_readonly columns.
            xx_dir.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130255542060675639, "Directory S/N"), "-1", "0")
            xx_name.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130255542090188704, "Nome"), 0)
            xx_size.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130255542107948559, "Dimensione"), "#,##0", 0)
            xx_datemod.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130255542124355557, "Data ultima modifica"), True, "X", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))
            xx_readonly.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130256162211231415, "Sola lettura S/N"), "-1", "0")
            edNomeFile.NTSSetParam(oMenu, oApp.Tr(Me, 130256326682440748, "Nome del file"), 0)
            ckAccessoCompleto.NTSSetParam(oMenu, oApp.Tr(Me, 130256326682440749, "Disk full access"), "S", "N")

            ' The grid is display-only and takes no new rows; its content comes from CaricaLista.
            grvFile.Enabled = False
            grvFile.NTSAllowInsert = False

            ' Runs after the defaults are set, so the script sees the configured controls.
            Me.NTSScriptExec("InitControls", Me)

        Catch Err As Exception
            ' Errors are passed to GestError and swallowed; the form still continues to Load.
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Decides the mode and starting folder, builds the FILES table and loads the first listing. If
    ''' that listing fails, the form closes itself.
    ''' </summary>
    Public Overridable Sub FRM__GESF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strOptions As String = ""
        Dim nFlags As Integer = 0
        Dim strIn As String = "-1"
        Dim strOut As String = "-1"
        ' Despite its name, this holds the starting folder; the name pattern goes into strFilter.
        Dim strFiltro As String = ""
        Dim bMultiOut As Boolean = True

        Dim bCrm As Boolean = True
        Dim GF_GCOMM_GPART_N_CAT As String = "S"
        Dim GF_PCOMM_PRSP_N_CAT As String = "S"
        Dim GF_ACOMM_ATT_N_CAT As String = "S"
        Dim GF_ALTRO_N_CAT As String = "S"

        Try

            strFiltro = oApp.OfficeDir

            InitControls()

            ' The limits apply only when value 32 is set in the company's module mask and
            ' IsCrmUser then confirms it, possibly setting bModCRM back to False.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0 Then bModCRM = True
            If bModCRM Then bModCRM = oMenu.IsCrmUser(DittaCorrente, bCrm, GF_GCOMM_GPART_N_CAT, GF_PCOMM_PRSP_N_CAT, GF_ACOMM_ATT_N_CAT, GF_ALTRO_N_CAT)

            ' The column names match the grid column controls. xx_dir and xx_readonly hold "-1" or
            ' "0" as text.
            dsFile.Tables.Add("FILES")
            dsFile.Tables("FILES").Columns.Add("xx_name", GetType(System.String))
            dsFile.Tables("FILES").Columns.Add("xx_size", GetType(System.Decimal))
            dsFile.Tables("FILES").Columns.Add("xx_datemod", GetType(System.DateTime))
            dsFile.Tables("FILES").Columns.Add("xx_dir", GetType(System.String))
            dsFile.Tables("FILES").Columns.Add("xx_readonly", GetType(System.String))
            dsFile.Tables("FILES").AcceptChanges()

            If Not oCallParamsZoom Is Nothing Then

                cmdSeleziona.Visible = True
                cmdDownload.Visible = False
                strFilter = oCallParamsZoom.strTipo

                ' In limited mode, the caller's suggested folder (strDescr) is used only if it
                ' starts with OfficeDir or ImgDir, compared without case; otherwise browsing
                ' starts at OfficeDir.
                If Not ckAccessoCompleto.Checked Then
                    If oCallParamsZoom.strDescr.Trim <> "" Then
                        If oCallParamsZoom.strDescr.Trim.ToUpper.StartsWith(oApp.OfficeDir.Trim.ToUpper) Or _
            oCallParamsZoom.strDescr.Trim.ToUpper.StartsWith(oApp.ImgDir.Trim.ToUpper) Then
                            strFiltro = oCallParamsZoom.strDescr.Trim
                        Else
                            strFiltro = oApp.OfficeDir
                        End If
                    End If
                End If
                ' Clears the outputs so the caller reads only what this form writes later: "." on
                ' cancel, or the chosen name and folder.
                oCallParamsZoom.strOut = ""
                oCallParamsZoom.strDescr = ""


                If oCallParamsZoom.bFlag1 Then
                    'richiesta di cartella
                    Me.lbTitolo.Text = oApp.Tr(Me, 130256332888420803, "SELEZIONA DIRECTORY")
                    Me.cmdEsci.Text = oApp.Tr(Me, 130766777737408598, "Annulla")
                Else
                    If bSaveFile Then
                        Me.lbTitolo.Text = oApp.Tr(Me, 130256332901762823, "SALVA FILE")
                        Me.cmdEsci.Text = oApp.Tr(Me, 130766777880145947, "Annulla")
                        Me.cmdSeleziona.Text = oApp.Tr(Me, 130766743688917547, "OK")
                        Me.edNomeFile.Text = oCallParamsZoom.strIn
                    Else
                        Me.lbTitolo.Text = oApp.Tr(Me, 130255541951714984, "SELEZIONA FILE")
                        Me.cmdEsci.Text = oApp.Tr(Me, 130766743857980742, "Annulla")
                    End If
                End If


            Else
                ' Manager mode: there is nothing to return, so the select button is hidden and
                ' every file is listed.
                cmdSeleziona.Visible = False
                strFilter = ""
                Me.lbTitolo.Text = oApp.Tr(Me, 128998175961445313, "GESTIONE FILE")
                NtsLabel1.Visible = False
            End If

            ' An empty pattern from the caller or from manager mode falls back to listing all
            ' files.
            If strFilter = "" Then strFilter = "*.*"

            If CaricaLista(strFiltro, strFilter) = False Then
                Me.Close()
                Exit Sub
            End If

            GctlSetRoules()

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the FILES table for strDir and rebinds the grid. "*" or "" lists the drives.
    ''' Returns False after showing a message if the access data cannot be read or the folder is
    ''' missing. It also returns False after an exception, because the function ends without setting
    ''' a result.
    ''' </summary>
    Public Overridable Function CaricaLista(ByVal strDir As String, ByVal strFiltro As String) As Boolean
        Dim FN As String() = Nothing
        Dim FNF As String() = Nothing
        Dim strFile As String()
        Dim j As Integer = 0
        Dim k As Integer = 0

        Dim fi As FileInfo = Nothing
        Dim dtCrm As New DataTable
        Dim bCheck As Boolean = True
        Dim strName As String = ""
        Try

            ' dtCrm receives the per-user folder rights used below to decide which OfficeDir
            ' subfolders are visible.
            If Not oMenu.GetAccCrm(DittaCorrente, oApp.User.Nome, dtCrm) Then
                Return False
            End If

            If strDir = "*" OrElse strDir = "" Then

                grFile.DataSource = Nothing
                dcFile.DataSource = Nothing
                dsFile.Tables("FILES").Clear()

                lbCurrentDir.Text = ""
                strCurDir = ""

                For j = 0 To IO.DriveInfo.GetDrives.Length - 1
                    Try

                        ' Only drives whose format starts with NTFS or FAT are listed. DriveFormat
                        ' throws on drives that are not ready, and the empty Catch skips those
                        ' drives.
                        If NTSCStr(IO.DriveInfo.GetDrives(j).DriveFormat).ToUpper.StartsWith("NTFS") Or NTSCStr(IO.DriveInfo.GetDrives(j).DriveFormat).ToUpper.StartsWith("FAT") Then
                            fi = New IO.FileInfo(IO.DriveInfo.GetDrives(j).Name)
                            dsFile.Tables("FILES").Rows.Add(New Object() {IO.DriveInfo.GetDrives(j).Name, 0, fi.LastWriteTime, "-1", IIf(fi.IsReadOnly, "-1", "0")})
                        End If
                    Catch Err As Exception
                    End Try
                Next

                ' A network (UNC) OfficeDir is not a drive letter, so it is added as an extra
                ' folder row next to the drives.
                If oApp.OfficeDir.Trim.ToUpper.StartsWith("\\") Then
                    fi = New IO.FileInfo(oApp.OfficeDir.Trim)
                    dsFile.Tables("FILES").Rows.Add(New Object() {oApp.OfficeDir.Trim, 0, fi.LastWriteTime, "-1", IIf(fi.IsReadOnly, "-1", "0")})
                End If

            Else

                ' strDir is not empty on this branch, so the last character exists. "C:\Docs\"
                ' becomes "C:\Docs", which keeps the Substring(strDir.Length + 1) name cuts below
                ' correct.
                If strDir.Chars(strDir.Length - 1) = "\" Then strDir = strDir.Substring(0, strDir.Length - 1)

                If System.IO.Directory.Exists(strDir) = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128995727296503906, "Directory '|" & strDir & "|' inesistente sul server"))
                    Return False
                End If

                lbCurrentDir.Text = strDir

                ' A blank strFiltro keeps the previous strFilter, so a reload after a folder
                ' change keeps the active filter.
                If (strFiltro.Trim <> "") Then strFilter = strFiltro
                Me.lbFiltro.Text = oApp.Tr(Me, 128998080655380860, "Filtra: '" & strFilter & "'")
                If strFilter = "*.*" Or strFilter.Trim = "" Then
                    lbFiltro.Text = ""
                End If

                strCurDir = strDir
                grFile.DataSource = Nothing
                dcFile.DataSource = Nothing
                dsFile.Tables("FILES").Clear()


                FN = System.IO.Directory.GetDirectories(strDir)

                ' At OfficeDir or ImgDir in limited mode no parent row is offered, so the user
                ' cannot climb above them with the grid.
                If ((strDir.ToUpper = oApp.OfficeDir.ToUpper Or strDir.ToUpper = oApp.ImgDir.ToUpper) _
                    And bModCRM And ckAccessoCompleto.Checked = False) Then
                Else
                    ' Parent-folder marker row: xx_dir "-1" plus xx_size -1 is how
                    ' cmdGoSubdir_Click and cmdCancella_Click recognise it, and cmdSeleziona_Click
                    ' tests its name. xx_readonly is left null.
                    dsFile.Tables("FILES").Rows.Add(New Object() {"DIRECTORY SUPERIORE", -1, _
                                                              NTSCDate("01/01/1900"), "-1"})
                End If


                For j = 0 To FN.Length - 1
                    bCheck = False
                    ' Only OfficeDir itself is filtered. Deeper folders list every non-hidden
                    ' subfolder.
                    If strDir.ToUpper = oApp.OfficeDir.ToUpper And bModCRM And ckAccessoCompleto.Checked = False Then
                        ' GetDirectories returns full paths, so cutting strDir plus the separator
                        ' leaves the bare name: for strDir "C:\Docs", "C:\Docs\Mario" becomes
                        ' "MARIO" after ToUpper.
                        strName = FN(j).Substring(strDir.Length + 1).ToUpper
                        For Each dr As DataRow In dtCrm.Rows
                            ' The first access row whose opcr_alopnome matches decides: the folder
                            ' is shown unless opcr_crmvis is "N". A folder with no matching row
                            ' stays hidden.
                            If strName = dr("opcr_alopnome").ToString.ToUpper Then
                                bCheck = True
                                If dr("opcr_crmvis").ToString = "N" Then
                                    bCheck = False
                                End If
                                Exit For
                            End If
                        Next

                        ' A folder named after the current user, or "PUBBLICA", is shown whatever
                        ' the access rows say.
                        If strName = oApp.User.Nome.ToUpper Then
                            bCheck = True
                        End If

                        If strName = "PUBBLICA" Then
                            bCheck = True
                        End If
                    Else
                        bCheck = True
                    End If

                    If bCheck Then
                        fi = New IO.FileInfo(FN(j))

                        ' Folders with the Hidden attribute are never listed.
                        If Not (fi.Attributes And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden Then
                            dsFile.Tables("FILES").Rows.Add(New Object() {FN(j).Substring(strDir.Length + 1), 0, fi.LastWriteTime, "-1", _
                                                IIf(fi.IsReadOnly, "-1", "0")})
                        End If
                    End If
                Next

                If bOnlyDir = False Then

                    ' Each ';'-separated pattern is searched separately. "*.gif;*.jpg" gives two
                    ' GetFiles calls, and a file matching two patterns gets two rows.
                    FNF = strFilter.Split(";")

                    For k = 0 To FNF.Length - 1

                        FN = System.IO.Directory.GetFiles(strDir, FNF(k))

                        For j = 0 To FN.Length - 1

                            ' When size, read-only and date columns are all hidden, FileInfo is
                            ' skipped. Rows get size 0 and no date, and hidden files are not
                            ' filtered out on this path.
                            If xx_size.Visible = False And xx_readonly.Visible = False And xx_datemod.Visible = False Then
                                dsFile.Tables("FILES").Rows.Add(New Object() {FN(j).Substring(strDir.Length + 1), 0, Nothing, "0", "0"})
                            Else
                                fi = New IO.FileInfo(FN(j))

                                If Not (fi.Attributes And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden Then

                                    dsFile.Tables("FILES").Rows.Add(New Object() {FN(j).Substring(strDir.Length + 1), fi.Length, fi.LastWriteTime, "0", _
                                                    IIf(fi.IsReadOnly, "-1", "0")})
                                End If
                            End If
                        Next
                    Next
                End If

            End If

            ' The grid is detached before AcceptChanges and then rebound, so it picks up the new
            ' table content.
            grFile.DataSource = Nothing
            dsFile.Tables("FILES").AcceptChanges()
            dcFile.DataSource = dsFile.Tables("FILES")
            grFile.DataSource = dcFile

            Return True

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Try
        End Try

    End Function
    ''' <summary>
    ''' Closing through this button writes "." to strOut, which tells a zoom caller that the user
    ''' cancelled.
    ''' </summary>
    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        Try
            If Not oCallParamsZoom Is Nothing Then oCallParamsZoom.strOut = "."

            Me.Close()

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try

    End Sub

    Public Overridable Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click

        Try

            If grvFile.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128995776645986328, "Prima posizionarsi sul file da scaricare"))
                Exit Sub
            End If

            ' Folder rows, including the parent marker, have xx_dir "-1" and are refused here.
            If NTSCInt(grvFile.NTSGetCurrentDataRow()("xx_dir")) < 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128995776633027343, "Non è possibile scaricare una directory"))
                Exit Sub
            End If

            ' The path is built from the label text, which CaricaLista sets to the same value as
            ' strCurDir.
            IS_ShowFileOnSbc(lbCurrentDir.Text & "\" & _
                                                grvFile.NTSGetCurrentDataRow()("xx_name").ToString(), True)
        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    Public Overridable Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click

        Dim strTemp As String = ""

        Try

            ' The handler is attached for this upload and removed when the upload completes, so
            ' the list reloads once per finished upload.
            AddHandler IS_UploadComplete, AddressOf Me.FRM__GESF_IS_UploadComplete

            ' The upload target is the folder currently shown.
            Call IS_ShowUploadFromSbc(lbCurrentDir.Text)
            Exit Sub

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub FRM__GESF_IS_UploadComplete(sender As Object, e As EventArgs)
        Try

            RemoveHandler IS_UploadComplete, AddressOf Me.FRM__GESF_IS_UploadComplete

            ' IS_UpLoadFileName is read after completion to name the saved file in the message.
            oApp.MsgBoxInfo(oApp.Tr(Me, 130422140593326158, "Upload completato. File '|" & IS_UpLoadFileName & "|' salvato correttamente"))

            ' Reloads with the current folder and filter so the new file appears.
            Call CaricaLista(strCurDir, strFilter)

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    Public Overridable Sub cmdFiltra_Click(sender As Object, e As EventArgs) Handles cmdFiltra.Click
        Dim strFiltro As String = ""
        Try
            ' A blank answer leaves the list untouched. Any other text becomes the new strFilter
            ' through CaricaLista, and "*.*" shows every file again.
            strFiltro = oApp.InputBoxNew(oApp.Tr(Me, 128998081423496094, "Filtro per ricerca file (es '*.doc', '*ross*.*', per ricerche multiple '*.gif;*.jpg')" & vbCrLf & _
                                           "(Per rivedere tutti i files, indicare *.*):"), "")

            If strFiltro.Trim <> "" Then
                CaricaLista(strCurDir, strFiltro.Trim)
            End If

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Writes the zoom result and closes. The button is visible only in zoom mode, so
    ''' oCallParamsZoom is set whenever it can be clicked.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(sender As Object, e As EventArgs) Handles cmdSeleziona.Click
        Try

            If bSaveFile Then
                If Me.edNomeFile.Text.Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130256335935853092, "Impostare il nome del file"))
                    Exit Sub
                End If
            Else
                If grvFile.NTSGetCurrentDataRow() Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128998159258974610, "Prima posizionarsi sul file da selezionare"))
                    Exit Sub
                End If

                ' Folder rows are refused unless the picker asks for a folder (bOnlyDir).
                If NTSCInt(grvFile.NTSGetCurrentDataRow()("xx_dir")) < 0 And bOnlyDir = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128998159274658204, "Non è possibile selezionare una directory"))
                    Exit Sub
                End If

                ' The parent marker is a folder row, so only folder-picking mode reaches this
                ' check.
                If grvFile.NTSGetCurrentDataRow()("xx_name").ToString = "DIRECTORY SUPERIORE" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130766773908894835, "Non è possibile selezionare 'DIRECTORY SUPERIORE'"))
                    Exit Sub
                End If

            End If

            ' bLiv2 is the same flag that set bSaveFile. The typed name is returned in save mode;
            ' otherwise the name of the focused row is returned.
            If oCallParamsZoom.bLiv2 Then
                oCallParamsZoom.strOut = edNomeFile.Text
            Else
                oCallParamsZoom.strOut = grvFile.NTSGetCurrentDataRow()("xx_name").ToString
            End If

            ' The folder goes back separately in strDescr, and strOut holds only the bare name.
            oCallParamsZoom.strDescr = strCurDir
            Me.Close()

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the focused file or an empty folder after confirmation, then reloads. Failures are
    ''' shown as messages and the list is still refreshed.
    ''' </summary>
    Public Overridable Sub cmdCancella_Click(sender As Object, e As EventArgs) Handles cmdCancella.Click
        Try
            If grvFile.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128995734743105468, "Prima posizionarsi sul file/sulla directory da rimuovere"))
                Exit Sub
            End If

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128995735384531250, "Confermi la cancellazione di '|" & grvFile.NTSGetCurrentDataRow()("xx_name").ToString & "|'?")) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            If grvFile.NTSGetCurrentDataRow()("xx_dir").ToString() = "-1" Then
                ' The parent marker, a folder row with xx_size -1, is protected from deletion.
                If NTSCInt(grvFile.NTSGetCurrentDataRow()("xx_size")) = -1 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130255541851516574, "Non è possibile cancellare la voce che permette di tornare indietro di una directory"))
                    Exit Sub
                End If

                ' Only files are checked here. Deleting with recursive False also fails when the
                ' folder still has subfolders, and that error is shown by the Catch below.
                If System.IO.Directory.GetFiles(strCurDir & "\" & _
                            grvFile.NTSGetCurrentDataRow()("xx_name").ToString()).Length > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128995736113408203, "Non è possibile cancellare la directory: contiene dei files"))
                    Exit Sub
                End If

                Try
                    System.IO.Directory.Delete(strCurDir & "\" & _
                               grvFile.NTSGetCurrentDataRow()("xx_name").ToString(), _
                                                False)
                Catch ex As Exception
                    oApp.MsgBoxErr(oApp.Tr(Me, 128995742244189453, "Errore in fase di cancellazione directory: ") & vbCrLf & ex.Message)
                End Try
            Else
                Try
                    System.IO.File.Delete(strCurDir & "\" & _
                                                grvFile.NTSGetCurrentDataRow()("xx_name").ToString())
                Catch ex As Exception
                    oApp.MsgBoxErr(oApp.Tr(Me, 128995741901396484, "Errore in fase di cancellazione file: ") & vbCrLf & ex.Message)
                End Try
            End If

            CaricaLista(strCurDir, strFilter)
        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Creates a subfolder of strCurDir from a typed name and reloads the list.
    ''' </summary>
    Public Overridable Sub cmdCreaDir_Click(sender As Object, e As EventArgs) Handles cmdCreaDir.Click
        Dim strDir As String = ""
        Try

            strDir = oApp.InputBoxNew("Nome nuova directory", "")
            If strDir.Trim = "" Then Exit Sub

            ' Checked against the rows currently listed, so names hidden by the filter or by the
            ' hidden-attribute rule are not seen here.
            If dsFile.Tables("FILES").Select("xx_name = " & CStrSQL(strDir.Trim)).Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128995732983291015, "Esite già una dir o un file con lo stesso nome della directory da creare"))
                Exit Sub
            End If


            ' Rejects names that resolve outside strCurDir, for example "..\x" or ".", before
            ' anything is created on disk.
            If Not IsInsideFolder(strCurDir, strCurDir & "\" & strDir.Trim) Then
                oApp.MsgBoxErr("Nome della directory non valido: '" & strDir.Trim & "'")
                Exit Sub
            End If

            Directory.CreateDirectory(strCurDir & "\" & strDir.Trim)

            Call CaricaLista(strCurDir, strFilter)

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' True only if strPath, after resolving "." and "..", lies strictly below strBase. Example:
    ''' base "C:\Docs" gives "C:\Docs\", so "C:\Docs\New" passes, while "C:\Docs" itself and
    ''' "C:\Docs2\x" both fail.
    ''' </summary>
    Private Function IsInsideFolder(ByVal strBase As String, ByVal strPath As String) As Boolean
        ' Forcing exactly one trailing separator stops a sibling such as "C:\Docs2" from matching
        ' the prefix "C:\Docs".
        Dim strFullBase As String = Path.GetFullPath(strBase & "\").TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
        Dim strFullPath As String = Path.GetFullPath(strPath).TrimEnd("\"c, "/"c)
        Return strFullPath.Length > strFullBase.Length AndAlso _
            strFullPath.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Opens the focused folder row, or goes up one level for the parent marker; file rows are
    ''' ignored. When the limits are on, the target must contain the OfficeDir text.
    ''' </summary>
    Public Overridable Sub cmdGoSubdir_Click(sender As Object, e As EventArgs) Handles cmdGoSubdir.Click
        Dim strDir As String = ""
        Try
            If grvFile.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            If grvFile.NTSGetCurrentDataRow()("xx_dir").ToString() = "-1" Then
                If NTSCInt(grvFile.NTSGetCurrentDataRow()("xx_size")) = -1 Then

                    ' In limited mode at OfficeDir, CaricaLista shows no parent marker, so this
                    ' empty branch leaves strDir blank.
                    If strCurDir.ToUpper = oApp.OfficeDir.ToUpper And bModCRM And ckAccessoCompleto.Checked = False Then
                    Else
                        strDir = strCurDir

                        ' Drops characters until a backslash ends the string. "C:\Docs\Sub"
                        ' becomes "C:\Docs\", and "C:" runs down to "", which means the drive
                        ' list.
                        While Not strDir.Chars(strDir.Length - 1) = "\"

                            strDir = strDir.Substring(0, strDir.Length - 1)

                            If strDir = "" Then
                                Exit While
                            End If

                        End While

                        If strDir = "" Then
                            CaricaLista("*", strFilter)
                        Else

                            If strDir.ToUpper.IndexOf(oApp.OfficeDir.ToUpper) = -1 And bModCRM And ckAccessoCompleto.Checked = False Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 129157948910908203, "Non è possibile spostarsi tra le cartelle se la cartella su cui siamo non è contenuta in |'" + oApp.OfficeDir + "'|"))
                                Exit Sub
                            End If
                        End If

                    End If

                    ' A blank or missing target falls back to the drive list.
                    If System.IO.Directory.Exists(strDir) Then
                        CaricaLista(strDir, strFilter)
                    Else
                        CaricaLista("*", strFilter)
                    End If
                Else

                    ' On the drive list the row name is already a full root, such as "C:\" or the
                    ' UNC OfficeDir, so it is used as is.
                    If strCurDir = "" Then
                        strDir = grvFile.NTSGetCurrentDataRow()("xx_name").ToString()
                    Else
                        strDir = strCurDir & "\" & grvFile.NTSGetCurrentDataRow()("xx_name").ToString()
                    End If

                    If strDir.ToUpper.IndexOf(oApp.OfficeDir.ToUpper) = -1 And bModCRM And ckAccessoCompleto.Checked = False Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129157951981289062, "Non è possibile spostarsi tra le cartelle se la cartella su cui siamo non è contenuta in |'" + oApp.OfficeDir + "'|"))
                        Exit Sub
                    End If

                    CaricaLista(strDir, strFilter)
                End If
            End If

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Folder rows open like cmdGoSubdir. File rows are selected only in zoom mode, where
    ''' cmdSeleziona is visible.
    ''' </summary>
    Public Overridable Sub grFile_MouseDoubleClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles grFile.MouseDoubleClick
        Dim strDir As String = ""
        Try

            If grvFile.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            If grvFile.NTSGetCurrentDataRow()("xx_dir").ToString = "-1" Then
                cmdGoSubdir_Click(cmdGoSubdir, Nothing)
            Else
                If cmdSeleziona.Visible Then
                    cmdSeleziona_Click(cmdSeleziona, Nothing)
                End If
            End If

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' In save mode, focusing a file row copies its name into edNomeFile, so saving over an
    ''' existing file needs no typing.
    ''' </summary>
    Public Overridable Sub grvFile_NTSFocusedRowChanged(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvFile.NTSFocusedRowChanged
        Try


            If Not grvFile.NTSGetCurrentDataRow() Is Nothing Then
                If Me.bSaveFile And Not grvFile.NTSGetCurrentDataRow()("xx_dir").ToString = "-1" Then
                    Me.edNomeFile.Text() = grvFile.NTSGetCurrentDataRow()("xx_name").ToString
                End If
            End If

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same folder-or-select logic as a double click on the focused row.
    ''' </summary>
    Public Overridable Sub cmdPassaa_Click(sender As Object, e As EventArgs) Handles cmdPassaa.Click
        Try

            Call grFile_MouseDoubleClick(grFile, Nothing)


        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Unchecking full access brings the browser back under OfficeDir or ImgDir. If the current
    ''' folder lies elsewhere, or the drive list is shown, it jumps to OfficeDir. Checking only
    ''' reloads the same folder with the wider rules.
    ''' </summary>
    Public Overridable Sub ckAccessoCompleto_CheckedChanged(sender As Object, e As EventArgs) Handles ckAccessoCompleto.CheckedChanged
        Try

            If Not ckAccessoCompleto.Checked Then
                If strCurDir.ToUpper.StartsWith(oApp.OfficeDir.Trim.ToUpper) Or _
                strCurDir.ToUpper.StartsWith(oApp.ImgDir.Trim.ToUpper) Then
                    CaricaLista(strCurDir, strFilter)
                Else
                    CaricaLista(oApp.OfficeDir.Trim, strFilter)
                End If
            Else
                CaricaLista(strCurDir, strFilter)
            End If

        Catch Err As Exception
            Dim strRitorno As String = GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Exit Sub
        End Try
    End Sub

End Class
