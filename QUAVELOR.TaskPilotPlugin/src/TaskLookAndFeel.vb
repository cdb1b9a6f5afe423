''' <summary>
''' Carries look-and-feel settings between the host and plug-ins: an untyped look-and-feel object, a
''' skin name, a paint style name and two flags. The parameterless constructor leaves the object and
''' names as Nothing and both flags False. The other constructor sets only the object and the
''' Windows theme flag.
''' </summary>
Public Class TaskLookAndFeel
    Private _SkinName As String
    Private _UseDefaultLookAndFeel As Boolean
    Private _UseWindowsTheme As Boolean
    Private _LF As Object
    Private _PaintStyleName As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal lookAndFeel As Object, ByVal useWindowsTheme As Boolean)
        _LF = lookAndFeel
        _UseWindowsTheme = useWindowsTheme
    End Sub

    ''' <summary>
    ''' Typed as Object, so holders must cast it to whatever look-and-feel type they expect.
    ''' </summary>
    Public Property LookandFeel() As Object
        Get
            Return _LF
        End Get
        Set(ByVal Value As Object)
            _LF = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same field that the two-argument constructor sets.
    ''' </summary>
    Public Property UseWindowsXPTheme() As Boolean
        Get
            Return _UseWindowsTheme
        End Get
        Set(ByVal Value As Boolean)
            _UseWindowsTheme = Value
        End Set
    End Property

    Public Property UseDefaultLookAndFeel() As Boolean
        Get
            Return _UseDefaultLookAndFeel
        End Get
        Set(ByVal Value As Boolean)
            _UseDefaultLookAndFeel = Value
        End Set
    End Property

    Public Property SkinName() As String
        Get
            Return _SkinName
        End Get
        Set(ByVal Value As String)
            _SkinName = Value
        End Set
    End Property

    Public Property PaintStyleName() As String
        Get
            Return _PaintStyleName
        End Get
        Set(ByVal Value As String)
            _PaintStyleName = Value
        End Set
    End Property
End Class
