Imports AICommon
Imports AICommon.CommandBase
Imports Inventor
Imports Xunit

''' <summary>
''' Most tests here only exercise pure helpers. IsContentDoc and AILauncher, however, need a live
''' Inventor.
''' </summary>
Public Class HelpersTests

    <Fact>
    Public Sub IsDouble_TakesCommaOrDotAndEmptyButNotGarbage()
        ' The same variable receives the parsed value on every call, so each Equal checks the most
        ' recent parse.
        Dim value As Double
        ' Comma and dot are both accepted as decimal separators.
        Assert.True(Functions.IsDouble("1,5", value))
        Assert.Equal(1.5, value)
        Assert.True(Functions.IsDouble("2.25", value))
        Assert.Equal(2.25, value)
        ' An empty string counts as valid and yields 0.
        Assert.True(Functions.IsDouble("", value))
        Assert.Equal(0.0, value)
        ' Trailing letters make the text invalid. The value is not checked after a failure.
        Assert.False(Functions.IsDouble("12a", value))
    End Sub

    <Fact>
    Public Sub FormatNumber_PadsWithZerosToLength()
        Assert.Equal("007", Functions.FormatNumber(7, 3))
        ' A number longer than the requested length is kept whole and not cut.
        Assert.Equal("1234", Functions.FormatNumber(1234, 2))
    End Sub

    <Fact>
    Public Sub ToRad_And_ToDeg_ConvertBothWays()
        ' The third argument is the number of decimal places compared.
        Assert.Equal(Math.PI, Functions.ToRad(180), 12)
        Assert.Equal(90.0, Functions.ToDeg(Math.PI / 2), 12)
    End Sub

    <Fact>
    Public Sub IsContentDoc_TellsStandardAndCustomContentParts()
        Dim app As New Inventor.Application()
        Dim f As New Functions()
        Assert.False(f.IsContentDoc(app.Documents.Add(DocumentTypeEnum.kDrawingDocumentObject), True))
        Dim plain As Document = app.Documents.Add(DocumentTypeEnum.kPartDocumentObject)
        Assert.False(f.IsContentDoc(plain, True))

        Dim standard As Document = app.Documents.Add(DocumentTypeEnum.kPartDocumentObject)
        ' A "ContentCenter" property set with IsCustomPart 0 marks a standard content part, and 1
        ' marks a custom one.
        standard.PropertySets.Add("ContentCenter").Add(0, "IsCustomPart")
        Assert.True(f.IsContentDoc(standard, False))

        Dim custom As Document = app.Documents.Add(DocumentTypeEnum.kPartDocumentObject)
        custom.PropertySets.Add("ContentCenter").Add(1, "IsCustomPart")
        Assert.True(f.IsContentDoc(custom, True))
        ' A custom part is reported only when the second argument is True, while a standard part
        ' passes with False.
        Assert.False(f.IsContentDoc(custom, False))
    End Sub

    <Fact>
    Public Sub RemoveDia_ReplacesBothCasesAndExtraCharacters()
        Assert.Equal("Zlutoucky KUN upel", TextTools.RemoveDiaCS("Žluťoučký KŮŇ úpěl", "", ""))
        ' Extra characters are replaced pairwise by position, so "ö" becomes "o" and "ő" becomes
        ' "o".
        Assert.Equal("Lubomir Stur-oo", TextTools.RemoveDiaSK("Ľubomír Štúr-öő", "öő", "oo"))
    End Sub

    <Fact>
    Public Sub CommandIcon_GivesTheIconInEachSize()
        ' The icon file is read from a data folder beside the test assembly.
        Dim icon As New CommandIcon(New System.Drawing.Icon(IO.Path.Combine(IO.Path.GetDirectoryName(Me.GetType().Assembly.Location), "data", "command.ico")))
        Assert.Equal(16, icon.Ico16.Width)
        Assert.Equal(24, icon.Ico24.Height)
        Assert.Equal(32, icon.Ico32.Width)
    End Sub

    <Fact>
    Public Sub AILauncher_GivesAVisibleInventor()
        Dim app As Inventor.Application = AILauncher.InventorApplication()
        Assert.True(app.Visible)
        Assert.True(app.Ready)
    End Sub

End Class
