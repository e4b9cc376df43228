''' <summary>
''' Builds the application's main form through a subclass of MyApplication that exposes
''' OnCreateMainForm. It then checks that the resulting MainForm is Form1 with the expected title
''' and button texts, including Button3's trailing space, and that its controls are visible.
''' </summary>
Public Class StartTests

    Private Class Start
        Inherits _PC__Face_Converter.My.MyApplication

        Public Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub StartOpensForm1WithItsControls()
        Dim form = TryCast(New Start().CreateMainForm(), _PC__Face_Converter.Form1)
        Assert.NotNull(form)
        form.Show()
        Assert.Equal("[PC] Face Converter v1.4", form.Text)
        Assert.Equal("PES 2014 to PES 2015", form.Button6.Text)
        Assert.Equal("PES 2015 to PES 2016 ", form.Button3.Text)
        Assert.True(form.Button6.Visible AndAlso form.Button3.Visible AndAlso form.ProgressBar1.Visible)
        form.Close()
    End Sub
End Class
