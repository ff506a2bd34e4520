''' <summary>
''' 計算・測点作成の進捗表示(Label1 に処理名、Picture1 内の csmeter1 に進み具合)
''' </summary>
Public Class frmKeisan

    ''' <summary>
    ''' 呼び出し側は処理中メッセージループを回さないため(Mono は描画をループで行う)、ここで画面と各コントロールを直ちに描く。
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        ' The form and each listed control are painted at once through their own Graphics, with
        ' the background drawn before the content so the content lies on top; hidden controls are
        ' skipped.
        For Each c As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me, Label1, Picture1, csmeter1}
            If c.Visible Then
                Using g As System.Drawing.Graphics = c.CreateGraphics()
                    Dim e As New System.Windows.Forms.PaintEventArgs(g, c.ClientRectangle)
                    InvokePaintBackground(c, e)
                    InvokePaint(c, e)
                    g.Flush()
                End Using
            End If
        Next
    End Sub

End Class

''' <summary>
''' 進捗メーター。Minimum/Maximum は負でもよく、Value は範囲内に収める。
''' </summary>
Public Class CSMeter
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' The setters keep intMin &lt;= intValue &lt;= intMax at all times.
    ''' </summary>
    Private intMin As Integer = 0
    Private intMax As Integer = 100
    Private intValue As Integer = 0

    Public Sub New()
        ' With UserPaint and AllPaintingInWmPaint, OnPaint draws the whole control, and DrawBar
        ' clears the background itself.
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint, True)
    End Sub

    Public Property Minimum() As Integer
        Get
            Return intMin
        End Get
        Set(ByVal Value As Integer)
            intMin = Value
            ' Raising Minimum above Maximum drags Maximum up with it: Minimum 150 against Maximum
            ' 100 gives a range of 150 to 150, and the stored value is clamped again.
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
            ' Lowering Maximum below Minimum drags Minimum down in the same way, then re-clamps
            ' the value.
            If intMin > intMax Then intMin = intMax
            Me.Value = intValue
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return intValue
        End Get
        Set(ByVal Value As Integer)
            ' With a range of 0 to 100, setting 130 stores 100, and setting -5 stores 0.
            intValue = Math.Max(intMin, Math.Min(intMax, Value))
            ' Invalidate only queues a normal repaint; the direct draw below makes the change
            ' visible while no message loop is running.
            Me.Invalidate()
            ' 処理中でも進み具合が見えるよう、直ちに描く。
            If Me.IsHandleCreated AndAlso Me.Visible Then
                Using g As System.Drawing.Graphics = Me.CreateGraphics()
                    DrawBar(g)
                    g.Flush()
                End Using
            End If
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        DrawBar(e.Graphics)
    End Sub

    Private Sub DrawBar(ByVal g As System.Drawing.Graphics)
        g.Clear(Me.BackColor)
        ' An empty range (Minimum = Maximum) draws only the background, which also avoids dividing
        ' by zero.
        If intMax > intMin Then
            ' With a 200-pixel width, Minimum -50, Maximum 50 and Value 0: 200 * 50 / 100 = 100
            ' pixels filled.
            Dim w As Integer = CInt(CDbl(Me.ClientSize.Width) * (intValue - intMin) / (intMax - intMin))
            g.FillRectangle(System.Drawing.Brushes.Blue, 0, 0, w, Me.ClientSize.Height)
        End If
    End Sub

End Class
