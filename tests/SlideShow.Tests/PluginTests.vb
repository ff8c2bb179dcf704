''' <summary>
''' Drives the slide-show plug-in through the stub host. Each test opens an editor holding the
''' groups Intro, Plan and Detail beside one SlideComponent whose first input carries the given
''' slide names. It then works the component's controller by button clicks, key events sent by
''' reflection and double-clicks handed straight to the component's attributes. Results are read
''' from the viewport of the static ActiveCanvas that the host sets. xUnit makes a new instance for
''' every test, so each test gets its own component and editor, and Dispose closes both afterwards.
''' </summary>
Public Class PluginTests
    Implements IDisposable

    ''' <summary>
    ''' The host lays group i out at x = 400·i, sized 200+60·i by 120+40·i, so Plan (i = 1) is the
    ''' rectangle (400, 150, 260, 160).
    ''' </summary>
    Private ReadOnly Groups As String() = {"Intro", "Plan", "Detail"}
    Private ReadOnly Component As New SlideComponent
    Private Editor As GH_DocumentEditor

    ''' <summary>Opens the editor as the host does: the groups, and the component solved once.</summary>
    Private Sub Open(slides As String())
        Editor = GrasshopperHost.Host.OpenEditor({Component}, Groups, slides)
        Editor.Show()
    End Sub

    ''' <summary>
    ''' This calls the attributes directly rather than through the canvas, so a point outside the
    ''' component still reaches it and must be answered with Ignore.
    ''' </summary>
    Private Function DoubleClick(point As PointF) As Canvas.GH_ObjectResponse
        Return Component.Attributes.RespondToMouseDoubleClick(Instances.ActiveCanvas, New GH_CanvasMouseEvent(point))
    End Function

    ''' <summary>
    ''' The host places every component at (0, -150, 120, 50), so this gives (60, -125).
    ''' </summary>
    Private Function Inside() As PointF
        Dim box = Component.Attributes.Bounds
        Return New PointF(box.X + box.Width / 2, box.Y + box.Height / 2)
    End Function

    Private Sub Enter(text As String)
        Component.controller.SlideNum.Text = text
        ' OnKeyUp is protected, so it is invoked by reflection; it raises KeyUp on the number box
        ' as a released Enter would.
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Component.controller.SlideNum, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>Asserts that the canvas shows the named group, padded by 15 and fitted.</summary>
    Private Sub AssertShows(group As String)
        Dim canvas = Instances.ActiveCanvas
        Dim box = canvas.Document.Objects.Single(Function(o) o.NickName = group).Attributes.Bounds
        Assert.Equal(New PointF(box.X + box.Width / 2, box.Y + box.Height / 2), canvas.Viewport.MidPoint)
        ' Padding of 15 on each side adds 30 to each size. For Plan on an 800 by 600 canvas, the
        ' zoom is Min(800 / 290, 600 / 190) ≈ 2.759 and the centre is (530, 230).
        Assert.Equal(Math.Min(canvas.Width / (box.Width + 30), canvas.Height / (box.Height + 30)), canvas.Viewport.Zoom, 4)
    End Sub

    <Fact>
    Public Sub TheHostReadsThePluginAndTheComponent()
        Dim info As New descript
        Assert.Equal("Slideshow", info.Name)
        Assert.Equal("0.1", info.Version)
        Assert.Equal(New Size(24, 24), info.Icon.Size)
        Assert.Equal("Slides", Component.Params.Input.Single().Name)
        Assert.Equal(GH_ParamAccess.tree, Component.Params.Input.Single().Access)
        Assert.Equal(GH_Exposure.quarternary, Component.Exposure)
        Assert.Equal(New Size(24, 24), Component.Icon_24x24.Size)
    End Sub

    <Fact>
    Public Sub SolvingShowsNoSlideYetAndTheLastIndex()
        Open(Groups)
        ' Solving alone selects no slide, so the number box holds a dot. The label gives the last
        ' zero-based index, 2 for three slides.
        Assert.Equal(".", Component.controller.SlideNum.Text)
        Assert.Equal("/ 2", Component.controller.SlideLabel.Text)
        Assert.Empty(Component.RuntimeMessages(GH_RuntimeMessageLevel.Warning))
    End Sub

    <Fact>
    Public Sub ASlideWithNoGroupWarns()
        Open({"Intro", "Nowhere"})
        ' Only Nowhere lacks a group, so exactly one warning is expected.
        Assert.Equal({"Group not found."}, Component.RuntimeMessages(GH_RuntimeMessageLevel.Warning))
    End Sub

    <Fact>
    Public Sub NextAndPreviousZoomOntoEachGroupInInputOrderAndWrap()
        ' The slides name the groups out of canvas order. Next from no slide gives index 0
        ' (Detail), then 1 (Intro); two more reach 2 (Plan) and wrap to 0 (Detail). Previous then
        ' wraps back to 2 (Plan).
        Open({"Detail", "Intro", "Plan"})
        DoubleClick(Inside())
        Dim controller = Component.controller
        controller.NextButton.PerformClick()
        AssertShows("Detail")
        Assert.Equal("0", controller.SlideNum.Text)
        controller.NextButton.PerformClick()
        AssertShows("Intro")
        controller.NextButton.PerformClick()
        controller.NextButton.PerformClick()
        AssertShows("Detail")
        controller.PreviousButton.PerformClick()
        AssertShows("Plan")
        Assert.Equal("2", controller.SlideNum.Text)
    End Sub

    <Fact>
    Public Sub TheArrowKeysStepToo()
        Open(Groups)
        DoubleClick(Inside())
        ' Keys go to the controller itself. Left from no slide wraps to the last slide, Detail,
        ' and Right from there wraps to the first, Intro.
        Dim press = Sub(key As Keys) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Component.controller, {New KeyEventArgs(key)})
        press(Keys.Left)
        AssertShows("Detail")
        press(Keys.Right)
        AssertShows("Intro")
    End Sub

    <Fact>
    Public Sub ATypedNumberGoesToThatSlideAndANonNumberToTheFirst()
        Open(Groups)
        DoubleClick(Inside())
        ' 2 selects index 2, Detail; x is no number and falls back to index 0, Intro.
        Enter("2")
        AssertShows("Detail")
        Assert.Equal("2", Component.controller.SlideNum.Text)
        Enter("x")
        AssertShows("Intro")
        Assert.Equal("0", Component.controller.SlideNum.Text)
    End Sub

    <Fact>
    Public Sub AControllerNoComponentHasSolvedDoesNothing()
        Open(Groups)
        Dim view = Instances.ActiveCanvas.Viewport.MidPoint
        ' This controller belongs to no solved component, so Next must leave the viewport's centre
        ' unchanged.
        Using unsolved As New SlideControl
            unsolved.Show()
            unsolved.NextButton.PerformClick()
        End Using
        Assert.Equal(view, Instances.ActiveCanvas.Viewport.MidPoint)
    End Sub

    <Fact>
    Public Sub ADoubleClickOnTheComponentShowsTheControllerAtTheCanvasBottomAndASecondHidesIt()
        Open(Groups)
        Dim box = Component.Attributes.Bounds
        ' The point lies 5 past the component's lower right corner, outside its bounds.
        Assert.Equal(Canvas.GH_ObjectResponse.Ignore, DoubleClick(New PointF(box.Right + 5, box.Bottom + 5)))
        Assert.False(Component.controller.Visible)
        Assert.Equal(Canvas.GH_ObjectResponse.Handled, DoubleClick(Inside()))
        Assert.True(Component.controller.Visible)
        Dim shown = Instances.ActiveCanvas.RectangleToScreen(Instances.ActiveCanvas.DisplayRectangle)
        Assert.Equal(shown.Bottom, Component.controller.Bottom)
        DoubleClick(Inside())
        Assert.False(Component.controller.Visible)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The controller is disposed separately from the editor. Editor stays Nothing in tests
        ' that never call Open, such as the first.
        Component.controller.Dispose()
        Editor?.Dispose()
    End Sub

End Class
