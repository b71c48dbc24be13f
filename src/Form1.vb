' A Windows Forms sandbox for exploring the lexers and styles of a ScintillaNET editor. On load it
' reads optional command-line settings for the working directory, an extra language name and a
' default font, puts sample text in the editor, and fills ComboBox1 with the built-in lexer names
' plus any matching language XML files found in WorkDir or its XML subfolder. Choosing an entry
' runs SetLanguage, which applies either a built-in language or an XML configuration, and
' UpdateLanguage then refreshes the labels. The buttons show a style table, write style and
' language XML files, zoom, reset fonts, switch lexers directly, or step a highlight through each
' style; CreateStyleLine, RtnColorStr and QStr format the output for every writer.
Imports ScintillaNET

Public Class Form1

    ''' <summary>
    ''' Base folder for every file read or written. Form1_Load falls back to the current directory
    ''' when this folder holds no files, and it always ends with a backslash after load, because all
    ''' paths are built by plain concatenation.
    ''' </summary>
    Dim WorkDir As String = "C:\ScintillaNET\"  ' Default working directory
    ''' <summary>
    ''' Extra language name that is only offered in ComboBox1 when a matching XML file exists; it
    ''' can be replaced with -Lang: on the command line.
    ''' </summary>
    Dim NewLangName As String = "SQLite"
    ''' <summary>
    ''' Default font used by ResetFonts, by the styles in test.xml, and as the first saved font in
    ''' Button11_Click.
    ''' </summary>
    Dim FnameDefault As String = "Arial"

    ''' <summary>
    ''' Runs once at startup. Settings are resolved in order: default folder, then command-line
    ''' overrides, then the trailing backslash. Only after that are the test text and the combo
    ''' entries loaded, because both depend on WorkDir.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim FilesStr As String = ""
        Dim FileName As String = ""
        Dim LanguageArray As String()
        Dim LanguageName As String

        ListView1.Visible = False ' Hide the listview display
        ' Dir returns an empty string when nothing matches, so a missing or empty default folder
        ' switches to the current directory. This happens before the arguments are parsed, so
        ' -Work: still wins.
        If Dir(WorkDir & "*.*") = "" Then
            WorkDir = CurDir()
        End If
        For Each cmd As String In My.Application.CommandLineArgs
            ' Each option is matched case-insensitively only at the start of the argument, and Mid
            ' from position 7 skips the six-character prefix. For example "-work:D:\Data" gives
            ' "D:\Data". If an option is repeated, the last one wins.
            If InStr(cmd, "-Work:", CompareMethod.Text) = 1 Then WorkDir = Trim(Mid(cmd, 7))
            If InStr(cmd, "-Lang:", CompareMethod.Text) = 1 Then NewLangName = Trim(Mid(cmd, 7))
            If InStr(cmd, "-Font:", CompareMethod.Text) = 1 Then FnameDefault = Trim(Mid(cmd, 7))
            ' A "?" anywhere in any argument shows the help text and stops the program, whatever
            ' other options were given.
            If InStr(cmd, "?") > 0 Then
                cmd = "Command Line options are:" & vbCrLf _
                    & "-work: is the working directory." & vbCrLf _
                    & "   New files are written here." & vbCrLf _
                    & "   You need full rights to this directory." & vbCrLf _
                    & "   The default is C:\ScintillaNET\ or the current directory." & vbCrLf _
                    & "-Lang: is the new ScintillaNET language file." & vbCrLf _
                    & "   The default is SQLite." & vbCrLf _
                    & "-Font: is the default font name for the Scintilla control." & vbCrLf _
                    & "   The default is Arial." & vbCrLf _
                    & "?  anywhere displays this message box." & vbCrLf _
                    & "Note that you need to enclose the option in Quotes" & vbCrLf _
                    & "if that are any spaces in the option." & vbCrLf _
                    & "The program will End/Exit when you close this Message box." & vbCrLf _
                    & vbCrLf _
                    & "Example:" & vbCrLf _
                    & "   -work:C:\ScintillaNET\ -Lang:Sqlite -Font:Arial" & vbCrLf _
                    & vbCrLf _
                    & Application.ProductName & vbCrLf _
                    & "This program is placed in the PUBLIC DOMAIN" & vbCrLf _
                    & "by: Pat Author, www.author.example" & vbCrLf _
                    & "November 2013"

                ' End stops the application at once, so no form is ever shown after the help box
                ' closes.
                MsgBox(cmd)
                End
            End If
        Next

        ' Adding the separator here lets later code write WorkDir & "XML\" safely. For example
        ' "D:\Data" becomes "D:\Data\".
        If Microsoft.VisualBasic.Right(WorkDir, 1) <> "\" Then WorkDir &= "\"
        Me.Text = Application.ProductName & "      " & WorkDir

        ' -------------------------------------------------------
        '  Set up a test text for the scntialla control.
        ' -------------------------------------------------------
        FileName = WorkDir & "SandBox_TestText.txt"
        ' The test text is looked for first in WorkDir and then in the XML subfolder. The second
        ' path is only substituted when the first read gave no text.
        If Dir(FileName) <> "" Then FilesStr = My.Computer.FileSystem.ReadAllText(FileName)
        If FilesStr = "" Then FileName = WorkDir & "XML\SandBox_TestText.txt"
        If Dir(FileName) <> "" Then FilesStr = My.Computer.FileSystem.ReadAllText(FileName)
        ' When neither file supplies text, a built-in sample is used. It mixes SQL, C, HTML, INI,
        ' hash and Basic comment forms so that most lexers have something to colour.
        If FilesStr = "" Then
            FilesStr = "1234567890 () [] {} <>  / \ + - *  = & @ # $ % ^ ! ? # ~ |" & vbCrLf _
                    & "ABCDEF GHIJKLM ""Double quoted string""  'Single Quoted String'  " & vbCrLf _
                    & vbCrLf _
                    & "Select ROWID, Bogus, count(child) as Children, *  from [Employees] where [Name] like '%DOE%' group by state limit 0,100;" & vbCrLf _
                    & vbCrLf _
                    & "CREATE TABLE NewTable (x INTEGER, y, z, PRIMARY KEY(x ASC));" & vbCrLf _
                    & vbCrLf _
                    & "int cFunction ( int x, int y) { return x * y;} " & vbCrLf _
                    & vbCrLf _
                    & "PRAGMA ignore_check_constraints;  -- SQL comment" & vbCrLf _
                    & vbCrLf _
                    & "/* This is a comment for some SQL system as well as the C language */" & vbCrLf _
                    & "<!-- just to be fair we have a HTML comment in as well -->" & vbCrLf _
                    & "; Ini files and some others use semicolons for comment lines" & vbCrLf _
                    & "# some language use a hash sign for comment lines" & vbCrLf _
                    & "/' Freebasic supports block comments '/ " & vbCrLf _
                    & "Basic_Line_Label: ' Most basic use single quote for comments.  "
        End If

        Scintilla1.Text = FilesStr

        ComboBox1.Items.Clear()
        ' Lexer enum names are sorted alphabetically and each one is followed directly by any
        ' "XML: " or "xml: " entries that AddLanguageXML finds for it.
        LanguageArray = System.Enum.GetNames(GetType(Lexer))
        System.Array.Sort(LanguageArray)
        For Each LanguageName In LanguageArray
            ComboBox1.Items.Add(LanguageName)
            AddLanguageXML(LanguageName)
        Next

        ' These fixed names and NewLangName only produce entries when a matching .xml file exists
        ' in one of the two folders.
        AddLanguageXML("arduino")
        AddLanguageXML("js")
        AddLanguageXML("mssql")
        AddLanguageXML("pgsql")
        AddLanguageXML("vbscript")
        AddLanguageXML("xml")
        ' Setting SelectedIndex to 0 just below raises SelectedIndexChanged, so SetLanguage
        ' applies the first sorted entry during load.
        AddLanguageXML(NewLangName)

        '-- Select the first language in the list -----
        ComboBox1.SelectedIndex = 0
        ' The list view sits exactly over the editor, because ShowStyles swaps the two in place.
        ListView1.Left = Scintilla1.Left
        ListView1.Top = Scintilla1.Top
        ' Setting Checked only raises CheckedChanged when the value changes, so the wrap mode and
        ' margin width are also set explicitly below to make sure they hold either way.
        chkLineWrap.Checked = True
        '---------------------------------------------------
        ' Set the scintilla control for an easy to see view.
        Scintilla1.LineWrapping.Mode = LineWrappingMode.Word
        chkLineNumbers.Checked = True
        ' A margin 0 width of 30 shows line numbers. chkLineNumbers toggles the width between 30
        ' and 0.
        Scintilla1.Margins(0).Width = 30
    End Sub

    ''' <summary>
    ''' Adds up to two combo entries for one language name. The prefix case records the folder:
    ''' "XML: " means the XML subfolder and "xml: " means WorkDir, and SetLanguage reads this back.
    ''' For example, if only WorkDir\SQLite.xml exists, the call adds "xml: SQLite". If neither file
    ''' exists, nothing is added.
    ''' </summary>
    Sub AddLanguageXML(ByVal Lang As String)
        Dim FileName As String = WorkDir & "XML\" & Lang & ".xml"
        If Dir(FileName) <> "" Then ComboBox1.Items.Add("XML: " & Lang)
        FileName = WorkDir & Lang & ".xml"
        If Dir(FileName) <> "" Then ComboBox1.Items.Add("xml: " & Lang)
    End Sub

    ''' <summary>
    ''' Shows the configured language name next to the active lexer name and its native lexer
    ''' number. Buttons 9, 10 and 12 change only the lexer, so these labels can differ.
    ''' </summary>
    Sub UpdateLanguage()
        LabelLanguage.Text = "Language: " & Scintilla1.ConfigurationManager.Language
        LabelLexer.Text = "Lexer: " & Scintilla1.Lexing.LexerName & " (" & Scintilla1.NativeInterface.GetLexer().ToString() & ")"
    End Sub

    ''' <summary>
    ''' Writes the current lexer's styles to an XML file and copies the same styles to the clipboard
    ''' as a tab-separated table. The file name carries the lexer name and native number; a lexer
    ''' named cpp with number 3 gives "cpp(3)-styles.xml". The XML subfolder is used only when it
    ''' contains files.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim FileName, XMLFile As String
        Dim i, StyleCount As Integer
        Dim LexerName, Columns, StyleNameMemo As String

        FileName = WorkDir & "XML\" : If Dir(FileName & "*.*") = "" Then FileName = WorkDir
        LexerName = Scintilla1.Lexing.LexerName
        FileName &= LexerName & "(" & Scintilla1.NativeInterface.GetLexer().ToString() & ")-styles.xml"

        ' -------------------------------------------------------------------------- 
        '  Set up the XML file and first few lines 
        ' -------------------------------------------------------------------------- 
        XMLFile = "<?xml version=" & QStr("1.0") & " encoding=" & QStr("utf-8") & "?>" & vbCrLf
        XMLFile &= "<!-- These are all of the styles ScintillaNet Lexer:" & QStr(LexerName) & " -->" & vbCrLf
        XMLFile &= "<!-- The Scintilla.dll uses a Lexer number:" & QStr(Scintilla1.NativeInterface.GetLexer().ToString()) & " -->" & vbCrLf
        XMLFile &= "<!-- The same Scintilla.dll internal lexer may be used for several ScintillaNet languages. -->" & vbCrLf
        XMLFile &= "<!-- The styles with a dot '.' in the name are skipped because they are inherited. -->" & vbCrLf
        XMLFile &= "<!-- ALL attributes (except font name, size and chr set) have been filled in. -->" & vbCrLf
        XMLFile &= "<!-- ScintillaNet Sandbox by: Pat Author, www.author.example -->" & vbCrLf
        XMLFile &= "<ScintillaNET>" & vbCrLf
        XMLFile &= vbTab & "<Language Name=" & QStr(LexerName) & " >" & vbCrLf
        XMLFile &= vbTab & vbTab & "<Styles>" & vbCrLf
        ' Writing with append False replaces any earlier file of the same name. Every later write
        ' in this method appends, so the header, the style lines and the closing tags land in that
        ' order.
        My.Computer.FileSystem.WriteAllText(FileName, XMLFile, False, System.Text.Encoding.UTF8)
        ' This is the tab-separated header for the clipboard copy. Its columns follow the order of
        ' the TabStr row built in CreateStyleLine.
        StyleNameMemo = LexerName & vbCrLf & "Style No" & vbTab & "Style Name" & vbTab & "Note" & vbTab & "Sample" & vbTab & "BackGround" & vbTab _
              & "ForeGround" & vbTab & "Bold" & vbTab & "Italic" & vbTab & "UnderLine" & vbTab & "Eol Fill" & vbCrLf
        '-- Main Loop -----------------------------------------------------------
        StyleCount = Scintilla1.Lexing.StyleNameMap.Count
        For i = 0 To StyleCount - 1
            ' Keys(i) here and Values(i) inside CreateStyleLine are read by the same position, so
            ' the name and style number on one line come from one map entry only while both
            ' enumerations keep the same order.
            Columns = Scintilla1.Lexing.StyleNameMap.Keys(i)
            ' Style names containing a dot are left out of both the XML file and the clipboard
            ' table.
            If InStr(Columns, ".") = 0 Then                 ' if "." found then it is a sub-lexer.
                ' Columns is cleared and passed ByRef as TabStr, and CreateStyleLine fills it with
                ' the tab-separated row for the clipboard table.
                Columns = ""
                My.Computer.FileSystem.WriteAllText(FileName, vbTab & vbTab & vbTab & CreateStyleLine(i, Columns) & vbCrLf, True, System.Text.Encoding.UTF8)
                StyleNameMemo &= Columns & vbCrLf
            End If
        Next i
        ' The clipboard receives the lexer name, the header row and one row per written style,
        ' replacing whatever was there.
        My.Computer.Clipboard.SetText(StyleNameMemo)

        XMLFile = vbTab & vbTab & "</Styles>" & vbCrLf
        XMLFile &= vbTab & "</Language>" & vbCrLf
        XMLFile &= "</ScintillaNET>" & vbCrLf
        My.Computer.FileSystem.WriteAllText(FileName, XMLFile, True, System.Text.Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' The editor fills the form apart from a 10-pixel width and 120-pixel height allowance. The
    ''' list view copies the same size so that toggling between them keeps the layout.
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Scintilla1.Width = Me.Width - 10
        Scintilla1.Height = Me.Height - 120
        ListView1.Width = Scintilla1.Width
        ListView1.Height = Scintilla1.Height
    End Sub

    ''' <summary>
    ''' Word wrapping is on when checked and off otherwise. Form1_Load sets the same initial state.
    ''' </summary>
    Private Sub chkLineWrap_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLineWrap.CheckedChanged
        If chkLineWrap.Checked = True Then
            Scintilla1.LineWrapping.Mode = LineWrappingMode.Word
        Else
            Scintilla1.LineWrapping.Mode = LineWrappingMode.None
        End If

    End Sub

    ''' <summary>
    ''' A width of 30 shows the line-number margin and a width of 0 hides it.
    ''' </summary>
    Private Sub chkLineNumbers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLineNumbers.CheckedChanged
        If chkLineNumbers.Checked = True Then
            Scintilla1.Margins(0).Width = 30
        Else
            Scintilla1.Margins(0).Width = 0
        End If

    End Sub

    ''' <summary>
    ''' Toggles the style table on and off.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ShowStyles()
    End Sub
    '"Style No	Style Name	Note	Sample	BackGround	ForeGround	Bold	Italic	UnderLine	Eol Fill"
    Private Sub ShowStyles()
        ' Toggles between the editor and a table of every entry in the current StyleNameMap. If
        ' the table is already visible, the editor is restored and the method returns, which is
        ' why SetLanguage and Button11_Click call it only when the table is showing. Otherwise the
        ' table is rebuilt from scratch each time.
        Dim i, StyleCount, StandHL As Integer
        Dim ListItem As ListViewItem
        Dim Columns As String()
        Dim StyleNo As Integer

        If ListView1.Visible = True Then
            LabelStyles.Visible = False
            ListView1.Visible = False
            Scintilla1.Visible = True
            Button1.Text = "Show Styles"
            Exit Sub
        End If
        '-- Show Styles -------------
        If TextBox1.Text <> "" Then
            ' Val reads leading digits, so "12x" gives 12 and non-numeric text gives 0, which
            ' highlights style 0. An empty box gives -1, which matches no style.
            StandHL = Val(TextBox1.Text)
        Else
            StandHL = -1
        End If
        StyleCount = Scintilla1.Lexing.StyleNameMap.Count
        LabelStyles.Text = "Styles: " & Str(StyleCount)
        ListView1.Clear()
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.Sorting = SortOrder.None
        ' SetColHeader addresses each new column through ColNumb. Without this reset after
        ' Columns.Clear, it would index past the columns that exist.
        ColNumb = 0
        SetColHeader("Name", 50)
        SetColHeader("Used As", 150)
        SetColHeader("Example", 100)
        SetColHeader("Font", 60)
        SetColHeader("CharacterSet", 75)
        SetColHeader("Size", 40)
        SetColHeader("Bold", 50)
        SetColHeader("Italic", 50)
        SetColHeader("UnderLine", 50)
        SetColHeader("Case", 50)
        SetColHeader("Background", 80)
        SetColHeader("Foreground", 80)
        SetColHeader("Visible", 80)
        SetColHeader("Eol Filled", 100)
        For i = 0 To StyleCount - 1
            ' Values(i) gives the style number for the name at Keys(i), and every attribute below
            ' is read from Styles at that number.
            StyleNo = Scintilla1.Lexing.StyleNameMap.Values(i)
            ' The 14 cells follow the 14 headers above in order. Background uses RtnColorStr with
            ' 1 and Foreground uses the default 0. The third cell is fixed sample text that gets
            ' restyled below.
            Columns = {Scintilla1.Styles(StyleNo).ToString(),
                       Scintilla1.Lexing.StyleNameMap.Keys(i),
                       "(ABC123abc}", Scintilla1.Styles(StyleNo).FontName,
                       Scintilla1.Styles(StyleNo).CharacterSet.ToString(),
                       Scintilla1.Styles(StyleNo).Size.ToString(),
                       Scintilla1.Styles(StyleNo).Bold.ToString(),
                       Scintilla1.Styles(StyleNo).Italic.ToString(),
                       Scintilla1.Styles(StyleNo).Underline.ToString(),
                       Scintilla1.Styles(StyleNo).Case.ToString(),
                       RtnColorStr(StyleNo, 1),
                       RtnColorStr(StyleNo),
                       Scintilla1.Styles(StyleNo).IsVisible.ToString(),
                       Scintilla1.Styles(StyleNo).IsSelectionEolFilled.ToString()}

            ListItem = New ListViewItem(Columns)
            ' With this off, the Example cell can show the sample in the style's own font and
            ' colours while the other cells keep the list defaults.
            ListItem.UseItemStyleForSubItems = False
            ListItem.SubItems(2).Font = Scintilla1.Styles(StyleNo).Font
            ListItem.SubItems(2).BackColor = Scintilla1.Styles(StyleNo).BackColor
            ListItem.SubItems(2).ForeColor = Scintilla1.Styles(StyleNo).ForeColor
            ' Only the number cell of the style whose number was typed in TextBox1 turns yellow.
            If StandHL = StyleNo Then
                ListItem.SubItems(0).BackColor = Color.Yellow
            End If
            ListView1.Items.Add(ListItem)
        Next i
        LabelLanguage.Visible = True
        LabelLexer.Visible = True
        LabelStyles.Visible = True
        ListView1.Visible = True
        Scintilla1.Visible = False
        Button1.Text = "Hide Styles"
    End Sub

    ''' <summary>
    ''' Number of columns already added by SetColHeader. ShowStyles resets it after clearing the
    ''' columns.
    ''' </summary>
    Dim ColNumb As Integer
    ''' <summary>
    ''' Adds one column and sets its text and width by index. This relies on ColNumb matching the
    ''' current column count before the call.
    ''' </summary>
    Private Sub SetColHeader(ByVal Nm As String, ByVal Wd As Integer)
        ListView1.Columns.Add(New ColumnHeader)
        ListView1.Columns(ColNumb).Text = Nm
        ListView1.Columns(ColNumb).Width = Wd
        ColNumb += 1
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Zooms the editor one step in; Button3 zooms one step out.
        Scintilla1.Commands.Execute(BindableCommand.ZoomIn)
    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Scintilla1.Commands.Execute(BindableCommand.ZoomOut)
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Applies the fixed font setup below.
        ResetFonts()
    End Sub

    ''' <summary>
    ''' Gives all 256 style numbers a known font. Style 32 gets FnameDefault at size 10, 33 to 37
    ''' get Courier New at 9, 38 gets Tahoma at 8.25, and 0 to 31 and 39 to 255 get FnameDefault at
    ''' "10", converted from the string FSize.
    ''' </summary>
    Private Sub ResetFonts()
        Static State As Boolean = True
        Dim FSize As String = "10"
        Dim i As Integer

        Scintilla1.Styles(32).FontName = FnameDefault
        Scintilla1.Styles(32).Size = 10

        Scintilla1.Styles(33).FontName = "Courier New"
        Scintilla1.Styles(33).Size = 9
        Scintilla1.Styles(34).FontName = "Courier New"
        Scintilla1.Styles(34).Size = 9
        Scintilla1.Styles(35).FontName = "Courier New"
        Scintilla1.Styles(35).Size = 9
        Scintilla1.Styles(36).FontName = "Courier New"
        Scintilla1.Styles(36).Size = 9
        Scintilla1.Styles(37).FontName = "Courier New"
        Scintilla1.Styles(37).Size = 9
        Scintilla1.Styles(38).FontName = "Tahoma"
        Scintilla1.Styles(38).Size = 8.25
        For i = 0 To 31
            Scintilla1.Styles(i).FontName = FnameDefault
            Scintilla1.Styles(i).Size = FSize
        Next
        For i = 39 To 255
            Scintilla1.Styles(i).FontName = FnameDefault
            Scintilla1.Styles(i).Size = FSize
        Next
        ' The static State flag makes only the first call in the form's lifetime add three zoom-in
        ' steps. Later calls only reset the fonts.
        If State Then
            Scintilla1.Commands.Execute(BindableCommand.ZoomIn)
            Scintilla1.Commands.Execute(BindableCommand.ZoomIn)
            Scintilla1.Commands.Execute(BindableCommand.ZoomIn)
            State = False
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Every change of the combo selection, including the one made during load, applies that
        ' language.
        SetLanguage()
    End Sub

    ''' <summary>
    ''' Applies the language named by the combo text. Entries starting with "xml:" (in either case)
    ''' are loaded from an XML file, and anything else is treated as a built-in language name.
    ''' Afterwards the highlight state shared with Button11_Click is cleared and the labels are
    ''' refreshed.
    ''' </summary>
    Sub SetLanguage()
        Dim ChoiceStr, ChoicePre As String
        Dim File1 As String

        ' The table is closed first so that it never shows the styles of the previous language.
        If ListView1.Visible = True Then ShowStyles() ' Close up the list view
        '-- set language ------- 
        ChoiceStr = ComboBox1.Text
        If InStr(ChoiceStr, "xml:", CompareMethod.Text) = 1 Then
            ' ChoicePre keeps the case of the prefix: "XML" picks the XML subfolder and "xml"
            ' picks WorkDir, matching how AddLanguageXML labels the entries.
            ChoicePre = Trim(Mid(ChoiceStr, 1, 3))
            ' Position 5 is the space after the four-character prefix, and Trim removes it. For
            ' example "XML: SQLite" gives ChoicePre "XML" and ChoiceStr "SQLite".
            ChoiceStr = Trim(Mid(ChoiceStr, 5))
            ' -------------------------------------------------------------------------------------------------
            ' A ScintillaNET language file is an XML file.  It is placed in the same file as scintllia.dll
            ' The file is named the same as the language with an xml file type. 
            ' The file itself contains a list of languages and their "lexer" associations.
            ' 
            ' The file name should be the same as the language name.
            ' The XML file contains the language, lexer, key word lists and style definitions.
            ' It is more like an configuration file.
            ' -------------------------------------------------------------------------------------------------
            If ChoicePre = "XML" Then File1 = WorkDir & "XML\" Else File1 = WorkDir
            ' When the file is missing, a message is shown and the previous language stays active,
            ' although the resets at the end still run.
            If Dir(File1 & ChoiceStr & ".xml") = "" Then
                MsgBox("Unable to locate language file: " & File1 & ChoiceStr & ".xml")
            Else
                ' CustomLocation is set before Language so the configuration is read from the
                ' chosen folder. It is cleared again below.
                Scintilla1.ConfigurationManager.CustomLocation = File1
                Scintilla1.ConfigurationManager.Language = ChoiceStr
                ' An optional "<name>_TestText.txt" in the same folder replaces the editor text,
                ' but only when it is not empty.
                If Dir(File1 & ChoiceStr & "_TestText.txt") <> "" Then
                    ChoiceStr = My.Computer.FileSystem.ReadAllText(File1 & ChoiceStr & "_TestText.txt")
                    If ChoiceStr <> "" Then Scintilla1.Text = ChoiceStr
                End If
                Scintilla1.ConfigurationManager.CustomLocation = "" ' This needs to be cleared for any ScintillaNET languages in the scintilla.dll internal code
                ' Button5 builds test.xml from a built-in lexer name, so it is disabled while an
                ' XML language is active. WriteTestXML also refuses such entries.
                Button5.Enabled = False
            End If
        Else
            ' ----------------------------------------------------
            ' The statement below this is the Scintilla.DLL internal language names
            '  Example: Scintilla1.ConfigurationManager.Language = "xml"
            ' ----------------------------------------------------
            Scintilla1.ConfigurationManager.Language = ChoiceStr 'Set the internal language.
            Button5.Enabled = True
        End If
        ' Clearing TextBox1 makes Button11_Click restart its cycle on the next click and leaves
        ' ShowStyles with no highlight.
        TextBox1.Text = ""
        Label1.Text = ""
        LabelStyles.Visible = False
        UpdateLanguage()
    End Sub

    ''' <summary>
    ''' Loads a generated test language so you can see which style the lexer gives each keyword
    ''' list. CustomLocation is set to the full path that WriteTestXML returns, the language "test"
    ''' is applied, and then the location is cleared. An empty return means an XML entry is
    ''' selected.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim FileName As String = WriteTestXML()
        If FileName = "" Then
            MsgBox("This function only supports Scintilla internal Lexers.")
            Exit Sub
        End If
        Scintilla1.ConfigurationManager.CustomLocation = FileName
        Scintilla1.ConfigurationManager.Language = "test"
        Scintilla1.ConfigurationManager.CustomLocation = ""
        ' Words list0 to list6 are added at the top once, matching the one word in each keyword
        ' list of test.xml, so that each list's colouring shows. The check on "list0" stops
        ' repeated clicks from stacking copies.
        If InStr(Scintilla1.Text, "list0") = 0 Then
            Scintilla1.Text = "list0" & vbCrLf _
            & "list1" & vbCrLf _
            & "list2" & vbCrLf _
            & "list3" & vbCrLf _
            & "list4" & vbCrLf _
            & "list5" & vbCrLf _
            & "list6" & vbCrLf _
            & Scintilla1.Text
        End If
        MsgBox("test.XML file loaded")
        TextBox1.Text = ""
        Label1.Text = ""
        UpdateLanguage()

    End Sub
    ''' <summary>
    ''' Builds and overwrites test.xml, choosing the XML subfolder only when it holds files, and
    ''' returns its path, or "" when an XML entry is selected. The file defines a language named
    ''' Test using the selected lexer, seven keyword lists numbered 0 to 6 that each hold the single
    ''' word "list&lt;n&gt;", and DEFAULT and DOCUMENT_DEFAULT styles in FnameDefault at size 10.
    ''' </summary>
    Function WriteTestXML() As String
        Dim i As Integer
        Dim FileName, Choice, ReadOut As String
        ' ------------------------------------------------------------------------------------------------------------------
        '  Create a test Language File what will read in keywords into different lists
        '  Since the lists come from the internal lexer they may referance the LexerName 
        '  Use the Scintilla.dll internal Language name.
        '  The Scintilla.dll lists derive the keyword types automaticaly from the lexer internal language.
        ' ------------------------------------------------------------------------------------------------------------------
        If InStr(ComboBox1.Text, "xml:", CompareMethod.Text) = 1 Then Return ""
        '-- Create a test language --------
        FileName = WorkDir & "XML\"
        If Dir(FileName & "*.*") = "" Then FileName = WorkDir ' Checking for an XML sub-directory
        FileName = FileName & "test.xml"
        Choice = ComboBox1.Text
        ReadOut = "<?xml version=" & QStr("1.0") & " encoding=" & QStr("utf-8") & " ?>" & vbCrLf
        ReadOut &= "<!-- This is a minimal language configuration file for ScintillaNET -->" & vbCrLf
        ReadOut &= "<!-- It is intended to be used to determine the styles used for each keyword list -->" & vbCrLf
        ReadOut &= "<!-- For this to work the language and lexer names must be specified -->" & vbCrLf
        ReadOut &= "<ScintillaNET>" & vbCrLf
        ReadOut &= vbTab & "<Language Name=" & QStr("Test") & " >" & vbCrLf
        ' The combo text, which is a built-in lexer name here, becomes the LexerName attribute.
        ReadOut &= vbTab & vbTab & "<Lexer LexerName=" & QStr(Choice) & " LineCommentPrefix=" & QStr(" /") & " StreamCommentPrefix=" & QStr("/* ") & " StreamCommentSuffix=" & QStr(" */") & " >" & vbCrLf
        For i = 0 To 6      ' Fill in 7 keyword tags
            ReadOut &= vbTab & vbTab & vbTab & "<Keywords List=" & QStr(i.ToString()) & " >" & vbCrLf
            ReadOut &= vbTab & vbTab & vbTab & vbTab & "list" & i.ToString() & vbCrLf
            ReadOut &= vbTab & vbTab & vbTab & "</Keywords>" & vbCrLf
        Next
        '-- Set up a default style -------- 
        ReadOut &= vbTab & vbTab & "</Lexer>" & vbCrLf
        ReadOut &= vbTab & vbTab & "<Styles>" & vbCrLf
        ReadOut &= vbTab & vbTab & vbTab & "<Style Name=" & QStr("DEFAULT") & " FontName=" & QStr(FnameDefault) & " FontSize=" & QStr("10") & " />" & vbCrLf
        ReadOut &= vbTab & vbTab & vbTab & "<Style Name=" & QStr("DOCUMENT_DEFAULT") & " FontName=" & QStr(FnameDefault) & " FontSize=" & QStr("10") & " />" & vbCrLf
        ReadOut &= vbTab & vbTab & "</Styles>" & vbCrLf
        ReadOut &= "</Language>" & vbCrLf
        ReadOut &= "</ScintillaNET>"
        '--- Write Test . XML ------------------------
        My.Computer.FileSystem.WriteAllText(FileName, ReadOut, False, System.Text.Encoding.UTF8)
        Return FileName
    End Function

    ''' <summary>
    ''' Writes Languages-All.xml, which has one Language element per sorted Lexer enum name, each
    ''' naming a lexer of the same name. It then reapplies the combo's current selection through
    ''' SetLanguage.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim NameList As String()
        Dim LanguageName, FileName, XMLFile As String

        ' ------------------------------------------------------------------------------------------------------------------
        '  ALL languages go into a single XML file with minimal information.
        '  This allows you to easy cut and pase a single langauge from this file to your own language file.
        ' ------------------------------------------------------------------------------------------------------------------

        '-- Create the language list file --------
        FileName = WorkDir & "XML\"
        If Dir(FileName & "*.*") = "" Then FileName = WorkDir ' Checking for an XML sub-directory
        FileName = FileName & "Languages-All.xml"
        XMLFile = "<?xml version=" & QStr("1.0") & " encoding=" & QStr("utf-8") & " ?>" & vbCrLf
        XMLFile &= "<!-- This is a minimal language configuration file for ScintillaNET -->" & vbCrLf
        XMLFile &= "<!-- It is actually more of a list thatn a configuration file. -->" & vbCrLf
        XMLFile &= "<!-- ScintillaNet Sandbox by: Pat Author, www.author.example -->" & vbCrLf
        XMLFile &= "<ScintillaNET>" & vbCrLf
        '-- Get scintilla's list of lexers ------------------ 
        NameList = System.Enum.GetNames(GetType(Lexer))
        System.Array.Sort(NameList)
        For Each LanguageName In NameList
            XMLFile &= vbTab & "<Language Name=" & QStr(LanguageName) & " >" & vbCrLf
            XMLFile &= vbTab & vbTab & "<Lexer LexerName=" & QStr(LanguageName) & "/>" & vbCrLf
            XMLFile &= vbTab & "</Language>" & vbCrLf & vbCrLf
        Next
        XMLFile &= "</ScintillaNET>"
        ' Append False replaces any earlier copy of the file.
        My.Computer.FileSystem.WriteAllText(FileName, XMLFile, False, System.Text.Encoding.UTF8)
        SetLanguage()

    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' Writes the combined default style file.
        WriteAllStyles()
    End Sub

    ''' <summary>
    ''' Switches the editor through every sorted built-in language and writes each dot-free style
    ''' name only once, taking the first lexer that defines it. The final SetLanguage call is needed
    ''' because the loop leaves the last lexer in the list active; it restores the combo's choice.
    ''' </summary>
    Private Sub WriteAllStyles()
        Dim i, StyleCount As Integer
        Dim StyleNamesFound As String
        Dim FileName, StyleStr As String
        '===== For ALL of the Languages and lexers eget this data =========================================================
        Dim NameList As String()
        Dim LanguageName, XMLFile As String

        ' Running list of names already written. Each new name is appended after ", ", following
        ' this first placeholder.
        StyleNamesFound = "start_h1"                ' Collects the style names already found


        '-- Create the default styles file --------
        FileName = WorkDir & "XML\"
        If Dir(FileName & "*.*") = "" Then FileName = WorkDir ' Checking for an XML sub-directory
        FileName = FileName & "DefaultStyles-All.xml"
        XMLFile = "<?xml version=" & QStr("1.0") & " encoding=" & QStr("utf-8") & "?>" & vbCrLf
        XMLFile &= "<!-- These are all of the styles from ScintillaNet. -->" & vbCrLf
        XMLFile &= "<!-- The first occurence of each style in Language order is used. -->" & vbCrLf
        XMLFile &= "<!-- The ones with a dot '.' in the name because are skipped because they are inherited. -->" & vbCrLf
        XMLFile &= "<!-- ALL attributes (except font name, size and chr set) have been filled in. -->" & vbCrLf
        XMLFile &= "<!-- ScintillaNet Sandbox by: Pat Author, www.author.example -->" & vbCrLf
        XMLFile &= "<ScintillaNET>" & vbCrLf
        XMLFile &= vbTab & "<Language Name=" & QStr("default") & " >" & vbCrLf
        XMLFile &= vbTab & vbTab & "<Styles>" & vbCrLf
        My.Computer.FileSystem.WriteAllText(FileName, XMLFile, False, System.Text.Encoding.UTF8)
        '-- Go throug the list of lexers 
        NameList = System.Enum.GetNames(GetType(Lexer))
        System.Array.Sort(NameList)
        For Each LanguageName In NameList
            ' Setting Language reloads StyleNameMap and Styles, so CreateStyleLine below reads
            ' this lexer's values.
            Scintilla1.ConfigurationManager.Language = LanguageName
            StyleCount = Scintilla1.Lexing.StyleNameMap.Count
            For i = 0 To StyleCount - 1
                StyleStr = Scintilla1.Lexing.StyleNameMap.Keys(i)
                If InStr(StyleStr, ".") = 0 Then
                    ' StyleNamesFound collects the names already written, so the first lexer in sorted
                    ' order that uses a style name supplies its line.
                    If InStr(StyleNamesFound & ", ", ", " & StyleStr & ", ") = 0 Then   ' is it not in our already found style names (whole names only).
                        StyleNamesFound &= ", " & StyleStr
                        My.Computer.FileSystem.WriteAllText(FileName, vbTab & vbTab & vbTab & CreateStyleLine(i) & vbCrLf, True, System.Text.Encoding.UTF8)
                    Else
                        '------------------------------------------------------------------------------------------------------------------
                        '  Duplicates 1) Some styles are the same because they are inherited.  However
                        '  even though the style is the same you may want the keyword list to be the same for the different languages 
                        '  too.  I suggest that you use the first occurance of the style for your default style.  The other
                        '  styles that follow may modify your default style. You may need to cut and paste these styles back 
                        '  into your language style XLM file for you new language and modify it as needed.
                        '
                        '  Dupicates 2) some language use the same style name for a different meaning.  So far I found a couple
                        '  of style names that have different meaning to the name implies.
                        '------------------------------------------------------------------------------------------------------------------
                    End If
                End If
            Next
        Next
        '======= End all Lexers ========================================================================================
        XMLFile = vbTab & vbTab & "</Styles>" & vbCrLf
        XMLFile &= vbTab & "</Language>" & vbCrLf
        XMLFile &= "</ScintillaNET>" & vbCrLf
        My.Computer.FileSystem.WriteAllText(FileName, XMLFile, True, System.Text.Encoding.UTF8)
        SetLanguage()
    End Sub

    ''' <summary>
    ''' Turns entry J of the current StyleNameMap into one XML Style element and, through TabStr,
    ''' into one tab-separated row. The XML writes the name, Bold, Italic, UnderLine, EolFilled,
    ''' ForeColor and BackColor; font name and size are not written. Callers that leave out TabStr,
    ''' such as WriteAllStyles, get only the XML.
    ''' </summary>
    Private Function CreateStyleLine(ByVal J As Integer, Optional ByRef TabStr As String = "") As String

        ' ---------------------------------------------------------------------------
        '    This function should specify ALL of the attributes of a style.
        '    The only exception for this would be because the font is not available
        '          on this PC.    
        ' ---------------------------------------------------------------------------

        Dim StyleNo As Integer = Scintilla1.Lexing.StyleNameMap.Values(J)
        Dim StyleName, EFilled As String
        Dim BoldStr, ItalicStr, UnderLineStr, CaseStr, VisibleStr As String
        StyleName = Scintilla1.Lexing.StyleNameMap.Keys(J)

        BoldStr = Scintilla1.Styles(StyleNo).Bold.ToString()
        ItalicStr = Scintilla1.Styles(StyleNo).Italic.ToString()
        UnderLineStr = Scintilla1.Styles(StyleNo).Underline.ToString()
        CaseStr = Scintilla1.Styles(StyleNo).Case.ToString()
        VisibleStr = Scintilla1.Styles(StyleNo).IsVisible.ToString()
        EFilled = Scintilla1.Styles(StyleNo).IsSelectionEolFilled.ToString()

        Dim NewStyle As String
        NewStyle = "<Style Name=" & QStr(StyleName) _
               & " Bold=" & QStr(BoldStr) _
               & " Italic=" & QStr(ItalicStr) _
               & " UnderLine=" & QStr(UnderLineStr) _
               & " EolFilled=" & QStr(EFilled) _
               & " ForeColor=" & QStr(RtnColorStr(StyleNo, 0)) _
               & " BackColor=" & QStr(RtnColorStr(StyleNo, 1)) _
               & " />"

        ' The three tabs after the name leave the Note and Sample cells empty, so the row lines up
        ' with the header built in Button8_Click. The background colour comes before the
        ' foreground, just as in that header.
        TabStr = StyleNo.ToString() _
               & vbTab & StyleName _
               & vbTab & vbTab & vbTab & RtnColorStr(StyleNo, 1) _
               & vbTab & RtnColorStr(StyleNo, 0) _
               & vbTab & BoldStr _
               & vbTab & ItalicStr _
               & vbTab & UnderLineStr _
               & vbTab & EFilled
        Return NewStyle
    End Function
    ''' <summary>
    ''' Wraps a value in double quotes for use as an XML attribute, so 1.0 becomes "1.0".
    ''' </summary>
    Private Function QStr(ByVal Q As String) As String
        Return """" & Q & """"
    End Function
    '--- Create the color text from the Color object ------------------
    Private Function RtnColorStr(ByVal StyleNo As Integer, Optional ByVal ForeOrBack As Integer = 0) As String
        ' Returns a style's foreground colour when ForeOrBack is 0 and its background colour for
        ' any other value. Color.ToString gives "Color [Red]" for named colours, and Mid from 8
        ' plus dropping the last character leaves "Red". Unnamed colours give "Color [A=...,
        ' R=..., ...]" instead, so they are rebuilt from ToArgb as six hex digits. For example,
        ' FF008000 becomes "#008000", and the zero padding keeps short hex values at six digits.
        Dim ColorStr As String
        Dim ColorI As Integer

        If ForeOrBack = 0 Then
            ColorStr = Scintilla1.Styles(StyleNo).ForeColor.ToString()
            ColorI = Scintilla1.Styles(StyleNo).ForeColor.ToArgb()
        Else
            ColorStr = Scintilla1.Styles(StyleNo).BackColor.ToString()
            ColorI = Scintilla1.Styles(StyleNo).BackColor.ToArgb()
        End If
        ColorStr = Mid(ColorStr, 8)
        ColorStr = Trim(Mid(ColorStr, 1, Len(ColorStr) - 1))
        If InStr(ColorStr, "A=") > 0 Then
            ColorStr = "#" & Strings.Right("000000" & Hex(ColorI), 6)
        End If
        ' Pure white and black are written by name rather than as hex.
        If ColorStr = "#FFFFFF" Then ColorStr = "White"
        If ColorStr = "#000000" Then ColorStr = "Black"
        Return ColorStr
    End Function

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        ' Sets only the lexer, leaving the configured language unchanged, so the two labels can
        ' show different names afterwards. Buttons 10 and 12 do the same with other lexer names.
        Scintilla1.Lexing.LexerName = "SQL"
        UpdateLanguage()
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Scintilla1.Lexing.LexerName = "MSSQL"
        UpdateLanguage()
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Scintilla1.Lexing.LexerName = "Progress"
        UpdateLanguage()
    End Sub

    ''' <summary>
    ''' Steps a highlight through the current lexer's styles. Each click restores the previously
    ''' highlighted style's saved font and back colour, moves to the next map entry, saves that
    ''' entry's values, and shows it as Arial Black on yellow. TextBox1 holds the number of the
    ''' highlighted style, so clearing or editing it changes what gets restored. The static arrays
    ''' keep a copy of the map order.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        Dim Ckey As KeyValuePair(Of String, Integer)
        Dim StyleNo As Integer = 0
        Static KeyIndex As Integer = 0
        Static WorkColor As Color = Color.White
        Static WorkFontName As String = FnameDefault
        Static CurLex As String = ""
        Static KeyStyle() As Integer
        Static KeyName() As String

        If ListView1.Visible = True Then ShowStyles() ' Close up the list view
        ' The cycle restarts whenever the lexer has changed or TextBox1 is empty, which
        ' SetLanguage and Button5_Click both arrange.
        If Scintilla1.Lexing.LexerName <> CurLex Or TextBox1.Text = "" Then
            ' Start up a new Lexer type.
            CurLex = Scintilla1.Lexing.LexerName   ' Current Lexer may have changed
            TextBox1.Text = ""
            ' The map count sizes the arrays, and the loop then leaves KeyIndex equal to that
            ' count. For example, with 3 entries the loop ends at 3, the increment below makes it
            ' 4, and it wraps to 0, so the first click shows entry 0 and later clicks show 1, 2,
            ' 0.
            KeyIndex = Scintilla1.Lexing.StyleNameMap.Count
            ReDim KeyStyle(KeyIndex - 1)
            ReDim KeyName(KeyIndex - 1)
            KeyIndex = 0
            For Each Ckey In Scintilla1.Lexing.StyleNameMap
                KeyStyle(KeyIndex) = Ckey.Value
                KeyName(KeyIndex) = Ckey.Key
                ' Any style still showing Arial Black from an earlier cycle gets the last saved
                ' font and colour back.
                If Scintilla1.Styles(KeyStyle(KeyIndex)).FontName = "Arial Black" Then
                    Scintilla1.Styles(KeyStyle(KeyIndex)).FontName = WorkFontName
                    Scintilla1.Styles(KeyStyle(KeyIndex)).BackColor = WorkColor
                End If
                KeyIndex += 1
            Next
        End If
        ' Restores the style currently named in TextBox1 with the values saved on the previous
        ' click.
        If TextBox1.Text <> "" Then
            StyleNo = Val(TextBox1.Text)
            Scintilla1.Styles(StyleNo).FontName = WorkFontName
            Scintilla1.Styles(StyleNo).BackColor = WorkColor
        End If
        KeyIndex = KeyIndex + 1
        If KeyIndex >= Scintilla1.Lexing.StyleNameMap.Count Then KeyIndex = 0
        StyleNo = KeyStyle(KeyIndex)
        ' The values are saved before being overwritten so the next click can put them back.
        WorkColor = Scintilla1.Styles(StyleNo).BackColor
        WorkFontName = Scintilla1.Styles(StyleNo).FontName
        Scintilla1.Styles(StyleNo).FontName = "Arial Black"
        Scintilla1.Styles(StyleNo).BackColor = Color.Yellow
        TextBox1.Text = StyleNo.ToString()
        Label1.Text = KeyName(KeyIndex)
        Label1.Visible = True
        TextBox1.Visible = True
    End Sub
End Class
