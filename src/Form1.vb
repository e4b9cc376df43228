' Converts game face folders in place from one face format to the next. One button handles the
' first step and the other handles the second. Each handler asks for a root folder through the
' shared dialog. It builds one flat list from the root's own files and, through DirSearch, the
' files of every folder below it. It then walks that list and updates the folder of each listed
' file by patching XML and writing embedded resources over fixed file names. Because the work is
' keyed to the current file's folder, the per-folder steps repeat once for every file listed in
' that folder, writing the same bytes each time.
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Both buttons share this one dialog, so a folder picked in one run is still its SelectedPath
    ''' when the next run opens it. Each handler resets only Description.
    ''' </summary>
    Dim FolderBrowserDialog As New FolderBrowserDialog
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Select()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ProgressBar1.Value = 0
        Dim item As Object
        Dim facemodel As String = ""
        ' The four strings form two search-and-replace pairs used on the XML text. oral_old is a
        ' replacement value despite its name: it is written wherever eyeHi_old was found.
        Dim eyeHi_old As String = "model/character/face/common/eyeHi.model"
        Dim eyeHi_new As String = "./eyeHi.mtl"
        Dim oral_old As String = "./oral_*.model"
        Dim mouthHi_new As String = "./mouthHi.mtl"
        Dim FileList As New ArrayList
        FolderBrowserDialog.Description = "Choose the PES 2014 face folder you wish converter"
        If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            ' Thumbs.db is deleted from the root before the root is listed, so it never enters
            ' FileList. In subfolders it is deleted later, inside the loop.
            If My.Computer.FileSystem.FileExists(FolderBrowserDialog.SelectedPath & "\" & "Thumbs.db") Then
                My.Computer.FileSystem.DeleteFile(FolderBrowserDialog.SelectedPath & "\" & "Thumbs.db")
            Else

            End If
            Dim SearchFolders As String = FolderBrowserDialog.SelectedPath
            Try
                ' GetFiles returns only the root's own files, and DirSearch adds the deeper ones.
                ' If this listing fails, the message is shown and the subfolder search still runs.
                For Each filePath As String In Directory.GetFiles(SearchFolders)
                    FileList.Add(filePath)
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Try
                Call DirSearch(SearchFolders, FileList)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Nothing is converted and no success message appears when no file was found anywhere
            ' under the root.
            If Not FileList.Count <= 0 Then
                ProgressBar1.Value = 10
                For Each item In FileList
                    ' Rebuilding item as folder plus "\" plus name gives the form that the path &
                    ' "\name" tests below compare against. For example, C:\f\face.xml gives path
                    ' C:\f and item C:\f\face.xml. Under Option Compare Binary, the default, a
                    ' differently cased name such as Face.xml would not match.
                    Dim path As String = System.IO.Path.GetDirectoryName(item)
                    item = path & "\" & System.IO.Path.GetFileName(item)
                    If My.Computer.FileSystem.FileExists(path & "\" & "Thumbs.db") Then
                        My.Computer.FileSystem.DeleteFile(path & "\" & "Thumbs.db")
                    Else

                    End If
                    ' A folder without face.xml is no face folder, so it is left as it is.
                    If Not My.Computer.FileSystem.FileExists(path & "\face.xml") Then Continue For
                    ' The first file of each folder triggers this copy, taken from face.xml before
                    ' it is patched.
                    If My.Computer.FileSystem.FileExists(path & "\face_edithair.xml") Then

                    Else
                        File.Copy(path & "\face.xml", path & "\face_edithair.xml")
                    End If
                    ' face.xml is patched only on the pass where it is the current item, and only
                    ' when its text contains eyeHi_old. If eyeHi_old is absent, the second
                    ' replacement is skipped as well, even if ./eyeHi.mtl is present.
                    If item = path & "\face.xml" Then
                        ProgressBar1.Value = 30
                        Dim text = My.Computer.FileSystem.ReadAllText(path & "\face.xml", System.Text.Encoding.UTF8)
                        If text.Contains(eyeHi_old) Then
                            ' Worked case: model/character/face/common/eyeHi.model becomes
                            ' ./oral_*.model, and then ./eyeHi.mtl becomes ./mouthHi.mtl.
                            Dim text2 = text.Replace(eyeHi_old, oral_old).Replace(eyeHi_new, mouthHi_new)
                            My.Computer.FileSystem.WriteAllText(path & "\face.xml", text2, False)
                            ' The rewritten file then loses its first three bytes. Removing
                            ' indexes 2, 1 and 0 in that order means each removal hits an original
                            ' position, because removing higher indexes first does not shift the
                            ' lower ones. A file shorter than three bytes makes RemoveAt throw.
                            Dim dataList = My.Computer.FileSystem.ReadAllBytes(path & "\face.xml").ToList
                            For i = 2 To 0 Step -1
                                dataList.RemoveAt(i)
                            Next
                            My.Computer.FileSystem.WriteAllBytes(path & "\face.xml", dataList.ToArray, False)
                        Else
                        End If
                    End If
                    ' Same patch for the edit-hair copy, done on that file's own pass. A copy made
                    ' in this same run has not been listed and never gets this pass.
                    If item = path & "\face_edithair.xml" Then
                        ProgressBar1.Value = 40
                        Dim text = My.Computer.FileSystem.ReadAllText(path & "\face_edithair.xml", System.Text.Encoding.UTF8)
                        If text.Contains(eyeHi_old) Then
                            Dim text2 = text.Replace(eyeHi_old, oral_old).Replace(eyeHi_new, mouthHi_new)
                            My.Computer.FileSystem.WriteAllText(path & "\face_edithair.xml", text2, False)
                            Dim dataList = My.Computer.FileSystem.ReadAllBytes(path & "\face_edithair.xml").ToList
                            For i = 2 To 0 Step -1
                                dataList.RemoveAt(i)
                            Next
                            My.Computer.FileSystem.WriteAllBytes(path & "\face_edithair.xml", dataList.ToArray, False)
                        Else
                        End If

                    End If
                    ' Both branches write the same bytes, so every pass of a face folder
                    ' overwrites all six eye textures with the embedded resources, whatever file
                    ' is current.
                    If item = path & "\eye_color_sub.dds" Then
                        ProgressBar1.Value = 42
                        File.WriteAllBytes(path & "\eye_color_sub.dds", My.Resources.eye_color_sub)
                    Else
                        ProgressBar1.Value = 42
                        File.WriteAllBytes(path & "\eye_color_sub.dds", My.Resources.eye_color_sub)
                    End If
                    If item = path & "\eye_normal.dds" Then
                        ProgressBar1.Value = 44
                        File.WriteAllBytes(path & "\eye_normal.dds", My.Resources.eye_normal)
                    Else
                        ProgressBar1.Value = 44
                        File.WriteAllBytes(path & "\eye_normal.dds", My.Resources.eye_normal)
                    End If
                    If item = path & "\eye_occlusion.dds" Then
                        ProgressBar1.Value = 46
                        File.WriteAllBytes(path & "\eye_occlusion.dds", My.Resources.eye_occlusion)
                    Else
                        ProgressBar1.Value = 46
                        File.WriteAllBytes(path & "\eye_occlusion.dds", My.Resources.eye_occlusion)
                    End If
                    If item = path & "\eye_specular_roughness.dds" Then
                        ProgressBar1.Value = 48
                        File.WriteAllBytes(path & "\eye_specular_roughness.dds", My.Resources.eye_specular_roughness)
                    Else
                        ProgressBar1.Value = 48
                        File.WriteAllBytes(path & "\eye_specular_roughness.dds", My.Resources.eye_specular_roughness)
                    End If
                    If item = path & "\eye_translucent_height.dds" Then
                        ProgressBar1.Value = 50
                        File.WriteAllBytes(path & "\eye_translucent_height.dds", My.Resources.eye_translucent_height)
                    Else
                        ProgressBar1.Value = 50
                        File.WriteAllBytes(path & "\eye_translucent_height.dds", My.Resources.eye_translucent_height)
                    End If
                    If item = path & "\eye_view_reflection.dds" Then
                        ProgressBar1.Value = 55
                        File.WriteAllBytes(path & "\eye_view_reflection.dds", My.Resources.eye_view_reflection)
                    Else
                        ProgressBar1.Value = 55
                        File.WriteAllBytes(path & "\eye_view_reflection.dds", My.Resources.eye_view_reflection)
                    End If
                    ' This rebuild runs on every pass except the one for an already listed
                    ' mouthHi.mtl. A folder listing face.xml and face.dds is therefore rebuilt
                    ' twice, and the second rebuild reads the result of the first.
                    If item = path & "\mouthHi.mtl" Then
                        ProgressBar1.Value = 70
                    Else
                        ProgressBar1.Value = 70
                        File.WriteAllBytes(path & "\mouthHi.mtl", My.Resources._2015mouthHi)
                        Dim xml = XElement.Load(path & "\face.xml")
                        ' First throws InvalidOperationException if face.xml has no direct dif
                        ' child, and nothing in this handler catches it.
                        Dim dif As XElement = xml.Elements("dif").First
                        ' The decoded bytes are not kept, but decoding still rejects a dif value
                        ' that is not Base64 with a FormatException.
                        Dim Bytes As Byte() = System.Convert.FromBase64String(dif.Value)
                        ' facemodel carries the original dif text into the template. dif is the
                        ' only content of the old face.xml that survives the rebuild.
                        facemodel = dif.Value
                        ' The template resource goes to a temporary face2.xml so it can be loaded
                        ' with XElement.Load. All its other elements replace those of the old
                        ' face.xml.
                        File.WriteAllText(path & "\face2.xml", My.Resources.face1)
                        xml = XElement.Load(path & "\face2.xml")
                        dif = xml.Elements("dif").First
                        Bytes = System.Convert.FromBase64String(dif.Value)
                        dif.Value = facemodel
                        ' The old face.xml is deleted before the template, now holding the old dif
                        ' value, is saved under that name.
                        My.Computer.FileSystem.DeleteFile(path & "\face.xml")
                        xml.Save(path & "\face.xml")
                        ' The same three-byte strip as after the text patch, applied to the file
                        ' XElement.Save just wrote.
                        Dim dataList = My.Computer.FileSystem.ReadAllBytes(path & "\face.xml").ToList
                        For i = 2 To 0 Step -1
                            dataList.RemoveAt(i)
                        Next
                        My.Computer.FileSystem.WriteAllBytes(path & "\face.xml", dataList.ToArray, False)
                        My.Computer.FileSystem.DeleteFile(path & "\face2.xml")
                        ' The edit-hair copy gets the same rebuild, reusing facemodel for its own
                        ' dif value and a temporary face_edithair2.xml.
                        If My.Computer.FileSystem.FileExists(path & "\face_edithair.xml") Then
                            Dim xml_hair = XElement.Load(path & "\face_edithair.xml")
                            Dim dif_hair As XElement = xml_hair.Elements("dif").First
                            Dim Bytes_hair As Byte() = System.Convert.FromBase64String(dif_hair.Value)
                            facemodel = dif_hair.Value
                            File.WriteAllText(path & "\face_edithair2.xml", My.Resources.face1)
                            xml_hair = XElement.Load(path & "\face_edithair2.xml")
                            dif_hair = xml_hair.Elements("dif").First
                            Bytes_hair = System.Convert.FromBase64String(dif_hair.Value)
                            dif_hair.Value = facemodel
                            My.Computer.FileSystem.DeleteFile(path & "\face_edithair.xml")
                            xml_hair.Save(path & "\face_edithair.xml")
                            dataList = My.Computer.FileSystem.ReadAllBytes(path & "\face_edithair.xml").ToList
                            For i = 2 To 0 Step -1
                                dataList.RemoveAt(i)
                            Next
                            My.Computer.FileSystem.WriteAllBytes(path & "\face_edithair.xml", dataList.ToArray, False)
                            My.Computer.FileSystem.DeleteFile(path & "\face_edithair2.xml")
                        End If
                    End If
                    ' oral_win32.model is written on every pass except the one where it is the
                    ' current file.
                    If item = path & "\oral_win32.model" Then
                    Else
                        File.WriteAllBytes(path & "\oral_win32.model", My.Resources._2015oral_win32)
                    End If
                Next
                ' The bar shows fixed milestones reached by every file, not a share of the list,
                ' so it reaches 100 only after the whole list is done.
                ProgressBar1.Value = 100
                MsgBox("Face successfully converted to PES 2015!", vbInformation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts to the next format without checking for face.xml. For every listed file, in any
    ''' folder, it writes face.mtl, hair.mtl, face_normal.dds, mouthHi.mtl, oral_win32.model and
    ''' face_edithair.mtl into that file's folder. A named file is deleted first only on the pass
    ''' where it is the current item.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ProgressBar1.Value = 0
        Dim item As Object
        Dim FileList As New ArrayList
        FolderBrowserDialog.Description = "Choose the PES 2015 face folder you wish converter"
        If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            If My.Computer.FileSystem.FileExists(FolderBrowserDialog.SelectedPath & "\" & "Thumbs.db") Then
                My.Computer.FileSystem.DeleteFile(FolderBrowserDialog.SelectedPath & "\" & "Thumbs.db")
            Else

            End If
            Dim SearchFolders As String = FolderBrowserDialog.SelectedPath
            Try
                For Each filePath As String In Directory.GetFiles(SearchFolders)
                    FileList.Add(filePath)
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Try
                Call DirSearch(SearchFolders, FileList)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            If Not FileList.Count <= 0 Then
                ProgressBar1.Value = 10
                For Each item In FileList
                    Dim path As String = System.IO.Path.GetDirectoryName(item)
                    item = path & "\" & System.IO.Path.GetFileName(item)
                    If My.Computer.FileSystem.FileExists(path & "\" & "Thumbs.db") Then
                        My.Computer.FileSystem.DeleteFile(path & "\" & "Thumbs.db")
                    Else

                    End If
                    ' DeletePermanently bypasses the Recycle Bin, and OnlyErrorDialogs shows a
                    ' dialog only if the delete fails. face.mtl is rewritten two lines below on
                    ' every pass, so it exists again after this delete.
                    If item = path & "\face.mtl" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face.mtl", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    If item = path & "\hair.mtl" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\hair.mtl", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 30
                    File.WriteAllBytes(path & "\face.mtl", My.Resources.face)
                    File.WriteAllBytes(path & "\hair.mtl", My.Resources.hair)
                    ProgressBar1.Value = 40
                    If item = path & "\face_normal.dds" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face_normal.dds", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 50
                    File.WriteAllBytes(path & "\face_normal.dds", My.Resources.face_normal)
                    ProgressBar1.Value = 55
                    If item = path & "\mouthHi.mtl" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\mouthHi.mtl", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 60
                    If item = path & "\oral_win32.model" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\oral_win32.model", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 65
                    ' These four textures are deleted on their own pass and never rewritten, so
                    ' after the run they are gone from every folder where they were listed.
                    If item = path & "\face_edithair_specular_roughness.dds" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face_edithair_specular_roughness.dds", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 70
                    If item = path & "\face_edithair_normal_detail.dds" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face_edithair_normal_detail.dds", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 75
                    If item = path & "\face_edithair.dds" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face_edithair.dds", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ProgressBar1.Value = 80
                    If item = path & "\head_normal_default.dds" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\head_normal_default.dds", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    If item = path & "\face_edithair.mtl" Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(path & "\face_edithair.mtl", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    End If
                    ' These three files are written on every pass, so a mouthHi.mtl or
                    ' oral_win32.model deleted above earlier in the same pass is recreated at
                    ' once.
                    File.WriteAllBytes(path & "\mouthHi.mtl", My.Resources.mouthHi)
                    File.WriteAllBytes(path & "\oral_win32.model", My.Resources.oral_win32)
                    File.WriteAllBytes(path & "\face_edithair.mtl", My.Resources.face_edithair)
                Next
                ProgressBar1.Value = 100
                MsgBox("Face successfully converted to PES 2016!", vbInformation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the tree depth first. Each subfolder's files are appended before those of its own
    ''' subfolders, so root A with child B and grandchild C gives A's files (added by the caller),
    ''' then B's, then C's.
    ''' </summary>
    Public Shared Sub DirSearch(ByVal sDir As String, ByRef files As ArrayList)
        ' The call that lists sDir's subfolders is outside this method's Try. A failure there in a
        ' nested call is caught by the parent's Try, but at the top level it reaches the caller's
        ' Try.
        For Each d As String In Directory.GetDirectories(sDir)
            Try
                For Each f As String In Directory.GetFiles(d)
                    files.Add(f)
                Next
                ' Recursing after the files are added keeps a parent folder's files ahead of its
                ' descendants' files in the list.
                DirSearch(d, files)
            Catch excpt As System.Exception
                ' A failure such as a denied folder is only written to debug output. That folder
                ' is skipped, and the folders beside it are still searched.
                System.Diagnostics.Debug.WriteLine(excpt.Message)
            End Try
        Next
    End Sub
End Class
