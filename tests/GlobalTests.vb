Imports OrganonAnalysis_Lite_jalrolia.Global

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class GlobalTests

    <Fact>
    Public Sub CheckDBNull_GivesEachTypeItsValueForNullAndQuotesAreReplaced()
        Assert.Equal("N/A", CheckDBNull(DBNull.Value, enumObjectType.StrType))
        Assert.Equal("O!Brien", CheckDBNull("O'Brien", enumObjectType.StrType))
        Assert.Equal(0, CheckDBNull(DBNull.Value, enumObjectType.IntType))
        Assert.Equal(0.0, CheckDBNull(DBNull.Value, enumObjectType.DblType))
        Assert.Equal(7, CheckDBNull(7, enumObjectType.IntType))
    End Sub

    <Fact>
    Public Sub Remove_TurnsTabsAndControlCharactersIntoSpaces()
        Assert.Equal("a b  c d", Remove("a" & vbTab & "b" & vbCrLf & "c" & Chr(0) & "d"))
    End Sub
End Class
