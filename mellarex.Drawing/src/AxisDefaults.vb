Imports System.Drawing

''' <summary>
''' Static default property settings for the <see cref="Axis" /> class.
''' </summary>
''' <remarks>
''' This class contains static default values that are used when creating
''' new instances of the <see cref="Axis" /> class.  An application can
''' modify the static values in this one location to affect the
''' defaults used throughout the application. Every property in this
''' class is implemented as a "shared" (e.g., static) property so
''' no instances of a <c>AxisDefaults</c> class are ever needed.
''' </remarks>
Public NotInheritable Class AxisDefaults
    ' Title properties are in the TitleDefaults class
    ' Line properties are in the LineDefaults class
    ' Scale properties are in the ScaleDefaults class

#Region " Constructor "

    ''' <summary>
    ''' Default constructor to create a new default property settings for
    ''' a <see cref="Axis" /> object.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the default color for the <see cref="Axis" />.
    ''' </summary>
    ''' <value>
    ''' A valid Color value, typically specified using one of the
    ''' <see cref="Color" /> static properties.
    ''' </value>
    ''' <remarks>
    ''' By setting this to a different value, that value becomes the new default
    ''' for all new instances of the <see cref="Axis" /> class.
    ''' </remarks>
    ''' <example>
    ''' This example illustrates changing the default Axis line color to Red for
    ''' all subsequently created <see cref="Axis" /> objects.
    ''' <code>
    ''' AxisDefaults.LineColor = Color.Red
    ''' Axis Axis = myGraph.YAxis
    ''' Assert( Axis.LineColor = Color.Red )
    ''' </code>
    ''' </example>
    Public Shared Property LineColor() As Color = Color.Black

#End Region

End Class
