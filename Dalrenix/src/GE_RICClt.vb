Imports System.Xml 'Necesario para leer archivo configuración
Imports System.Text 'Necesario para copiar elementos
Imports MgrZip 'Necesario para comprimir y desmontar archivos
Imports System.Net 'Necesario para lanzar via web 

Public Class GE_RICClt

    'Configuracion
    Private _SvrWeb As String
    ''' <summary>
    ''' Id of the configuration entry looked up in the remote XML; matched case-insensitively by
    ''' Cfg_Bsc, and every validated edit of txtIdRIC triggers a new lookup.
    ''' </summary>
    Private _IdRIC As String 'Id de ficha RIC
    Private _FldrRIC As String 'Fuente
    Private _Hor As String 'Hora de Inicio
    Private _Min As String 'Minutos para envio
    Private _NomFte As String 'Nombre Fuente


    'Generales
    Private _StopTime As DateTime
    Private _StopTimeSpan As TimeSpan
    ''' <summary>
    ''' File name of the package, relative to _FldrRIC; it is combined with that folder before being
    ''' deleted or moved.
    ''' </summary>
    Private _ArchZip As String
    ''' <summary>
    ''' Source files that are deleted only after the package upload succeeds.
    ''' </summary>
    Private _ArrArch() As String
    Private _EsCfgCmb As Boolean = False 'Si hubo cambio de configuración
    Private _EsIniTmr As Boolean 'Si inicia contador
    Private _EsViaBoton As Boolean = False  'Flag para evitar envios automáticos despues del envio manual
    Private _EsCrrByMnu As Boolean 'Da se cierra desde el menú y no boton
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Prf_Crg() 'Carga preferencias
        ' Prf_Crg has to run first, because these controls and the execution timer are filled from
        ' the fields it sets.
        txtSvr.Text = _SvrWeb
        psPthSel.SelPth = _FldrRIC
        TmrExe.EsEnMin = True
        TmrExe.HorIniExe_Set(_Hor, _Min)
        txtIdRIC.Text = _IdRIC

        'Tip para el boton de iniciar
        Me.ttPro.IsBalloon = True
        Me.ttPro.SetToolTip(Me.cmdIni, "Iniciar conteo")
        Me.ttPro.SetToolTip(Me.cmdDet, "Detener conteo")
    End Sub

#Region "Controles"
    Private Sub txtIdRIC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdRIC.Validated
        _IdRIC = txtIdRIC.Text
        Cfg_Bsc(True)
    End Sub

    Private Sub txtSvr_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSvr.Validating
        ' Normalises the server address to end in a slash, so "srv/app" becomes "srv/app/" and a
        ' value that already ends in "/" is kept; validation is never cancelled.
        _SvrWeb = Pon_Bar(txtSvr.Text)
        txtSvr.Text = _SvrWeb
    End Sub
#End Region

#Region "Formulario"
    Private Sub GE_RICClt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Prf_Grd()
    End Sub

    Private Sub GE_RICClt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close that did not come from the Exit menu is turned into hiding (minimised
        ' and out of the taskbar); other close reasons pass through, and FormClosed then saves
        ' preferences.
        If Not _EsCrrByMnu Then
            Select Case e.CloseReason
                Case CloseReason.UserClosing
                    e.Cancel = True
                    Me.WindowState = FormWindowState.Minimized
                    Me.ShowInTaskbar = False
            End Select
        End If
    End Sub

    Private Sub GE_RICClt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With TmrCfg
            ' 3600000 ms is one hour, so TmrCfg_Tick re-reads the remote configuration hourly.
            .Interval = 3600000
            .Enabled = True
        End With
        Scr_Mdo()
    End Sub
#End Region

#Region "TmrExe"
    Private Sub TmrExe_IniExe() Handles TmrExe.IniExe
        Env_Pro()
    End Sub

    Private Sub TmrExe_Tick(ByRef Queda As System.TimeSpan) Handles TmrExe.Tick
        ' Queda.Hours excludes whole days, so the text wraps after 24 hours; for example 1 h 5 min
        ' 9 s shows as "RIC - 01:05:09".
        ntfPro.Text = "RIC - " & Format(Queda.Hours, "00") & ":" & Format(Queda.Minutes, "00") & ":" & Format(Queda.Seconds, "00")
        ntfPro.BalloonTipText = "RIC - " & Format(Queda.Hours, "00") & ":" & Format(Queda.Minutes, "00") & ":" & Format(Queda.Seconds, "00")
        Me.Text = "Cliente RIC - " & Format(Queda.Hours, "00") & ":" & Format(Queda.Minutes, "00") & ":" & Format(Queda.Seconds, "00")
    End Sub
#End Region


#Region "Webs"
    Private Sub WebClt_DownloadStringCompleted(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        ' This completion handler reports on the request sent after a successful upload; on error
        ' it logs and returns.
        If e.Error IsNot Nothing Then
            Msg_Set("Error: " & e.Error.Message)
            Exit Sub
        End If
        Msg_Set("Mensaje enviado descomprimir " & _ArchZip)
    End Sub

    Private Sub WebCltMsg_DownloadStringCompleted(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        If e.Error IsNot Nothing Then
            Msg_Set("Error: " & e.Error.Message)
            Exit Sub
        End If
        Msg_Set("Mensaje enviado.")
    End Sub

    Private Sub WebClt_UploadProgressChanged(ByVal sender As Object, ByVal e As System.Net.UploadProgressChangedEventArgs)
        Msg_Set("Completado " & e.ProgressPercentage & "%")
    End Sub

    Private Sub WebClt_UploadFileCompleted(ByVal sender As Object, ByVal e As System.Net.UploadFileCompletedEventArgs)
        ' On failure only the uploaded package is deleted, and the source files stay for a later
        ' attempt.
        If e.Cancelled Then Msg_Set("Cancelado")
        If e.Error IsNot Nothing Then
            Msg_Set("Error: " & e.Error.Message)
            Archs_Brr(New String() {IO.Path.Combine(_FldrRIC, _ArchZip)})
        Else
            Msg_Set(_ArchZip & " enviado.")
            Try
                ' Sources are deleted before the package is moved, and any exception in this block
                ' is logged without stopping the timer re-arm below.
                Archs_Brr(_ArrArch) 'Elimina archivos fuente
                Dim RutRcpBck As String
                With My.Computer.FileSystem
                    ' The backup folder is a sibling of the source folder, so a source folder
                    ' C:\Datos\RIC gives C:\Datos\RcpBak.
                    RutRcpBck = .CombinePath(.GetParentPath(_FldrRIC), "RcpBak")
                    If Not IO.Directory.Exists(RutRcpBck) Then IO.Directory.CreateDirectory(RutRcpBck)
                    Arch_Mov(.CombinePath(_FldrRIC, _ArchZip), RutRcpBck) 'Mueve paquete de respaldo

                End With
                Env_Msg_Unzip(_IdRIC, _ArchZip)

            Catch ex As Exception
                Msg_Set(ex.Message)
            End Try
        End If
        ' After a manual send the flag is cleared and the timer is not re-armed; otherwise the
        ' timer is set again from the stored _Hor and _Min and restarted.
        If _EsViaBoton Then
            _EsViaBoton = False
        Else
            TmrExe.HorIniExe_Set(_Hor, _Min)
            TmrExe.Ini_Tmr()
        End If
        Scr_Mdo()
        Msg_Set("Fin")
    End Sub
#End Region

#Region "Menú"
    Private Sub mnuAbt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbt.Click
        AboutBox.ShowDialog(Me)
    End Sub

    Private Sub mnuBscCfg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBscCfg.Click
        ' The menu always saves preferences afterward, even when no entry matched and nothing
        ' changed.
        Cfg_Bsc()
        Prf_Grd()
    End Sub

    Private Sub mnuCtxRst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxRst.Click
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        Me.Activate()
    End Sub

    Private Sub mnuSal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSal.Click, mnuCtxSal.Click
        _EsCrrByMnu = True
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Only the field is updated here; it is persisted when the form closes or when Cfg_Bsc detects
    ''' a change.
    ''' </summary>
    Private Sub psPthSel_FldrChg() Handles psPthSel.FldrChg
        _FldrRIC = psPthSel.SelPth
    End Sub

#Region "Funciones de configuración"

    Private Function Pon_Bar(ByVal Pth As String) As String
        If Pth.EndsWith("/") Then Return Pth
        Return Pth & "/"
    End Function

    ''' <summary>
    ''' Loads the remote XML, takes the first /Cfgs/Cfg node whose ID matches txtIdRIC, and copies
    ''' its server, name, folder and minutes into the controls and fields. EsNtf = False (used by
    ''' the hourly timer) silences the progress lines, but errors are still listed.
    ''' </summary>
    Private Sub Cfg_Bsc(Optional ByVal EsNtf As Boolean = True)
        Dim Lnk, IdRic_Lcl, Min_lcl As String
        Dim Fldr_Lcl As String = ""
        Dim Nom As String = ""
        Dim xDoc As Xml.XmlDocument
        Dim xNdsLst As XmlNodeList
        Dim xMgr As XmlNamespaceManager
        Dim EsCmbSvrLcl As Boolean = False
        Dim EsCmbCrpLcl As Boolean = False
        Dim EsCmbMinLcl As Boolean = False
        Dim EsFndIdRic As Boolean = False
        Dim Srv_Lcl As String = ""

        IdRic_Lcl = txtIdRIC.Text.ToUpper
        Min_lcl = "25"
        Try
            'Abre el archvo xml
            xDoc = New XmlDocument
            xDoc.XmlResolver = Nothing
            xMgr = New XmlNamespaceManager(xDoc.NameTable)
            If EsNtf Then SetLst("Intentado cargar archivo de configuración...")
            xDoc.Load("http://config.example/RICCFG/cfg.xml")

            xNdsLst = xDoc.SelectNodes("/Cfgs/Cfg", xMgr)

            If EsNtf Then SetLst("Buscado parámetros para " & IdRic_Lcl & "...")

            For Each xnd As XmlNode In xNdsLst
                ' If a Cfg node lacks one of the attributes read here, Attributes returns Nothing
                ' and the access throws; the Catch below then lists the message and leaves every
                ' field as it was.
                If xnd.Attributes("ID").InnerText.ToUpper = IdRic_Lcl Then
                    Srv_Lcl = xnd.Attributes("Srv").InnerText
                    Nom = xnd.Attributes("Nom").InnerText
                    Fldr_Lcl = xnd.Attributes("Bas").InnerText
                    Min_lcl = xnd.Attributes("Min").InnerText
                    EsFndIdRic = True
                    Exit For
                End If
            Next
            If EsNtf Then
                If EsFndIdRic Then
                    SetLst("Parámetros encontrados para " & IdRic_Lcl & "...")
                Else
                    SetLst("No hay parámetros para " & IdRic_Lcl & "...")
                End If
            End If
            ' When no entry matches, the method returns before touching any field, so the current
            ' configuration stays in use.
            If Not EsFndIdRic Then Exit Sub 'Sin parámetros se conserva la configuración actual

            txtSvr.Text = Srv_Lcl
            If _SvrWeb <> Srv_Lcl Then
                EsCmbSvrLcl = True
            End If
            _SvrWeb = Srv_Lcl

            lblNom.Text = Nom

            psPthSel.SelPth = Fldr_Lcl
            If _FldrRIC <> Fldr_Lcl Then
                EsCmbCrpLcl = True
            End If
            _FldrRIC = Fldr_Lcl

            ' Fields are updated in order, so a non-numeric Min attribute throws here after
            ' _SvrWeb and _FldrRIC have already been replaced, and nothing is saved.
            upMin.Value = Min_lcl
            If _Min <> Min_lcl Then
                EsCmbMinLcl = True
            End If
            _Min = Min_lcl

            ' Only server, folder or minute changes count; a changed name alone triggers no save.
            ' The timer is started only if it is not already running.
            If EsCmbSvrLcl Or EsCmbCrpLcl Or EsCmbMinLcl Then
                If EsNtf Then SetLst("Guardando parámetros...")
                Prf_Grd()
                If EsNtf Then SetLst("Iniciando contador...")
                If Not (TmrExe.EsIniTmr) Then Ini_Pro()
                If EsNtf Then SetLst("Contador iniciado.")
                _EsCfgCmb = True
            Else
                _EsCfgCmb = False
            End If

        Catch ex As Exception
            SetLst(ex.Message)
            Exit Sub
        End Try

    End Sub

    Private Sub Ini_Pro()
        ' The timer is started with hour 0 and the spinner's minutes, unlike the constructor and
        ' the post-upload re-arm, which pass the stored _Hor and _Min.
        TmrExe.HorIniExe_Set(0, upMin.Value.ToString)
        TmrExe.EsEnMin = True
        TmrExe.Ini_Tmr()
        Scr_Mdo()
    End Sub

    Private Sub DirExs_Cre(ByVal Fldr As String)
        Try
            If Not (IO.Directory.Exists(Fldr)) Then IO.Directory.CreateDirectory(Fldr)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Private Sub upMin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles upMin.Validated
        ' The decimal spinner value is converted implicitly to text, so 30 is stored as "30"; it
        ' is saved only when the form closes or a configuration change is detected.
        _Min = upMin.Value
        Scr_Mdo()
    End Sub

    Private Sub TmrCfg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrCfg.Tick
        SetLst("Verificando configuración...")
        Cfg_Bsc(False)
    End Sub


End Class
