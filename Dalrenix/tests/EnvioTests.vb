Imports System.IO
Imports System.Net

'Envío y configuración contra el sustituto de stubs/ (servidor RIC y host de configuración).
Public Class EnvioTests
    Inherits Frm_Prb

    ''' <summary>
    ''' The base address served by the local Python server that the constructor starts.
    ''' </summary>
    Private Const Svr As String = "http://127.0.0.1:8642/RIC/"
    Private ReadOnly _Srv As Process
    ''' <summary>
    ''' Sits beside the source folder, so the base Dispose removes it.
    ''' </summary>
    Private ReadOnly _DirSrv As String = Path.Combine(Path.GetDirectoryName(_Dir), "Srv")
    ''' <summary>
    ''' After a successful send, the sent zip is expected here.
    ''' </summary>
    Private ReadOnly _RcpBak As String = Path.Combine(Path.GetDirectoryName(_Dir), "RcpBak")

    Public Sub New()
        Global.Dalrenix.My.MySettings.Default.SvrWeb = Svr
        Dim Stub As String = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "srv_ric.py")
        ' The arguments are the port and the folder where the server writes what it receives.
        _Srv = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" 8642 ""{1}""", Stub, _DirSrv)) With {.UseShellExecute = False})
        ' If the port does not accept connections within 10 seconds, the constructor fails, and so
        ' does the test.
        Assert.True(Esperar(Function() Puerto_Abierto(), 10))
        ' Routes web requests through the local server as a proxy, so it answers whatever host is
        ' requested.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:8642/")
    End Sub

    ''' <summary>
    ''' Returns true once a TCP connect succeeds. A refused connection shows up as a
    ''' SocketException.
    ''' </summary>
    Private Shared Function Puerto_Abierto() As Boolean
        Try
            Using C As New Sockets.TcpClient("127.0.0.1", 8642)
                Return True
            End Using
        Catch ex As Sockets.SocketException
            Return False
        End Try
    End Function

    Private Sub Archs_Cre(ByVal ParamArray Noms() As String)
        For Each Nom As String In Noms
            File.WriteAllText(Path.Combine(_Dir, Nom), "contenido de " & Nom)
        Next
    End Sub

    ''' <summary>
    ''' The tests treat a "Fin" log line as the end of a send, whether it succeeded or failed.
    ''' </summary>
    Private Function Fin() As Boolean
        Return Frm.lstLog.Items.Contains("Fin")
    End Function

    Public Overrides Sub Dispose()
        ' Killing the server and then waiting frees the port before the next test's server starts.
        ' The assembly attribute keeps the tests serial.
        If Not _Srv.HasExited Then _Srv.Kill()
        _Srv.WaitForExit()
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub Enviar_archivos_sube_respalda_y_descomprime()
        Archs_Cre("a.txt", "b.txt", "c.txt")
        Frm_Abr()
        Frm.cmdEnv.PerformClick()
        Assert.True(Esperar(AddressOf Fin), Log())
        ' "enviado." must be followed directly by "Fin" as the next log line.
        Assert.Matches("T01_Env_\d{8}_\d{6}\.zip enviado\.\nFin(\n|$)", Log())
        Assert.Empty(Directory.GetFiles(_Dir))
        Dim Zip As String = Assert.Single(Directory.GetFiles(_RcpBak))
        ' The server unzips asynchronously, so the test polls until all three files appear.
        Assert.True(Esperar(Function() Directory.Exists(Path.Combine(_DirSrv, "T01")) AndAlso Directory.GetFiles(Path.Combine(_DirSrv, "T01")).Length = 3))
        Assert.Equal("contenido de b.txt", File.ReadAllText(Path.Combine(_DirSrv, "T01", "b.txt")))
        Assert.True(File.Exists(Path.Combine(_DirSrv, Path.GetFileName(Zip))))
        ' After a manual send, the countdown stays stopped.
        Assert.False(Frm.TmrExe.EsIniTmr)
    End Sub

    <Fact>
    Public Sub Error_de_subida_borra_el_zip_y_deja_las_fuentes()
        ' Set after the base constructor so that only this test uploads to this address.
        Global.Dalrenix.My.MySettings.Default.SvrWeb = "http://127.0.0.1:9/"
        Archs_Cre("a.txt", "b.txt")
        Frm_Abr()
        Frm.mnuEnv.PerformClick()
        Assert.True(Esperar(AddressOf Fin), Log())
        Assert.Contains(vbLf & "Error: ", Log())
        ' A failed upload leaves only the original sources: no zip remains, and no backup folder
        ' exists.
        Assert.Equal({"a.txt", "b.txt"}, Directory.GetFiles(_Dir).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.False(Directory.Exists(_RcpBak))
    End Sub

    <Fact>
    Public Sub Nada_que_enviar_avisa_al_servidor_y_cuenta()
        Frm_Abr()
        Frm.cmdEnv.PerformClick()
        Assert.Contains("Nada que enviar", Log())
        Assert.True(Frm.TmrExe.EsIniTmr)
        Dim Msgs As String = Path.Combine(_DirSrv, "MsgGrd.log")
        Assert.True(Esperar(Function() File.Exists(Msgs) AndAlso File.ReadAllText(Msgs).EndsWith(vbLf)))
        ' The server logs the ID, the event value 2000 (Fte_Ntf) and the message, separated by
        ' tabs.
        Assert.Equal("T01" & vbTab & "2000" & vbTab & "Nada que enviar desde " & _Dir & "(T01)" & vbLf, File.ReadAllText(Msgs))

        'El envío manual sin archivos no impide que la cuenta vuelva a empezar tras el siguiente envío
        Archs_Cre("a.txt")
        Frm.cmdDet.PerformClick()
        ' With the spinner at 0, the countdown ends on its first tick and a send follows.
        Frm.upMin.Value = 0
        Frm.cmdIni.PerformClick()
        Assert.True(Esperar(AddressOf Fin), Log())
        Assert.True(Frm.TmrExe.EsIniTmr)
    End Sub

    <Fact>
    Public Sub Fin_de_la_cuenta_envia_y_vuelve_a_contar()
        Archs_Cre("a.txt")
        Frm_Abr()
        Frm.upMin.Value = 0
        Frm.cmdIni.PerformClick()
        Assert.True(Esperar(AddressOf Fin), Log())
        Assert.Contains("enviado.", Log())
        Assert.Empty(Directory.GetFiles(_Dir))
        Assert.True(Frm.TmrExe.EsIniTmr)
        ' The restart uses the saved 5 minutes, not the spinner's 0, so the label reads a little
        ' under 00:05:00.
        Assert.InRange(TimeSpan.Parse(Frm.TmrExe.lblTmp.Text), TimeSpan.FromSeconds(290), TimeSpan.FromMinutes(5))
    End Sub

    <Fact>
    Public Sub Configuracion_por_ID_y_por_menu()
        Frm_Abr()
        Frm.txtIdRIC.Focus()
        Frm.txtIdRIC.Text = "r002"
        Frm.txtSvr.Focus()
        Assert.Equal(Svr, Frm.txtSvr.Text)
        Assert.Equal("Sucursal Norte", Frm.lblNom.Text)
        Assert.Equal("/tmp/RIC/R002/Fte", Frm.psPthSel.SelPth)
        Assert.Equal(15D, Frm.upMin.Value)
        Assert.True(Frm.TmrExe.EsIniTmr)
        ' The ID is saved as typed, while the folder uses the upper-cased ID.
        Assert.Equal("r002", Global.Dalrenix.My.MySettings.Default.IdRIC)

        Frm.cmdDet.PerformClick()
        Frm.txtIdRIC.Text = "R001"
        Frm.mnuBscCfg.PerformClick()
        Assert.Equal("Sucursal Centro", Frm.lblNom.Text)
        Assert.Equal(1D, Frm.upMin.Value)
        Assert.Equal("/tmp/RIC/R001/Fte", Global.Dalrenix.My.MySettings.Default.FldrRIC)
        Assert.True(Frm.TmrExe.EsIniTmr)
    End Sub

    <Fact>
    Public Sub Configuracion_de_ID_desconocido_o_sin_host()
        Frm_Abr()
        Frm.txtIdRIC.Text = "zz9"
        Frm.mnuBscCfg.PerformClick()
        ' For an unknown ID, the server and folder settings stay unchanged and no countdown
        ' starts.
        Assert.Contains("No hay parámetros para ZZ9...", Log())
        Assert.Equal(Svr, Frm.txtSvr.Text)
        Assert.Equal(_Dir, Global.Dalrenix.My.MySettings.Default.FldrRIC)
        Assert.False(Frm.TmrExe.EsIniTmr)

        ' With the proxy moved, the fetch fails and leaves exactly two log lines, the first being
        ' the attempt notice.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9/")
        Frm.mnuElimLog.PerformClick()
        Frm.mnuBscCfg.PerformClick()
        Assert.Equal(2, Frm.lstLog.Items.Count)
        Assert.Equal("Intentado cargar archivo de configuración...", Frm.lstLog.Items(0))
    End Sub
End Class
