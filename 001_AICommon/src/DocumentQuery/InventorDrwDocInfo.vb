' Reads scale and sheet-size data from an Inventor drawing stored by the constructor. View scales
' are read as doubles and turned into ratio text by GetStringScale, which scales both terms by ten
' until they are whole and then divides by their GCD. The string overload parses an existing ratio
' through StrToDbl_CZ first. Sheet sizes map fixed enum values to names, and custom sizes are
' named from the sheet's height and width in millimetres.
Imports Inventor

Namespace DocumentQuery
    Public Class InventorDrwDocInfo
        Inherits InventorDocumentInfo

        Private oDrwDoc As DrawingDocument

        Public Sub New(ByVal oDrawingDocument As Inventor.DrawingDocument)
            MyBase.New(oDrawingDocument)
            oDrwDoc = oDrawingDocument
        End Sub

        'Typ oddelovace formatu
        Private strScaleSeparator As String = ":"
        ''' <summary>
        ''' Affects only text built afterwards by GetStringScale(Double); the string overload still
        ''' splits its input on a literal colon.
        ''' </summary>
        Public Property ScaleSeparator() As String
            Get
                Return strScaleSeparator
            End Get
            Set(ByVal Value As String)
                strScaleSeparator = Value
            End Set
        End Property

        Public ReadOnly Property FirstViewScale() As String
            Get
                ' Any failure reading the first sheet's first view, such as a drawing with no
                ' views, gives an empty string rather than an exception.
                Try
                    FirstViewScale = oDrwDoc.Sheets(1).DrawingViews(1).ScaleString
                Catch
                    FirstViewScale = ""
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Keeps one entry for each distinct numeric scale across every view of every sheet,
        ''' compared exactly as doubles. Element 0 is the first distinct scale found and is blanked
        ''' unless IncludeMainScale is True. The array always ends with one empty slot. Example:
        ''' views at 1, 0.5, 1 give {Nothing, "1:2", Nothing} by default.
        ''' </summary>
        Public ReadOnly Property AllViewScales(Optional ByVal IncludeMainScale As Boolean = False) As String()
            Get

                ' Each new value goes into the last slot and the array then grows by one, so both
                ' arrays stay equal in length; the spare slot of the double array holds 0.
                Dim AllScales(0) As String
                Dim AllDblScales(0) As Double

                For Each Sheet As Sheet In oDrwDoc.Sheets
                    For Each Drview As DrawingView In Sheet.DrawingViews
                        Dim IsIn As Boolean = False
                        For Each ScaleCycle As Double In AllDblScales
                            If ScaleCycle = Drview.Scale Then IsIn = True : Exit For
                        Next
                        If IsIn = False Then
                            AllDblScales.SetValue(Drview.Scale, AllDblScales.Length - 1)
                            Array.Resize(AllDblScales, AllDblScales.Length + 1)
                            ' If text cannot be built from the double, the view's ScaleString is
                            ' parsed by the string overload instead; an exception there leaves the
                            ' property.
                            Try
                                AllScales.SetValue(GetStringScale(Drview.Scale), AllScales.Length - 1)
                                Array.Resize(AllScales, AllScales.Length + 1)
                            Catch
                                AllScales.SetValue(GetStringScale(Drview.ScaleString), AllScales.Length - 1)
                                Array.Resize(AllScales, AllScales.Length + 1)
                            End Try

                        End If
                    Next
                Next

                ' With no views, element 0 is already Nothing, so this flag has no effect.
                If IncludeMainScale = False Then
                    AllScales(0) = Nothing
                End If

                AllViewScales = AllScales
            End Get
        End Property

        ''' <summary>
        ''' Same collection and layout as the overload above, limited to the given sheet; element 0
        ''' is that sheet's first distinct scale.
        ''' </summary>
        Public ReadOnly Property AllViewScales(ByVal oSheet As Inventor.Sheet, Optional ByVal IncludeMainScale As Boolean = False) As String()
            Get

                Dim AllScales(0) As String
                Dim AllDblScales(0) As Double


                For Each Drview As DrawingView In oSheet.DrawingViews
                    Dim IsIn As Boolean = False
                    For Each ScaleCycle As Double In AllDblScales
                        If ScaleCycle = Drview.Scale Then IsIn = True : Exit For
                    Next
                    If IsIn = False Then
                        AllDblScales.SetValue(Drview.Scale, AllDblScales.Length - 1)
                        Array.Resize(AllDblScales, AllDblScales.Length + 1)
                        Try
                            AllScales.SetValue(GetStringScale(Drview.Scale), AllScales.Length - 1)
                            Array.Resize(AllScales, AllScales.Length + 1)
                        Catch
                            AllScales.SetValue(GetStringScale(Drview.ScaleString), AllScales.Length - 1)
                            Array.Resize(AllScales, AllScales.Length + 1)
                        End Try

                    End If
                Next


                If IncludeMainScale = False Then
                    AllScales(0) = Nothing
                End If

                AllViewScales = AllScales
            End Get
        End Property

        ''' <summary>
        ''' Has no guard, so an empty drawing throws here, where FirstViewScale returns an empty
        ''' string.
        ''' </summary>
        Public ReadOnly Property InventorScale() As Double
            Get
                Return oDrwDoc.Sheets(1).DrawingViews(1).Scale
            End Get
        End Property

        ''' <summary>
        ''' X is the second ratio term. Example: Scale 0.5 becomes 5 and X becomes 10; GCD(10, 5) is
        ''' 5, which gives "1:2" with the default separator. A whole scale such as 2 skips the loop
        ''' and gives "2:1".
        ''' </summary>
        Public Function GetStringScale(ByVal Scale As Double, Optional ByVal X As Double = 1) As String
            While (Not (CInt(Scale) = Scale)) Or (Not (CInt(X) = X))
                X *= 10
                Scale *= 10
            End While
            Dim GreatestDivider As Integer = GCD(CInt(X), CInt(Scale))
            GetStringScale = (Scale / GreatestDivider) & strScaleSeparator & (X / GreatestDivider)
        End Function

        ''' <summary>
        ''' A ratio such as "2:1" is split on a colon into Scale and X, and parts after a second
        ''' colon are ignored. Any other text is read as a lone number with X = 1.
        ''' </summary>
        Public Function GetStringScale(ByVal Scale As String) As String
            If Scale.Contains(":") Then
                Dim ScaleA() As String = Scale.Split(":"c)
                Return GetStringScale(StrToDbl_CZ(ScaleA(0)), StrToDbl_CZ(ScaleA(1)))
            Else
                Return GetStringScale(StrToDbl_CZ(Scale))
            End If
        End Function

        ''' <summary>
        ''' Sized to the sheet count, one name a sheet in sheet order; an unlisted size leaves
        ''' Nothing in its place. Custom sizes use RecognizeOtherFormats here but the ISO naming in
        ''' Format.
        ''' </summary>
        Public ReadOnly Property Formats() As String()
            Get
                Dim AllFormats(0) As String
                ' Resized to exactly one slot per sheet, so a drawing with no sheets gives an
                ' empty array.
                Array.Resize(AllFormats, oDrwDoc.Sheets.Count)
                Dim i As Integer = 0

                ' i advances in every branch, Case Else included, so each name stays at its
                ' sheet's position.
                For Each Sheet As Sheet In oDrwDoc.Sheets
                    Select Case Sheet.Size
                        Case DrawingSheetSizeEnum.kA0DrawingSheetSize
                            AllFormats.SetValue("A0", i) : i += 1
                        Case DrawingSheetSizeEnum.kA1DrawingSheetSize
                            AllFormats.SetValue("A1", i) : i += 1
                        Case DrawingSheetSizeEnum.kA2DrawingSheetSize
                            AllFormats.SetValue("A2", i) : i += 1
                        Case DrawingSheetSizeEnum.kA3DrawingSheetSize
                            AllFormats.SetValue("A3", i) : i += 1
                        Case DrawingSheetSizeEnum.kA4DrawingSheetSize
                            AllFormats.SetValue("A4", i) : i += 1


                        Case DrawingSheetSizeEnum.kADrawingSheetSize
                            AllFormats.SetValue("A", i) : i += 1
                        Case DrawingSheetSizeEnum.kBDrawingSheetSize
                            AllFormats.SetValue("B", i) : i += 1
                        Case DrawingSheetSizeEnum.kCDrawingSheetSize
                            AllFormats.SetValue("C", i) : i += 1
                        Case DrawingSheetSizeEnum.kDDrawingSheetSize
                            AllFormats.SetValue("D", i) : i += 1
                        Case DrawingSheetSizeEnum.kEDrawingSheetSize
                            AllFormats.SetValue("E", i) : i += 1
                        Case DrawingSheetSizeEnum.kFDrawingSheetSize
                            AllFormats.SetValue("F", i) : i += 1
                        Case DrawingSheetSizeEnum.kDefaultDrawingSheetSize
                            AllFormats.SetValue("DEFAULT", i) : i += 1
                        Case DrawingSheetSizeEnum.kCustomDrawingSheetSize
                            AllFormats.SetValue(RecognizeOtherFormats(Sheet), i) : i += 1
                        Case Else
                            i += 1
                    End Select
                Next
                Formats = AllFormats
            End Get
        End Property

        ''' <summary>
        ''' For unlisted sizes this returns an empty string, where Formats leaves Nothing.
        ''' </summary>
        Public ReadOnly Property Format(ByVal oSheet As Inventor.Sheet) As String
            Get
                Select Case oSheet.Size
                    Case DrawingSheetSizeEnum.kA0DrawingSheetSize
                        Return "A0"
                    Case DrawingSheetSizeEnum.kA1DrawingSheetSize
                        Return "A1"
                    Case DrawingSheetSizeEnum.kA2DrawingSheetSize
                        Return "A2"
                    Case DrawingSheetSizeEnum.kA3DrawingSheetSize
                        Return "A3"
                    Case DrawingSheetSizeEnum.kA4DrawingSheetSize
                        Return "A4"


                    Case DrawingSheetSizeEnum.kADrawingSheetSize
                        Return "A"
                    Case DrawingSheetSizeEnum.kBDrawingSheetSize
                        Return "B"
                    Case DrawingSheetSizeEnum.kCDrawingSheetSize
                        Return "C"
                    Case DrawingSheetSizeEnum.kDDrawingSheetSize
                        Return "D"
                    Case DrawingSheetSizeEnum.kEDrawingSheetSize
                        Return "E"
                    Case DrawingSheetSizeEnum.kFDrawingSheetSize
                        Return "F"
                    Case DrawingSheetSizeEnum.kDefaultDrawingSheetSize
                        Return "DEFAULT"
                    Case DrawingSheetSizeEnum.kCustomDrawingSheetSize
                        Return RecognizeOtherFormatsISO(oSheet)
                End Select
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Lengths are multiplied by ten to get millimetres. The height is compared unrounded with
        ''' the A0–A4 short sides, and the width divided by that format's width gives a rounded
        ''' multiple. Example: a sheet 42 cm high and 89.1 cm wide gives "A3 x 3". A sheet 30 cm
        ''' high and 50 cm wide matches nothing and gives "500 x 300".
        ''' </summary>
        Private Function RecognizeOtherFormats(ByVal oSheet As Inventor.Sheet) As String
            Dim ItemSize As Double
            ItemSize = (oSheet.Height * 10)
            If ItemSize = 1189 Then
                Return "A0 x " & Math.Round((oSheet.Width * 10) / 841)
            End If
            If ItemSize = 841 Then
                Return "A1 x " & Math.Round((oSheet.Width * 10) / 594)
            End If
            If ItemSize = 594 Then
                Return "A2 x " & Math.Round((oSheet.Width * 10) / 420)
            End If
            If ItemSize = 420 Then
                Return "A3 x " & Math.Round((oSheet.Width * 10) / 297)
            End If
            If ItemSize = 297 Then
                Return "A4 x " & Math.Round((oSheet.Width * 10) / 210)
            End If
            Return (oSheet.Width * 10) & " x " & (oSheet.Height * 10)
        End Function

        ''' <summary>
        ''' The separators are passed ByRef, and the helpers may change them before the
        ''' concatenation. A non-standard height drops the "A", and a non-standard width turns "."
        ''' into "x". Example: 297 mm high by 420 mm wide gives "A3.3"; 297 mm by 630 mm gives
        ''' "A3x3A4".
        ''' </summary>
        Private Function RecognizeOtherFormatsISO(ByVal oSheet As Inventor.Sheet) As String
            Dim ISOLongsideSeparator As String = "A"
            Dim ShortSideSeparator As String = "."
            Dim ShortSide As String = GetFormatByShortSideLenght((oSheet.Height * 10), ISOLongsideSeparator)
            Dim LongSide As String = GetFormatByLongSideLenght((oSheet.Width * 10), ShortSideSeparator)
            Return ISOLongsideSeparator & ShortSide & ShortSideSeparator & LongSide

        End Function

        ''' <summary>
        ''' Heights of 297, 420, 594 and 841 give 3, 2, 1 and 0. Any other height clears the prefix
        ''' and returns the rounded count of 297 mm steps plus "A4", so 500 mm gives "2A4".
        ''' </summary>
        Private Function GetFormatByShortSideLenght(ByVal SideLenght As Double, ByRef fprefix As String) As String
            Select Case Math.Round(SideLenght)
                Case 297 : Return 3
                Case 420 : Return 2
                Case 594 : Return 1
                Case 841 : Return 0
            End Select
            fprefix = ""
            Return (Math.Round(SideLenght / 297)) & "A4"
        End Function
        ''' <summary>
        ''' Widths of 420, 594, 841 and 1189 give 3, 2, 1 and 0. Any other width sets the separator
        ''' to "x" and returns the rounded count of 210 mm steps plus "A4".
        ''' </summary>
        Private Function GetFormatByLongSideLenght(ByVal SideLenght As Double, ByRef FormatSeparator As String) As String
            Select Case Math.Round(SideLenght)
                Case 420 : Return 3
                Case 594 : Return 2
                Case 841 : Return 1
                Case 1189 : Return 0
            End Select
            FormatSeparator = "x"
            Return (Math.Round(SideLenght / 210)) & "A4"
        End Function

        ''' <summary>
        ''' Stops once v is no longer positive, so GCD(1, 0) is 1 and a zero scale becomes "0:1" in
        ''' GetStringScale.
        ''' </summary>
        Private Function GCD(ByVal u As Integer, ByVal v As Integer) As Integer
            ' Pattern for a Euclidean iterative Algorithm 
            Dim r As Integer
            While (v > 0)
                r = u Mod v
                u = v
                v = r
            End While
            Return u
        End Function

        ''' <summary>
        ''' If the current culture's conversion fails, the text is retried with periods turned into
        ''' commas; a second failure reaches the caller.
        ''' </summary>
        Public Function StrToDbl_CZ(ByVal Value As String) As Double
            Try
                Return CDbl(Value)
            Catch Ex As Exception
                Return CDbl(Value.Replace(".", ","))
            End Try
        End Function

    End Class
End Namespace
