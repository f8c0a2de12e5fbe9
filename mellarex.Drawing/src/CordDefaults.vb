Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary> Implements default properties for the cord. </summary>
Public NotInheritable Class CordDefaults
  ''' <summary>
  ''' The private constructor prevents instances; every member is Shared.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

#Region "Properties"

  ''' <summary>
  ''' These shared values apply across the whole process: Cord's parameterless constructor reads
  ''' them once, so a change here affects only cords created afterwards, and the Cord copy
  ''' constructor ignores them.
  ''' </summary>
  Private Shared _LineColor As Color = Color.Red
  Public Shared Property LineColor() As Color
    Get
      Return _LineColor
    End Get
    Set(ByVal Value As Color)
      _LineColor = Value
    End Set
  End Property

  Private Shared _Visible As Boolean = True
  Public Shared Property Visible() As Boolean
    Get
      Return _Visible
    End Get
    Set(ByVal Value As Boolean)
      _Visible = Value
    End Set
  End Property

  Private Shared _LineWidth As Single = 1
  Public Shared Property LineWidth() As Single
    Get
      Return _LineWidth
    End Get
    Set(ByVal Value As Single)
      _LineWidth = Value
    End Set
  End Property

  Private Shared _DashStyle As DashStyle = DashStyle.Solid
  Public Shared Property DashStyle() As DashStyle
    Get
      Return _DashStyle
    End Get
    Set(ByVal Value As DashStyle)
      _DashStyle = Value
    End Set
  End Property

  ''' <summary>
  ''' Unless changed, new cords join consecutive points with straight segments.
  ''' </summary>
  Private Shared _CordType As Cord.CordType = Cord.CordType.Linear
  Public Shared Property CordType() As Cord.CordType
    Get
      Return _CordType
    End Get
    Set(ByVal Value As Cord.CordType)
      _CordType = Value
    End Set
  End Property

#End Region

End Class
