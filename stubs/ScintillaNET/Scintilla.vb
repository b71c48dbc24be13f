' Stand-in for the ScintillaNET editor control, written for this sandbox from its callers in
' src/. The real control wraps a native Windows DLL that cannot run under Mono. This one is a
' multi-line TextBox that keeps the styles, the lexers' style maps and the language files'
' looks; it shows its text in the default style's font at the zoomed size and wraps it or not.
' It draws no styles and lexes nothing.
Public Class Scintilla
    Inherits TextBox
    Implements ComponentModel.ISupportInitialize

    Friend ZoomLevel As Integer

    Public ReadOnly Property Styles As New StyleCollection()
    Public ReadOnly Property Lexing As New Lexing()
    Public ReadOnly Property NativeInterface As NativeInterface
    Public ReadOnly Property ConfigurationManager As ConfigurationManager
    Public ReadOnly Property LineWrapping As LineWrapping
    Public ReadOnly Property Margins As New List(Of Margin) From {New Margin(), New Margin(), New Margin(), New Margin(), New Margin()}
    Public ReadOnly Property Commands As Commands

    Public Sub New()
        Multiline = True
        ScrollBars = ScrollBars.Both
        WordWrap = False
        NativeInterface = New NativeInterface(Lexing)
        ConfigurationManager = New ConfigurationManager(Me)
        LineWrapping = New LineWrapping(Me)
        Commands = New Commands(Me)
    End Sub

    ''' <summary>Shows the text in the default style's font, its size raised by the zoom level.</summary>
    Friend Sub ApplyFont()
        Font = New Font(Styles.Default.FontName, Math.Max(1, Styles.Default.Size + ZoomLevel))
    End Sub

    Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class

Public Enum LineWrappingMode
    None = 0
    Word = 1
End Enum

Public Class LineWrapping
    Private ReadOnly Owner As Scintilla
    Private _mode As LineWrappingMode

    Friend Sub New(owner As Scintilla)
        Me.Owner = owner
    End Sub

    Public Property Mode As LineWrappingMode
        Get
            Return _mode
        End Get
        Set(value As LineWrappingMode)
            _mode = value
            Owner.WordWrap = (value = LineWrappingMode.Word)
            Owner.ScrollBars = If(value = LineWrappingMode.Word, ScrollBars.Vertical, ScrollBars.Both)
        End Set
    End Property
End Class

Public Class Margin
    Public Property Width As Integer
End Class

Public Enum BindableCommand
    ZoomIn
    ZoomOut
End Enum

Public Class Commands
    Private ReadOnly Owner As Scintilla

    Friend Sub New(owner As Scintilla)
        Me.Owner = owner
    End Sub

    ''' <summary>Zooms one step in or out, within Scintilla's -10 to +20.</summary>
    Public Sub Execute(command As BindableCommand)
        If command = BindableCommand.ZoomIn Then
            Owner.ZoomLevel = Math.Min(20, Owner.ZoomLevel + 1)
        Else
            Owner.ZoomLevel = Math.Max(-10, Owner.ZoomLevel - 1)
        End If
        Owner.ApplyFont()
    End Sub
End Class
