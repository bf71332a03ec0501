' A stand-in for CATIA's automation API (namespaces MECMOD and ProductStructureTypeLib), not CATIA: only
' what src/ calls. Its part holds a pad with planar faces and edges, the three planes and a geometrical
' set with one sketch.
Imports INFITF

Namespace MECMOD

    Public Class PartDocument
        Inherits Document
    End Class

    Public Class Part
        Inherits AnyObject
        Public HybridShapeFactory As New HybridShapeTypeLib.HybridShapeFactory With {.Parent = Me}
        Public InWorkObject As Object
        Private Counts As New Dictionary(Of String, Integer)

        Friend Sub New()
            Name = "Part1"
            For Each plane In {"xy plane", "yz plane", "zx plane"}
                Append(New AnyObject With {.Name = plane}, "PlanarFace")
            Next
            Dim pad = Append(New AnyObject With {.Name = "PartBody"}).Append(New AnyObject With {.Name = NewName("Pad")})
            For i = 1 To 3
                pad.Append(New AnyObject With {.Name = NewName("Face")}, "PlanarFace")
            Next
            For i = 1 To 2
                pad.Append(New AnyObject With {.Name = NewName("Edge")}, "Edge")
            Next
            Dim body = Append(New HybridBody With {.Name = NewName("Geometrical Set")})
            body.Append(New Sketch With {.Name = NewName("Sketch"), .Parent = body.Sketches}, "Sketch").Inputs.Add(Children(0))
        End Sub

        ' Names as the tree does: the kind, a dot and its count in this part.
        Friend Function NewName(kind As String) As String
            Dim n As Integer
            Counts.TryGetValue(kind, n)
            Counts(kind) = n + 1
            Return kind & "." & (n + 1)
        End Function

        Public Function CreateReferenceFromObject(iObject As AnyObject) As Reference
            Return New Reference(iObject)
        End Function

        Public Sub Update()
            Print()
        End Sub
    End Class

    Public Class HybridBody
        Inherits AnyObject
        Friend Sketches As New AnyObject With {.Name = "Sketches", .Parent = Me}

        Public Sub InsertHybridShape(iHybriShape As AnyObject)
            Append(iHybriShape)
        End Sub
    End Class

    Public Class Sketch
        Inherits AnyObject
    End Class

End Namespace

Namespace ProductStructureTypeLib

    Public Class ProductDocument
        Inherits Document
    End Class

    Public Class Product
        Inherits AnyObject
        Public ReferenceProduct As Product
    End Class

End Namespace
