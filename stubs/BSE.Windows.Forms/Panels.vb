' This project's replacement for BSE.Windows.Forms: plain captioned side panels and the list that
' keeps one of its XPanderPanels expanded at a time (frmMain's menu).

Namespace BSE.Windows.Forms

    Public Enum ColorScheme
        Custom
    End Enum

    Public Class XPanderStateChangeEventArgs
        Inherits EventArgs
    End Class

    ' A container with a caption bar (its Text) above the controls it holds; a click on the caption raises Click.
    Public Class BasePanel
        Inherits Global.System.Windows.Forms.Panel

        Friend Const CaptionHeight As Integer = 25
        Private mExpand As Boolean

        Public Event PanelExpanding As EventHandler(Of XPanderStateChangeEventArgs)

        Public Property ColorScheme As ColorScheme

        Public Sub New()
            Padding = New Padding(0, CaptionHeight, 0, 0)
            DoubleBuffered = True
        End Sub

        ' Expanding one panel of an XPanderPanelList collapses the others.
        Public Property Expand As Boolean
            Get
                Return mExpand
            End Get
            Set(value As Boolean)
                If value = mExpand Then Exit Property
                If value Then RaiseEvent PanelExpanding(Me, New XPanderStateChangeEventArgs())
                mExpand = value
                If value AndAlso TypeOf Parent Is XPanderPanelList Then
                    For Each p As XPanderPanel In Parent.Controls.OfType(Of XPanderPanel)()
                        If p IsNot Me Then p.Expand = False
                    Next
                End If
                If Parent IsNot Nothing Then Parent.PerformLayout()
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim cap As New Rectangle(0, 0, Width, CaptionHeight)
            Using b As New Drawing2D.LinearGradientBrush(cap, If(mExpand, SystemColors.GradientActiveCaption, SystemColors.ControlLight), SystemColors.ControlDark, 90.0F)
                e.Graphics.FillRectangle(b, cap)
            End Using
            Using f As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, Text, f, New Rectangle(6, 0, Width - 6, CaptionHeight), If(Enabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        End Sub
    End Class

    Public Class Panel
        Inherits BasePanel
    End Class

    Public Class XPanderPanel
        Inherits BasePanel
    End Class

    ' Stacks its XPanderPanels top to bottom in Controls order: the expanded one gets the free height,
    ' the others show only their caption.
    Public Class XPanderPanelList
        Inherits Global.System.Windows.Forms.Panel

        Public Sub Expand(panel As XPanderPanel)
            panel.Expand = True
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            Dim panels = Controls.OfType(Of XPanderPanel)().ToList()
            Dim y As Integer = 0
            For Each p As XPanderPanel In panels
                Dim h As Integer = If(p.Expand, Math.Max(BasePanel.CaptionHeight, ClientSize.Height - (panels.Count - 1) * BasePanel.CaptionHeight), BasePanel.CaptionHeight)
                p.SetBounds(0, y, ClientSize.Width, h)
                y += h
            Next
        End Sub
    End Class

End Namespace
