''' <summary>
''' Starts the slide show on the test slides and answers its dialogs as a user would: the folder
''' dialog and message boxes with OK, the seek box with Reply.
''' </summary>
Friend Class Show
    Implements IDisposable

    Public ReadOnly Form As New SlideShow.Form1
    Public ReadOnly Messages As New List(Of String)
    Public Reply As String
    Private ReadOnly m_answer As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler m_answer.Tick, AddressOf Answer
        m_answer.Start()
        Form.FolderBrowserDialog1.SelectedPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "slides")
        Form.Show()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            ' The message box draws its text itself; this is where it keeps it.
            Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then Messages.Add(text.GetValue(dialog))
            For Each box In dialog.Controls.OfType(Of TextBox)()
                box.Text = Reply
            Next
            dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
        Next
    End Sub

    ''' <summary>The number of the shown file.</summary>
    Public ReadOnly Property Index As Integer
        Get
            Return CInt(Form.LblIFile.Text)
        End Get
    End Property

    Public ReadOnly Property File As String
        Get
            Return IO.Path.GetFileName(Form.PictureBox1.ImageLocation)
        End Get
    End Property

    Public Sub Press(key As Keys)
        GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {New Message(), key})
    End Sub

    ''' <summary>Lets the window run for up to the given time, or until the condition holds.</summary>
    Public Shared Sub Wait(seconds As Double, Optional done As Func(Of Boolean) = Nothing)
        Dim stopAt = Now.AddSeconds(seconds)
        While Now < stopAt AndAlso (done Is Nothing OrElse Not done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_answer.Dispose()
        Form.Dispose()
    End Sub
End Class
