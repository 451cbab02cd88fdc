Imports System.Reflection.Assembly
Imports System.Text 'Necesario para copiar elementos
Imports System.IO
Imports MgrZip 'Necesario para comprimir y desmontar archivos
Imports System.Net 'Necesario para lanzar via web 

Partial Public Class GE_RICClt

#Region "Delegados"
    ''' <summary>
    ''' These let SetLst and SetLstIdx call themselves again through Invoke when they are reached
    ''' from a thread other than the form's.
    ''' </summary>
    Public Delegate Sub SetLstCallBack(ByVal Txt As String)
    Public Delegate Sub SetLstIdxCallBack()
#End Region

#Region "Enums"
    ''' <summary>
    ''' Each event kind goes to the server as its integer value in the TipEvnRc query parameter; the
    ''' tests read Fte_Ntf back from the server's message log as 2000.
    ''' </summary>
    Public Enum wenRC_TipEvn_Enum
        ArchRc_Pro = 1000
        ArchRc_Rcz = 1100
        Fte_Ntf = 2000
        Fte_Env = 2100
        PstTrn = 3000
        RegRc_Rcz = 5000
    End Enum
#End Region

#Region "Funciones para la web"
    ''' <summary>
    ''' Deletes the files in array order, and the first failure propagates, so the files after it
    ''' stay in place.
    ''' </summary>
    Private Sub Archs_Brr(ByVal NomArchs() As String)
        For i As Integer = 0 To NomArchs.Length - 1
            Try
                My.Computer.FileSystem.DeleteFile(NomArchs(i))
            Catch ex As Exception
                Throw ex
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Starts an asynchronous POST of the file and returns at once. Progress and the result arrive
    ''' later through the WebClient event handlers, so callers cannot assume the upload has finished
    ''' when this returns.
    ''' </summary>
    Private Sub Arch_Env(ByVal NomArch As String)
        Dim ArLcl, ArDst As String
        Dim UrlPrgPstLcl As Uri

        Dim WebClt As New System.Net.WebClient
        UrlPrgPstLcl = New Uri(_SvrWeb & "Handler.ashx")
        ArLcl = NomArch
        AddHandler WebClt.UploadProgressChanged, AddressOf WebClt_UploadProgressChanged
        AddHandler WebClt.UploadFileCompleted, AddressOf WebClt_UploadFileCompleted

        WebClt.UseDefaultCredentials = True
        WebClt.UploadFileAsync(UrlPrgPstLcl, "POST", ArLcl)

    End Sub

    ''' <summary>
    ''' Moves the file into FldrDst under its own name. A missing source is skipped without error. A
    ''' move failure, such as a target that already exists, propagates.
    ''' </summary>
    Private Sub Arch_Mov(ByVal Arch As String, ByVal FldrDst As String)
        Dim NmArch, ArchDst As String
        NmArch = My.Computer.FileSystem.GetName(Arch)
        ArchDst = My.Computer.FileSystem.CombinePath(FldrDst, NmArch)
        If System.IO.File.Exists(Arch) Then
            Try
                My.Computer.FileSystem.MoveFile(Arch, ArchDst)
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Sub
#End Region
#Region "Funciones de ejecución"
    ''' <summary>
    ''' Reports an event to MsgGrd.ashx as a GET query, logs the full URL first, and returns before
    ''' the reply arrives at WebCltMsg_DownloadStringCompleted.
    ''' </summary>
    Private Sub Env_Msg(ByVal IdRc As String, ByVal TipEvnRc As wenRC_TipEvn_Enum, ByVal Msg As String)
        Dim Par As String
        Dim UrlMsgEnv As Uri
        Dim UrlMsgCom As String


        'Prepara msg
        Dim WebClt As New System.Net.WebClient
        ' Only Msg is escaped. For example, IdRc "T01", Fte_Ntf and "a b" give
        ' "?IDRc=T01&TipEvnRc=2000&Msg=a%20b".
        Par = String.Format("?IDRc={0}&TipEvnRc={1}&Msg={2}", IdRc, CInt(TipEvnRc), Uri.EscapeDataString(Msg))
        UrlMsgCom = String.Format("{0}MsgGrd.ashx{1}", _SvrWeb, Par)
        Msg_Set(String.Format("Mensaje: {0}", UrlMsgCom))
        AddHandler WebClt.DownloadStringCompleted, AddressOf WebCltMsg_DownloadStringCompleted
        UrlMsgEnv = New Uri(UrlMsgCom)
        WebClt.UseDefaultCredentials = True
        WebClt.DownloadStringAsync(UrlMsgEnv)
    End Sub

    ''' <summary>
    ''' Asks UnZip.ashx to unpack an uploaded zip, named by IdRc and file name. The reply goes to
    ''' WebClt_DownloadStringCompleted.
    ''' </summary>
    Private Sub Env_Msg_Unzip(ByVal IdRc As String, ByVal ArchZip As String)
        Dim Par As String
        Dim UrlMsgEnv As Uri
        Dim UrlMsgCom As String


        'Prepara msg
        Dim WebClt As New System.Net.WebClient
        Par = String.Format("?ID={0}&ArchZip={1}", IdRc, ArchZip)
        UrlMsgCom = String.Format("{0}UnZip.ashx{1}", _SvrWeb, Par)

        AddHandler WebClt.DownloadStringCompleted, AddressOf WebClt_DownloadStringCompleted
        ' Set before the request starts so the completion handler can read it.
        _ArchZip = ArchZip
        UrlMsgEnv = New Uri(UrlMsgCom)
        WebClt.UseDefaultCredentials = True
        WebClt.DownloadStringAsync(UrlMsgEnv)
    End Sub

    ''' <summary>
    ''' The send cycle stops the countdown and zips every file in the source folder into a zip
    ''' inside that same folder, then starts the upload. If the folder has no files, it notifies the
    ''' server and restarts the countdown instead, so a manual send with nothing to send still
    ''' leaves the timer running.
    ''' </summary>
    Private Sub Env_Pro()
        Dim NroArchs As Integer = 0
        Dim Pth_Src As String
        Dim MgrZip1 As MgrZip
        Dim NmArchComprimido As String = ""
        Dim PthArchZip As String = ""
        MgrZip1 = New MgrZip
        TmrExe.Stop_Tmr()
        'Prepara los archivos a enviar
        Pth_Src = _FldrRIC

        'Prepara el nombre del archivo
        NmArchComprimido = String.Format("{0}_Env_{1:yyyyMMdd_HHmmss}.zip", _IdRIC, Now)
        ' The zip goes into the source folder. The file list is built before the zip is written,
        ' so the zip is not part of its own contents.
        PthArchZip = My.Computer.FileSystem.CombinePath(Pth_Src, NmArchComprimido)

        'Crea fuente si no existe
        DirExs_Cre(Pth_Src)

        'Crea array con la lista de archivos
        ReDim _ArrArch(My.Computer.FileSystem.GetFiles(Pth_Src).Count - 1)

        Msg_Set(String.Format("Preparando archivos  de {0}", Pth_Src))

        For Each Arch As String In My.Computer.FileSystem.GetFiles(Pth_Src)
            _ArrArch(NroArchs) = Arch
            NroArchs += 1
        Next
        ' For an empty folder, the countdown restarts in relative mode from _Hor and _Min. With
        ' Hor "" and Min "5", it counts five minutes from now.
        If NroArchs = 0 Then
            Msg_Set("Nada que enviar")
            _EsViaBoton = False
            Env_Msg(_IdRIC, wenRC_TipEvn_Enum.Fte_Ntf, String.Format("Nada que enviar desde {0}({1})", Pth_Src, _IdRIC))
            TmrExe.HorIniExe_Set(_Hor, _Min)
            TmrExe.EsEnMin = True
            TmrExe.Ini_Tmr()
            Scr_Mdo()
            Exit Sub
        Else
            Msg_Set("Comprimiendo archivos...")
            MgrZip1.Archs_Zip(_ArrArch, PthArchZip, False)
        End If
        ' From here the result is asynchronous, and _ArchZip holds the zip name for the upload
        ' handlers.
        Msg_Set(String.Format("Intentado enviar {0}", NmArchComprimido))
        _ArchZip = NmArchComprimido
        Arch_Env(PthArchZip)
        ' The countdown was stopped at the start, so this leaves the editing controls enabled
        ' while the upload runs.
        Scr_Mdo()
    End Sub

    ''' <summary>
    ''' Writes the working values back to My.Settings. Hor is not written, and Min comes from the
    ''' spinner rather than from _Min.
    ''' </summary>
    Private Sub Prf_Grd()
        With My.Settings
            .SvrWeb = _SvrWeb
            .IdRIC = _IdRIC
            .FldrRIC = _FldrRIC
            .Min = upMin.Value.ToString
        End With
    End Sub

    ''' <summary>
    ''' An empty saved folder falls back to My Documents, which a startup test checks.
    ''' </summary>
    Private Sub Prf_Crg()
        With My.Settings
            _SvrWeb = .SvrWeb
            _IdRIC = .IdRIC
            _FldrRIC = .FldrRIC
            If _FldrRIC = "" Then _FldrRIC = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            _Hor = .Hor
            _Min = .Min
            upMin.Value = _Min
        End With
    End Sub

    ''' <summary>
    ''' Shows the message in the status label, appends it to the log, and selects the new last line
    ''' so the list scrolls to it.
    ''' </summary>
    Private Sub Msg_Set(Optional ByVal Msg As String = "")
        lblSt.Text = Msg
        SetLst(Msg)
        SetLstIdx()
    End Sub

    ''' <summary>
    ''' Editing controls and cmdEnv are enabled only while the countdown is stopped, and cmdDet only
    ''' while it runs.
    ''' </summary>
    Private Sub Scr_Mdo()
        cmdIni.Enabled = Not (TmrExe.EsIniTmr)
        cmdDet.Enabled = TmrExe.EsIniTmr

        txtIdRIC.Enabled = Not (TmrExe.EsIniTmr)
        lblIdRIC.Enabled = txtIdRIC.Enabled
        txtSvr.Enabled = Not (TmrExe.EsIniTmr)
        lblSvr.Enabled = txtSvr.Enabled
        psPthSel.Enabled = Not (TmrExe.EsIniTmr)
        lblMin.Enabled = Not (TmrExe.EsIniTmr)
        upMin.Enabled = Not (TmrExe.EsIniTmr)
        cmdEnv.Enabled = Not (TmrExe.EsIniTmr)
    End Sub
