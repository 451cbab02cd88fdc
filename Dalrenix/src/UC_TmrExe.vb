''' <summary>
''' A countdown: Ini_Tmr fixes a target time, and each tick shows the time left and raises Tick.
''' When the target passes, the timer stops itself and raises IniExe. Set HorIniExe_Set and EsEnMin
''' before calling Ini_Tmr, which reads them only when starting.
''' </summary>
Public Class UC_TmrExe

    Public Event Tick(ByRef Queda As TimeSpan)
    Public Event IniExe()

    Private _EsEnMin As Boolean 'Hor y Min cuentan desde Ini_Tmr; si no, son hora del día
    Private _Hor As Integer
    Private _Min As Integer
    Private _HorFin As DateTime

#Region "Propiedades"
    Public Property EsEnMin() As Boolean
        Get
            Return _EsEnMin
        End Get
        Set(ByVal value As Boolean)
            _EsEnMin = value
        End Set
    End Property

    Public ReadOnly Property EsIniTmr() As Boolean
        Get
            Return tmrSeg.Enabled
        End Get
    End Property
#End Region

#Region "Funciones"
    'Hor y Min llegan como texto de preferencias o como número; vacío cuenta 0
    Public Sub HorIniExe_Set(ByVal Hor As String, ByVal Min As String)
        _Hor = CInt(Val(Hor))
        _Min = CInt(Val(Min))
    End Sub

    Public Sub Ini_Tmr()
        If _EsEnMin Then
            ' For example, Hor 0 and Min 5 give a target five minutes from now.
            _HorFin = Now.AddHours(_Hor).AddMinutes(_Min)
        Else
            _HorFin = Today.AddHours(_Hor).AddMinutes(_Min)
            ' A time of day already past moves to tomorrow, so 08:00 asked for at 09:00 ends at
            ' 08:00 the next day.
            If _HorFin <= Now Then _HorFin = _HorFin.AddDays(1)
        End If
        tmrSeg.Start()
        Tmp_Mst(_HorFin - Now)
    End Sub

    Public Sub Stop_Tmr()
        tmrSeg.Stop()
    End Sub

    Private Sub Tmp_Mst(ByVal Queda As TimeSpan)
        ' Whole days are dropped, so a span of 1 day and 2 hours shows 02:00:00.
        lblTmp.Text = Format(Queda.Hours, "00") & ":" & Format(Queda.Minutes, "00") & ":" & Format(Queda.Seconds, "00")
    End Sub
#End Region

#Region "Controles"
    Private Sub tmrSeg_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSeg.Tick
        Dim Queda As TimeSpan = _HorFin - Now
        If Queda.Ticks <= 0 Then
            Stop_Tmr()
            Tmp_Mst(TimeSpan.Zero)
            RaiseEvent IniExe()
        Else
            Tmp_Mst(Queda)
            RaiseEvent Tick(Queda)
        End If
    End Sub
#End Region

End Class
