' Stand-in for Grasshopper, the visual editor of the Rhino CAD program, which can't be had here.
' The editor window and its canvas: the canvas draws the document's objects through its viewport.
Namespace Global.Grasshopper.GUI

    Public Class GH_CanvasMouseEvent
        Public Sub New(canvasLocation As PointF)
            Me.CanvasLocation = canvasLocation
        End Sub

        Public ReadOnly Property CanvasLocation As PointF
    End Class

    Public Class GH_DocumentEditor
        Inherits Form

        Public ReadOnly Property Canvas As New Canvas.GH_Canvas With {.Dock = DockStyle.Fill}

        Public Sub New()
            Text = "Grasshopper"
            ClientSize = New Size(800, 600)
            Controls.Add(Canvas)
        End Sub
    End Class

End Namespace

Namespace Global.Grasshopper.GUI.Canvas

    Public Enum GH_ObjectResponse
        Ignore
        Handled
    End Enum

    ''' <summary>
    ''' The canvas point shown at the middle of the canvas, and the zoom.
    ''' </summary>
    Public Class GH_Viewport
        Public Property MidPoint As PointF
        Public Property Zoom As Single = 1
    End Class

    Public Class GH_Canvas
        Inherits Control

        Public Event ViewportChanged As EventHandler

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.Silver
        End Sub

        Public Property Document As New Kernel.GH_Document
        Public ReadOnly Property Viewport As New GH_Viewport

        Friend Sub OnViewportChanged()
            Invalidate()
            RaiseEvent ViewportChanged(Me, EventArgs.Empty)
        End Sub

        Private Function ToControl(point As PointF) As PointF
            Return New PointF((point.X - Viewport.MidPoint.X) * Viewport.Zoom + Width / 2.0F,
                              (point.Y - Viewport.MidPoint.Y) * Viewport.Zoom + Height / 2.0F)
        End Function

        Private Function ToCanvas(point As Point) As PointF
            Return New PointF((point.X - Width / 2.0F) / Viewport.Zoom + Viewport.MidPoint.X,
                              (point.Y - Height / 2.0F) / Viewport.Zoom + Viewport.MidPoint.Y)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each obj In Document.Objects
                Dim corner = ToControl(obj.Attributes.Bounds.Location)
                Dim box As New RectangleF(corner, New SizeF(obj.Attributes.Bounds.Width * Viewport.Zoom, obj.Attributes.Bounds.Height * Viewport.Zoom))
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, box)
                e.Graphics.DrawRectangle(Pens.Black, box.X, box.Y, box.Width, box.Height)
                e.Graphics.DrawString(obj.NickName, Font, Brushes.Black, corner)
            Next
        End Sub

        ''' <summary>
        ''' Hands the double-click, in canvas coordinates, to the objects under it, the topmost first.
        ''' </summary>
        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim location = ToCanvas(e.Location)
            For Each obj In Enumerable.Reverse(Document.Objects)
                If obj.Attributes.Bounds.Contains(location) AndAlso
                    obj.Attributes.RespondToMouseDoubleClick(Me, New GH_CanvasMouseEvent(location)) = GH_ObjectResponse.Handled Then Exit For
            Next
        End Sub
    End Class

    Public Class GH_NamedView
        Private ReadOnly m_point As PointF
        Private ReadOnly m_zoom As Single

        Public Sub New(name As String, point As PointF, zoom As Single, type As Integer)
            m_point = point
            m_zoom = zoom
        End Sub

        ''' <summary>
        ''' Centres the canvas on the view's point at its zoom, at once rather than animated.
        ''' </summary>
        Public Sub SetToViewport(canvas As GH_Canvas, duration As Integer)
            canvas.Viewport.MidPoint = m_point
            canvas.Viewport.Zoom = m_zoom
            canvas.OnViewportChanged()
        End Sub
    End Class

End Namespace
