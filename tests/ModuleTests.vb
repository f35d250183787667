''' <summary>
''' Tests modMain's helpers without any form. The MRU functions are chained as a caller would use
''' them: an empty saved string, saving entries, a round trip through a string, and refilling a
''' combo box.
''' </summary>
Public Class ModuleTests

    <Fact>
    Public Sub MruList_KeepsTheNewestFirstWithoutDuplicates_AndComesBackAsSaved()
        Dim List As StringCollection = String2StringCollection("", "*")
        Assert.Empty(List)
        For Each Entry As String In {"/a", "/b", "/c", "/A"}
            SaveToMruList(List, Entry, 3)
        Next
        ' With room for three, "/A" matches "/a" ignoring case, so "/a" is removed and "/A" goes
        ' first, giving /A, /c, /b.
        Assert.Equal({"/A", "/c", "/b"}, List.Cast(Of String))
        Assert.Equal(List.Cast(Of String), String2StringCollection(StringCollection2String(List, "*"), "*").Cast(Of String))

        Dim Box As New ComboBox With {.Text = "/x"}
        MruUpdateComboBox(Box, List)
        Assert.Equal(List.Cast(Of String), Box.Items.Cast(Of String))
        Assert.Equal("/x", Box.Text)
    End Sub

    <Fact>
    Public Sub IsValidPassword_TakesEnglishLettersDigitsAndTheListedCharactersOnly()
        Assert.True(IsValidPassword(""))
        Assert.True(IsValidPassword("azAZ09?!.,;:()[]{}=*/+-$%&#~_ "))
        For Each Refused As String In {"ä", """", "\", "'", "@"}
            Assert.False(IsValidPassword("a" & Refused), Refused)
        Next
    End Sub

End Class
