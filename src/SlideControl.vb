Imports Grasshopper
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports System.Windows
Imports System.Windows.Forms


'###############################################################################################
'   This is the control box that allows you to change the slides. Basically it is just a small
'   window that will appear when the Controller object is double-clicked on the component. I found
'   it easier to make it this way opposed to making components for next/prev.
'###############################################################################################

Public Class SlideControl

    Private ownerGuid As Guid           'allows one controller to control only one instance
    Private lastSlide As Integer        'the last slide number, shown as the total
    
    'closes the window when (x) is clicked
    Private Sub SlideControl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding keeps this same form alive. The component can then show
        ' it again on the next double-click, which a closed, disposed form could not do.
        e.Cancel = True
        Me.Hide()
    End Sub

    Public Property compGuid() As Guid
        Get
            Return ownerGuid
        End Get
        Set(ByVal value As Guid)
            ownerGuid = value
        End Set
    End Property
    Public Property slideCount() As Integer
        Get
            Return lastSlide
        End Get
        Set(ByVal value As Integer)
            lastSlide = value
        End Set
    End Property

    'Previous Button. If it finds its guid then it will tell it to move back one slide
    Private Sub PreviousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
        For Each comp As IGH_DocumentObject In Instances.ActiveCanvas.Document.Objects
            ' Nothing here is Guid.Empty, so an unassigned window does nothing. The check sits
            ' inside the loop, so an empty document also does nothing.
            If ownerGuid = Nothing Then
                Exit Sub
            End If
            If comp.InstanceGuid = ownerGuid Then
                Dim slider As SlideComponent = TryCast(comp, SlideComponent)
                If slider IsNot Nothing Then
                    ' The flag is set before ExpireSolution(True) so the solution it triggers
                    ' already sees the request.
                    slider.prevslide = True
                    slider.ExpireSolution(True)
                End If
                ' Only the first object with a matching guid is driven.
                Exit For
            End If
        Next
    End Sub

    'Next Button. If it finds its guid then it will tell it to move forward one slide
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        For Each comp As IGH_DocumentObject In Instances.ActiveCanvas.Document.Objects
            If ownerGuid = Nothing Then
                Exit Sub
            End If
            If comp.InstanceGuid = ownerGuid Then
                Dim slider As SlideComponent = TryCast(comp, SlideComponent)
                If slider IsNot Nothing Then
                    slider.nextslide = True
                    slider.ExpireSolution(True)
                End If
                Exit For
            End If
        Next
    End Sub

    'This allows you to type a number directly into the box
    Private Sub SlideNum_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SlideNum.KeyUp
        ' Enter is read on KeyUp here, while the arrows are read on KeyDown at form level. With
        ' KeyPreview on, Left and Right typed in this box also change slides.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Dim num As Integer
            ' A non-numeric entry resets the box to "0" and uses 0. IsNumeric also passes forms
            ' such as "2.5", which the Integer conversion then rounds.
            If IsNumeric(SlideNum.Text) Then
                num = SlideNum.Text
            Else
                SlideNum.Text = 0
                num = 0
            End If

            For Each comp As IGH_DocumentObject In Instances.ActiveCanvas.Document.Objects
                If ownerGuid = Nothing Then
                    Exit Sub
                End If
                If comp.InstanceGuid = ownerGuid Then
                    Dim slider As SlideComponent = TryCast(comp, SlideComponent)
                    If slider IsNot Nothing Then
                        ' The stored index is one below the typed number, paired with a forward
                        ' step. Typing 5 stores 4, and typing 0 stores -1.
                        slider.currSlide = num - 1
                        slider.nextslide = True
                        slider.ExpireSolution(True)
                    End If
                    Exit For
                End If
            Next
            Me.SlideNum.DeselectAll()
        End If
    End Sub
    'Whenever you click on the "current slide" textbox then it clears the box automatically
    Private Sub SlideNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlideNum.Click
        ' Clearing on click means a typed number replaces the shown one instead of being appended
        ' to it.
        SlideNum.Clear()
    End Sub

    'Allows you to hit the arrow keys to go back and forth
    Private Sub SlideControl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Left Then
            For Each comp As IGH_DocumentObject In Instances.ActiveCanvas.Document.Objects
                If ownerGuid = Nothing Then
                    Exit Sub
                End If
                If comp.InstanceGuid = ownerGuid Then
                    Dim slider As SlideComponent = TryCast(comp, SlideComponent)
                    If slider IsNot Nothing Then
                        slider.prevslide = True
                        slider.ExpireSolution(True)
                    End If
                    Exit For
                End If
            Next
        End If
        If e.KeyCode = Windows.Forms.Keys.Right Then
            For Each comp As IGH_DocumentObject In Instances.ActiveCanvas.Document.Objects
                If ownerGuid = Nothing Then
                    Exit Sub
                End If
                If comp.InstanceGuid = ownerGuid Then
                    Dim slider As SlideComponent = TryCast(comp, SlideComponent)
                    If slider IsNot Nothing Then
                        slider.nextslide = True
                        slider.ExpireSolution(True)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
