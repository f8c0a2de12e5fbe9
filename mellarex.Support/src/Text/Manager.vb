Namespace Text

  ''' <summary> Provides support string manipulation. </summary>
  ''' <history>
  ''' 09/08/03, 2.0.1081, new from 1.0.
  ''' 11/03/03, 2.0.1237, add alpha or numeric validation functions.
  ''' 11/10/03, 2.0.1244, add contains function.
  ''' </history>
  Public NotInheritable Class Manager


#Region " METHODS AND PROPERTIES "

    ''' <summary>
    ''' Characters tested by IncludesIllegalFileCharacters; Regex.Escape in IncludesCharacters keeps
    ''' the backslash, asterisk, question mark and bar literal inside the character class.
    ''' </summary>
    Public Const IllegalFileCharacters As String = "/\:*?""<>|"

    ''' <summary>
    ''' Private constructor stops instances; every member of the class is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary> Returns true if the string is a number using exponents. </summary>
    ''' <remarks> If the string value is not specified or empty then the
    ''' function returns false.  Number can include letters E or e as
    ''' exponent symbols.</remarks>
    Public Shared Function IsFloat(ByVal value As String) As Boolean
      ' Float style allows surrounding white space, a leading sign, a decimal point and an
      ' exponent, so "-1.5e3" passes while thousands separators fail. The decimal point comes from
      ' the culture that Gopher.CultureInfo returns, and the parsed number is discarded.
      Return Double.TryParse(value, Globalization.NumberStyles.Float,
                             Gopher.CultureInfo, Nothing)
    End Function

    ''' <summary>Returns True if the string is an integer. </summary>
    ''' <remarks> If the string value is not specified or empty then the
    ''' function returns false.  Number cannot include characters.
    ''' Works with not regional numeric format.</remarks>
    Public Shared Function IsInteger(ByVal value As String) As Boolean
      ' Integer style allows only white space, a leading sign and digits, so "12" and " -7 " pass
      ' while "1.0" fails. The text is parsed into a Double, so digit strings far beyond the Int32
      ' or Int64 range still return True.
      Return Double.TryParse(value, Globalization.NumberStyles.Integer,
                             Gopher.CultureInfo, Nothing)
    End Function

    ''' <summary>Returns True if string is a number.</summary>
    ''' <remarks> If the string value is not specified or empty then the
    ''' function returns false.  Number cannot include characters.
    ''' This function works with regional numeric format.</remarks>
    Public Shared Function IsNumber(ByVal value As String) As Boolean
      ' Number style adds thousands separators, a decimal point and a trailing sign to the Integer
      ' style but allows no exponent. Under a culture using those symbols "1,234.5" passes and
      ' "1e3" fails.
      Return Double.TryParse(value, Globalization.NumberStyles.Number,
                             Gopher.CultureInfo, Nothing)
    End Function

    ''' <summary> Returns True if the string is numeric. </summary>
    ''' <remarks> This function is for backward compatibility. Use
    ''' 'IsNumber' instead.</remarks>
    Public Shared Function IsNumeric(ByVal value As String) As Boolean
      ' Delegates unchanged, so it follows the Number style rules exactly.
      Return IsNumber(value)
    End Function

    ''' <summary> Returns true if the source string
    ''' contains illegal file characters. </summary>
    ''' <param name="source">Source string to test for containing illegal
    ''' characters.</param>
    Public Shared Function IncludesIllegalFileCharacters(ByVal source As String) As Boolean

      ' Throws ArgumentNullException for a null source. An empty source returns False because no
      ' character is there to match.
      Return IncludesCharacters(source, IllegalFileCharacters)

    End Function

    ''' <summary> Returns true if the source string includes illegal
    ''' characters. </summary>
    ''' <param name="source">Source string to test for containing illegal
    ''' characters.</param>
    ''' <param name="characters">A list of illegal characters.</param>
    Public Shared Function IncludesCharacters(ByVal source As String, ByVal characters As String) As Boolean

      If source Is Nothing Then Throw New ArgumentNullException("source")
      If characters Is Nothing Then Throw New ArgumentNullException("characters")

      ' Wraps the escaped list in brackets so the pattern matches any single listed character
      ' anywhere in the source. With the default list, "a:b.txt" matches on the colon and "ab.txt"
      ' does not.
      Dim pattern As String = String.Format(Gopher.CultureInfo, "[{0}]", System.Text.RegularExpressions.Regex.Escape(characters))

      ' IgnoreCase lets a listed letter match in either case.
      Dim e As New System.Text.RegularExpressions.Regex(pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
      Return e.IsMatch(source)

    End Function

    ''' <summary> Returns true if the source string consists of
    ''' alphabetic characters only. </summary>
    ''' <param name="source">Source string to test for consisting of
    ''' alphabetic characters only.</param>
    Public Shared Function ConsistsOfAlphaCharacters(ByVal source As String) As Boolean

      If source Is Nothing Then Throw New ArgumentNullException("source")

      ' Only ASCII letters a to z count, in either case. The plus needs at least one character, so
      ' an empty string returns False, and accented or non-Latin letters fail.
      Dim e As New System.Text.RegularExpressions.Regex("^[a-z]+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
      Return e.IsMatch(source)

    End Function

    ''' <summary> Returns true if the source string consists of
    ''' numeric characters only. </summary>
    ''' <param name="source">Source string to test for consisting of
    ''' numeric characters only.</param>
    Public Shared Function ConsistsOfNumbers(ByVal source As String) As Boolean

      If source Is Nothing Then Throw New ArgumentNullException("source")

      ' Only ASCII digits count, so signs, separators and white space fail, and an empty string
      ' returns False. IgnoreCase has no effect on digits.
      Dim e As New System.Text.RegularExpressions.Regex("^[0-9]+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
      Return e.IsMatch(source)

    End Function

    ''' <summary> Compares two strings ignoring case. </summary>
    ''' <param name="source">Source string.</param>
    ''' <param name="search">Target search string.</param>
    Public Shared Function AreEqual(ByVal source As String, ByVal search As String) As Boolean

      If search Is Nothing Then Throw New ArgumentNullException("search")
      If source Is Nothing Then Throw New ArgumentNullException("source")

      ' Culture-aware comparison with ignoreCase set to True, where zero means equal, so "ABC" and
      ' "abc" match.
      Return String.Compare(source, search, True, Gopher.CultureInfo) = 0

    End Function

    ''' <summary> Compares two strings ignoring case. </summary>
    ''' <param name="source">Source string.</param>
    ''' <param name="search">Target search string.</param>
    ''' <param name="cultureInfo">Specifies cultural information.</param>
    Public Shared Function AreEqual(ByVal source As String, ByVal search As String, _
      ByVal cultureInfo As System.Globalization.CultureInfo) As Boolean

      ' This overload has no null checks. String.Compare ranks Nothing below any string and treats
      ' two Nothing values as equal, so two nulls return True and one null returns False.
      Return String.Compare(source, search, True, cultureInfo) = 0

    End Function

    ''' <summary> Check if string contains another string; ignoring case. </summary>
    Public Shared Function Contains(ByVal source As String, ByVal search As String) As Boolean

      If search Is Nothing Then Throw New ArgumentNullException("search")
      If source Is Nothing Then Throw New ArgumentNullException("source")

      Dim ci As Globalization.CompareInfo = Gopher.CultureInfo.CompareInfo

      ' Case-insensitive, culture-aware search through the culture's CompareInfo. An empty search
      ' is found at index 0, so it returns True for any source.
      Return ci.IndexOf(source, search, Globalization.CompareOptions.IgnoreCase) >= 0

    End Function

    ''' <summary> Retrieves the first token up to the delimiter.
    ''' The extracted token is removed from tokens. </summary>
    ''' <remarks> If the string value or the delimiter is not specified or empty
    ''' then the function returns empty string and the tokens string is not changed.</remarks>
    Public Shared Function RetrieveToken(ByRef tokens As String, ByVal delimiter As String) As String

      Dim values As String
      ' Null or empty tokens, or a missing or empty delimiter, return an empty string and leave
      ' tokens untouched.
      If String.IsNullOrEmpty(tokens) OrElse delimiter Is Nothing OrElse delimiter.Length = 0 Then
        values = String.Empty
      Else
        ' The search uses only the first character of the delimiter; the cut then skips
        ' delimiter.Length characters from that point. For example, tokens "ab,cd" with ","
        ' returns "ab" and leaves "cd".
        Dim i As Integer = tokens.IndexOf(delimiter(0))
        If i >= 0 Then
          values = tokens.Substring(0, i)
          tokens = tokens.Substring(i + delimiter.Length)
        Else
          ' When the delimiter is not found, the whole remainder is returned and tokens becomes
          ' empty, so repeated calls drain the string and the next call returns an empty string.
          values = tokens
          tokens = String.Empty
        End If
      End If

      Return values

    End Function

    ''' <summary> Strips and returns a token of the specified length from input.
    ''' The extracted token is removed from tokens. </summary>
    ''' <remarks> If the string value is not specified or empty then the
    ''' function returns empty string and the tokens string is not changed.
    ''' If the token length is less than or equal to 0 then the returned
    ''' result is empty and the tokens string is not changed.</remarks>
    Public Shared Function RetrieveToken(ByRef tokens As String, ByVal tokenLength As Integer) As String

      Dim values As String
      ' Empty input, or a zero or negative length, returns an empty string and leaves tokens
      ' unchanged.
      If String.IsNullOrEmpty(tokens) OrElse tokenLength <= 0 Then
        values = String.Empty
      Else
        ' Takes characters from the front and keeps the rest: "ABCDE" with length 2 returns "AB"
        ' and leaves "CDE". The length is not clamped, so it must not exceed tokens.Length or
        ' Substring throws.
        values = tokens.Substring(0, tokenLength)
        tokens = tokens.Substring(tokenLength)
      End If

      Return values

    End Function

    ''' <summary> Wraps substring to avoid getting out of range exception. </summary>
    ''' <remarks>Returns an empty string if the start index exceeds the length of
    ''' the string; and the length returned is adjusted to the available length of
    ''' the string.</remarks>
    Public Shared Function SafeSubstring(ByVal input As String, ByVal startIndex As Integer, ByVal length As Integer) As String

      ' Null or empty input, and a zero or negative length, return an empty string.
      If String.IsNullOrEmpty(input) OrElse length <= 0 Then Return String.Empty
      Dim inputLength As Integer = input.Length

      ' A start equal to the length passes this test; the clamp below then makes the length zero
      ' and the result empty.
      If startIndex > inputLength Then Return String.Empty

      ' Clamps the length to what remains: "Hello" from index 3 with length 10 gives length 2 and
      ' returns "lo".
      If startIndex + length > inputLength Then length = inputLength - startIndex

      Return input.Substring(startIndex, length)

    End Function

    ''' <summary>Returns the substring after the tag.</summary>
    ''' <remarks>Returns an empty string if last index of the search string was not found</remarks>
    Public Shared Function SubstringAfter(ByVal source As String, ByVal search As String) As String

      ' Null arguments return an empty string instead of throwing, unlike the comparison methods
      ' above.
      If source Is Nothing Then Return String.Empty
      If search Is Nothing Then Return String.Empty

      ' Uses the last occurrence, so "a/b/c" after "/" returns "c". A match at the very end also
      ' returns an empty string, the same result as not found.
      Dim index As Integer = source.LastIndexOf(search)

      If index >= 0 Then
        Return source.Substring(index + search.Length)
      Else
        Return String.Empty
      End If

    End Function

    ''' <summary>Returns the substring before the tag.</summary>
    ''' <remarks>Returns an empty string if last index of the search string was not found</remarks>
    Public Shared Function SubstringBefore(ByVal source As String, ByVal search As String) As String

      If source Is Nothing Then Return String.Empty
      If search Is Nothing Then Return String.Empty

      ' Also uses the last occurrence, so "a/b/c" before "/" returns "a/b". A match at the very
      ' start returns an empty string, the same result as not found.
      Dim index As Integer = source.LastIndexOf(search)

      If index >= 0 Then
        Return source.Substring(0, index)
      Else
        Return String.Empty
      End If

    End Function

#End Region

  End Class

End Namespace
