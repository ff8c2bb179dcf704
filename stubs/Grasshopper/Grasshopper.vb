' Stand-in for Grasshopper, the visual editor of the Rhino CAD program, which can't be had here.
' It holds only what the plug-in calls and what the host start needs to feed and show it.
Namespace Global.Grasshopper

    ''' <summary>
    ''' The host's open editor window and its canvas.
    ''' </summary>
    Public NotInheritable Class Instances
        Public Shared Property DocumentEditor As GUI.GH_DocumentEditor
        Public Shared Property ActiveCanvas As GUI.Canvas.GH_Canvas
    End Class

    ''' <summary>
    ''' Items under paths. The branches stay sorted by path, whatever order they were added in.
    ''' </summary>
    Public Class DataTree(Of T)
        Friend ReadOnly Branches As New SortedDictionary(Of Kernel.Data.GH_Path, List(Of T))

        Public Sub Add(data As T, path As Kernel.Data.GH_Path)
            Dim branch As List(Of T) = Nothing
            If Not Branches.TryGetValue(path, branch) Then
                branch = New List(Of T)
                Branches.Add(path, branch)
            End If
            branch.Add(data)
        End Sub

        Public ReadOnly Property BranchCount As Integer
            Get
                Return Branches.Count
            End Get
        End Property

        Public Function PathExists(path As Kernel.Data.GH_Path) As Boolean
            Return Branches.ContainsKey(path)
        End Function

        Public Function AllData() As List(Of T)
            Return Branches.Values.SelectMany(Function(branch) branch).ToList()
        End Function
    End Class

End Namespace

Namespace Global.Grasshopper.Kernel.Data

    Public Class GH_Path
        Implements IComparable(Of GH_Path)

        Private ReadOnly m_index As Integer

        Public Sub New(index As Integer)
            m_index = index
        End Sub

        Public Function CompareTo(other As GH_Path) As Integer Implements IComparable(Of GH_Path).CompareTo
            Return m_index.CompareTo(other.m_index)
        End Function
    End Class

    Public Class GH_Structure(Of T As Types.IGH_Goo)
        Inherits DataTree(Of T)

        Public Overloads Function AllData(skipNulls As Boolean) As List(Of T)
            Return AllData().Where(Function(item) Not (skipNulls AndAlso item Is Nothing)).ToList()
        End Function
    End Class

End Namespace

Namespace Global.Grasshopper.Kernel.Types

    Public Interface IGH_Goo
    End Interface

    Public Class GH_String
        Implements IGH_Goo

        Public Sub New(value As String)
            Me.Value = value
        End Sub

        Public Property Value As String
    End Class

End Namespace
