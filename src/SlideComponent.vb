' Runs a slideshow on the Grasshopper canvas, where each slide is a group whose nickname appears
' in the input tree. Each solve reads those names, takes the bounds of the first group that
' matches each one and refreshes the controller's labels. When the next or previous flag is set,
' it moves a wrapping slide index and zooms the active canvas to that group. At the end of each
' solve that runs past the group lookup, the flags and the name list are cleared, so one raised
' flag moves one slide.
Imports System.Drawing
Imports Grasshopper
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Data
Imports Grasshopper.Kernel.Types

Public Class SlideComponent
    Inherits GH_Component

    Friend WithEvents controller As SlideControl
    Friend Property prevslide As Boolean
    Friend Property nextslide As Boolean
    Friend Property nameslist As List(Of String)
    ''' <summary>
    ''' Index of the slide on screen, or -1 before the first step. The wrap checks bring it back
    ''' into range before it is used as an index.
    ''' </summary>
    Friend currSlide As Integer


    Public Sub New()
        MyBase.New("Slideshow", "Slide", "Double click to open the controller.", "Params", "Util")


        controller = New SlideControl
        nameslist = New List(Of String)
        currSlide = -1
    End Sub

    Public Overrides ReadOnly Property Exposure As GH_Exposure
        Get
            Return GH_Exposure.quarternary
        End Get
    End Property

    Protected Overrides ReadOnly Property Internal_Icon_24x24 As System.Drawing.Bitmap
        Get
            Return My.Resources.slide
        End Get
    End Property

    Public Overrides ReadOnly Property ComponentGuid As System.Guid
        Get
            Return New Guid("{6845A8AE-B8CD-4D4D-AE07-D1BAEF46D5F0}")
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

        pManager.AddTextParameter("Slides", "S", "Input group names here", GH_ParamAccess.tree)

    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)
    End Sub

    Protected Overrides Sub SolveInstance(ByVal DA As Grasshopper.Kernel.IGH_DataAccess)
        controller.compGuid = Me.InstanceGuid

        Dim names As New GH_Structure(Of GH_String)

        If DA.GetDataTree(0, names) Then
            For Each item As IGH_Goo In names.AllData(True)
                Dim value As String = Nothing

                GH_Convert.ToString_Primary(item, value)
                nameslist.Add(value)
            Next
        Else
            Exit Sub
        End If

        ' Until the first step, the number label shows "." and not an index.
        If currSlide > -1 Then
            controller.SlideNum.Text = currSlide
        Else
            controller.SlideNum.Text = "."
        End If

        ' Both values are the last index, not the count, so three names give "/ 2".
        controller.slideCount = nameslist.Count - 1
        controller.SlideLabel.Text = "/ " & nameslist.Count - 1

        Dim bounds As New List(Of RectangleF)
        Dim tree As New DataTree(Of RectangleF)

        Dim group As Grasshopper.Kernel.Special.GH_Group

        For Each obj As IGH_DocumentObject In Grasshopper.Instances.ActiveCanvas.Document.Objects
            If TypeOf obj Is Grasshopper.Kernel.Special.GH_Group Then
                group = obj
                ' A repeated input name gets its own branch, because the path comes from the
                ' name's position in the list and not from the group.
                For index As Integer = 0 To nameslist.Count - 1
                    ' Only the first group of a name is kept, so each branch holds one bounds.
                    If nameslist.Item(index) = group.NickName And Not tree.PathExists(New Grasshopper.Kernel.Data.GH_Path(index)) Then
                        tree.Add(group.Attributes.Bounds, New Grasshopper.Kernel.Data.GH_Path(index))
                    End If
                Next
            End If
        Next

        ' Every name must match a group. If one name matches none, that branch is missing, so the
        ' solve warns, resets the flags and leaves the view as it is.
        If Not tree.BranchCount = nameslist.Count Then
            nameslist.Clear()
            nextslide = False
            prevslide = False
            AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, "Group not found.")
            Exit Sub
        End If

        bounds.AddRange(tree.AllData)

        If bounds.Count = 0 Then

            Exit Sub

        End If

        ' If both flags are set, the index goes up and then back down, so it ends where it started
        ' but the view is still set again.
        If nextslide = True Or prevslide = True Then

            If nextslide Then
                currSlide += 1
            End If
            If prevslide Then
                currSlide -= 1
            End If

            ' The index wraps at both ends. With three slides, next from 2 goes to 0 and previous
            ' from 0 goes to 2. The second check uses the name count, which equals the bounds
            ' count after the check above.
            If currSlide > bounds.Count - 1 Then
                currSlide = 0
            End If

            If currSlide < 0 Then
                currSlide = nameslist.Count - 1
            End If

            controller.SlideNum.Text = currSlide


            Dim gap As Integer = 15

            Dim canvas As Grasshopper.GUI.Canvas.GH_Canvas = Grasshopper.Instances.ActiveCanvas
            ' Pads the group by 15 units on every side, so 170 by 70 bounds become a 200 by 100
            ' rectangle.
            Dim rect As New RectangleF(bounds(currSlide).X - gap, bounds(currSlide).Y - gap, bounds(currSlide).Width + (gap * 2), bounds(currSlide).Height + (gap * 2))

            Dim zoom As Single
            ' Fits whichever side is tighter. A 200 by 100 rectangle on an 800 by 600 canvas has
            ' ratio 0.5, which is below 0.75, so the zoom is 800/200 = 4 and the height becomes
            ' 400, which fits in 600.
            If rect.Height / rect.Width > canvas.Height / canvas.Width Then
                zoom = canvas.Height / rect.Height
            Else
                zoom = canvas.Width / rect.Width
            End If

            Dim view As New Grasshopper.GUI.Canvas.GH_NamedView("OO", New PointF(rect.X + rect.Width / 2, rect.Y + rect.Height / 2), zoom, 1)

            view.SetToViewport(canvas, 500)
        End If

        nameslist.Clear()
        nextslide = False
        prevslide = False
    End Sub

    Public Overrides Sub CreateAttributes()

        m_attributes = New SlideshowAttributes(Me)

    End Sub


End Class
