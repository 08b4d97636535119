' Stand-in for DevExpress WinForms (not served): shared values, appearance, tooltips, image and taskbar holders, on System.Drawing and Windows Forms.

Namespace Utils

    Public Enum DefaultBoolean
        [Default] = 0
        [True]
        [False]
    End Enum

    Public Enum HorzAlignment
        [Default] = 0
        Near
        Far
    End Enum

    Public Enum VertAlignment
        [Default] = 0
        Center
    End Enum

    ''' <summary>Font and colours an owner control applies when they change.</summary>
    Public Class AppearanceObject

        Private _font As Font
        Private _backColor As Color = Color.Empty

        Friend Event Changed As EventHandler

        Public ReadOnly Property Options As AppearanceOptions = New AppearanceOptions()

        Public ReadOnly Property TextOptions As TextOptions = New TextOptions()

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
    End Class

    Public Class ToolTipItem
        Public Property Text As String
    End Class

    ''' <summary>Its items' texts become the tooltip of the bar item that holds it.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As List(Of ToolTipItem) = New List(Of ToolTipItem)()

        Friend Function GetText() As String
            Return String.Join(Environment.NewLine, Items.Select(Function(i) i.Text))
        End Function
    End Class

    ''' <summary>Holds named vector images; there is no vector renderer, so nothing draws them.</summary>
    Public Class SvgImageCollection
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _images As New Dictionary(Of String, SvgImage)()

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ImageSize As Size

        Public Sub Add(name As String, image As SvgImage)
            _images(name) = image
        End Sub

        ''' <summary>A built-in image, named only: it is held as an empty image.</summary>
        Public Sub Add(name As String, builtInName As String)
            _images(name) = New SvgImage()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>Serialized image list of a resource file.</summary>
    Public Class ImageCollectionStreamer
    End Class

    ''' <summary>Holds an image stream and the names of its images.</summary>
    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ImageStream As ImageCollectionStreamer

        Public ReadOnly Property Images As ImageNames = New ImageNames()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class ImageNames

        Private ReadOnly _names As New List(Of String)()

        Public Sub SetKeyName(index As Integer, name As String)
            While _names.Count <= index
                _names.Add(String.Empty)
            End While
            _names(index) = name
        End Sub

    End Class

End Namespace

Namespace Utils.Svg

    ''' <summary>A vector image read from resources; held, not drawn.</summary>
    <Serializable>
    Public Class SvgImage
    End Class

End Namespace

Namespace Utils.Menu

    ''' <summary>What an editor's MenuManager accepts: the bar manager.</summary>
    Public Interface IDXMenuManager
    End Interface

End Namespace

Namespace Utils.Taskbar.Core

    Public Enum TaskbarButtonProgressMode
        NoProgress = 0
        Normal
        [Error]
        Paused
    End Enum

End Namespace

Namespace Utils.Taskbar

    ''' <summary>Holds the taskbar button progress; the Windows taskbar is not there to show it.</summary>
    Public Class TaskbarAssistant
        Inherits Component

        ''' <summary>The form whose taskbar button shows the progress.</summary>
        Public Property ParentControl As Control

        Public Property ProgressCurrentValue As Integer

        Public Property ProgressMode As Core.TaskbarButtonProgressMode

    End Class

End Namespace
