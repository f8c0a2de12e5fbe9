''' <summary>
''' Names the point of a text's bounding box that is placed at the location handed to
''' <see cref="TextAppearance.Draw"/>.
''' </summary>
Public NotInheritable Class Alignment

    Private Sub New()
        'this class only holds the alignment types
    End Sub

    ''' <summary>Horizontal alignment of the text box to the anchor point.</summary>
    Public Enum HorizontalType
        ''' <summary>The left edge of the text is at the anchor.</summary>
        Left
        ''' <summary>The text is centred on the anchor.</summary>
        Center
        ''' <summary>The right edge of the text is at the anchor.</summary>
        Right
    End Enum

    ''' <summary>Vertical alignment of the text box to the anchor point.</summary>
    Public Enum VerticalType
        ''' <summary>The top of the text is at the anchor.</summary>
        Top
        ''' <summary>The text is centred on the anchor.</summary>
        Center
        ''' <summary>The bottom of the text is at the anchor.</summary>
        Bottom
    End Enum

End Class
