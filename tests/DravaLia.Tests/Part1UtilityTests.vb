Imports System.ComponentModel
Imports System.IO
Imports DravaLia.Utility
Imports Xunit

Public Class Part1UtilityTests

    Public Class Row
        Public Property Name As String
        Public Property Age As Integer
    End Class

    <Fact>
    Public Sub TwoKeyDictionaryAndSortableList()
        Dim d As New DravaLia.Collections.DictionaryTwoKeys(Of Integer, String, String)
        d.Add(1, "a", "x")
        d.Add(1, "b", "y")
        d.Add(2, "a", "z")
        d(1, "a") = "w"
        Assert.Equal("w", d(1)("a"))
        Assert.Equal("y", d(1, "b"))
        Assert.Equal(3, d.CountAll())
        Assert.Equal(2, d.CountOne())
        Assert.True(d.ContainsKey(2))
        Assert.False(d.ContainsKey(2, "b"))
        Assert.False(d.ContainsKey(3, "a"))

        Dim list As New DravaLia.Sort.SortBindingList(Of Row)(New List(Of Row) From {
            New Row With {.Name = "b", .Age = 30}, New Row With {.Name = Nothing, .Age = 10}, New Row With {.Name = "a", .Age = 20}})
        Dim props = TypeDescriptor.GetProperties(GetType(Row))
        DirectCast(list, IBindingList).ApplySort(props("Age"), ListSortDirection.Descending)
        Assert.Equal({30, 20, 10}, list.Select(Function(r) r.Age).ToArray())
        DirectCast(list, IBindingList).ApplySort(props("Name"), ListSortDirection.Ascending)
        Assert.Equal({Nothing, "a", "b"}, list.Select(Function(r) r.Name).ToArray())
    End Sub

    <Fact>
    Public Sub FormattingAndRounding()
        Assert.Equal("1,234,567.50", SharedFormat.NumericF(1234567.5D, 2))
        Assert.Equal("-1,235", SharedFormat.NumericF("-1234.6"))
        Assert.Equal("1234.5", SharedFormat.NumericUnF("1,234.500"))
        Assert.Equal("1000", SharedFormat.NumericUnF("1,000.00"))
        Assert.Equal("123-4567", SharedFormat.ZipF("1234567"))
        Assert.Equal("12a4567", SharedFormat.ZipF("12a4567"))
        Assert.Equal("2024/01/31", SharedFormat.DateYmdF("20240131"))
        Assert.Equal("2024013", SharedFormat.DateYmdF("2024013"))
        Assert.Equal("23:59:59", SharedFormat.TimeHmsF("235959"))
        Assert.Equal("12-34", SharedFormat.OriginalF("1234", "@@-@@"))

        Assert.Equal(1.24D, SharedNumeric.RoundUp(1.231D, 2))
        Assert.Equal(-1.24D, SharedNumeric.RoundUp(-1.231D, 2))
        Assert.Equal(1.23D, SharedNumeric.RoundDown(1.239D, 2))
        Assert.Equal(-1.23D, SharedNumeric.RoundDown(-1.239D, 2))
        Assert.Equal(1.24D, SharedNumeric.RoundUpDown(1.235D, 2))
        Assert.Equal(1.23D, SharedNumeric.RoundUpDown(1.234D, 2))
        Assert.Equal(-1.24D, SharedNumeric.RoundUpDown(-1.235D, 2))
        Assert.Equal(1300D, SharedNumeric.RoundUpDown(1250D, -2))
    End Sub

    <Fact>
    Public Sub ShiftJisByteRulesNeverSplitACharacter()
        Assert.Equal(4, SharedString.GetByteCount("aあｱ"))
        Assert.Equal("あ", SharedString.ByteSubString("あいう", 3))
        ' Pieces taken at byte offsets, as the address splitting does: a character crossing the start is skipped.
        Assert.Equal("い", SharedString.ByteSubString("aあいう", 2, 4))
        Assert.Equal("いう", SharedString.ByteSubString("aあいう", 3, 4))
        Assert.Equal("", SharedString.ByteSubString("ab", 5, 4))
        Assert.Equal(3, SharedString.GetByteCountUni("aあ"))
        Assert.Equal("abｱ", SharedString.ByteSubStringUni("abｱあ", 4))
    End Sub

    <Fact>
    Public Sub InputChecks()
        Assert.True(SharedCheck.IsNumber("0123"))
        Assert.False(SharedCheck.IsNumber("12a"))
        Assert.False(SharedCheck.IsNumber(""))
        Assert.True(SharedCheck.IsNumeric("5"))
        Assert.False(SharedCheck.IsNumeric("-"))
        Assert.True(SharedCheck.IsNumeric("-123.45", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("-1.5", False, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1234", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1.234", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1.5", True, 3, 0))
        Assert.True(SharedCheck.IsNarrowChar("ab1ｱ"))
        Assert.False(SharedCheck.IsNarrowChar("aあ"))
        Assert.True(SharedCheck.IsWideChar("あア１"))
        Assert.False(SharedCheck.IsWideChar("あa"))
        Assert.True(SharedCheck.IsLowerChar("ab1") AndAlso SharedCheck.IsUpperChar("AB1"))
        Assert.False(SharedCheck.IsLowerChar("aB") OrElse SharedCheck.IsUpperChar("aB"))
        Assert.True(SharedCheck.IsLongDateF("2024/02/29"))
        Assert.False(SharedCheck.IsLongDateF("2023/02/29"))
        Assert.False(SharedCheck.IsLongDateF("20240229"))
        Assert.True(SharedCheck.IsLongDateUf("20240131"))
        Assert.True(SharedCheck.IsShortDateF("2024/12"))
        Assert.False(SharedCheck.IsShortDateUf("202413"))
        Assert.True(SharedCheck.IsMonthDateUf("0229"))
        Assert.True(SharedCheck.IsZipHaihun("123-4567"))
        Assert.False(SharedCheck.IsZipHaihun("1234567"))
        Assert.True(SharedCheck.IsTelHaihun("03-1234-5678"))
        Dim tmp As String = Path.GetTempFileName()
        Try
            Assert.True(SharedCheck.IsFilePath(tmp))
            Assert.True(SharedCheck.IsDirectoryPath(Path.GetDirectoryName(tmp)))
            Assert.True(SharedCheck.IsDirectoryPathWithFile(Path.Combine(Path.GetDirectoryName(tmp), "new.txt")))
            Assert.False(SharedCheck.IsDirectoryPathWithFile(Path.Combine(tmp, "x", "new.txt")))
        Finally
            File.Delete(tmp)
        End Try
        Assert.Equal(New Date(2024, 1, 31), SharedDate.ConvertDate("20240131"))
        Assert.Equal(New Date(2024, 1, 31), SharedDate.ConvertDate("2024/01/31"))
    End Sub

End Class
