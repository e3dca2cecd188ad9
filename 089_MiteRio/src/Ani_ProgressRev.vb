''' <summary>Row of dots with one highlighted dot running along it while a process is busy.</summary>
Public Class Ani_ProgressRev
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Number of dots. m_pos cycles from 0 to 7, and OnPaint splits the width into this many equal
    ''' slots.
    ''' </summary>
    Private Const C_DOT_CNT As Integer = 8
    Private WithEvents m_timer As New System.Windows.Forms.Timer
    Private m_pos As Integer = 0

    Public Property TopDotColor As Color = Color.OrangeRed

    Public Property StepInterval As Integer
        Get
            Return m_timer.Interval
        End Get
        Set(value As Integer)
            ' A WinForms Timer rejects intervals below 1, so smaller values are raised to 1
            ' instead of throwing.
            m_timer.Interval = Math.Max(1, value)
        End Set
    End Property

    Public Sub New()
        ' Double buffering stops the row from flickering when it repaints on every tick.
        Me.DoubleBuffered = True
        m_timer.Interval = 100
    End Sub

    Public Sub StartDsp()
        ' StartDsp restarts at the first dot. Refresh paints immediately instead of waiting for
        ' the first tick.
        m_pos = 0
        Me.Visible = True
        m_timer.Start()
        Me.Refresh()
    End Sub

    Public Sub EndDsp()
        m_timer.Stop()
        Me.Visible = False
    End Sub

    Private Sub m_timer_Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
        ' Advances the lit dot and wraps from 7 back to 0. Invalidate only queues the repaint.
        m_pos = (m_pos + 1) Mod C_DOT_CNT
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Dot diameter: with Width 160 and Height 20 it is Min(18, 18) = 18. A control 10 wide
        ' would give 10 \ 8 - 2 = -1, which is raised to 2.
        Dim d As Integer = Math.Max(2, Math.Min(Me.Height - 2, Me.Width \ C_DOT_CNT - 2))
        Dim pitch As Single = CSng(Me.Width) / C_DOT_CNT
        For i As Integer = 0 To C_DOT_CNT - 1
            Using br As New SolidBrush(If(i = m_pos, TopDotColor, Color.LightGray))
                ' Centres each dot in its slot: with a pitch of 20 and d = 18, dot 1 starts at x =
                ' 20 + 1 = 21 and y = 1.
                e.Graphics.FillEllipse(br, i * pitch + (pitch - d) / 2, CSng(Me.Height - d) / 2, d, d)
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The timer is released only on an explicit Dispose, not from the finalizer path.
        If disposing Then m_timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
