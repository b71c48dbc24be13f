' Stand-in for the ScintillaNET editor control's styles (see Scintilla.vb): 256 styles that keep
' their looks. Nothing is drawn with them.
Imports System.Globalization

''' <summary>
''' StyleCollection creates one Style for each number from 0 to 255 and names the predefined ones at
''' Scintilla's numbers, such as 32 for Default. Each Style holds font and colour settings and
''' builds a new Font from them on every read. It can copy every setting from another style or read
''' settings from a language file element's attributes.
''' </summary>
Public Enum StyleCase
    Mixed = 0
    Upper = 1
    Lower = 2
End Enum

Public Enum CharacterSet
    Ansi = 0
    [Default] = 1
End Enum

Public Class Style
    Private ReadOnly Number As Integer

    Public Property FontName As String = "Verdana"
    Public Property Size As Single = 8
    Public Property Bold As Boolean
    Public Property Italic As Boolean
    Public Property Underline As Boolean
    Public Property ForeColor As Color = Color.Black
    Public Property BackColor As Color = Color.White
    Public Property [Case] As StyleCase = StyleCase.Mixed
    Public Property CharacterSet As CharacterSet = CharacterSet.Default
    Public Property IsVisible As Boolean = True
    Public Property IsSelectionEolFilled As Boolean

    Friend Sub New(number As Integer)
        Me.Number = number
    End Sub

    Public ReadOnly Property Font As Font
        Get
            Return New Font(FontName, Size, If(Bold, FontStyle.Bold, FontStyle.Regular) Or If(Italic, FontStyle.Italic, FontStyle.Regular) Or If(Underline, FontStyle.Underline, FontStyle.Regular))
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Number.ToString()
    End Function

    ''' <summary>Takes every look of another style.</summary>
    Friend Sub CopyFrom(other As Style)
        FontName = other.FontName
        Size = other.Size
        Bold = other.Bold
        Italic = other.Italic
        Underline = other.Underline
        ForeColor = other.ForeColor
        BackColor = other.BackColor
        [Case] = other.Case
        CharacterSet = other.CharacterSet
        IsVisible = other.IsVisible
        IsSelectionEolFilled = other.IsSelectionEolFilled
    End Sub

    ''' <summary>Takes the looks that a language file's Style element holds; colours are names or #RRGGBB.</summary>
    Friend Sub Apply(element As XElement)
        For Each attribute In element.Attributes()
            Dim value As String = attribute.Value
            Select Case attribute.Name.LocalName
                Case "FontName" : FontName = value
                Case "FontSize" : Size = Single.Parse(value, CultureInfo.InvariantCulture)
                Case "Bold" : Bold = Boolean.Parse(value)
                Case "Italic" : Italic = Boolean.Parse(value)
                Case "UnderLine" : Underline = Boolean.Parse(value)
                Case "EolFilled" : IsSelectionEolFilled = Boolean.Parse(value)
                Case "ForeColor" : ForeColor = ColorTranslator.FromHtml(value)
                Case "BackColor" : BackColor = ColorTranslator.FromHtml(value)
            End Select
        Next
    End Sub
End Class

Public Class StyleCollection
    Private ReadOnly Items As Style() = Enumerable.Range(0, 256).Select(Function(i) New Style(i)).ToArray()

    Default Public ReadOnly Property Item(index As Integer) As Style
        Get
            Return Items(index)
        End Get
    End Property

    Public ReadOnly Property [Default] As Style = Items(32)
    Public ReadOnly Property LineNumber As Style = Items(33)
    Public ReadOnly Property BraceLight As Style = Items(34)
    Public ReadOnly Property BraceBad As Style = Items(35)
    Public ReadOnly Property ControlChar As Style = Items(36)
    Public ReadOnly Property IndentGuide As Style = Items(37)
    Public ReadOnly Property LastPredefined As Style = Items(39)
    Public ReadOnly Property Max As Style = Items(255)
End Class
