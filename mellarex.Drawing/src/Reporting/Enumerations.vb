Namespace Reporting

  ''' <summary>Specifies a type of heading.</summary>
  Public Enum HeadingType
    ''' <summary>Identifies the Title.</summary>
    Title
    ''' <summary>Identifies the subtitle.</summary>
    Subtitle
    ''' <summary>Identifies the header.</summary>
    Header
    ''' <summary>Identifies the Sub header.</summary>
    SubHeader
    ''' <summary>Identifies the super header.</summary>
    SupHeader
    ''' <summary>Identifies the footer.</summary>
    Footer
    ''' <summary>Identifies the sub footer.</summary>
    SubFooter
    ''' <summary>Identifies the super footer.</summary>
    SupFooter
    ''' <summary>Identifies the date line above the headers.</summary>
    [Date]
    ''' <summary>Identifies the copyright line below the footers.</summary>
    Copyright
  End Enum

  ''' <summary>Specifies the justification type.</summary>
  Public Enum LineJustification
    ''' <summary>Specifies no justification.</summary>
    None
    ''' <summary>Left justify lines.</summary>
    Left
    ''' <summary>Center lines.</summary>
    Centered
    ''' <summary>Use right justification.</summary>
    Right
  End Enum

End Namespace
