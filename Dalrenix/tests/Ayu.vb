Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Base de las pruebas: preferencias conocidas, carpeta propia y el formulario real.
Public MustInherit Class Frm_Prb
    Implements IDisposable

    ''' <summary>
    ''' Unique for each test. Dispose deletes the parent folder, so sibling folders made there by
    ''' tests are removed too.
    ''' </summary>
    Protected ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "RicPrb_" & Guid.NewGuid.ToString("N"), "Fte")
    Protected Frm As Dalrenix.GE_RICClt

    ''' <summary>
    ''' Settings are written before any form exists, so each form the test opens loads these values.
    ''' </summary>
    Protected Sub New()
        Directory.CreateDirectory(_Dir)
        With Global.Dalrenix.My.MySettings.Default
            .IdRIC = "T01"
            .SvrWeb = "http://127.0.0.1:9/"
            .FldrRIC = _Dir
            .Min = "5"
            .Hor = ""
        End With
    End Sub

    ''' <summary>
    ''' Pumps messages once so load-time handlers have run before assertions.
    ''' </summary>
    Protected Function Frm_Abr() As Dalrenix.GE_RICClt
        Frm = New Dalrenix.GE_RICClt
        Frm.Show()
        Application.DoEvents()
        Return Frm
    End Function

    'Atiende la cola de mensajes hasta que se cumpla la condición
    Protected Shared Function Esperar(ByVal Cnd As Func(Of Boolean), Optional ByVal Seg As Integer = 15) As Boolean
        Dim Fin As DateTime = Now.AddSeconds(Seg)
        ' Keeps the message loop running so web callbacks marshalled to the UI thread can finish.
        ' Returns false if the condition still fails when time runs out.
        Do Until Cnd() OrElse Now > Fin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Cnd()
    End Function

    'Responde al primer diálogo modal que se abra con el botón del texto dado
    Protected Shared Sub Dlg_Rsp(ByVal TxtBtn As String, Optional ByVal Ver As Action(Of Form) = Nothing)
        ' A Windows Forms timer ticks on the UI thread while ShowDialog's modal loop pumps, so it
        ' must be started before the call that opens the dialog.
        Dim Tmr As New Timer With {.Interval = 300}
        AddHandler Tmr.Tick, Sub()
                                 Dim Dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                 If Dlg Is Nothing Then Exit Sub
                                 Tmr.Stop()
                                 If Ver IsNot Nothing Then Ver(Dlg)
                                 ' The text must match exactly, including any & mnemonic, or First
                                 ' throws.
                                 Dlg.Controls.OfType(Of Button).First(Function(b) b.Text = TxtBtn).PerformClick()
                             End Sub
        Tmr.Start()
    End Sub

    Protected Function Log() As String
        Return String.Join(vbLf, Frm.lstLog.Items.Cast(Of String))
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If Frm IsNot Nothing AndAlso Not Frm.IsDisposed Then Frm.mnuSal.PerformClick()
        Directory.Delete(Path.GetDirectoryName(_Dir), True)
    End Sub
End Class
