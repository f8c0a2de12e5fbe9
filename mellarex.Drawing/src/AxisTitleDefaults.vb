Imports System
Imports System.Drawing

''' <summary>
''' Defines the default values for the Y Axis Title.
''' </summary>
Public NotInheritable Class AxisTitleDefaults

    ' Do not allow instances of shared class.
    Private Sub New()

    End Sub

    ''' <summary>
    ''' A shared, mutable default for the whole application; this class sits in mellarex.Drawing
    ''' rather than the Reporting namespace of the other defaults classes.
    ''' </summary>
    Private Shared _visible As Boolean = True

    ''' <summary>
    ''' Gets or sets the default visibility for the Title.
    ''' </summary>
    ''' <value>The default value for visibility as set by the global setting.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return AxisTitleDefaults._visible
        End Get
        Set(ByVal Value As Boolean)
            AxisTitleDefaults._visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Created once for the type and returned by reference; the getter does not clone it, so a
    ''' caller that disposes the returned font affects every later reader.
    ''' </summary>
    Private Shared _font As Font = New Font("Arial", 14, FontStyle.Bold)
    ''' <summary>
    ''' Gets or sets the default font for the Y axis label.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return AxisTitleDefaults._font
        End Get
        Set(ByVal value As System.Drawing.Font)
            AxisTitleDefaults._font = value
        End Set
    End Property

    ''' <summary>
    ''' Color is a structure, so each reader gets its own copy of the value.
    ''' </summary>
    Private Shared _fontColor As Color = Color.Black
    ''' <summary>
    ''' Gets or sets the default font color for the Y axis label.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property FontColor() As System.Drawing.Color
        Get
            Return AxisTitleDefaults._fontColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            AxisTitleDefaults._fontColor = value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so it is False until set, as are Framed and IsShowMagnitude.
    ''' </summary>
    Private Shared _filled As Boolean
    ''' <summary>
    ''' Gets or sets a value indicating whether the title is filled with the fill color.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property Filled() As Boolean
        Get
            Return AxisTitleDefaults._filled
        End Get
        Set(ByVal value As Boolean)
            AxisTitleDefaults._filled = value
        End Set
    End Property

    ''' <summary>
    ''' A separate flag from Filled; setting one does not change the other.
    ''' </summary>
    Private Shared _framed As Boolean
    ''' <summary>
    ''' Gets or sets a value indicating whether the title is framed.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property Framed() As Boolean
        Get
            Return AxisTitleDefaults._framed
        End Get
        Set(ByVal value As Boolean)
            AxisTitleDefaults._framed = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for IsShowMagnitude; the field and property names differ, so look for both
    ''' when changing it.
    ''' </summary>
    Private Shared _isShowMagnitudeScaler As Boolean
    ''' <summary>
    ''' Set or get the axis property.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property IsShowMagnitude() As Boolean
        Get
            Return AxisTitleDefaults._isShowMagnitudeScaler
        End Get
        Set(ByVal value As Boolean)
            AxisTitleDefaults._isShowMagnitudeScaler = value
        End Set
    End Property

End Class
