' Stand-in for the start of Grasshopper, the visual editor of the Rhino CAD program, which can't be
' had here. It does the host's part for a plug-in and no more: loads the plug-in assembly, creates
' its assembly information and components, and opens the editor with named groups and the
' components on the canvas, each component's first input holding the slide names.
' usage: GrasshopperHost PLUGIN GROUP... [-- SLIDE...]
Public Module Host

    Sub Main(args As String())
        Dim plugin = Reflection.Assembly.LoadFrom(args(0))
        ' As the host does for its plug-ins, what the plug-in needs is looked for beside it.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(sender, e)
                Dim file = IO.Path.Combine(IO.Path.GetDirectoryName(plugin.Location), New Reflection.AssemblyName(e.Name).Name & ".dll")
                Return If(IO.File.Exists(file), Reflection.Assembly.LoadFrom(file), Nothing)
            End Function
        Dim dash = Array.IndexOf(args, "--")
        Dim groups = args.Skip(1).Take(If(dash < 0, args.Length, dash) - 1).ToArray()
        Dim slides = If(dash < 0, groups, args.Skip(dash + 1).ToArray())
        Dim components As New List(Of GH_Component)
        For Each type In plugin.GetTypes().Where(Function(t) Not t.IsAbstract)
            If GetType(GH_AssemblyInfo).IsAssignableFrom(type) Then
                Dim info = CType(Activator.CreateInstance(type), GH_AssemblyInfo)
                Console.WriteLine("Plug-in {0}: {1} by {2}, version {3}, icon {4}x{5}",
                                  info.Name, info.Description, info.AuthorName, info.Version, info.Icon.Width, info.Icon.Height)
            ElseIf GetType(GH_Component).IsAssignableFrom(type) Then
                Dim component = CType(Activator.CreateInstance(type), GH_Component)
                Console.WriteLine("Component {0} in {1} > {2}", component.Name, component.Category, component.SubCategory)
                components.Add(component)
            End If
        Next
        Application.Run(OpenEditor(components, groups, slides))
    End Sub

    ''' <summary>
    ''' Opens the editor on a document that holds a group for each name, laid out apart and at
    ''' different sizes, and the components; then solves each component once.
    ''' </summary>
    Public Function OpenEditor(components As IEnumerable(Of GH_Component), groups As String(), slides As String()) As GH_DocumentEditor
        Dim editor As New GH_DocumentEditor
        Dim canvas = editor.Canvas
        Instances.DocumentEditor = editor
        Instances.ActiveCanvas = canvas
        For i = 0 To groups.Length - 1
            Dim group As New GH_Group With {.NickName = groups(i)}
            group.Attributes.Bounds = New RectangleF(400 * i, 150 * (i Mod 2), 200 + 60 * i, 120 + 40 * i)
            canvas.Document.Objects.Add(group)
        Next
        For Each component In components
            component.CreateAttributes()
            component.Attributes.Bounds = New RectangleF(0, -150, 120, 50)
            For Each slide In slides
                component.Params.Input(0).VolatileData.Add(New GH_String(slide), New GH_Path(0))
            Next
            canvas.Document.Objects.Add(component)
        Next

        Dim all = canvas.Document.Objects.Select(Function(o) o.Attributes.Bounds).Aggregate(AddressOf RectangleF.Union)
        canvas.Viewport.MidPoint = New PointF(all.X + all.Width / 2, all.Y + all.Height / 2)
        canvas.Viewport.Zoom = Math.Min(canvas.Width / (all.Width + 100), canvas.Height / (all.Height + 100))
        AddHandler canvas.ViewportChanged,
            Sub() Console.WriteLine("Viewport: centre {0}, zoom {1:0.###}", canvas.Viewport.MidPoint, canvas.Viewport.Zoom)

        For Each component In components
            component.ExpireSolution(True)
            For Each message In component.RuntimeMessages(GH_RuntimeMessageLevel.Warning)
                Console.WriteLine("{0}: {1}", component.Name, message)
            Next
        Next
        Return editor
    End Function

End Module
