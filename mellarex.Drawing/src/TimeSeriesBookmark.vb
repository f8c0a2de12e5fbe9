''' <summary>
''' Provides a value type structure of a <see cref="TimeSeriesPointR"/> bookmark defined
''' with a main point used to center the bookmark, with a from point and a to point.  
''' Hence, these points uniquely define 
''' and center anything from single point to a range of points.  
''' A serial number can be used to differentiate between bookmarks.
''' </summary>
Public Structure TimeSeriesBookmark


#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Instantiates a time series <see cref="TimeSeriesBookmark"/> object.
    ''' </summary>
    ''' <param name="mainPoint">Bookmark center point.</param>
    ''' <param name="fromPoint">Bookmarked range beginning.</param>
    ''' <param name="toPoint">Bookmarked range end.</param>
    ''' <param name="caption">Bookmark caption text.</param>
    ''' <param name="tag">Bookmark tag.</param>
    ''' <remarks>Bookmark caption and tag are modifiable strings 
    ''' that might define the purpose of the bookmark.</remarks>
    Public Sub New(ByVal mainPoint As TimeSeriesPointR, ByVal fromPoint As TimeSeriesPointR, _
                   ByVal toPoint As TimeSeriesPointR, ByVal caption As String, ByVal tag As String)
        ' Both strings are checked before any field is set. The copy constructor and the property
        ' setters make no such check.
        If caption Is Nothing Then
            Throw New ArgumentNullException("caption")
        End If
        If tag Is Nothing Then
            Throw New ArgumentNullException("tag")
        End If
        ' SerialNumber is not a parameter and starts at 0.
        _mainPoint = mainPoint
        _fromPoint = fromPoint
        _toPoint = toPoint
        _tag = tag
        _caption = caption
    End Sub

    ''' <summary>
    ''' Instantiates a time series <see cref="TimeSeriesBookmark"/> object from an existing object.
    ''' </summary>
    ''' <param name="model">Model Bookmark object.</param>
    Public Sub New(ByVal model As TimeSeriesBookmark)
        ' A field-by-field copy that includes SerialNumber. The strings are shared references;
        ' strings cannot be changed in place, so the sharing does not tie the two bookmarks
        ' together.
        _mainPoint = model._mainPoint
        _fromPoint = model._fromPoint
        _toPoint = model._toPoint
        _caption = model._caption
        _tag = model._tag
        _serialNumber = model._serialNumber
    End Sub

#End Region

#Region " EQUALS "

    ''' <summary>
    ''' Returns a value indicating if the two regions are equal.
    ''' </summary>
    ''' <param name="obj" >is the region to check for equivalence to the instance.</param>
    ''' <remarks>Only data times are checked.</remarks>
    ''' <value>Returns <c>True</c> if all values are equal;
    ''' <c>False</c> otherwise.</value>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not (TypeOf (obj) Is TimeSeriesBookmark) Then
            Return False
        End If

        Dim compared As TimeSeriesBookmark = CType(obj, TimeSeriesBookmark)
        ' Each point is compared with TimeSeriesPointR.Equals, so point Tag and Index are ignored,
        ' while the caption, tag and serial number must all match. VB's <> treats Nothing and an
        ' empty string as equal.
        If Not compared._fromPoint.Equals(_fromPoint) OrElse Not compared._mainPoint.Equals(_mainPoint) OrElse _
            Not compared._toPoint.Equals(_toPoint) OrElse compared._caption <> _caption OrElse _
            compared._serialNumber <> _serialNumber OrElse compared._tag <> _tag Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns a value indicating if the two regions are equal.
    ''' </summary>
    ''' <param name="compared">is the South-West corner
    ''' to check for equivalence to the instance.</param>
    ''' <remarks>Only times and caption are compared.</remarks>
    ''' <value>Returns <c>True</c> if all values are equal;
    ''' <c>False</c> otherwise.</value>
    Public Overloads Function Equals(ByVal compared As TimeSeriesBookmark) As Boolean
        ' Applies the same rule as the Object overload, without boxing the argument.
        If Not compared._fromPoint.Equals(_fromPoint) OrElse Not compared._mainPoint.Equals(_mainPoint) OrElse _
            Not compared._toPoint.Equals(_toPoint) OrElse compared._caption <> _caption OrElse _
                    compared._serialNumber <> _serialNumber OrElse compared._tag <> _tag Then
            Return False
        End If
        Return True

    End Function

  ''' <summary>
  ''' Returns the hash code for the object.
  ''' </summary>
  Public Overrides Function GetHashCode() As Integer
    ' XOR of the hashes of all six fields. It expects the caption and the tag to be set, as the
    ' main constructor requires; calling GetHashCode on a Nothing string throws
    ' NullReferenceException.
    Return MainPoint.GetHashCode Xor _
           FromPoint.GetHashCode Xor _
           ToPoint.GetHashCode Xor _
           _caption.GetHashCode Xor _
           _serialNumber.GetHashCode Xor _
           _tag.GetHashCode
  End Function

#End Region

#Region " PUBLIC METHODS "

    ''' <summary>
    ''' Returns the index of this bookmark in the passed 
    ''' <paramref name="timeSeries">time series array</paramref>.  The 
    ''' <see cref="TimeSeriesBookmark.FromPoint"/>
    ''' is used for this determination.  The return value is negative 
    ''' if this bookmark is not found in the time Series array.
    ''' </summary>
    ''' <param name="timeSeries">The time series array expected to contain
    '''  this bookmark.</param>
    Public Function FindIndex(ByVal timeSeries() As TimeSeriesPointR) As Integer
        ' Array.IndexOf calls Equals on each element, so a match needs the same T and Y as
        ' FromPoint. The first match wins, -1 means no match, and a Nothing array throws
        ' ArgumentNullException.
        Return Array.IndexOf(timeSeries, _fromPoint)
    End Function


  ''' <summary>
  ''' Outputs this Bookmark. to a human-readable string.
  ''' </summary>
  Public Overloads Overrides Function ToString() As String
        ' Expects a caption that is not Nothing. An empty caption drops the prefix, leaving only
        ' the from time.
        If _caption.Length > 0 Then
            Return String.Format(Globalization.CultureInfo.CurrentCulture, "{0}: {1}", _
                            _caption, _fromPoint.T.ToString(System.Windows.Forms.Application.CurrentCulture))
    Else
            Return _fromPoint.T.ToString(System.Windows.Forms.Application.CurrentCulture)
    End If
  End Function

  ''' <summary>
  ''' Outputs this Bookmark. to a human-readable string using the date/time format string.
  ''' </summary>
  ''' <param name="dateFormat">Date format.</param>
  Public Overloads Function ToString(ByVal dateFormat As String) As String
        ' dateFormat is checked first, and the caption test sits in the ElseIf, so a Nothing
        ' format never reaches the formatting code.
        If dateFormat Is Nothing Then
            Throw New ArgumentNullException("dateFormat")
        ElseIf _caption.Length > 0 Then
            Return String.Format(Globalization.CultureInfo.CurrentCulture, "{0}: {1}", _
                            _caption, FromPoint.T.ToString(dateFormat, System.Windows.Forms.Application.CurrentCulture))
        Else
            ' Any standard or custom DateTime format is accepted; an invalid one makes
            ' DateTime.ToString throw FormatException.
            Return FromPoint.T.ToString(dateFormat, System.Windows.Forms.Application.CurrentCulture)
        End If
    End Function

#End Region

#Region " PUBLIC PROPERTIES "

    ''' <summary>
    ''' Every bookmark has a caption that identifies the bookmark in addition to only a value at reading it.
    ''' </summary>
    Private _caption As String
    ''' <summary>
    ''' The setter accepts Nothing, which the ToString overloads and GetHashCode do not.
    ''' </summary>
    Public Property Caption() As String
    Get
        Return _caption
    End Get
    Set(ByVal value As String)
            _caption = value
    End Set
  End Property

    ''' <summary>
    ''' Gets or sets the from point of the time series bookmark.
    ''' </summary>
    Private _fromPoint As TimeSeriesPointR
    ''' <summary>
    ''' FromPoint is the only point used by FindIndex and both ToString overloads. MainPoint and
    ''' ToPoint take part only in equality and hashing.
    ''' </summary>
    Public Property FromPoint() As TimeSeriesPointR
        Get
            Return _fromPoint
        End Get
        Set(ByVal Value As TimeSeriesPointR)
            _fromPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the main point of the time series bookmark.
    ''' </summary>
    Private _mainPoint As TimeSeriesPointR
    Public Property MainPoint() As TimeSeriesPointR
        Get
            Return _mainPoint
        End Get
        Set(ByVal Value As TimeSeriesPointR)
            _mainPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the serial number that can be
    ''' used to relate a bookmark to other bookmarks that share
    ''' the same number.
    ''' </summary>
    Private _serialNumber As Integer
    ''' <summary>
    ''' SerialNumber takes part in equality, so two bookmarks over the same points are unequal when
    ''' their numbers differ.
    ''' </summary>
    Public Property SerialNumber() As Integer
        Get
            Return _serialNumber
        End Get
        Set(ByVal Value As Integer)
            _serialNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Every bookmark has a tag that indicates and describes its use.
    ''' </summary>
    Private _tag As String
    Public Property Tag() As String
    Get
        Return _tag
    End Get
    Set(ByVal value As String)
            _tag = value
    End Set
  End Property

    ''' <summary>
    ''' Gets or sets the To point of the time series bookmark.
    ''' </summary>
    Private _toPoint As TimeSeriesPointR
    ''' <summary>
    ''' Nothing here keeps ToPoint after FromPoint, or MainPoint between the two.
    ''' </summary>
    Public Property ToPoint() As TimeSeriesPointR
        Get
            Return _toPoint
        End Get
        Set(ByVal Value As TimeSeriesPointR)
            _toPoint = value
        End Set
    End Property

#End Region

End Structure
