' P2: Lists, Math and Algorithm helpers.
Public Class ListsMathTests

    ''' <summary>
    ''' The three converters return a new array with the list's items in order, give an empty array
    ''' for an empty list, and throw InvalidCastException when an item cannot be cast.
    ''' </summary>
    <Fact>
    Public Sub ToArraysCopyTheList()
        Assert.Equal(New Integer() {1, 2}, Pivot.Lists.ToIntegerArray(New ArrayList From {1, 2}))
        Assert.Equal(New Double() {1.5}, Pivot.Lists.ToDoubleArray(New ArrayList From {1.5}))
        Assert.Equal(New String() {"a", "b"}, Pivot.Lists.ToStringArray(New ArrayList From {"a", "b"}))
        Assert.Empty(Pivot.Lists.ToIntegerArray(New ArrayList))
        Assert.Throws(Of InvalidCastException)(Function() Pivot.Lists.ToIntegerArray(New ArrayList From {"x"}))
    End Sub

    <Fact>
    Public Sub SearchComparesByReference()
        Dim Item As New Object
        Dim Text As String = New String("a"c, 2)
        ' Search returns the zero-based index of the very instance passed in, here the second
        ' item.
        Assert.Equal(1, Pivot.Lists.Search(New ArrayList From {New Object, Item}, Item))
        ' The result is -1 although the strings are equal, so Search compares references and not
        ' string values.
        Assert.Equal(-1, Pivot.Lists.Search(New ArrayList From {Text}, New String("a"c, 2)))
    End Sub

    <Fact>
    Public Sub BinarySearchFindsInSortedArrays()
        Dim Sorted As Double() = {1, 3, 5, 7, 9, 11, 13}
        ' The seven values are at indices 0 to 6, and 9 sits at index 4.
        Assert.Equal(4, Pivot.Lists.BinarySearch(Sorted, 9.0))
        ' The halving ends on the first and the last item before comparing them.
        Assert.Equal(0, Pivot.Lists.BinarySearch(Sorted, 1.0))
        Assert.Equal(6, Pivot.Lists.BinarySearch(Sorted, 13.0))
        ' No exact match: the position of a neighbour, as REST's percentiles take it.
        Assert.Equal(3, Pivot.Lists.BinarySearch(Sorted, 6.0, True))
        ' Without that flag a value with no exact match gives -1.
        Assert.Equal(-1, Pivot.Lists.BinarySearch(Sorted, 6.0))
    End Sub

    <Fact>
    Public Sub InListUsesEquality()
        Assert.True(Pivot.Lists.InList(3, 1, 2, 3))
        ' With no candidates after the value, the result is False.
        Assert.False(Pivot.Lists.InList(4))
        Assert.True(Pivot.Lists.InList("b", "a", "b"))
        ' "A" is not found among "a", so the comparison is case-sensitive.
        Assert.False(Pivot.Lists.InList("A", "a"))
    End Sub

    <Fact>
    Public Sub MathOverLists()
        Dim Values As New ArrayList From {2.0, 8.0, 4.0}
        Assert.Equal(14.0, Pivot.Math.Sum(Values))
        ' The geometric mean is the cube root of 2*8*4 = 64, which is 4; it is compared to 10
        ' decimal places because roots are inexact.
        Assert.Equal(4.0, Pivot.Math.GeoMean(Values), 10)
        Assert.Equal(14.0 / 3, Pivot.Math.Average(Values), 10)
        Assert.Equal(8.0, Pivot.Math.Max(Values))
        Assert.Equal(2.0, Pivot.Math.Min(Values))
    End Sub

    <Fact>
    Public Sub IntervalHalverNarrowsToMinStep()
        ' With a range of 0 to 10 and a minimum step of 2, Current starts at 4 and Top at 10.
        Dim Halver As New Pivot.Algorithm.IntervalHalver(0, 10, 2)
        Assert.Equal(4.0, Halver.Current)
        Assert.Equal(10.0, Halver.Top)
        ' SelectTop keeps the upper part: Bottom rises to the old Current, 4, and Current moves to
        ' 8.
        Halver.SelectTop()
        Assert.Equal(8.0, Halver.Current)
        Assert.Equal(4.0, Halver.Bottom)
        Halver.SelectBottom()
        Halver.SelectBottom()
        ' After the three selections Steps is 3 and AtEnd reports that the interval can be
        ' narrowed no further.
        Assert.Equal(3, Halver.Steps)
        Assert.True(Halver.AtEnd())
    End Sub

End Class
