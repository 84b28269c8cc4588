Imports BralaRa

Public Class CoreTests

    <Fact>
    Public Sub UpperCaseFirstLetterCapitalisesEachWord()
        Assert.Equal("Mounted games", M9.UpperCaseFirstLetter("mounted games"))
    End Sub

End Class
