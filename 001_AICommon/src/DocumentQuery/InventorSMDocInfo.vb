' Reports sheet-metal data for a part: flat-pattern size, thickness, area and style name. The
' constructor stores the document together with its definition typed as sheet metal, and every
' property reads through that definition. Lengths that are converted go from centimetres to the
' document's length units.
Imports Inventor

Namespace DocumentQuery
    Public Class InventorSMDocInfo
        Inherits InventorModelDocInfo

        Private oSMPartDoc As Inventor.PartDocument
        Private oCompDef As Inventor.SheetMetalComponentDefinition


        ''' <summary>
        ''' If the definition is not sheet metal, the cast throws, a message box is shown and the
        ''' exception is passed on to the caller.
        ''' </summary>
        Public Sub New(ByVal SheetMetalPart As Inventor.PartDocument)
            MyBase.New(SheetMetalPart)
            Try
                oSMPartDoc = SheetMetalPart
                oCompDef = oSMPartDoc.ComponentDefinition
            Catch ex As Exception
                MsgBox("Soucast neni prevedena na plech")
                Throw

            End Try
        End Sub

        ''' <summary>
        ''' As the default property, indexing an instance with a digit count returns this width. The
        ''' width is converted from centimetres to document units and then rounded to that many
        ''' decimals. It is 0 when there is no flat pattern.
        ''' </summary>
        Default Public ReadOnly Property FlatPatternWidth(ByVal NumberOfDecimalDigits As Integer) As Double
            Get
                If oCompDef.HasFlatPattern = True Then
                    Dim oUom As UnitsOfMeasure = oSMPartDoc.UnitsOfMeasure
                    Return System.Math.Round(oUom.ConvertUnits(oCompDef.FlatPattern.Width, UnitsTypeEnum.kCentimeterLengthUnits, oUom.LengthUnits), NumberOfDecimalDigits)
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property FlatPatternLength(ByVal NumberOfDecimalDigits As Integer) As Double
            Get
                If oCompDef.HasFlatPattern = True Then
                    Dim oUom As UnitsOfMeasure = oSMPartDoc.UnitsOfMeasure
                    Return System.Math.Round(oUom.ConvertUnits(oCompDef.FlatPattern.Length, UnitsTypeEnum.kCentimeterLengthUnits, oUom.LengthUnits), NumberOfDecimalDigits)
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' The converted Double is returned as text, and any failure gives Nothing.
        ''' </summary>
        Public ReadOnly Property Thickness() As String
            Get
                Try
                    Dim u As UnitsOfMeasure = oSMPartDoc.UnitsOfMeasure()
                    Return u.ConvertUnits(oCompDef.Thickness.Value, UnitsTypeEnum.kCentimeterLengthUnits, u.LengthUnits)
                Catch
                    Thickness = Nothing
                End Try
            End Get
        End Property

        ''' <summary>
        ''' True gives body volume divided by the active style's thickness. False multiplies the
        ''' flat pattern's length and width without conversion, so a 10 by 20 pattern gives "200";
        ''' with no flat pattern it gives Nothing. Both results come back as text.
        ''' </summary>
        Public ReadOnly Property FlatPatternArea(ByVal RealOrBlank As Boolean) As String
            Get
                If RealOrBlank = True Then
                    Return oSMPartDoc.ComponentDefinition.MassProperties.Volume / oCompDef.ActiveSheetMetalStyle.Thickness
                Else
                    If oCompDef.HasFlatPattern = True Then
                        Return oCompDef.FlatPattern.Length * oCompDef.FlatPattern.Width
                    Else
                        Return Nothing
                    End If
                End If
            End Get
        End Property

        Public ReadOnly Property SheetMetalStyleName() As String
            Get
                Return oCompDef.ActiveSheetMetalStyle.Name
            End Get
        End Property

    End Class
End Namespace
