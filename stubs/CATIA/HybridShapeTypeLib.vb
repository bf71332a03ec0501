' A stand-in for CATIA's automation API (namespace HybridShapeTypeLib), not CATIA: only what src/ calls.
' Each feature keeps its inputs, and the tree prints them once it is inserted.
Imports INFITF

Namespace HybridShapeTypeLib

    Public Class HybridShapeFactory
        Inherits AnyObject

        ''' <summary>
        ''' CATIA builds geometry from a factory's inputs, but this stub only stores them for
        ''' printing, so Continuity, the combine mode and the lengths change nothing but the printed
        ''' lines.
        ''' </summary>
        Private Function Make(Of T As {AnyObject, New})(kind As String, ParamArray inputs As Object()) As T
            Dim shape As New T With {.Name = If(kind Is Nothing, Nothing, DirectCast(Parent, MECMOD.Part).NewName(kind))}
            shape.Inputs.AddRange(inputs)
            Return shape
        End Function

        Public Function AddNewCombine(iCurve1 As Reference, iCurve2 As Reference, iMode As Integer) As HybridShapeCombine
            Return Make(Of HybridShapeCombine)("Combine", iCurve1, iCurve2, "mode " & iMode)
        End Function

        Public Function AddNewFill() As HybridShapeFill
            Return Make(Of HybridShapeFill)("Fill")
        End Function

        Public Function AddNewDirectionByCoord(iX As Double, iY As Double, iZ As Double) As HybridShapeDirection
            Return Make(Of HybridShapeDirection)(Nothing, iX, iY, iZ)
        End Function

        Public Function AddNewDirection(iElement As Reference) As HybridShapeDirection
            Return Make(Of HybridShapeDirection)(Nothing, iElement)
        End Function

        Public Function AddNewPointOnSurface(iSurface As Reference, iDirection As HybridShapeDirection, iLength As Double) As HybridShapePointOnSurface
            Return Make(Of HybridShapePointOnSurface)("Point", iSurface, iDirection, iLength)
        End Function

        Public Function AddNewPlaneTangent(iSurface As Reference, iPoint As Reference) As HybridShapePlaneTangent
            Return Make(Of HybridShapePlaneTangent)("Plane", iSurface, iPoint)
        End Function

        Public Function AddNewExtrude(iProfile As Reference, iLength1 As Double, iLength2 As Double, iDirection As HybridShapeDirection) As HybridShapeExtrude
            Return Make(Of HybridShapeExtrude)("Extrude", iProfile, iLength1, iLength2, iDirection)
        End Function
    End Class

    Public Class HybridShapeCombine
        Inherits AnyObject
    End Class

    Public Class HybridShapeFill
        Inherits AnyObject
        Public Continuity As Integer

        Public Sub AddBound(iBoundary As Reference)
            Inputs.Add(iBoundary)
        End Sub

        Friend Overrides Function Line() As String
            Return MyBase.Line() & ", continuity " & Continuity
        End Function
    End Class

    ' A direction is no feature of the tree: it shows as what it was made from.
    Public Class HybridShapeDirection
        Inherits AnyObject

        Friend Overrides Function Label() As String
            Return "direction (" & InputsText() & ")"
        End Function
    End Class

    Public Class HybridShapePointOnSurface
        Inherits AnyObject
    End Class

    Public Class HybridShapePlaneTangent
        Inherits AnyObject
    End Class

    Public Class HybridShapeExtrude
        Inherits AnyObject
    End Class

End Namespace
