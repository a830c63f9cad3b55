' Shared helpers for number parsing, angle conversion and integer formatting, plus an instance
' check that reads a document's Content Center properties.
Imports Inventor

Public Class Functions
    'Testuje zda retezec vyjadruje cislo double, a vraci Double v promenne value pokud se test zdari
    Public Shared Function IsDouble(ByVal expression As String, Optional ByRef value As Double = 0) As Boolean
        If expression = "" Or expression = Nothing Then value = 0 : Return True
        Dim StringValue As String = expression
        StringValue = StringValue.Replace(",", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
        StringValue = StringValue.Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)

        Try
            value = Double.Parse(StringValue)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts radians to degrees: PI gives 180. ToRad does the reverse.
    ''' </summary>
    Public Shared Function ToDeg(ByVal AngleInRadians As Double) As Double
        Return (AngleInRadians * 180) / Math.PI
    End Function

    Public Shared Function ToRad(ByVal AngleInDegrees As Double) As Double
        Return (AngleInDegrees * Math.PI) / 180
    End Function

    ''' <summary>
    ''' Len must be at least 1: the pattern is "0" followed by Len - 1 "#" characters, and a
    ''' negative count throws.
    ''' </summary>
    Public Shared Function FormatNumber(ByVal number As Integer, ByVal Len As Integer) As String
        Return Format(number, "0" & New String("#"c, Len - 1))
    End Function


    ''' <summary>
    ''' Returns a boxed Boolean. It is False for non-parts or when the ContentCenter set cannot be
    ''' read, True for standard parts, and CustomPartsAsStandard for custom ones.
    ''' </summary>
    Public Function IsContentDoc(ByVal doc As Document, ByVal CustomPartsAsStandard As Boolean) As Object
        If (doc.DocumentType <> DocumentTypeEnum.kPartDocumentObject) Then Return False

        Try
            Dim opset As PropertySet
            opset = doc.PropertySets.Item("ContentCenter")
            If opset.Item("IsCustomPart").Value = 1 Then
                Return (CustomPartsAsStandard)
            Else
                Return True
            End If
        Catch
            Return False
        End Try
    End Function
End Class
