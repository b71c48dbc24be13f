' One test for each job in the jobs list, through Form1 as the program joins it.
Public Class JobTests
    ''' <summary>
    ''' The built program runs under mono with options in upper, lower and mixed case, and the work
    ''' folder holds MyLang.xml naming the Progress lexer; StartProgram quotes each argument, so
    ''' "-font:Courier New" arrives as one argument despite its space.
    ''' </summary>
    <Fact>
    Public Sub CommandLineOptionsSetWorkDirLanguageFileAndFont()
        Dim work As String = NewWorkDir()
        File.WriteAllText(Path.Combine(work, "MyLang.xml"), "<ScintillaNET><Language Name=""MyLang""><Lexer LexerName=""Progress""/></Language></ScintillaNET>")
        Using program As Process = StartProgram("-WORK:" & work, "-lang:MyLang", "-font:Courier New")
            ' search --sync blocks until a window's name matches the pattern, here a title ending
            ' in the work folder, which is how the -WORK option shows; under the 30-second timeout
            ' a title that never comes gives an empty id.
            Dim window As String = Xdotool("search --sync --name ""^ScintillaNETSandBox      " & work & """")
            ' ClickAt scales the designed point to the real window: on a window 1212 by 903,
            ' 294,43 becomes 441,64 by integer division.
            ClickAt(window, 294, 43)                       ' TEST.XML
            ' TEST.XML answers with a message box titled with the bare program name, which the
            ' anchored pattern tells apart from the main window; %1 sends Return to the first
            ' window the search found.
            Xdotool("search --sync --name ""^ScintillaNETSandBox$"" key --window %1 Return")
            ' WaitFor gives up after 300 polls of 100 ms without failing, so if the file never
            ' appears it is the read below that fails.
            WaitFor(Function() File.Exists(Path.Combine(work, "test.xml")))
            Assert.Contains("FontName=""Courier New""", File.ReadAllText(Path.Combine(work, "test.xml")))
            ClickAt(window, 343, 12)                       ' the language list, then its last entry
            ' Ten Down presses leave the selection on the list's last entry, more presses than the
            ' entries it holds here.
            Xdotool("key --window " & window & " Down Down Down Down Down Down Down Down Down Down")
            ' The styles file is named from the lexer's name and Scintilla number, so the expected
            ' Progress(83) file shows that the chosen entry set the Progress lexer.
            ClickAt(window, 512, 71)                       ' Styles to XML File
            WaitFor(Function() File.Exists(Path.Combine(work, "Progress(83)-styles.xml")))
            Assert.True(File.Exists(Path.Combine(work, "Progress(83)-styles.xml")))
            ' Disposing a Process object does not end the program, so it is killed before the
            ' Using block ends.
            program.Kill()
        End Using
    End Sub

    ''' <summary>
    ''' A "?" in an option's value is expected to bring up a box titled with just the program name
    ''' while the program still runs, and the program to end once Return closes it.
    ''' </summary>
    <Fact>
    Public Sub QuestionMarkShowsHelpAndEndsTheProgram()
        Using program As Process = StartProgram("-Lang:what?")
            ' The --sync search returns only once the box is up, so HasExited is checked while the
            ' box is shown; an empty id means no box came within the 30 seconds that Xdotool
            ' allows.
            Assert.NotEqual("", Xdotool("search --sync --name ""^ScintillaNETSandBox$"""))
            Assert.False(program.HasExited)
            Xdotool("search --name ""^ScintillaNETSandBox$"" key --window %1 Return")
            ' WaitForExit returns False after 20 seconds without an exit, which fails the
            ' assertion instead of blocking.
            Assert.True(program.WaitForExit(20000))
        End Using
    End Sub

    ''' <summary>
    ''' OpenForm makes the new folder current before Form1 is built, and Form1 takes it as WorkDir;
    ''' the Scintilla class is a TextBox, so its Text is the file's content as written.
    ''' </summary>
    <Fact>
    Public Sub EditorShowsTheWorkDirTestText()
        Dim work As String = NewWorkDir()
        File.WriteAllText(Path.Combine(work, "SandBox_TestText.txt"), "my test text")
        Using form As Form = OpenForm(work)
            Assert.Equal("my test text", Editor(form).Text)
        End Using
    End Sub

    ''' <summary>
    ''' Files in the XML subfolder are listed as "XML: name" and those in the work folder as "xml:
    ''' name"; an empty ScintillaNET root is enough for a file to be listed.
    ''' </summary>
    <Fact>
    Public Sub LanguageListHoldsLexersThenTheirXmlFiles()
        Dim work As String = NewWorkDir()
        Directory.CreateDirectory(Path.Combine(work, "XML"))
        For Each name As String In {"XML\Cpp.xml", "Sql.xml", "XML\pgsql.xml", "SQLite.xml"}
            File.WriteAllText(Path.Combine(work, name.Replace("\", Path.DirectorySeparatorChar)), "<ScintillaNET/>")
        Next
        Using form As Form = OpenForm(work)
            Dim list As ComboBox = Find(Of ComboBox)(form, "ComboBox1")
            ' The expected order is the six lexer names alphabetically, each followed by a file of
            ' the same name, then the files that match no lexer.
            Assert.Equal({"Cpp", "XML: Cpp", "MsSql", "Progress", "Sql", "xml: Sql", "VbScript", "Xml", "XML: pgsql", "xml: SQLite"}, list.Items.Cast(Of String)())
            ' At start the first entry, Cpp, is selected.
            Assert.Equal(0, list.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnXmlEntrySetsItsLanguageLexerStylesAndText()
        Dim work As String = NewWorkDir()
        Directory.CreateDirectory(Path.Combine(work, "XML"))
        ' The Name attribute differs in case from the file name and the lexer is written "sql";
        ' LoadFile matches the Name ignoring case, and FindLexer turns "sql" into Sql, number 7.
        File.WriteAllText(Path.Combine(work, "XML", "pgsql.xml"), "<ScintillaNET><Language Name=""PGSQL""><Lexer LexerName=""sql""/><Styles><Style Name=""WORD"" Bold=""True"" ForeColor=""Red""/></Styles></Language></ScintillaNET>")
        ' A name_TestText.txt beside the language file becomes the editor text.
        File.WriteAllText(Path.Combine(work, "XML", "pgsql_TestText.txt"), "select 1")
        Using form As Form = OpenForm(work)
            Choose(form, "XML: pgsql")
            ' The label shows the file's name, pgsql, not the Name attribute PGSQL.
            Assert.Equal("Language: pgsql", Find(Of Label)(form, "LabelLanguage").Text)
            Assert.Equal("Lexer: Sql (7)", Find(Of Label)(form, "LabelLexer").Text)
            Assert.Equal("select 1", Editor(form).Text)
            ' Button5 is the TEST.XML job, disabled while an XML entry is chosen.
            Assert.False(Find(Of Button)(form, "Button5").Enabled)
            Click(form, "Button1")
            ' Column 1 of each row holds the style name, and columns 6 and 11 the Bold and
            ' ForeColor values.
            Dim word As ListViewItem = Find(Of ListView)(form, "ListView1").Items.Cast(Of ListViewItem)().Single(Function(row) row.SubItems(1).Text = "WORD")
            ' Style.Apply parsed "True" with Boolean.Parse and "Red" with
            ' ColorTranslator.FromHtml, which keeps the colour's name.
            Assert.Equal({"True", "Red"}, {word.SubItems(6).Text, word.SubItems(11).Text})
            Click(form, "Button8")
            ' Button8 writes Sql(7)-styles.xml into the XML folder because that folder holds a
            ' file here; the attributes come in a fixed order, so this substring checks both the
            ' values and their order.
            Assert.Contains("<Style Name=""WORD"" Bold=""True"" Italic=""False"" UnderLine=""False"" EolFilled=""False"" ForeColor=""Red""", File.ReadAllText(Path.Combine(work, "XML", "Sql(7)-styles.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub LineWrapBoxWrapsLongLines()
        Using form As Form = OpenForm(NewWorkDir())
            ' Wrapping is on at start; in the Scintilla class, LineWrapping.Mode Word sets
            ' WordWrap true and any other mode sets it false with both scroll bars.
            Assert.True(Editor(form).WordWrap)
            Find(Of CheckBox)(form, "chkLineWrap").Checked = False
            Assert.False(Editor(form).WordWrap)
        End Using
    End Sub

    <Fact>
    Public Sub LineNumbersBoxSetsTheMarginWidth()
        Using form As Form = OpenForm(NewWorkDir())
            ' Margin 0 is 30 wide while line numbers are shown and 0 once they are hidden.
            Assert.Equal(30, Editor(form).Margins(0).Width)
            Find(Of CheckBox)(form, "chkLineNumbers").Checked = False
            Assert.Equal(0, Editor(form).Margins(0).Width)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomButtonsGrowAndShrinkTheText()
        Using form As Form = OpenForm(NewWorkDir())
            Dim size As Single = Editor(form).Font.Size
            ' Commands.Execute moves ZoomLevel one step and ApplyFont sets the font to the default
            ' style's size plus ZoomLevel, so from size s the font goes to s+1, then after two
            ' steps out to s-1.
            Click(form, "Button2")
            Assert.Equal(size + 1, Editor(form).Font.Size)
            Click(form, "Button3")
            Click(form, "Button3")
            Assert.Equal(size - 1, Editor(form).Font.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ResetFontsSetsEachStyleFontAndZoomsOnce()
        Using form As Form = OpenForm(NewWorkDir())
            Dim styles As ScintillaNET.StyleCollection = Editor(form).Styles
            ' Button4 sets every style to Arial 10 except style 37, Courier New 9, and style 38,
            ' Tahoma 8.25, as the checks below read.
            Click(form, "Button4")
            For Each number As Integer In {0, 31, 32, 39, 255}
                Assert.Equal(("Arial", 10.0F), (styles(number).FontName, styles(number).Size))
            Next
            Assert.Equal(("Courier New", 9.0F), (styles(37).FontName, styles(37).Size))
            Assert.Equal(("Tahoma", 8.25F), (styles(38).FontName, styles(38).Size))
            ' ApplyFont gives the default style's 10 plus ZoomLevel, so 13 means a zoom level of
            ' 3.
            Assert.Equal(13.0F, Editor(form).Font.Size)
            ' A second reset must not zoom again: a level raised to 6 would read 15 after one step
            ' out, not 12.
            Click(form, "Button4")
            Click(form, "Button3")
            Assert.Equal(12.0F, Editor(form).Font.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ShowStylesListsTheLexerStylesAndHighlightsTheTypedOne()
        Using form As Form = OpenForm(NewWorkDir())
            ' The number typed into TextBox1 picks the row whose first cell is yellowed.
            Find(Of TextBox)(form, "TextBox1").Text = "5"
            Click(form, "Button1")
            Dim list As ListView = Find(Of ListView)(form, "ListView1")
            ' Showing the list hides the editor, and Button1's caption turns to "Hide Styles"
            ' until it is clicked again.
            Assert.True(list.Visible And Not Editor(form).Visible)
            ' The 27 rows are Cpp's 20 styles and the 7 predefined ones, 32 to 38, that Lexing
            ' adds to every lexer's map.
            Assert.Equal("Styles:  27", Find(Of Label)(form, "LabelStyles").Text)
            Assert.Equal(14, list.Columns.Count)
            Assert.Equal({"5"}, list.Items.Cast(Of ListViewItem)().Where(Function(row) row.SubItems(0).BackColor = Color.Yellow).Select(Function(row) row.Text))
            ' Cpp's styles run 0 to 19 without gaps, so row 5 is style 5, WORD.
            Assert.Equal("WORD", list.Items(5).SubItems(1).Text)
            Assert.Equal("Hide Styles", Find(Of Button)(form, "Button1").Text)
            Click(form, "Button1")
            Assert.True(Editor(form).Visible And Not list.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub StylesToXmlWritesTheLexerStylesFileAndClipboardTable()
        Dim work As String = NewWorkDir()
        Using form As Form = OpenForm(work)
            Click(form, "Button8")
            ' Cpp is the lexer at start, so the file is Cpp(3)-styles.xml with one Style element
            ' per entry of its 27-name map.
            Dim lines As String() = File.ReadAllLines(Path.Combine(work, "Cpp(3)-styles.xml"))
            Assert.Equal(27, lines.Count(Function(l) l.Contains("<Style Name=")))
            ' RemoveEmptyEntries drops blank lines, so the table counts 29: the lexer name, the
            ' header and 27 style rows, with style 0 at index 2 and style 5 at index 7.
            Dim table As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal("Cpp", table(0))
            Assert.StartsWith("Style No" & vbTab & "Style Name", table(1))
            Assert.Equal("5" & vbTab & "WORD", String.Join(vbTab, table(7).Split(vbTab(0)).Take(2)))
            Assert.Equal(29, table.Length)
        End Using
    End Sub

    <Fact>
    Public Sub AllStylesToXmlWritesEachStyleNameOnceAndKeepsTheLanguage()
        Dim work As String = NewWorkDir()
        Using form As Form = OpenForm(work)
            ' Sql is chosen first so that the label check at the end shows the job leaves the
            ' chosen lexer as it was.
            Choose(form, "Sql")
            Click(form, "Button6")
            ' Splitting on quotes makes element 1 the first attribute value, the style name.
            Dim names As String() = File.ReadAllLines(Path.Combine(work, "DefaultStyles-All.xml")).Where(Function(l) l.Contains("<Style Name=")).Select(Function(l) l.Split(""""c)(1)).ToArray()
            Dim expected As New HashSet(Of String)
            For Each lexer As String In [Enum].GetNames(GetType(ScintillaNET.Lexer))
                ' Setting LexerName rebuilds StyleNameMap for each lexer, so the union is every
                ' name any lexer has, each once.
                Editor(form).Lexing.LexerName = lexer
                expected.UnionWith(Editor(form).Lexing.StyleNameMap.Keys)
            Next
            ' KEYWORD comes after Cpp's COMMENTDOCKEYWORD and is still written.
            Assert.Contains("KEYWORD", names)
            ' Both sides are sorted and the expected side is a set, so a name written twice makes
            ' the lengths differ and the check fail.
            Assert.Equal(expected.OrderBy(Function(n) n), names.OrderBy(Function(n) n))
            Assert.Equal("Lexer: Sql (7)", Find(Of Label)(form, "LabelLexer").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AllLangToXmlWritesALanguageForEachLexer()
        Dim work As String = NewWorkDir()
        Using form As Form = OpenForm(work)
            Click(form, "Button7")
            Dim languages As IEnumerable(Of XElement) = XDocument.Load(Path.Combine(work, "Languages-All.xml")).Root.Elements("Language")
            ' Languages come in alphabetical order, not in lexer number order, where Xml at 5
            ' would stand second.
            Assert.Equal({"Cpp", "MsSql", "Progress", "Sql", "VbScript", "Xml"}, languages.Select(Function(l) l.Attribute("Name").Value))
            ' Each Language element's Lexer names the lexer of the same name.
            Assert.All(languages, Sub(l) Assert.Equal(l.Attribute("Name").Value, l.Element("Lexer").Attribute("LexerName").Value))
        End Using
    End Sub

    <Fact>
    Public Sub TestXmlWritesAndLoadsTheTestLanguage()
        Dim work As String = NewWorkDir()
        Using form As Form = OpenForm(work)
            ' MessageOf closes the box from a timer while Click waits on it, and returns the box's
            ' text.
            Assert.Equal("test.XML file loaded", MessageOf(Sub() Click(form, "Button5")))
            Dim language As XElement = XDocument.Load(Path.Combine(work, "test.xml")).Root.Element("Language")
            ' The file holds seven Keywords lists, list0 to list6, and two styles.
            Assert.Equal({"list0", "list1", "list2", "list3", "list4", "list5", "list6"}, language.Element("Lexer").Elements("Keywords").Select(Function(k) k.Value.Trim()))
            Assert.Equal(2, language.Element("Styles").Elements("Style").Count())
            Assert.Equal("Language: test", Find(Of Label)(form, "LabelLanguage").Text)
            ' The document default, style 32, takes the font as style 0 does.
            Dim styles As ScintillaNET.StyleCollection = Editor(form).Styles
            Assert.Equal(("Arial", 10.0F), (styles(32).FontName, styles(32).Size))
            Assert.Equal(("Arial", 10.0F), (styles(0).FontName, styles(0).Size))
            ' After a second load the editor text begins with the seven keyword lines and then the
            ' built-in test text.
            MessageOf(Sub() Click(form, "Button5"))
            Assert.StartsWith("list0" & vbCrLf & "list1" & vbCrLf & "list2" & vbCrLf & "list3" & vbCrLf & "list4" & vbCrLf & "list5" & vbCrLf & "list6" & vbCrLf & "1234567890", Editor(form).Text)
            ' Splitting on "list0" gives one more piece than there are occurrences, so 1 means the
            ' keyword lines appear once, not once per load.
            Assert.Equal(1, Editor(form).Text.Split({"list0"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub LexerButtonsChangeOnlyTheLexer()
        Using form As Form = OpenForm(NewWorkDir())
            ' Setting a language would copy the default style into every style but 32 and clear
            ' this Bold, so its staying bold shows the buttons set only the lexer.
            Editor(form).Styles(5).Bold = True
            ' Each button's label shows the lexer's name and Scintilla number.
            For Each button As (Name As String, Lexer As String) In {("Button9", "Lexer: Sql (7)"), ("Button10", "Lexer: MsSql (55)"), ("Button12", "Lexer: Progress (83)")}
                Click(form, button.Name)
                Assert.Equal(button.Lexer, Find(Of Label)(form, "LabelLexer").Text)
            Next
            Assert.Equal("Language: Cpp", Find(Of Label)(form, "LabelLanguage").Text)
            Assert.True(Editor(form).Styles(5).Bold)
        End Using
    End Sub

    <Fact>
    Public Sub NextStyleHighlightsEachStyleInTurn()
        Using form As Form = OpenForm(NewWorkDir())
            Dim styles As ScintillaNET.StyleCollection = Editor(form).Styles
            Dim font As String = styles(0).FontName
            ' Button11 steps through the lexer's styles from 0, showing the number in TextBox1 and
            ' the name in Label1, and marks the current style with Arial Black on yellow.
            Click(form, "Button11")
            Assert.Equal(("0", "DEFAULT"), (Find(Of TextBox)(form, "TextBox1").Text, Find(Of Label)(form, "Label1").Text))
            Assert.Equal(("Arial Black", Color.Yellow), (styles(0).FontName, styles(0).BackColor))
            Click(form, "Button11")
            Assert.Equal(("1", "COMMENT"), (Find(Of TextBox)(form, "TextBox1").Text, Find(Of Label)(form, "Label1").Text))
            Assert.Equal(("Arial Black", Color.Yellow), (styles(1).FontName, styles(1).BackColor))
            ' The style left behind gets its font back and the system window colour; Color
            ' equality also compares known-colour state, so this needs the SystemColors.Window
            ' value itself, not Color.White.
            Assert.Equal((font, SystemColors.Window), (styles(0).FontName, styles(0).BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub ResizingKeepsEditorAndListToTheWindow()
        Using form As Form = OpenForm(NewWorkDir())
            ' At 900 by 700 both the editor and the styles list must be 890 by 580: the window
            ' less 10 across and 120 down.
            form.Size = New Size(900, 700)
            For Each name As String In {"Scintilla1", "ListView1"}
                Assert.Equal((form.Width - 10, form.Height - 120), (form.Controls(name).Width, form.Controls(name).Height))
            Next
        End Using
    End Sub
End Class
