Imports AICommon
Imports AICommon.DocumentQuery
Imports Inventor
Imports Xunit

Public Class InventorQueryTests

    ''' <summary>
    ''' xUnit creates a new instance of the test class for each test, so every test gets its own
    ''' Inventor application from this field.
    ''' </summary>
    Private app As New Inventor.Application()

    <Fact>
    Public Sub UIRibbons_FixedLookUpUsesItsOwnRibbon()
        ' Both tabs share the client id "id_TabTools", and the fixed properties must return
        ' exactly these objects. The Assembly ribbon gets no such tab, so reading its property
        ' throws.
        Dim zeroDocTools As RibbonTab = app.UserInterfaceManager.Ribbons.Item("ZeroDoc").RibbonTabs.Add("Tools", "id_TabTools", "")
        Dim partTools As RibbonTab = app.UserInterfaceManager.Ribbons.Item("Part").RibbonTabs.Add("Tools", "id_TabTools", "")
        Dim ribbons As New UIRibbons(app)
        Assert.Same(zeroDocTools, ribbons.ZeroDocRbnTab_TabTools)
        Assert.Same(partTools, ribbons.PartRbnTab_TabTools)
        Assert.ThrowsAny(Of Exception)(Function() ribbons.AssemblyRbnTab_TabTools)
    End Sub

    <Fact>
    Public Sub UIRibbons_DefaultTabIsMadeOnceOnEachRibbon()
        Dim ribbons As New UIRibbons(app)
        ' The indexer ignores a different id on the second call and returns the tab made first.
        ' That tab keeps the first client id and the display name "Pritenor".
        Dim tab As RibbonTab = ribbons("{first}")
        Assert.Same(tab, ribbons("{second}"))
        Assert.Equal("Pritenor", tab.DisplayName)
        Assert.Equal("{first}", tab.ClientId)
        For Each name As String In New String() {"ZeroDoc", "Part", "Assembly", "Drawing", "Presentation", "iFeatures", "UnknownDocument"}
            ' CallByName reads each ribbon's default-tab property late-bound with an id argument.
            ' A second read must return the same tab, and each ribbon must hold exactly one tab.
            Dim made As RibbonTab = CallByName(ribbons, name & "RbnTab_PritenorDefault", CallType.Get, "{id}")
            Assert.Same(made, CallByName(ribbons, name & "RbnTab_PritenorDefault", CallType.Get, "{id}"))
            Assert.Equal(1, app.UserInterfaceManager.Ribbons.Item(name).RibbonTabs.Count)
        Next
    End Sub

    ''' <summary>
    ''' Sheet 1 is a standard A3 with views 1:5, 5:2, 1:5 again, and 1:3. Sheet 2 is custom 89.1 x
    ''' 42 with a 1:1 view. Sheet 3 is custom 50 x 30 with no views. Sheet 4 is the default size.
    ''' </summary>
    Private Function Drawing() As DrawingDocument
        Dim drw As DrawingDocument = app.Documents.Add(DocumentTypeEnum.kDrawingDocumentObject)
        Dim first As Sheet = drw.Sheets.Add(DrawingSheetSizeEnum.kA3DrawingSheetSize, 42, 29.7)
        first.DrawingViews.Add(0.2, "1:5")
        first.DrawingViews.Add(2.5, "5:2")
        first.DrawingViews.Add(0.2, "1:5")
        first.DrawingViews.Add(1 / 3, "1:3")
        drw.Sheets.Add(DrawingSheetSizeEnum.kCustomDrawingSheetSize, 89.1, 42).DrawingViews.Add(1, "1:1")
        drw.Sheets.Add(DrawingSheetSizeEnum.kCustomDrawingSheetSize, 50, 30)
        drw.Sheets.Add(DrawingSheetSizeEnum.kDefaultDrawingSheetSize, 0, 0)
        Return drw
    End Function

    <Fact>
    Public Sub DrwDocInfo_GivesViewScalesOfDocumentAndSheet()
        Dim info As New InventorDrwDocInfo(Drawing())
        Assert.Equal("1:5", info.FirstViewScale)
        ' A drawing without sheets or views gives an empty string, not Nothing.
        Assert.Equal("", New InventorDrwDocInfo(app.Documents.Add(DocumentTypeEnum.kDrawingDocumentObject)).FirstViewScale)
        ' Each scale appears once, in sheet order, so the repeated 1:5 is listed only once and the
        ' list ends with a single Nothing. Without True, the first entry is Nothing instead of
        ' "1:5".
        Assert.Equal(New String() {"1:5", "5:2", "1:3", "1:1", Nothing}, info.AllViewScales(True))
        Assert.Equal(New String() {Nothing, "5:2", "1:3", "1:1", Nothing}, info.AllViewScales())
        Dim drw As DrawingDocument = Drawing()
        ' A fresh drawing is used, and the sheet overload reports only sheet 2, giving "1:1" and
        ' Nothing.
        Assert.Equal(New String() {"1:1", Nothing}, New InventorDrwDocInfo(drw).AllViewScales(drw.Sheets(2), True))
    End Sub

    <Fact>
    Public Sub DrwDocInfo_GetStringScaleMakesRatios()
        Dim info As New InventorDrwDocInfo(Drawing())
        ' Numbers become reduced ratios: 0.2 gives 1:5 and 2.5 gives 5:2. Ratio text passes
        ' through unchanged, and numeric text such as "0.2" is parsed.
        Assert.Equal("1:5", info.GetStringScale(0.2))
        Assert.Equal("5:2", info.GetStringScale(2.5))
        Assert.Equal("1:3", info.GetStringScale("1:3"))
        info.ScaleSeparator = "/"
        Assert.Equal("1/5", info.GetStringScale("0.2"))
    End Sub

    <Fact>
    Public Sub DrwDocInfo_NamesStandardAndCustomFormats()
        Dim drw As DrawingDocument = Drawing()
        Dim info As New InventorDrwDocInfo(drw)
        ' Formats has one entry per sheet. 89.1 is 3 x 29.7, so that 89.1 x 42 sheet is "A3 x 3".
        ' The 50 x 30 sheet is shown in mm as "500 x 300".
        Assert.Equal(New String() {"A3", "A3 x 3", "500 x 300", "DEFAULT"}, info.Formats)
        Assert.Equal("A3", info.Format(drw.Sheets(1)))
        ' The per-sheet Format uses a different notation from Formats for the same custom sheets.
        Assert.Equal("A2x4A4", info.Format(drw.Sheets(2)))
        Assert.Equal("1A4x2A4", info.Format(drw.Sheets(3)))
        Dim iso As Sheet = drw.Sheets.Add(DrawingSheetSizeEnum.kCustomDrawingSheetSize, 42, 29.7)
        ' A custom sheet with exactly A3 dimensions is still told apart from the standard A3
        ' sheet.
        Assert.Equal("A3.3", info.Format(iso))
    End Sub

    <Fact>
    Public Sub SMDocInfo_ReportsFlatPatternThicknessAreaAndStyle()
        Dim part As PartDocument = app.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "Sheet Metal.ipt")
        ' Lengths are reported in millimetres, so a thickness of 0.2 is shown as "2".
        part.UnitsOfMeasure.LengthUnits = UnitsTypeEnum.kMillimeterLengthUnits
        Dim def As SheetMetalComponentDefinition = part.ComponentDefinition
        def.Thickness.Value = 0.2
        def.ActiveSheetMetalStyle.Name = "Steel 2 mm"
        def.ActiveSheetMetalStyle.Thickness = 0.2
        def.MassProperties.Volume = 24
        Dim info As New InventorSMDocInfo(part)
        ' Before Unfold there is no flat pattern, so lengths read as 0 and the area is Nothing.
        Assert.Equal(0.0, info(2))
        Assert.Equal(0.0, info.FlatPatternLength(2))
        Assert.Null(info.FlatPatternArea(False))

        def.Unfold()
        def.FlatPattern.Width = 12.3456
        def.FlatPattern.Length = 20.04
        ' A width of 12.3456 is 123.456 mm, rounded to 123.46 with 2 decimals. A length of 20.04
        ' becomes 200.4 mm, which rounds to 200 with 0 decimals.
        Assert.Equal(123.46, info(2))
        Assert.Equal(200.0, info.FlatPatternLength(0))
        Assert.Equal("2", info.Thickness)
        ' With True, the area is volume divided by thickness: 24 / 0.2 = 120. With False, it is
        ' length times width.
        Assert.Equal(120.0, CDbl(info.FlatPatternArea(True)))
        Assert.Equal(20.04 * 12.3456, CDbl(info.FlatPatternArea(False)), 6)
        Assert.Equal("Steel 2 mm", info.SheetMetalStyleName)
        Assert.NotNull(New InventorWeldmentInfo(app.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject, "Weldment.iam")))
    End Sub

End Class
