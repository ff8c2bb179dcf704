' Gives Grasshopper the plugin assembly's metadata: its name, description, icon, author details,
' version text and a fixed identifier. Every property returns a constant.
Imports Grasshopper.Kernel

Public Class descript
    Inherits GH_AssemblyInfo
    Public Overrides ReadOnly Property AuthorContact As String
        Get
            Return "author@mail.example"
        End Get

    End Property

    Public Overrides ReadOnly Property Description As String
        Get
            Return "Make a slideshow using named groups."
        End Get

    End Property

    Public Overrides ReadOnly Property AuthorName As String
        Get
            Return "John Doe"
        End Get

    End Property

    Public Overrides ReadOnly Property Icon As System.Drawing.Bitmap
        Get
            Return My.Resources.slide
        End Get

    End Property

    ''' <summary>
    ''' A constant GUID that identifies this assembly to Grasshopper. Keep it unchanged across
    ''' builds.
    ''' </summary>
    Public Overrides ReadOnly Property Id As System.Guid
        Get
            Return New Guid("{3B065E89-C544-4EDD-8D1C-565AB3E93810}")
        End Get

    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Slideshow"
        End Get

    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "0.1"
        End Get

    End Property
End Class
