Imports System.IO
Imports System.Reflection

''' <summary>
''' Form tests that start from the settings the base constructor writes, with SvrWeb left at the
''' base address.
''' </summary>
Public Class GE_RICCltTests
    Inherits Frm_Prb

    <Fact>
    Public Sub Inicio_abre_GE_RICClt_con_las_preferencias()
        Dim App = Global.Dalrenix.My.MyProject.Application
        Const Flg As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Calls the application's non-public form creation through reflection, so the form is the
        ' one the app would open at launch.
        App.GetType.GetMethod("OnCreateMainForm", Flg).Invoke(App, Nothing)
        Frm = CType(App.GetType.GetProperty("MainForm", Flg).GetValue(App), Dalrenix.GE_RICClt)
        Frm.Show()
        Assert.Equal("T01", Frm.txtIdRIC.Text)
        Assert.Equal("http://127.0.0.1:9/", Frm.txtSvr.Text)
        Assert.Equal(_Dir, Frm.psPthSel.SelPth)
        Assert.Equal(5D, Frm.upMin.Value)
        Frm.mnuSal.PerformClick()

        Global.Dalrenix.My.MySettings.Default.FldrRIC = ""
        Frm_Abr()
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Frm.psPthSel.SelPth)
    End Sub

    <Fact>
    Public Sub Salir_guarda_las_preferencias_para_el_siguiente_inicio()
        Frm_Abr()
        ' Moving focus between controls runs their validation handlers, as tabbing out would.
        Frm.txtSvr.Focus()
        Frm.txtSvr.Text = "http://otro:8080/RIC/"
        Frm.upMin.Focus()
        Frm.upMin.Value = 12
        Frm.mnuSal.PerformClick()
        Assert.True(Frm.IsDisposed)
        ' The second form reads the saved values back from the in-memory settings.
        Assert.True(Global.Dalrenix.My.MyProject.Application.SaveMySettingsOnExit)

        Frm_Abr()
        Assert.Equal("http://otro:8080/RIC/", Frm.txtSvr.Text)
        Assert.Equal(12D, Frm.upMin.Value)
        Assert.Equal("T01", Frm.txtIdRIC.Text)
    End Sub

    <Fact>
    Public Sub Servidor_termina_en_barra_al_salir_del_campo()
        Frm_Abr()
        Frm.txtSvr.Focus()
        Frm.txtSvr.Text = "http://otro/RIC"
        ' Leaving the field adds the trailing slash that URL building from _SvrWeb relies on.
        Frm.upMin.Focus()
        Assert.Equal("http://otro/RIC/", Frm.txtSvr.Text)
    End Sub

    <Fact>
    Public Sub Carpeta_elegida_es_la_que_se_envia()
        Dim Nva As String = Path.Combine(Path.GetDirectoryName(_Dir), "Nva")
        Directory.CreateDirectory(Nva)
        Frm_Abr()
        ' Because the path is preselected, answering OK chooses Nva without browsing.
        Frm.psPthSel.fbdPth.SelectedPath = Nva
        ' Armed before the click, because ShowDialog blocks until the timer answers.
        Dlg_Rsp("OK")
        Frm.psPthSel.cmdSel.PerformClick()
        Assert.Equal(Nva, Frm.psPthSel.SelPth)

        Frm.cmdEnv.PerformClick()
        ' Nva is empty, so the send logs the folder and then takes the nothing-to-send branch.
        Assert.Contains("Preparando archivos  de " & Nva, Log())
    End Sub

    <Fact>
    Public Sub Minutos_validados_son_el_largo_de_la_cuenta()
        Frm_Abr()
        Frm.upMin.Focus()
        ' The value takes effect only after validation, which moving focus triggers.
        Frm.upMin.Value = 7
        Frm.txtSvr.Focus()
        Frm.cmdEnv.PerformClick() 'Carpeta vacía: vuelve a contar con los minutos
        Dim Queda As TimeSpan = TimeSpan.Parse(Frm.TmrExe.lblTmp.Text)
        ' Seven minutes is 420 seconds, and a little elapsed time gives the window from 415 to 420
        ' seconds.
        Assert.InRange(Queda, TimeSpan.FromSeconds(415), TimeSpan.FromMinutes(7))
    End Sub

    <Fact>
    Public Sub Iniciar_cuenta_en_el_titulo_y_deshabilita_los_campos()
        Frm_Abr()
        Frm.upMin.Value = 2
        Frm.cmdIni.PerformClick()
        Assert.True(Frm.TmrExe.EsIniTmr)
        Assert.False(Frm.cmdIni.Enabled Or Frm.txtIdRIC.Enabled Or Frm.txtSvr.Enabled Or Frm.psPthSel.Enabled Or Frm.upMin.Enabled Or Frm.cmdEnv.Enabled)
        Assert.True(Frm.cmdDet.Enabled)
        ' Two minutes start at 00:02:00 and reach 00:01:5x within seconds. The form title and tray
        ' text follow each tick.
        Assert.True(Esperar(Function() Frm.Text.StartsWith("Cliente RIC - 00:01:5")), Frm.Text)
        Assert.StartsWith("RIC - 00:01:5", Frm.ntfPro.Text)
        Assert.StartsWith("00:01:5", Frm.TmrExe.lblTmp.Text)
    End Sub

    <Fact>
    Public Sub Detener_del_menu_para_la_cuenta_y_habilita_los_campos()
        Frm_Abr()
        Frm.mnuIni.PerformClick()
        Frm.mnuDet.PerformClick()
        Assert.False(Frm.TmrExe.EsIniTmr)
        Assert.True(Frm.cmdIni.Enabled And Frm.txtIdRIC.Enabled And Frm.upMin.Enabled And Frm.cmdEnv.Enabled)
        Assert.False(Frm.cmdDet.Enabled)
        Dim Txt As String = Frm.TmrExe.lblTmp.Text
        ' If the label is unchanged after more than a second of pumping messages, no tick ran.
        Threading.Thread.Sleep(1100)
        Application.DoEvents()
        Assert.Equal(Txt, Frm.TmrExe.lblTmp.Text)
    End Sub

    <Fact>
    Public Sub Log_se_copia_y_se_elimina()
        Frm_Abr()
        Frm.lstLog.Items.AddRange(New Object() {"uno", "dos"})
        Frm.cmdCopLog.PerformClick()
        ' Line endings are normalised before comparing, whatever the clipboard returns.
        Assert.Equal("uno" & vbCrLf & "dos" & vbCrLf, Clipboard.GetText().Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        Frm.mnuElimLog.PerformClick()
        Assert.Empty(Frm.lstLog.Items)
    End Sub

    <Fact>
    Public Sub Cerrar_oculta_en_la_bandeja_Restaurar_y_Salir()
        Frm_Abr()
        ' Closing hides the form to the tray instead of disposing it; only the exit items dispose
        ' it.
        Frm.Close()
        Assert.False(Frm.IsDisposed)
        Assert.False(Frm.ShowInTaskbar) 'Sin gestor de ventanas en Xvfb no queda minimizada
        Frm.mnuCtxRst.PerformClick()
        Assert.Equal(FormWindowState.Normal, Frm.WindowState)
        Assert.True(Frm.ShowInTaskbar)
        Frm.mnuCtxSal.PerformClick()
        Assert.True(Frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Acerca_de_muestra_titulo_y_version()
        Frm_Abr()
        Dim Txt As String = Nothing
        ' The label is read inside the responder, before Aceptar closes the dialog.
        Dlg_Rsp("&Aceptar", Sub(Dlg) Txt = CType(Dlg, Dalrenix.AboutBox).lblTit.Text)
        Frm.mnuAbt.PerformClick()
        ' The expected text is the assembly title and version on two lines, as AboutBox builds it.
        Assert.Equal("Dalrenix" & vbCrLf & "Versión 1.0.0.0", Txt)
    End Sub
End Class
