' Holds a style as a foreground color, a background color, a font size, a font style name and a
' font name. The two colors are stored as Color values but are read and written as HTML color
' strings through the Color and BackColor properties. DeepCopy makes an independent copy of the
' whole style.
Imports System
Imports System.Xml.Serialization
Imports System.Drawing

Public Class StyleInfo

#Region "Public Properties"

    ''' <summary>
    ''' The getter turns _foreColor into an HTML color string with ColorTranslator.ToHtml, and the
    ''' setter parses one back with FromHtml. Both "#FF0000" and a known name such as "Red" are
    ''' accepted.
    ''' </summary>
    Public Property Color() As String
        Get
            Return System.Drawing.ColorTranslator.ToHtml(Me._foreColor)
        End Get
        Set(ByVal value As String)
            Me._foreColor = System.Drawing.ColorTranslator.FromHtml(value)
        End Set
    End Property

    Public Property BackColor() As String
        Get
            Return System.Drawing.ColorTranslator.ToHtml(Me._backColor)
        End Get
        Set(ByVal value As String)
            Me._backColor = System.Drawing.ColorTranslator.FromHtml(value)
        End Set
    End Property

    Public Property Size() As Integer
        Get
            Return Me._size
        End Get
        Set(ByVal value As Integer)
            Me._size = value
        End Set
    End Property

    Public Property FontStyle() As String
        Get
            Return Me._fontStyle
        End Get
        Set(ByVal value As String)
            Me._fontStyle = value
        End Set
    End Property

    Public Property FontName() As String
        Get
            Return Me._fontName
        End Get
        Set(ByVal value As String)
            Me._fontName = value
        End Set
    End Property

    Private _foreColor As System.Drawing.Color

    Private _backColor As System.Drawing.Color

    Private _size As Integer
    Private _fontStyle As String    'May want to change to 'Font' type
    Private _fontName As String

#End Region

#Region "Utilities"

    Public Function DeepCopy() As StyleInfo
        ' MemberwiseClone copies every field, Size and both colors included. String.Copy throws on
        ' Nothing, so FontName and FontStyle must be set first.
        Dim cpy As StyleInfo = DirectCast(Me.MemberwiseClone, StyleInfo)
        cpy.FontName = String.Copy(Me.FontName)
        cpy.FontStyle = String.Copy(Me.FontStyle)

        'Also copy forecolor and backcolor
        cpy.Color = Me.Color
        cpy.BackColor = Me.BackColor
        Return cpy
    End Function

#End Region

End Class
