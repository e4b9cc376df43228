Imports System.IO
Imports System.Reflection
Imports _PC__Face_Converter

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own instance, and so its own random temp tree and its own shown Form1.
''' Dispose closes the form and deletes the tree. The tests press Form1's buttons and compare the
''' files left on disk with the embedded resources.
''' </summary>
Public Class ConversionTests
    Implements IDisposable

    ''' <summary>
    ''' Only the path is chosen here. The folder comes into being when Put first writes under it,
    ''' which is why Dispose checks that it exists before deleting.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New Form1()

    Public Sub New()
        ' Showing the form puts it in Application.OpenForms, and Press relies on that to tell
        ' Form1 apart from the windows that open over it.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        If Directory.Exists(root) Then Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' Writes text (default "old") under root, creating parent folders as needed, and returns the
    ''' full path. The default contents let a test tell a stale file from one overwritten with
    ''' resource bytes.
    ''' </summary>
    Private Function Put(relative As String, Optional text As String = "old") As String
        Dim file = Path.Combine(root, relative)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, text)
        Return file
    End Function

    Private Shared Function FaceXml(dif As String) As String
        Return "<face><eye>model/character/face/common/eyeHi.model</eye><mtl>./eyeHi.mtl</mtl><dif>" & dif & "</dif></face>"
    End Function

    ' Presses the button with the folder dialog pointed at root. A timer presses OK on each window
    ' that opens over Form1, the folder dialog and the message box, and their kinds are returned.
    Private Function Press(button As Button) As List(Of String)
        ' Form1's private dialog field is reached by reflection. If Form1 renames the field,
        ' GetField returns Nothing and this line throws.
        Dim dialog = CType(GetType(Form1).GetField("FolderBrowserDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), FolderBrowserDialog)
        dialog.SelectedPath = root
        Dim closed As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' The tick runs on the UI thread inside the modal loop. ToList
                                   ' takes a snapshot because clicking OK closes the window and
                                   ' changes OpenForms. The recorded names follow the order in
                                   ' which the windows appeared.
                                   For Each window In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                       closed.Add(window.GetType().Name)
                                       window.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Try
            button.PerformClick()
        Finally
            timer.Stop()
        End Try
        Return closed
    End Function

    Private Sub AssertTemplateWithDif(file As String, dif As String)
        Dim bytes = System.IO.File.ReadAllBytes(file)
        ' The first byte must be "<", so nothing such as a byte-order mark may come before the
        ' root element.
        Assert.Equal(CByte(AscW("<"c)), bytes(0))
        Dim expected = XElement.Parse(_PC__Face_Converter.My.Resources.face1)
        expected.Element("dif").Value = dif
        ' Comparing through XElement.ToString ignores formatting differences and checks only the
        ' structure and values.
        Assert.Equal(expected.ToString(), XElement.Load(file).ToString())
    End Sub

    <Fact>
    Public Sub Button6ConvertsEveryFaceFolderTo2015()
        ' Sets up two face folders at different depths, stray Thumbs.db files, and an unrelated
        ' file at the root.
        Put("one\face.xml", FaceXml("b2xkMQ=="))
        Put("one\Thumbs.db")
        Put("deep\two\face.xml", FaceXml("b2xkMg=="))
        Put("deep\two\face_edithair.xml", FaceXml("aGFpcjI="))
        Put("Thumbs.db")
        Put("notes.txt")

        Assert.Equal({"DialogForm", "MessageBoxForm"}, Press(form.Button6))

        Assert.Equal(100, form.ProgressBar1.Value)
        For Each face In {"one", "deep\two"}
            Dim folder = Path.Combine(root, face)
            For Each written In {"eye_color_sub.dds", "eye_normal.dds", "eye_occlusion.dds", "eye_specular_roughness.dds", "eye_translucent_height.dds", "eye_view_reflection.dds", "mouthHi.mtl", "oral_win32.model"}
                ' For example, "eye_normal.dds" maps to resource "eye_normal", and "mouthHi.mtl"
                ' maps to "_2015mouthHi".
                Dim resource = If(written.EndsWith(".dds"), written.Replace(".dds", ""), "_2015" & Path.GetFileNameWithoutExtension(written))
                Assert.Equal(CType(_PC__Face_Converter.My.Resources.ResourceManager.GetObject(resource), Byte()), System.IO.File.ReadAllBytes(Path.Combine(folder, written)))
            Next
            Assert.False(System.IO.File.Exists(Path.Combine(folder, "face2.xml")))
        Next
        AssertTemplateWithDif(Path.Combine(root, "one\face.xml"), "b2xkMQ==")
        ' Folder one had no face_edithair.xml, so this one is created with the dif taken from
        ' face.xml. Folder deep\two keeps its own edithair dif.
        AssertTemplateWithDif(Path.Combine(root, "one\face_edithair.xml"), "b2xkMQ==")
        AssertTemplateWithDif(Path.Combine(root, "deep\two\face.xml"), "b2xkMg==")
        AssertTemplateWithDif(Path.Combine(root, "deep\two\face_edithair.xml"), "aGFpcjI=")
        Assert.Empty(Directory.GetFiles(root, "Thumbs.db", SearchOption.AllDirectories))
        ' The root keeps notes.txt untouched and gains no files.
        Assert.Equal({Path.Combine(root, "notes.txt")}, Directory.GetFiles(root))
    End Sub

    <Fact>
    Public Sub Button6StopsWithoutMessageOnEmptyTreeOrBadDif()
        Directory.CreateDirectory(Path.Combine(root, "empty"))
        ' A tree with no face.xml shows only the folder dialog, with no message box, writes
        ' nothing and leaves the progress bar at 0.
        Assert.Equal({"DialogForm"}, Press(form.Button6))
        Assert.Empty(Directory.GetFiles(root, "*", SearchOption.AllDirectories))
        Assert.Equal(0, form.ProgressBar1.Value)

        Dim face = Put("bad\face.xml", FaceXml("not Base64!"))
        ' An invalid Base64 dif lets a FormatException escape the click, and the face.xml is left
        ' with its original text.
        Assert.Throws(Of FormatException)(Sub() Press(form.Button6))
        Assert.Contains("not Base64!", System.IO.File.ReadAllText(face))
    End Sub

    <Fact>
    Public Sub Button3ConvertsEveryFaceFolderTo2016()
        ' Files in old are expected to be deleted. Files in written are expected to be replaced by
        ' the resource named after the file without its extension.
        Dim old = {"face_edithair.dds", "face_edithair_normal_detail.dds", "face_edithair_specular_roughness.dds", "head_normal_default.dds"}
        Dim written = {"face.mtl", "hair.mtl", "face_normal.dds", "mouthHi.mtl", "oral_win32.model", "face_edithair.mtl"}
        For Each file In old.Concat(written).Concat({"Thumbs.db"})
            Put("deep\one\" & file)
        Next
        ' Both face.xml files must keep their contents. Folder two starts with only face.xml, yet
        ' it must still receive every written file.
        Dim kept = {Put("deep\one\face.xml", "one"), Put("two\face.xml", "two")}

        Assert.Equal({"DialogForm", "MessageBoxForm"}, Press(form.Button3))

        Assert.Equal(100, form.ProgressBar1.Value)
        For Each folder In {"deep\one", "two"}
            For Each file In written
                ' For example, "face_normal.dds" maps to resource "face_normal".
                Dim resource = Path.GetFileNameWithoutExtension(file)
                Assert.Equal(CType(_PC__Face_Converter.My.Resources.ResourceManager.GetObject(resource), Byte()), System.IO.File.ReadAllBytes(Path.Combine(root, folder, file)))
            Next
        Next
        For Each file In old.Concat({"Thumbs.db"})
            Assert.False(System.IO.File.Exists(Path.Combine(root, "deep\one", file)), file)
        Next
        Assert.Equal("one", System.IO.File.ReadAllText(kept(0)))
        Assert.Equal("two", System.IO.File.ReadAllText(kept(1)))
    End Sub
End Class
