Imports System.Runtime.CompilerServices
Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.Prefabs

''' <summary>
''' Converts between two enum encodings of a position along one axis, AxeReference_e, whose Opposite
''' is plain negation, and AxeReferenceBinary_e, whose codes are packed three to a
''' CubeReferencePoint_e. X, Y and Z unpack the 3-bit fields of a point, and ToRefX, ToRefY and
''' ToRefZ shift a code back into its field. Summing the three shifted codes rebuilds a point, and
''' the cube-point Opposite does exactly that. The binary codes have no arithmetic of their own, so
''' Opposite and ToUnitVect convert them to AxeReference_e first. CorrespondingCubeElement reads the
''' three unpacked codes to name the part of the cube that a point marks.
''' </summary>
Public Module UnitCubeEnumExtension


    <Extension>
    Public Function ToBinary(ByVal reference As AxeReference_e) As AxeReferenceBinary_e
        ' Any value not listed falls through and returns the enum's zero value.
        Select Case reference
            Case AxeReference_e.Min
                Return AxeReferenceBinary_e.Min
            Case AxeReference_e.Zero
                Return AxeReferenceBinary_e.Zero
            Case AxeReference_e.Max
                Return AxeReferenceBinary_e.Max
        End Select
    End Function

    <Extension>
    Public Function ToUnit(ByVal reference As AxeReferenceBinary_e) As AxeReference_e
        ' Like ToBinary, an unmatched code falls through to the zero value of AxeReference_e, so
        ' ToUnit and ToBinary undo each other only for Min, Zero and Max.
        Select Case reference
            Case AxeReferenceBinary_e.Min
                Return AxeReference_e.Min
            Case AxeReferenceBinary_e.Zero
                Return AxeReference_e.Zero
            Case AxeReferenceBinary_e.Max
                Return AxeReference_e.Max
        End Select
    End Function

    ''' <summary>
    ''' Negation gives the opposite only while Min and Max have values of equal size and opposite
    ''' sign, and Zero is 0.
    ''' </summary>
    <Extension>
    Public Function Opposite(ByVal reference As AxeReference_e) As AxeReference_e
        Return -CInt(reference)
    End Function

    <Extension>
    Public Function Opposite(ByVal reference As AxeReferenceBinary_e) As AxeReferenceBinary_e
        ' There is no negation on the binary codes, so the code goes to the signed form, is
        ' negated there and is converted back. Min then becomes Max and Zero stays Zero, under the
        ' same conditions as the signed Opposite.
        Return ToBinary(Opposite(reference.ToUnit()))
    End Function

    <Extension>
    Public Function Opposite(ByVal reference As CubeReferencePoint_e) As CubeReferencePoint_e
        ' Each axis is flipped and then repacked. The fields don't overlap, so + acts as Or,
        ' provided each binary code fits in 3 bits.
        Return CInt(X(reference).Opposite().ToRefX()) +
               CInt(Y(reference).Opposite().ToRefY()) +
               CInt(Z(reference).Opposite().ToRefZ())
    End Function

    <Extension>
    Public Function IsZero(ByVal reference As AxeReferenceBinary_e) As Boolean
        IsZero = reference = AxeReferenceBinary_e.Zero
    End Function

    <Extension>
    Public Function IsZero(ByVal reference As AxeReference_e) As Boolean
        IsZero = reference = AxeReference_e.Zero
    End Function

    <Extension>
    Public Function IsMin(ByVal reference As AxeReferenceBinary_e) As Boolean
        IsMin = reference = AxeReferenceBinary_e.Min
    End Function

    <Extension>
    Public Function IsMin(ByVal reference As AxeReference_e) As Boolean
        IsMin = reference = AxeReference_e.Min
    End Function

    <Extension>
    Public Function IsMax(ByVal reference As AxeReferenceBinary_e) As Boolean
        IsMax = reference = AxeReferenceBinary_e.Max
    End Function

    <Extension>
    Public Function IsMax(ByVal reference As AxeReference_e) As Boolean
        IsMax = reference = AxeReference_e.Max
    End Function

    <Extension>
    Public Function X(ByVal reference As CubeReferencePoint_e) As AxeReferenceBinary_e
        ' Bits 0-2 hold X, 3-5 hold Y and 6-8 hold Z, e.g. 273 gives X 1, Y 2, Z 4. Higher bits
        ' are ignored.
        X = CInt(reference) And 7
    End Function

    <Extension>
    Public Function Y(ByVal reference As CubeReferencePoint_e) As AxeReferenceBinary_e
        ' Mask 56 keeps bits 3-5 and the shift moves them down to 0-2, so for 273 the mask gives
        ' 16 and the shift gives 2.
        Y = (CInt(reference) And 56) >> 3
    End Function

    <Extension>
    Public Function Z(ByVal reference As CubeReferencePoint_e) As AxeReferenceBinary_e
        ' Mask 448 keeps bits 6-8, so for 273 the mask gives 256 and the shift gives 4.
        Z = (CInt(reference) And 448) >> 6
    End Function

    <Extension>
    Public Function ToRefX(ByVal reference As AxeReferenceBinary_e) As CubeReferencePoint_e
        Return CInt(reference)
    End Function

    <Extension>
    Public Function ToRefY(ByVal reference As AxeReferenceBinary_e) As CubeReferencePoint_e
        ' This is the inverse of Y for codes 0 to 7, so code 2 becomes 16. A larger code would
        ' spill into the Z field.
        Return CInt(reference) << 3
    End Function

    <Extension>
    Public Function ToRefZ(ByVal reference As AxeReferenceBinary_e) As CubeReferencePoint_e
        ' Code 4 becomes 256. A code above 7 would go past bit 8, which X, Y and Z never read.
        Return CInt(reference) << 6
    End Function

    <Extension>
    Public Function CorrespondingCubeElement(ByVal reference As CubeReferencePoint_e) As CubeElement_e
        Dim refX As AxeReferenceBinary_e = reference.X
        Dim refY As AxeReferenceBinary_e = reference.Y
        Dim refZ As AxeReferenceBinary_e = reference.Z

        ' The branches sort by how many axes are zero. Three zero axes give Center, none give
        ' Corner, two give Face and one gives Edge. The Face test has to come before the Edge
        ' test, because the Edge condition also holds when two axes are zero.
        If refX.IsZero AndAlso refY.IsZero AndAlso refZ.IsZero Then
            Return CubeElement_e.Center
        ElseIf (Not refX.IsZero AndAlso Not refY.IsZero AndAlso Not refZ.IsZero) Then
            Return CubeElement_e.Corner
        ElseIf (refX.IsZero AndAlso refY.IsZero) OrElse (refY.IsZero AndAlso refZ.IsZero) OrElse (refX.IsZero AndAlso refZ.IsZero) Then
            Return CubeElement_e.Face
        ElseIf (refX.IsZero OrElse refY.IsZero OrElse refZ.IsZero) Then
            Return CubeElement_e.Edge
        Else
            Return CubeElement_e.None
        End If
    End Function

    <Extension>
    Public Function ToUnitVect(ByVal reference As CubeReferencePoint_e) As Vect
        ' Each component is the integer value of AxeReference_e for that axis.
        Dim vect As New Vect(CInt(reference.X.ToUnit()), CInt(reference.Y.ToUnit()), CInt(reference.Z.ToUnit()))
        ToUnitVect = vect
    End Function

End Module

End Namespace
