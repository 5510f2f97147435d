' Stands in for the outside TabPages library (PageCollection, TabPage): a small replacement written from the callers in src/.
Namespace TabPages

    Public Class PageCollection
        Inherits System.Windows.Forms.Control

        Private mPages As New List(Of TabPage)
        Private mCurrent As TabPage
        Private mTabColor As Color = Color.LightSteelBlue
        Private mTopMargin As Integer
        Private mTip As New ToolTip

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Property TabColor() As Color
            Get
                Return mTabColor
            End Get
            Set(ByVal value As Color)
                mTabColor = value
                Invalidate()
            End Set
        End Property

        Public Property TopMargin() As Integer
            Get
                Return mTopMargin
            End Get
            Set(ByVal value As Integer)
                mTopMargin = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mPages.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TabPage
            Get
                Return mPages(index)
            End Get
        End Property

        Public Property CurrentPage() As TabPage
            Get
                Return mCurrent
            End Get
            Set(ByVal value As TabPage)
                mCurrent = value
                For Each page As TabPage In mPages
                    page.Control.Visible = page Is value
                Next
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Sub Add(ByVal page As TabPage)
            page.Owner = Me
            mPages.Add(page)
            page.Control.Visible = False
            Controls.Add(page.Control)
            If mCurrent Is Nothing Then CurrentPage = page Else Invalidate()
        End Sub

        Friend Sub Remove(ByVal page As TabPage)
            Dim index As Integer = mPages.IndexOf(page)
            If index < 0 Then Exit Sub
            mPages.RemoveAt(index)
            Controls.Remove(page.Control)
            page.Owner = Nothing
            If mCurrent Is page Then
                CurrentPage = If(mPages.Count = 0, Nothing, mPages(Math.Min(index, mPages.Count - 1)))
            Else
                Invalidate()
            End If
        End Sub

        Private ReadOnly Property StripHeight() As Integer
            Get
                Return mTopMargin + Font.Height + 8
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
            Get
                Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
            End Get
        End Property

        Private Function TabBounds(ByVal index As Integer) As Rectangle
            Dim x As Integer = 2
            For i As Integer = 0 To index
                Dim w As Integer = TextRenderer.MeasureText(mPages(i).Title, Font).Width + 16
                If i = index Then Return New Rectangle(x, mTopMargin, w, StripHeight - mTopMargin)
                x += w + 2
            Next
        End Function

        Private Function TabAt(ByVal p As Point) As TabPage
            For i As Integer = 0 To mPages.Count - 1
                If TabBounds(i).Contains(p) Then Return mPages(i)
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, StripHeight - 1, Width, StripHeight - 1)
            For i As Integer = 0 To mPages.Count - 1
                Dim r As Rectangle = TabBounds(i)
                Using b As New SolidBrush(If(mPages(i) Is mCurrent, mTabColor, SystemColors.Control))
                    e.Graphics.FillRectangle(b, r)
                End Using
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width, r.Height - 1)
                TextRenderer.DrawText(e.Graphics, mPages(i).Title, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim page As TabPage = TabAt(e.Location)
            If page IsNot Nothing AndAlso page IsNot mCurrent Then CurrentPage = page
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim page As TabPage = TabAt(e.Location)
            Dim tip As String = If(page Is Nothing, "", page.ToolTip)
            If mTip.GetToolTip(Me) <> tip Then mTip.SetToolTip(Me, tip)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class TabPage
        Friend Owner As PageCollection
        Friend Title As String
        Friend ToolTip As String
        Private mControl As System.Windows.Forms.Control

        Public Sub New(ByVal title As String, ByVal control As System.Windows.Forms.Control, ByVal toolTip As String)
            Me.Title = title
            Me.ToolTip = toolTip
            mControl = control
        End Sub

        Public ReadOnly Property Control() As System.Windows.Forms.Control
            Get
                Return mControl
            End Get
        End Property

        Public Sub Close()
            If Owner IsNot Nothing Then Owner.Remove(Me)
            mControl.Dispose()
        End Sub
    End Class

End Namespace
