Option Strict Off
Option Explicit On


Module modVectorSpaceModel
    ' This module calculates cosine similarity measures and vector lengths for integers and doubles.
    ' It also calculates the number of occurrences of the most common word in a text.

    ' Read by mdiMainForm on loading: True disables its Advanced Operations menu.
    Public gbVectorAnalysisFunctionsDisabled As Boolean

    Public Function f_CosineSimilarityMeasureIntegers(ByRef iWordFrequency1() As Integer, ByRef iWordFrequency2() As Integer, ByRef fWordFrequency1Length As Double, ByRef fWordFrequency2Length As Double, ByRef iLastWord As Integer) As Double
        ' Returns the cosine similarity measure for the two vectors.
        Dim iWord As Integer
        Dim fTotal As Double

        ' The loop is inclusive, so iLastWord is the last index and both arrays need at least
        ' iLastWord + 1 entries.
        For iWord = 0 To iLastWord
            ' Each product is Integer arithmetic before being added to the Double total, so
            ' products must stay within Integer range or OverflowException is raised.
            fTotal = fTotal + (iWordFrequency1(iWord) * iWordFrequency2(iWord))
        Next

        ' The lengths are supplied by the caller, not worked out here. Because this is Double
        ' division, a zero length gives NaN or Infinity instead of an error.
        f_CosineSimilarityMeasureIntegers = fTotal / (fWordFrequency1Length * fWordFrequency2Length)
    End Function


    Public Function f_CosineSimilarityMeasure(ByRef iWordFrequency1() As Double, ByRef iWordFrequency2() As Double, ByRef fWordFrequency1Length As Double, ByRef fWordFrequency2Length As Double, ByRef iLastWord As Integer) As Double
        ' Returns the cosine similarity measure for the two vectors.
        Dim iWord As Integer
        Dim fTotal As Double

        For iWord = 0 To iLastWord
            fTotal = fTotal + (iWordFrequency1(iWord) * iWordFrequency2(iWord))
        Next

        f_CosineSimilarityMeasure = fTotal / (fWordFrequency1Length * fWordFrequency2Length)
    End Function


    Public Function f_VectorLengthIntegers(ByRef iVector() As Integer, ByRef iVectorDimensions As Integer) As Double
        ' Returns the length of the vector.
        Dim iWord As Integer
        Dim fTotal As Double

        For iWord = 0 To iVectorDimensions
            ' Each square is worked out as an Integer, so entries above about 46340 in size
            ' overflow.
            fTotal = fTotal + (iVector(iWord) * iVector(iWord))
        Next

        ' For example, the vector {3, 4} gives Sqrt(9 + 16) = 5.
        f_VectorLengthIntegers = System.Math.Sqrt(fTotal)
    End Function

    Public Function f_VectorLength(ByRef iVector() As Double, ByRef iVectorDimensions As Integer) As Double
        ' Returns the length of the vector.
        Dim iWord As Integer
        Dim fTotal As Double

        For iWord = 0 To iVectorDimensions
            fTotal = fTotal + (iVector(iWord) * iVector(iWord))
        Next

        f_VectorLength = System.Math.Sqrt(fTotal)
    End Function


    Public Function i_MaxEntry(ByRef iVector() As Integer, ByRef iVectorDimensions As Integer) As Integer
        ' Returns the largest entry in the vector
        Dim iWord As Integer
        ' This starts at 0, so a vector whose entries are all zero or negative returns 0, not its
        ' true largest entry.
        Dim iMaxEntry As Integer

        For iWord = 0 To iVectorDimensions
            If iVector(iWord) > iMaxEntry Then
                iMaxEntry = iVector(iWord)
            End If
        Next iWord

        i_MaxEntry = iMaxEntry

    End Function
End Module
