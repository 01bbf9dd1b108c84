' Grows an axis-aligned box, or shrinks it when values are negative, and always returns a new box
' without touching the input. Every overload ends in the six-value form, which moves each min side
' down and each max side up. A single value is used on all three axes, and the per-axis totals are
' split half to each side. The ratio forms first turn a fraction of each axis length into such
' totals. For example, XLength 10 with ratio 0.2 gives addX 2, so Xmin drops by 1 and Xmax rises
' by 1.
Imports GARLERIX.Eagle

Namespace Eagle_Toolkit
Public Module AxisAlignBoxExtension

    Public Function OffsetByAdd(ByVal boxToOffset As AxisAlignBox, ByVal addValue As Double) As AxisAlignBox
        Return OffsetByAdd(boxToOffset, addValue, addValue, addValue)
    End Function

    Public Function OffsetByAdd(ByVal boxToOffset As AxisAlignBox, ByVal addX As Double, ByVal addY As Double, ByVal addZ As Double) As AxisAlignBox
        ' Each argument is the total growth along its axis, so half goes to each side: addY = 4
        ' moves Ymin down 2 and Ymax up 2.
        Return OffsetByAdd(boxToOffset, addX * 0.5, addY * 0.5, addZ * 0.5, addX * 0.5, addY * 0.5, addZ * 0.5)
    End Function

    Public Function OffsetByAdd(ByVal boxToOffset As AxisAlignBox, ByVal addXMin As Double, ByVal addYMin As Double, ByVal addZMin As Double, ByVal addXMax As Double, ByVal addYMax As Double, ByVal addZMax As Double) As AxisAlignBox
        Return New AxisAlignBox(boxToOffset.Xmin - addXMin, boxToOffset.Ymin - addYMin, boxToOffset.Zmin - addZMin, _
                                boxToOffset.Xmax + addXMax, boxToOffset.Ymax + addYMax, boxToOffset.Zmax + addZMax)
    End Function

    Public Function OffsetByRatio(ByVal boxToOffset As AxisAlignBox, ByVal ratioValue As Double) As AxisAlignBox
        Return OffsetByRatio(boxToOffset, ratioValue, ratioValue, ratioValue)
    End Function

    Public Function OffsetByRatio(ByVal boxToOffset As AxisAlignBox, ByVal ratioX As Double, ByVal ratioY As Double, ByVal ratioZ As Double) As AxisAlignBox
        Dim addX As Double = boxToOffset.XLength * ratioX
        Dim addY As Double = boxToOffset.YLength * ratioY
        Dim addZ As Double = boxToOffset.ZLength * ratioZ
        Return OffsetByAdd(boxToOffset, addX, addY, addZ)
    End Function
End Module
End Namespace
