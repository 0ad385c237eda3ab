' Stand-in for the DevExpress WPF controls that the program uses, which no package registry serves.
' It holds only the members that the program calls and does their work on WPF's own controls.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Markup
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpellChecker

<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/core", "DevExpress.Xpf.Core")>
<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/editors", "DevExpress.Xpf.Editors")>
<Assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/richedit", "DevExpress.Xpf.RichEdit")>

Namespace DevExpress.Xpf.Core
    Public Class SimpleButton
        Inherits Button
    End Class
End Namespace

Namespace DevExpress.Xpf.Editors
    Public Class TextEdit
        Inherits TextBox
    End Class
End Namespace

Namespace DevExpress.XtraRichEdit
    Public Enum DocumentCapability
        Enabled
        Hidden
    End Enum
End Namespace

Namespace DevExpress.XtraSpellChecker
    Public Enum SpellCheckMode
        OnDemand
        AsYouType
    End Enum
End Namespace

Namespace DevExpress.XtraRichEdit.API.Native
    Public Class Document
        Private ReadOnly box As RichTextBox

        Public Sub New(box As RichTextBox)
            Me.box = box
        End Sub

        Public ReadOnly Property Range As TextRange
            Get
                Return New TextRange(box.Document.ContentStart, box.Document.ContentEnd)
            End Get
        End Property

        Public Function GetRtfText(range As TextRange) As String
            Using stream As New MemoryStream
                range.Save(stream, DataFormats.Rtf)
                Return System.Text.Encoding.UTF8.GetString(stream.ToArray())
            End Using
        End Function

        Public Function GetText(range As TextRange) As String
            Return range.Text
        End Function
    End Class
End Namespace

Namespace DevExpress.Xpf.RichEdit
    Public Class BehaviorOptions
        Public Property Save As DocumentCapability
        ''' <summary>
        ''' Both values are only stored in this stub and never read, whereas DevExpress hides the
        ''' matching save and new-document commands when they are set to Hidden.
        ''' </summary>
        Public Property CreateNew As DocumentCapability
    End Class

    Public Class RichEditOptions
        Public ReadOnly Property Behavior As New BehaviorOptions
    End Class

    Public Class SpellChecker
        Private ReadOnly box As RichTextBox
        Private cultureValue As CultureInfo

        Public Sub New(box As RichTextBox)
            Me.box = box
        End Sub

        Public Property Culture As CultureInfo
            Get
                Return cultureValue
            End Get
            Set(value As CultureInfo)
                cultureValue = value
                box.Language = XmlLanguage.GetLanguage(value.IetfLanguageTag)
            End Set
        End Property

        Public Property SpellCheckMode As SpellCheckMode
            Get
                Return If(box.SpellCheck.IsEnabled, SpellCheckMode.AsYouType, SpellCheckMode.OnDemand)
            End Get
            Set(value As SpellCheckMode)
                ' OnDemand turns WPF's spell checking off entirely here, whereas in DevExpress
                ' checking stays available when asked for.
                box.SpellCheck.IsEnabled = (value = SpellCheckMode.AsYouType)
            End Set
        End Property
    End Class

    Public Class RichEditControl
        Inherits Border
        Private ReadOnly box As New RichTextBox With {.AcceptsTab = True, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto}

        Public ReadOnly Property Document As Document
        Public ReadOnly Property Options As New RichEditOptions
        Public ReadOnly Property SpellChecker As SpellChecker
        Public Property Modified As Boolean

        Public Sub New()
            Child = box
            Document = New Document(box)
            SpellChecker = New SpellChecker(box)
            AddHandler box.TextChanged, Sub() Modified = True
        End Sub

        ' RTF bytes load the document; Nothing empties it.
        Public WriteOnly Property DocumentSource As Object
            Set(value As Object)
                If value Is Nothing Then
                    Document.Range.Text = ""
                Else
                    ' Any value that is not a byte array of RTF fails here, whereas DevExpress
                    ' also accepts streams and file paths.
                    Using stream As New MemoryStream(CType(value, Byte()))
                        Document.Range.Load(stream, DataFormats.Rtf)
                    End Using
                End If
                Modified = False
            End Set
        End Property
    End Class
End Namespace
