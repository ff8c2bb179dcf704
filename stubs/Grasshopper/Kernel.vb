' Stand-in for Grasshopper, the visual editor of the Rhino CAD program, which can't be had here.
' The plug-in's base classes, and a document that holds its objects.

Namespace Global.Grasshopper.Kernel

    Public Enum GH_Exposure
        primary
        quarternary
    End Enum

    Public Enum GH_ParamAccess
        item
        list
        tree
    End Enum

    Public Enum GH_RuntimeMessageLevel
        Warning
    End Enum

    ''' <summary>
    ''' What the host reads of a plug-in assembly.
    ''' </summary>
    Public MustInherit Class GH_AssemblyInfo
        Public Overridable ReadOnly Property Name As String
        Public Overridable ReadOnly Property Description As String
        Public Overridable ReadOnly Property AuthorName As String
        Public Overridable ReadOnly Property AuthorContact As String
        Public Overridable ReadOnly Property Version As String
        Public Overridable ReadOnly Property Id As Guid
        Public Overridable ReadOnly Property Icon As Bitmap
    End Class

    Public Interface IGH_DocumentObject
        ReadOnly Property InstanceGuid As Guid
        Property NickName As String
        ReadOnly Property Attributes As GH_Attributes
    End Interface

    Public Class GH_Document
        Public ReadOnly Property Objects As New List(Of IGH_DocumentObject)
    End Class

    ''' <summary>
    ''' Where an object stands on the canvas; the host sets its bounds.
    ''' </summary>
    Public Class GH_Attributes
        Public Property Bounds As RectangleF

        Public Overridable Function RespondToMouseDoubleClick(sender As GUI.Canvas.GH_Canvas, e As GUI.GH_CanvasMouseEvent) As GUI.Canvas.GH_ObjectResponse
            Return GUI.Canvas.GH_ObjectResponse.Ignore
        End Function
    End Class

    Public Class GH_Param
        Public Sub New(name As String, nickname As String, description As String, access As GH_ParamAccess)
            Me.Name = name
            Me.NickName = nickname
            Me.Description = description
            Me.Access = access
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property NickName As String
        Public ReadOnly Property Description As String
        Public ReadOnly Property Access As GH_ParamAccess
        ''' <summary>The data that reaches this input, as a wire from a panel would bring it.</summary>
        Public ReadOnly Property VolatileData As New Data.GH_Structure(Of Types.IGH_Goo)
    End Class

    Public Class GH_ComponentParamServer
        Public ReadOnly Property Input As New List(Of GH_Param)
    End Class

    Public Interface IGH_DataAccess
        Function GetDataTree(Of T As Types.IGH_Goo)(index As Integer, ByRef tree As Data.GH_Structure(Of T)) As Boolean
    End Interface

    Public MustInherit Class GH_Component
        Implements IGH_DocumentObject

        Protected m_attributes As GH_Attributes
        Private ReadOnly m_messages As New List(Of KeyValuePair(Of GH_RuntimeMessageLevel, String))

        Protected Sub New(name As String, nickname As String, description As String, category As String, subcategory As String)
            Me.Name = name
            Me.NickName = nickname
            Me.Description = description
            Me.Category = category
            Me.SubCategory = subcategory
            RegisterInputParams(New GH_InputParamManager(Me))
            RegisterOutputParams(New GH_OutputParamManager)
        End Sub

        Public ReadOnly Property Name As String
        Public Property NickName As String Implements IGH_DocumentObject.NickName
        Public ReadOnly Property Description As String
        Public ReadOnly Property Category As String
        Public ReadOnly Property SubCategory As String
        Public ReadOnly Property InstanceGuid As Guid = Guid.NewGuid() Implements IGH_DocumentObject.InstanceGuid
        Public ReadOnly Property Params As New GH_ComponentParamServer

        Public MustOverride ReadOnly Property ComponentGuid As Guid

        Public Overridable ReadOnly Property Exposure As GH_Exposure
            Get
                Return GH_Exposure.primary
            End Get
        End Property

        Protected Overridable ReadOnly Property Internal_Icon_24x24 As Bitmap
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The icon the host shows in its toolbar.</summary>
        Public ReadOnly Property Icon_24x24 As Bitmap
            Get
                Return Internal_Icon_24x24
            End Get
        End Property

        Public ReadOnly Property Attributes As GH_Attributes Implements IGH_DocumentObject.Attributes
            Get
                Return m_attributes
            End Get
        End Property

        Public Overridable Sub CreateAttributes()
            m_attributes = New Global.Grasshopper.Kernel.Attributes.GH_ComponentAttributes(Me)
        End Sub

        Protected MustOverride Sub RegisterInputParams(pManager As GH_InputParamManager)
        Protected MustOverride Sub RegisterOutputParams(pManager As GH_OutputParamManager)
        Protected MustOverride Sub SolveInstance(DA As IGH_DataAccess)

        Public Sub AddRuntimeMessage(level As GH_RuntimeMessageLevel, text As String)
            m_messages.Add(New KeyValuePair(Of GH_RuntimeMessageLevel, String)(level, text))
        End Sub

        Public Function RuntimeMessages(level As GH_RuntimeMessageLevel) As List(Of String)
            Return m_messages.Where(Function(m) m.Key = level).Select(Function(m) m.Value).ToList()
        End Function

        ''' <summary>
        ''' With recompute, clears the messages and solves the component again on its input data.
        ''' </summary>
        Public Sub ExpireSolution(recompute As Boolean)
            ' In this stub False does nothing, and True clears the messages and calls
            ' SolveInstance once, straight away. Grasshopper expires the component's data in both
            ' cases and, with True, solves the document again.
            If Not recompute Then Return
            m_messages.Clear()
            SolveInstance(New DataAccess(Me))
        End Sub

        Public Class GH_InputParamManager
            Private ReadOnly m_owner As GH_Component

            Friend Sub New(owner As GH_Component)
                m_owner = owner
            End Sub

            Public Sub AddTextParameter(name As String, nickname As String, description As String, access As GH_ParamAccess)
                m_owner.Params.Input.Add(New GH_Param(name, nickname, description, access))
            End Sub
        End Class

        Public Class GH_OutputParamManager
        End Class

        Private Class DataAccess
            Implements IGH_DataAccess

            Private ReadOnly m_owner As GH_Component

            Public Sub New(owner As GH_Component)
                m_owner = owner
            End Sub

            Public Function GetDataTree(Of T As Types.IGH_Goo)(index As Integer, ByRef tree As Data.GH_Structure(Of T)) As Boolean Implements IGH_DataAccess.GetDataTree
                tree = New Data.GH_Structure(Of T)
                For Each branch In m_owner.Params.Input(index).VolatileData.Branches
                    For Each item In branch.Value
                        tree.Add(DirectCast(item, T), branch.Key)
                    Next
                Next
                Return tree.BranchCount > 0
            End Function
        End Class
    End Class

    Public NotInheritable Class GH_Convert
        Public Shared Function ToString_Primary(data As Object, ByRef destination As String) As Boolean
            Dim text = TryCast(data, Types.GH_String)
            ' Only GH_String is turned into text here. Grasshopper's ToString_Primary also
            ' converts other kinds of data, such as numbers.
            If text Is Nothing Then Return False
            destination = text.Value
            Return True
        End Function
    End Class

End Namespace

Namespace Global.Grasshopper.Kernel.Attributes

    Public Class GH_ComponentAttributes
        Inherits GH_Attributes

        Public Sub New(owner As GH_Component)
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Owner As GH_Component

        Public ReadOnly Property ContentBox As RectangleF
            Get
                ' Here the content box is the whole bounds. In Grasshopper it is the inner part of
                ' the component, without the parameter grips around it.
                Return Bounds
            End Get
        End Property
    End Class

End Namespace

Namespace Global.Grasshopper.Kernel.Special

    ''' <summary>
    ''' A named group on the canvas; the host sets its bounds.
    ''' </summary>
    Public Class GH_Group
        Implements IGH_DocumentObject

        Public ReadOnly Property InstanceGuid As Guid = Guid.NewGuid() Implements IGH_DocumentObject.InstanceGuid
        Public Property NickName As String Implements IGH_DocumentObject.NickName
        Public ReadOnly Property Attributes As New GH_Attributes Implements IGH_DocumentObject.Attributes
    End Class

End Namespace
