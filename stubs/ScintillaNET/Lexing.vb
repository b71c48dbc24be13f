' Stand-in for the ScintillaNET editor control's lexers and language files (see Scintilla.vb):
' each lexer's style names and numbers, and the looks a language file gives them. Nothing is
' lexed and keyword lists are not kept.
Imports System.IO

''' <summary>The lexers by name, with Scintilla's lexer numbers.</summary>
Public Enum Lexer
    Cpp = 3
    Xml = 5
    Sql = 7
    VbScript = 28
    MsSql = 55
    Progress = 83
End Enum

Public Class Lexing
    ' Each lexer's own styles, names and numbers as in Scintilla's SciLexer.h, then the predefined ones.
    Private Shared ReadOnly LexerStyles As New Dictionary(Of Lexer, String) From {
        {Lexer.Cpp, "DEFAULT 0, COMMENT 1, COMMENTLINE 2, COMMENTDOC 3, NUMBER 4, WORD 5, STRING 6, CHARACTER 7, UUID 8, PREPROCESSOR 9, OPERATOR 10, IDENTIFIER 11, STRINGEOL 12, VERBATIM 13, REGEX 14, COMMENTLINEDOC 15, WORD2 16, COMMENTDOCKEYWORD 17, COMMENTDOCKEYWORDERROR 18, GLOBALCLASS 19"},
        {Lexer.Xml, "DEFAULT 0, TAG 1, TAGUNKNOWN 2, ATTRIBUTE 3, ATTRIBUTEUNKNOWN 4, NUMBER 5, DOUBLESTRING 6, SINGLESTRING 7, OTHER 8, COMMENT 9, ENTITY 10, TAGEND 11, XMLSTART 12, XMLEND 13, CDATA 17, QUESTION 18, VALUE 19"},
        {Lexer.Sql, "DEFAULT 0, COMMENT 1, COMMENTLINE 2, COMMENTDOC 3, NUMBER 4, WORD 5, STRING 6, CHARACTER 7, SQLPLUS 8, SQLPLUS_PROMPT 9, OPERATOR 10, IDENTIFIER 11, SQLPLUS_COMMENT 13, COMMENTLINEDOC 15, WORD2 16, COMMENTDOCKEYWORD 17, COMMENTDOCKEYWORDERROR 18, USER1 19, USER2 20, USER3 21, USER4 22, QUOTEDIDENTIFIER 23, QOPERATOR 24"},
        {Lexer.VbScript, "DEFAULT 0, COMMENT 1, NUMBER 2, KEYWORD 3, STRING 4, PREPROCESSOR 5, OPERATOR 6, IDENTIFIER 7, DATE 8, STRINGEOL 9, KEYWORD2 10, KEYWORD3 11, KEYWORD4 12"},
        {Lexer.MsSql, "DEFAULT 0, COMMENT 1, LINE_COMMENT 2, NUMBER 3, STRING 4, OPERATOR 5, IDENTIFIER 6, VARIABLE 7, COLUMN_NAME 8, STATEMENT 9, DATATYPE 10, SYSTABLE 11, GLOBAL_VARIABLE 12, FUNCTION 13, STORED_PROCEDURE 14, DEFAULT_PREF_DATATYPE 15, COLUMN_NAME_2 16"},
        {Lexer.Progress, "DEFAULT 0, NUMBER 1, WORD 2, STRING 3, CHARACTER 4, PREPROCESSOR 5, OPERATOR 6, IDENTIFIER 7, BLOCK 8, END 9, COMMENT 10, TASKMARKER 11, LINECOMMENT 12"}}
    Private Const PredefinedStyles As String = "DOCUMENT_DEFAULT 32, LINENUMBER 33, BRACELIGHT 34, BRACEBAD 35, CONTROLCHAR 36, INDENTGUIDE 37, CALLTIP 38"

    Private _lexerName As String = ""
    Friend Lexer As Lexer

    ''' <summary>Style name to style number for the current lexer; empty before a lexer is set.</summary>
    Public ReadOnly Property StyleNameMap As New Dictionary(Of String, Integer)

    ''' <summary>The Lexer name that matches a name, ignoring case, or Nothing.</summary>
    Friend Shared Function FindLexer(name As String) As String
        Return [Enum].GetNames(GetType(Lexer)).FirstOrDefault(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Set by name, ignoring case; only the style map and the lexer number change.</summary>
    Public Property LexerName As String
        Get
            Return _lexerName
        End Get
        Set(value As String)
            Dim name As String = FindLexer(value)
            If name Is Nothing Then Throw New ArgumentException("Unknown lexer: " & value, NameOf(value))
            _lexerName = name
            Lexer = CType([Enum].Parse(GetType(Lexer), name), Lexer)
            StyleNameMap.Clear()
            For Each entry As String In (LexerStyles(Lexer) & ", " & PredefinedStyles).Split(","c)
                Dim parts As String() = entry.Trim().Split(" "c)
                StyleNameMap.Add(parts(0), CInt(parts(1)))
            Next
        End Set
    End Property
End Class

Public Class NativeInterface
    Private ReadOnly Lexing As Lexing

    Friend Sub New(lexing As Lexing)
        Me.Lexing = lexing
    End Sub

    ''' <summary>The current lexer's number, 0 before a lexer is set.</summary>
    Public Function GetLexer() As Integer
        Return Lexing.Lexer
    End Function
End Class

Public Class ConfigurationManager
    Private ReadOnly Owner As Scintilla
    Private _language As String = ""

    Friend Sub New(owner As Scintilla)
        Me.Owner = owner
    End Sub

    ''' <summary>A folder that holds language files, or one language file; "" for none.</summary>
    Public Property CustomLocation As String = ""

    ''' <summary>
    ''' Every style takes the default style's looks; a Lexer name sets that lexer; then the language
    ''' file, when CustomLocation is set, gives its lexer and its styles' looks.
    ''' </summary>
    Public Property Language As String
        Get
            Return _language
        End Get
        Set(value As String)
            _language = value
            For i As Integer = 0 To 255
                If i <> 32 Then Owner.Styles(i).CopyFrom(Owner.Styles.Default)
            Next
            If Lexing.FindLexer(value) IsNot Nothing Then Owner.Lexing.LexerName = value
            If CustomLocation <> "" Then LoadFile(value)
            Owner.ApplyFont()
        End Set
    End Property

    Private Sub LoadFile(language As String)
        Dim path As String = If(File.Exists(CustomLocation), CustomLocation, CustomLocation & language & ".xml")
        Dim document As XDocument = XDocument.Parse(File.ReadAllText(path))
        For Each element As XElement In document.Root.Elements("Language")
            If Not String.Equals(CStr(element.Attribute("Name")), language, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim lexerElement As XElement = element.Element("Lexer")
            If lexerElement IsNot Nothing Then Owner.Lexing.LexerName = CStr(lexerElement.Attribute("LexerName"))
            For Each styleElement As XElement In element.Elements("Styles").Elements("Style")
                Dim number As Integer
                If Owner.Lexing.StyleNameMap.TryGetValue(CStr(styleElement.Attribute("Name")), number) Then Owner.Styles(number).Apply(styleElement)
            Next
        Next
    End Sub
End Class
