Imports Grasshopper
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports System.Windows

'###############################################################################################
'   This is the class that handles the UI. I already explained it in the form.
'###############################################################################################

Public Class SlideshowAttributes
    Inherits GH_ComponentAttributes

    Sub New(ByVal owner As SlideComponent)
        MyBase.New(owner)
    End Sub

    'Double-clicking on the UI will display the Slidecontrol window with my values
    Public Overrides Function RespondToMouseDoubleClick(ByVal sender As GH_Canvas, ByVal e As GH_CanvasMouseEvent) As GH_ObjectResponse
        ' Double-clicks outside the content box return Ignore, so the canvas keeps its default
        ' handling.
        If ContentBox.Contains(e.CanvasLocation) Then
            Dim comp As SlideComponent = Owner

            If comp.controller.Visible = True Then
                comp.controller.Hide()
            Else
                'change from default "owner" selection
                comp.controller.Show(Instances.DocumentEditor)
                Dim rec As Drawing.Rectangle = _
                   Instances.ActiveCanvas.RectangleToScreen(Instances.ActiveCanvas.DisplayRectangle)
                Dim p As New Drawing.Point
                ' This centres the window horizontally on the canvas. For a canvas at 100 with
                ' width 800 and a window 244 wide: 100 + 400 - 122 = 378.
                p.X = rec.X + (rec.Width / 2) - (comp.controller.Width / 2)
                ' The window's bottom edge lines up with the canvas bottom.
                p.Y = rec.Y + rec.Height - comp.controller.Height
                comp.controller.Location = p
            End If

            Return GH_ObjectResponse.Handled
        End If
        Return GH_ObjectResponse.Ignore
    End Function

End Class