#End Region

#Region "Controles"
    ''' <summary>
    ''' Each log line is followed by a line break. A clipboard failure only shows a message box.
    ''' </summary>
    Private Sub cmdCopLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopLog.Click, mnuCopLog.Click
        Dim sb As StringBuilder = New StringBuilder
        Dim it As Object
        For Each it In lstLog.Items
            sb.AppendLine(CType(it, String))
        Next
        Try
            Clipboard.SetText(sb.ToString)
        Catch ex As Exception
            MsgBox("No se pudo copiar al portapapeles", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDet.Click, mnuDet.Click
        TmrExe.Stop_Tmr()
        Scr_Mdo()
    End Sub

    Private Sub cmdElimLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdElimLog.Click, mnuElimLog.Click
        lstLog.Items.Clear()
    End Sub

    ''' <summary>
    ''' Marks the send as manual, then runs the shared send cycle.
    ''' </summary>
    Private Sub cmdEnv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnv.Click, mnuEnv.Click
        _EsViaBoton = True
        Env_Pro()
    End Sub

    Private Sub cmdIni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIni.Click, mnuIni.Click
        Ini_Pro()
    End Sub

    ''' <summary>
    ''' Off the UI thread, Invoke blocks until the UI thread has added the line through the same
    ''' method.
    ''' </summary>
    Private Sub SetLst(ByVal Msg As String)
        Dim d As SetLstCallBack = New SetLstCallBack(AddressOf SetLst)
        If lstLog.InvokeRequired Then
            Me.Invoke(d, New Object() {Msg})
        Else
            lstLog.Items.Add(Msg)
        End If
    End Sub

    Private Sub SetLstIdx()
        Dim d As SetLstIdxCallBack = New SetLstIdxCallBack(AddressOf SetLstIdx)
        If lstLog.InvokeRequired Then
            Me.Invoke(d, New Object() {})
        Else
            ' On an empty list this sets -1, which clears the selection.
            lstLog.SelectedIndex = lstLog.Items.Count - 1
        End If
    End Sub
#End Region

End Class
