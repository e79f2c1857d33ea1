Imports System.Windows.Forms
Imports System.Xml

Public Class BaseTests

    <Fact>
    Public Sub StudyFileNamesFollowTheSavedFormat()
        ' The folder is created here because ExamFileNameNew looks inside it for a project file
        ' the learner has already saved.
        Dim study As String = New MOS2019.clsMosBase.clsStudyFolder().Path
        Directory.CreateDirectory(study)
        ' For a single task the name gets "mogi" and the exam number in front: exam 1 with
        ' "1-30.doc" gives "mogi1-30.doc".
        Assert.Equal("mogi1-30.doc", MOS2019.clsMosBase.ExamFileName("1-30.doc", 1, 30))
        ' For a project the task part becomes "project" and the project number; with no .docx in
        ' the folder, the name keeps the .doc extension it was given.
        Assert.Equal("mogi1-project7.doc", MOS2019.clsMosBase.ExamFileNameNew(study, "1-30.doc", 1, 7))
        ' Once the learner has saved the project as .docx, that file is the project's file.
        File.WriteAllText(Path.Combine(study, "mogi1-project7.docx"), "")
        Assert.Equal("mogi1-project7.docx", MOS2019.clsMosBase.ExamFileNameNew(study, "1-30.doc", 1, 7))
        ' Removed so that later tests sharing this study folder do not find the .docx.
        File.Delete(Path.Combine(study, "mogi1-project7.docx"))
    End Sub

    <Fact>
    Public Sub StudyFolderClearEmptiesIt()
        Dim folder As New MOS2019.clsMosBase.clsStudyFolder()
        Assert.True(folder.Open())
        File.WriteAllText(Path.Combine(folder.Path, "mogi1-project1.docx"), "")
        Directory.CreateDirectory(Path.Combine(folder.Path, "sub"))
        ' Clear must remove subfolders as well as files; the folder itself stays, but it has no
        ' entries left.
        Assert.True(folder.Clear())
        Assert.Empty(Directory.GetFileSystemEntries(folder.Path))
    End Sub

    <Fact>
    Public Sub XmlTargetNodeIsFoundByAttribute()
        Dim doc As New XmlDocument()
        ' The second idx="2" sits on an <other> element, so the match depends on both the element
        ' name and the attribute value.
        doc.LoadXml("<root><examCategory idx=""1""/><other idx=""2""/><examCategory idx=""2"" title=""b""/></root>")
        Dim root As XmlNode = MOS2019.clsXml.GetRootNode(doc)
        Assert.Equal("b", MOS2019.clsXml.GetTargetNode(root, "examCategory", "idx", 2).Attributes("title").Value)
        ' When no element matches, the lookup returns Nothing rather than throwing.
        Assert.Null(MOS2019.clsXml.GetTargetNode(root, "examCategory", "idx", 3))
    End Sub

    <Fact>
    Public Sub XmlLoadOfMissingOrBrokenFileGivesNoRoot()
        ' The random exam asks for the projects of exam ExamRandomNo, which has no file.
        Dim categories As New MOS2019.clsExamQuestCategoryList()
        ' SetCategoryList still reports success when the exam has no XML file; it just leaves the
        ' list empty.
        Assert.True(categories.SetCategoryList(MOS2019.clsMosBase.ExamRandomNo))
        Assert.Empty(categories.CategoryList)
        Dim broken As String = Path.GetTempFileName()
        ' An unclosed root makes the XML unparseable; the load then yields no root node instead of
        ' raising an exception.
        File.WriteAllText(broken, "<root>")
        Assert.Null(MOS2019.clsXml.GetRootNode(MOS2019.clsXml.LoadXml(broken, False)))
        File.Delete(broken)
    End Sub

    <Fact>
    Public Sub SerialKeyDialogRefusesEmptyAndWrongKeys()
        Using dlg As New MOS2019.dlgInputSerialKey()
            ' A new machine has no key stored, and the check refuses it.
            Assert.Equal("", dlg.getSerialKey())
            Assert.False(dlg.IsSerialKeyTwice(dlg.getSerialKey()))
            Assert.False(dlg.IsSerialKeyTwice("WRONG-KEY"))

            ' The dialog is shown so that clicking its Yes button runs the same handler a user's
            ' click would.
            dlg.Show()
            dlg.Controls.Find("tbxSerialKey", True)(0).Text = "WRONG-KEY"
            CType(dlg.Controls.Find("btnYes", True)(0), Button).PerformClick()
            ' A refused key leaves DialogResult different from Yes and stores no key.
            Assert.NotEqual(DialogResult.Yes, dlg.DialogResult)
            Assert.Equal("", dlg.getSerialKey())
        End Using
    End Sub

End Class
