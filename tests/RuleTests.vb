' The rules that the jobs rest on: where files are read and written, the list's entries, the
' missing-file message, the highlighted row and the restart of Next Style.
Public Class RuleTests
    <Fact>
    Public Sub TestTextFallsBackToTheXmlFolderThenToTheBuiltInText()
        Dim work As String = NewWorkDir()
        Directory.CreateDirectory(Path.Combine(work, "XML"))
        ' The work folder's file exists but is empty, which counts as no text, so the XML folder's
        ' copy is read.
        File.WriteAllText(Path.Combine(work, "SandBox_TestText.txt"), "")
        File.WriteAllText(Path.Combine(work, "XML", "SandBox_TestText.txt"), "xml folder text")
        Using form As Form = OpenForm(work)
            Assert.Equal("xml folder text", Editor(form).Text)
        End Using
        Using form As Form = OpenForm(NewWorkDir())
            ' A new folder holds neither file, so the built-in text is shown.
            Assert.StartsWith("1234567890 () [] {}", Editor(form).Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpperAndLowerCaseXmlEntriesReadTheXmlFolderAndWorkDir()
        Dim work As String = NewWorkDir()
        Directory.CreateDirectory(Path.Combine(work, "XML"))
        ' The two files share a name but name different lexers, so the lexer shown tells which
        ' folder was read: "XML:" the XML folder, giving Sql 7, and "xml:" the work folder, giving
        ' Progress 83.
        File.WriteAllText(Path.Combine(work, "XML", "pgsql.xml"), "<ScintillaNET><Language Name=""pgsql""><Lexer LexerName=""Sql""/></Language></ScintillaNET>")
        File.WriteAllText(Path.Combine(work, "pgsql.xml"), "<ScintillaNET><Language Name=""pgsql""><Lexer LexerName=""Progress""/></Language></ScintillaNET>")
        Using form As Form = OpenForm(work)
            Choose(form, "XML: pgsql")
            Assert.Equal("Lexer: Sql (7)", Find(Of Label)(form, "LabelLexer").Text)
            Choose(form, "xml: pgsql")
            Assert.Equal("Lexer: Progress (83)", Find(Of Label)(form, "LabelLexer").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnEntryWhoseFileIsGoneShowsAMessage()
        Dim work As String = NewWorkDir()
        File.WriteAllText(Path.Combine(work, "pgsql.xml"), "<ScintillaNET/>")
        Using form As Form = OpenForm(work)
            ' The file is deleted after the list is built, so the entry is still there to choose.
            File.Delete(Path.Combine(work, "pgsql.xml"))
            ' The path is joined with a backslash whatever the platform, and the language stays
            ' Cpp.
            Assert.Equal("Unable to locate language file: " & work & "\pgsql.xml", MessageOf(Sub() Choose(form, "xml: pgsql")))
            Assert.Equal("Language: Cpp", Find(Of Label)(form, "LabelLanguage").Text)
        End Using
    End Sub

    <Fact>
    Public Sub FilesAreWrittenIntoTheXmlFolderOnlyWhenItHoldsAFile()
        Dim work As String = NewWorkDir()
        Directory.CreateDirectory(Path.Combine(work, "XML"))
        Using form As Form = OpenForm(work)
            ' An empty XML folder does not count: output goes to the work folder until the XML
            ' folder holds any file.
            Click(form, "Button7")
            Assert.True(File.Exists(Path.Combine(work, "Languages-All.xml")))
            File.WriteAllText(Path.Combine(work, "XML", "any.txt"), "")
            Click(form, "Button7")
            Assert.True(File.Exists(Path.Combine(work, "XML", "Languages-All.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub ShowStylesHighlightsNoRowWhenTheBoxIsEmpty()
        Using form As Form = OpenForm(NewWorkDir())
            ' With TextBox1 left empty, no row is yellowed.
            Click(form, "Button1")
            Assert.DoesNotContain(Find(Of ListView)(form, "ListView1").Items.Cast(Of ListViewItem)(), Function(row) row.SubItems(0).BackColor = Color.Yellow)
        End Using
    End Sub

    <Fact>
    Public Sub NextStyleStartsAgainOnANewLexerOrAnEmptiedBox()
        Using form As Form = OpenForm(NewWorkDir())
            Dim box As TextBox = Find(Of TextBox)(form, "TextBox1")
            Click(form, "Button11")
            Click(form, "Button11")
            ' A new lexer, here Sql from Button9, restarts Next Style at 0 and gives style 1 back
            ' its font.
            Click(form, "Button9")
            Click(form, "Button11")
            Assert.Equal(("0", "DEFAULT"), (box.Text, Find(Of Label)(form, "Label1").Text))
            Assert.NotEqual("Arial Black", Editor(form).Styles(1).FontName)
            Click(form, "Button11")
            ' Emptying the box also restarts the count at 0.
            box.Text = ""
            Click(form, "Button11")
            Assert.Equal("0", box.Text)
        End Using
    End Sub
End Class
