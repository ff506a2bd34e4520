''' <summary>
''' 計算・測点作成の進捗表示(Label1 に処理名、Picture1 内の csmeter1 に進み具合)
''' </summary>
Public Class frmKeisan

End Class

''' <summary>
''' 進捗メーター。Minimum/Maximum は負でもよく、Value は範囲内に収める。
''' </summary>
Public Class CSMeter
    Inherits System.Windows.Forms.Control

    Private intMin As Integer = 0
    Private intMax As Integer = 100
    Private intValue As Integer = 0

    Public Sub New()
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint, True)
    End Sub

    Public Property Minimum() As Integer
        Get
            Return intMin
        End Get
        Set(ByVal Value As Integer)
            intMin = Value
            If intMax < intMin Then intMax = intMin
            Me.Value = intValue
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return intMax
        End Get
        Set(ByVal Value As Integer)
            intMax = Value
            If intMin > intMax Then intMin = intMax
            Me.Value = intValue
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return intValue
        End Get
        Set(ByVal Value As Integer)
            intValue = Math.Max(intMin, Math.Min(intMax, Value))
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(Me.BackColor)
        If intMax > intMin Then
            Dim w As Integer = CInt(CDbl(Me.ClientSize.Width) * (intValue - intMin) / (intMax - intMin))
            e.Graphics.FillRectangle(System.Drawing.Brushes.Blue, 0, 0, w, Me.ClientSize.Height)
        End If
    End Sub

End Class
