''' <summary>
''' Strips diacritics by mapping each character through two parallel strings, where position i of
''' the accented string maps to position i of the plain one. RemoveDia does the mapping, checking a
''' lowercase copy of the table first and then an uppercase copy. RemoveDiaCS and RemoveDiaSK
''' combine the built-in Czech or Slovak table with extra pairs supplied by the caller.
''' </summary>
Public Class TextTools

    ''' <summary>
    ''' Each accented string and its plain string must stay the same length and in matching order,
    ''' because RemoveDia indexes the plain string by the position found in the accented one.
    ''' </summary>
    Public Const csDia = "říšžťčýůňúěďáéó"
    Public Const csDiaRemoved = "risztcyunuedaeo"

    Public Const skDia = "áäčďéíĺľňóôŕšťúýž"
    Public Const skDiaRemoved = "aacdeillnoorstuyz"

    Shared Function RemoveDia(ByVal s As String, ByVal Dia As String, ByVal DiaRemoved As String)
        Dim indx As Integer
        Dim searchedchar As Char
        Dim tmpDia, tmpDiaRemoved As String
        Dim tmpDiaUp, tmpDiaRemovedUp As String
        Dim resultString As String

        tmpDia = Dia.ToLowerInvariant
        tmpDiaRemoved = DiaRemoved.ToLowerInvariant

        tmpDiaUp = Dia.ToUpperInvariant
        tmpDiaRemovedUp = DiaRemoved.ToUpperInvariant

        resultString = ""
        ' For example, "Řeka": 'Ř' is missing from the lowercase table but sits at index 0 of the
        ' uppercase one, giving 'R'; 'e', 'k' and 'a' are copied unchanged, so the result is
        ' "Reka".
        For Each searchedchar In s
            indx = tmpDia.IndexOf(searchedchar)
            If indx >= 0 Then
                resultString = resultString & tmpDiaRemoved(indx)
            Else
                indx = tmpDiaUp.IndexOf(searchedchar)
                If indx >= 0 Then
                    resultString = resultString & tmpDiaRemovedUp(indx)
                Else
                    resultString = resultString & searchedchar
                End If
            End If
        Next

        RemoveDia = resultString
    End Function

    ''' <summary>
    ''' The extra characters are appended after the built-in table, so a character already in it
    ''' keeps its built-in mapping, because IndexOf returns the first match.
    ''' </summary>
    Shared Function RemoveDiaCS(ByVal s As String, ByVal aditionalChars As String, ByVal aditionalCharsRemoved As String)
        Return RemoveDia(s, csDia & aditionalChars, csDiaRemoved & aditionalCharsRemoved)
    End Function

    Shared Function RemoveDiaSK(ByVal s As String, ByVal aditionalChars As String, ByVal aditionalCharsRemoved As String)
        Return RemoveDia(s, skDia & aditionalChars, skDiaRemoved & aditionalCharsRemoved)
    End Function

End Class
