Module TWExtensions

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Short, ByVal ParamArray args() As Short) As Boolean
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Integer, ByVal ParamArray args() As Integer) As Boolean
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Long, ByVal ParamArray args() As Long) As Boolean
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Decimal, ByVal ParamArray args() As Decimal) As Boolean
        ' Decimal equality ignores scale, so 1.0 matches 1.00.
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Double, ByVal ParamArray args() As Double) As Boolean
        ' Contains uses Equals rather than =, so NaN matches NaN here. Other values must match
        ' exactly.
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal i As Single, ByVal ParamArray args() As Single) As Boolean
        Return args.Contains(i)
    End Function

    ''' <summary>
    ''' Returns a version of the decimal with trailing zeroes removed.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Normalize(ByVal d As Decimal) As Decimal
        ' Decimal division keeps only the scale the result needs, so dividing by a one written
        ' with many trailing zeros strips the zeros without changing the value, e.g. 1.2300
        ' becomes 1.23 and 5.000 becomes 5.
        Return d / 1.00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000D
    End Function

    ''' <summary>
    ''' Returns a version of the decimal with trailing zeroes removed.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Normalize(ByVal d As Decimal?) As Decimal?
        If d.HasValue = False Then Return d
        Return d.Value.Normalize
    End Function

    ''' <summary>
    ''' Returns a version of the decimal with trailing zeroes removed, but retaining a minimum number.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Normalize(ByVal d As Decimal, ByVal trailingDigits As Integer) As Decimal
        ' The custom format pads to at least trailingDigits decimals and keeps any further
        ' significant ones, e.g. 1.5 with 2 gives 1.50 and 1.2345 with 2 gives 1.2345. Format and parse both use the current culture.
        ' A negative count throws when building the zero string.
        Return Decimal.Parse(String.Format("{0:0." & New String("0"c, trailingDigits) & New String("#"c, 28) & "}", d.Normalize))
    End Function

    ''' <summary>
    ''' Returns a version of the decimal with trailing zeroes removed, but retaining a minimum number.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Normalize(ByVal d As Decimal?, ByVal trailingDigits As Integer) As Decimal?
        Return If(d.HasValue, d.Value.Normalize(trailingDigits), New Decimal?)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items.
    ''' Will return false if the provided value is null.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal s As String, ByVal ParamArray args() As String) As Boolean
        ' Ordinal comparison is case-sensitive, so "a" does not match "A".
        Return s.IsIn(System.StringComparison.Ordinal, args)
    End Function

    ''' <summary>
    ''' Returns whether the value provided is included in the list of items.
    ''' Will return false if the provided value is null.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsIn(ByVal s As String, ByVal comparisonType As StringComparison, ByVal ParamArray args() As String) As Boolean
        ' A null s gives False, but every element of args must be non-null, because Equals is
        ' called on each one. Empty args gives False.
        Return args.Any(Function(arg) arg.Equals(s, comparisonType))
    End Function

    ''' <summary>
    ''' Determines if the string is null or empty.
    ''' </summary>
    ''' <remarks>Passthrough for <see cref="String.IsNullOrEmpty"/> to allow for extensional use of the method.</remarks>
    <System.Runtime.CompilerServices.Extension>
    Function IsNullOrEmpty(ByVal str As String) As Boolean
        Return String.IsNullOrEmpty(str)
    End Function

    ''' <summary>
    ''' Determines if the string is null or empty, optionally trimming first.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function IsNullOrEmpty(ByVal str As String, ByVal trimFirst As Boolean) As Boolean
        If trimFirst Then
            ' The text itself is not trimmed. Whitespace-only text simply counts as empty.
            Return String.IsNullOrWhiteSpace(str)
        Else
            Return String.IsNullOrEmpty(str)
        End If
    End Function

    ''' <summary>
    ''' Will return a null value if the string is either null, empty, or contains only whitespace.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function NullIfWhiteSpace(ByVal s As String) As String
        Return If(String.IsNullOrWhiteSpace(s), Nothing, s)
    End Function

    ''' <summary>
    ''' Will return just the string, unless it is null or only contains whitespace, in which case it will return String.Empty.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function EmptyIfNull(ByVal s As String) As String
        ' Whitespace-only input also becomes empty, so "  " returns "".
        Return If(String.IsNullOrWhiteSpace(s), String.Empty, s)
    End Function

    ''' <summary>
    ''' Will return " " unless the provided string is null or empty.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function WhiteSpaceIfNullOrEmpty(ByVal s As String) As String
        ' Only null or "" become " ". Whitespace-only text is returned unchanged.
        Return If(String.IsNullOrEmpty(s), " ", s)
    End Function

End Module
