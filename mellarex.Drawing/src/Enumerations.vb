Imports System.Runtime.InteropServices

Imports mellarex.Core

''' <summary>Specifies the scale format</summary>
''' <remarks>Depending on your application, it is sometimes useful to display a different set of
''' scale values on the <see cref="Axis"/>.  This can be done using the 
''' <see cref="Axis.CoordinateScale"/> property.  Choosing <c>Date</c>, for example, will
''' display the axis values as date strings.  
''' </remarks>
Public Enum CoordinateScaleType
  ''' <summary>A simple numeric format.  See <see cref="CoordinateScaleLinear"/></summary>
  Linear
  ''' <summary>A numeric format with exponential scales.  See <see cref="CoordinateScaleLog"/></summary>
  Log
  ''' <summary>Intended for display of dates and times. Scale values are displayed
  ''' as date strings.  See <see cref="CoordinateScaleDate"/></summary>
  [Date]
  ''' <summary>Intended for display of text string values. Scale values 
  ''' are displayed as the string values contained in a list class</summary>
  Text
  ''' <summary>Intended to display time series strip chart. See <see cref="CoordinateScaleStripChart"/></summary>
  StripChart
End Enum

''' <summary>
''' Optional tagging information
''' </summary>
''' <remarks>This can be used to enhance the information that appears in the
''' data tips below and beside the graph
''' </remarks>
<Flags()> Public Enum TimeSeriesPointTags
  ''' <summary>No action</summary>
  None = 0
  ''' <summary>Points defines the range of the trace</summary>
  RangePoint = 1
End Enum
