Imports System.Globalization
Imports AICommon.DocumentQuery
Imports Inventor

''' <summary>
''' Example of AICommon: Inventor from AILauncher, a drawing with the sheets and view scales given
''' as arguments, its scales and formats, and a text without Czech diacritics.
''' </summary>
Module Program

    ''' <summary>
    ''' The last argument is always the text and every argument before it describes one sheet, so at
    ''' least one sheet and the text are required. Too few arguments print the usage and return exit
    ''' code 1 without starting Inventor.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.WriteLine("usage: AICommon.Example.exe <sheet>... <text>")
            Console.WriteLine("  sheet: A0..A4 or WIDTHxHEIGHT in mm, ':', view scales split by ',' (A3:1:5,2:1 or 630x297:1:1)")
            Return 1
        End If

        Dim app As Inventor.Application = AICommon.AILauncher.InventorApplication()
        Dim drw As DrawingDocument = app.Documents.Add(DocumentTypeEnum.kDrawingDocumentObject)
        ' The loop stops at Length - 2 so the final argument, the text, is never parsed as a
        ' sheet.
        For i As Integer = 0 To args.Length - 2
            ' The format is everything before the first colon, for example "A3:1:5,2:1" gives
            ' "A3".
            Dim format As String = args(i).Split(":"c)(0)
            Dim sheet As Sheet = AddSheet(drw, format)
            ' After the format is cut off, ":1:5,2:1" loses its leading colon and splits into
            ' "1:5" and "2:1". Empty entries are removed, so a bare "A3" or a trailing comma adds
            ' no view.
            For Each ratio As String In args(i).Substring(format.Length).TrimStart(":"c).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim terms() As String = ratio.Split(":"c)
                ' The numeric scale is numerator divided by denominator ("1:5" gives 0.2). The
                ' original ratio text goes in as the second argument. Invariant culture makes the
                ' dot the decimal separator regardless of system settings.
                sheet.DrawingViews.Add(Double.Parse(terms(0), CultureInfo.InvariantCulture) / Double.Parse(terms(1), CultureInfo.InvariantCulture), ratio)
            Next
        Next

        Dim info As New InventorDrwDocInfo(drw)
        Console.WriteLine("first view scale: " & info.FirstViewScale)
        ' AllViewScales can contain Nothing entries, and those are dropped before joining.
        Console.WriteLine("all view scales:  " & String.Join(", ", info.AllViewScales(True).Where(Function(s) s IsNot Nothing)))
        Console.WriteLine("formats:          " & String.Join(", ", info.Formats))
        For Each sheet As Sheet In drw.Sheets
            Console.WriteLine("sheet format:     " & info.Format(sheet))
        Next
        Console.WriteLine("text:             " & AICommon.TextTools.RemoveDiaCS(args(args.Length - 1), "", ""))
        Return 0
    End Function

    ''' <summary>
    ''' The host's part: a sheet of a standard A size, or of a custom size given in mm.
    ''' </summary>
    Private Function AddSheet(ByVal drw As DrawingDocument, ByVal format As String) As Sheet
        ' The entries are the A0..A5 long sides in cm. An An sheet is aSizes(n) by aSizes(n + 1),
        ' so A3 gives 42 x 29.7. Because of the n + 1 index, n must be 0..4.
        Dim aSizes() As Double = {118.9, 84.1, 59.4, 42, 29.7, 21}
        If format.StartsWith("A") Then
            Dim n As Integer = Integer.Parse(format.Substring(1))
            ' The enum member name is built as text, for example "kA3DrawingSheetSize", and then
            ' parsed.
            Return drw.Sheets.Add(CType([Enum].Parse(GetType(DrawingSheetSizeEnum), "kA" & n & "DrawingSheetSize"), DrawingSheetSizeEnum), aSizes(n), aSizes(n + 1))
        End If
        Dim mm() As String = format.Split("x"c)
        ' Custom sizes are given in mm and divided by 10, so "630x297" gives a 63 x 29.7 sheet.
        Return drw.Sheets.Add(DrawingSheetSizeEnum.kCustomDrawingSheetSize, Double.Parse(mm(0), CultureInfo.InvariantCulture) / 10, Double.Parse(mm(1), CultureInfo.InvariantCulture) / 10)
    End Function

End Module
