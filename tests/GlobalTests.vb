Imports OrganonAnalysis_Lite_jalrolia.Global

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Checks helpers of the Global module against fixed values; no window or server is involved.
''' </summary>
Public Class GlobalTests

    <Fact>
    Public Sub CheckDBNull_GivesEachTypeItsValueForNullAndQuotesAreReplaced()
        ' For StrType a DBNull gives "N/A", and a single quote in the text comes back as "!", as
        ' the next case shows.
        Assert.Equal("N/A", CheckDBNull(DBNull.Value, enumObjectType.StrType))
        Assert.Equal("O!Brien", CheckDBNull("O'Brien", enumObjectType.StrType))
        ' For IntType and DblType a DBNull gives zero, while a value that isn't DBNull comes back
        ' as it was.
        Assert.Equal(0, CheckDBNull(DBNull.Value, enumObjectType.IntType))
        Assert.Equal(0.0, CheckDBNull(DBNull.Value, enumObjectType.DblType))
        Assert.Equal(7, CheckDBNull(7, enumObjectType.IntType))
    End Sub

    <Fact>
    Public Sub Remove_TurnsTabsAndControlCharactersIntoSpaces()
        ' Each of tab, CR, LF and Chr(0) becomes one space, so the CrLf pair gives the two spaces
        ' between "b" and "c".
        Assert.Equal("a b  c d", Remove("a" & vbTab & "b" & vbCrLf & "c" & Chr(0) & "d"))
    End Sub

    <Fact>
    Public Sub TextGetters_GiveBackTheTextTheyHold()
        Dim person As New PersonType(1, "NIKOS", "PAPAS")
        Dim table As New TblsIndx("Dis_Head", "Head", "Κεφάλι", 1)
        Dim abbreviation As New AbbrvType(1, "Bell.", "BELL", "Belladonna")
        Dim symptom As New SymptomType(1, 3, "Bell.", "Fever")
        Dim remedy As New RemedyType(2, "Bell.", "bell")
        ' The getters are read in the same order as the expected array below, so a mismatch points
        ' at its position; for example, RemedyType's GetVal2Srch gives its third argument, "bell".
        Dim got As String() = {person.FirstName(), person.LastName(), New IdText(1, "x").GetVal(), New aaText(1, "y").GetName(), table.GetTblName(), table.GetName_En(), table.GetName_Gr(),
                               abbreviation.GetAbbreviation(), abbreviation.GetR_Abbreviation(), abbreviation.GetHolography(), symptom.GetRemedy(), symptom.GetSymptom(), remedy.GetRemName(), remedy.GetVal2Srch()}
        Assert.Equal({"NIKOS", "PAPAS", "x", "y", "Dis_Head", "Head", "Κεφάλι", "Bell.", "BELL", "Belladonna", "Bell.", "Fever", "Bell.", "bell"}, got)
    End Sub
End Class
