' A stand-in for CATIA's automation API (namespace INFITF), not CATIA: only what src/ calls, so that the
' program runs here. CATIA_STANDIN says whether a CATIA runs and what it has open: Part or Product.
Namespace INFITF

    Public Module StandIn
        Private Running As Application

        ' Files that import INFITF find this before Interaction.GetObject, which Mono can't do: it attaches
        ' to the running stand-in, or throws as GetObject does when none runs.
        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            Dim kind = Environment.GetEnvironmentVariable("CATIA_STANDIN")
            If kind <> "Part" AndAlso kind <> "Product" Then Throw New Exception("Cannot create ActiveX component.")
            If Running Is Nothing OrElse Running.Kind <> kind Then Running = New Application(kind)
            Return Running
        End Function
    End Module

    ' Every element: its name, its parent, what it was made from and, in the tree, its children.
    Public Class AnyObject
        Public Name As String
        Public Parent As Object
        Friend Kind As String
        Friend Hidden As Boolean
        Friend Inputs As New List(Of Object)
        Friend Children As New List(Of AnyObject)

        Friend Function Append(Of T As AnyObject)(child As T, Optional kind As String = Nothing) As T
            If child.Parent Is Nothing Then child.Parent = Me
            child.Kind = kind
            Children.Add(child)
            Return child
        End Function

        Friend Function Child(index As Object) As AnyObject
            If TypeOf index Is String Then Return Children.First(Function(c) c.Name = index)
            Return Children(index - 1)
        End Function

        Friend Overridable Function Label() As String
            Return Name
        End Function

        Friend Function InputsText() As String
            Return String.Join(", ", Inputs.Select(Function(i) If(TypeOf i Is AnyObject, DirectCast(i, AnyObject).Label(), CStr(i))))
        End Function

        Friend Overridable Function Line() As String
            Return Name & If(Hidden, " (hidden)", "") & If(Inputs.Count = 0, "", ": " & InputsText())
        End Function

        Friend Sub Print(Optional indent As String = "")
            Console.WriteLine(indent & Line())
            For Each c In Children
                c.Print(indent & "  ")
            Next
        End Sub
    End Class

    Public Class Application
        Inherits AnyObject
        Public Documents As New Documents With {.Parent = Me}

        Friend Sub New(kind As String)
            Name = "CATIA"
            Me.Kind = kind
            Dim partDoc = Documents.Append(New MECMOD.PartDocument With {.Name = "Part1.CATPart"})
            partDoc.Part = partDoc.Append(New MECMOD.Part)
            If kind = "Product" Then
                Dim component As New ProductStructureTypeLib.Product With {.Name = "Part1.1",
                    .ReferenceProduct = New ProductStructureTypeLib.Product With {.Name = "Part1", .Parent = partDoc}}
                Documents.Append(New ProductStructureTypeLib.ProductDocument With {.Name = "Product1.CATProduct"}).
                    Append(New ProductStructureTypeLib.Product With {.Name = "Product1"}).Append(component)
            End If
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                ' Here the active document is the last one appended, or the one left last after a
                ' Close, while CATIA takes the document of the active window.
                Return Documents.Children.Last()
            End Get
        End Property
    End Class

    Public Class Documents
        Inherits AnyObject

        Public Function Add(DocumentType As String) As Document
            ' DocumentType is ignored and a drawing is always made, whereas CATIA makes a part,
            ' product or drawing as DocumentType names.
            Return Append(New DRAFTINGITF.DrawingDocument With {.Name = "Drawing" & Children.Count})
        End Function

        Public Function Open(FileName As String) As Document
            Return Append(DRAFTINGITF.DrawingDocument.Read(FileName))
        End Function
    End Class

    Public Class Document
        Inherits AnyObject
        Public Part As MECMOD.Part
        Public Selection As New Selection With {.Parent = Me}

        ' The document before this one becomes the active one again.
        Public Sub Close()
            DirectCast(Parent, AnyObject).Children.Remove(Me)
        End Sub
    End Class

    Public Class Reference
        Inherits AnyObject

        Friend Sub New(element As AnyObject)
            Parent = element
        End Sub

        Friend Overrides Function Label() As String
            Return DirectCast(Parent, AnyObject).Label()
        End Function
    End Class

    Public Class SelectedElement
        Public Value As Object
        Public Reference As Reference
        Public LeafProduct As Object
    End Class

    Public Enum CatVisPropertyShow
        catVisPropertyNoShowAttr = 1
    End Enum

    Public Class VisPropertySet
        Friend Selection As Selection

        Public Sub SetShow(Show As CatVisPropertyShow)
            For Each i In Selection.Items
                DirectCast(i.Value, AnyObject).Hidden = (Show = CatVisPropertyShow.catVisPropertyNoShowAttr)
            Next
        End Sub
    End Class

    Public Class Selection
        Inherits AnyObject
        Friend Items As New List(Of SelectedElement)
        Private Shared Clipboard As New List(Of AnyObject)

        Public Sub Clear()
            Items.Clear()
        End Sub

        Public Function Item(Index As Integer) As SelectedElement
            Return Items(Index - 1)
        End Function

        Public Sub Add(Element As AnyObject)
            Items.Add(New SelectedElement With {.Value = Element, .Reference = If(TryCast(Element, Reference), New Reference(Element))})
        End Sub

        Public ReadOnly Property VisProperties As VisPropertySet
            Get
                Return New VisPropertySet With {.Selection = Me}
            End Get
        End Property

        ' Lists the open document's elements of the filter's kinds and reads the user's pick from standard
        ' input: "PlanarFace" stands for planar faces and planes.
        Public Function SelectElement2(Filter As Object(), Message As String, Multi As Boolean) As String
            Dim found As New List(Of SelectedElement)
            Collect(DirectCast(Parent, AnyObject), Filter, Nothing, found)
            Console.WriteLine(Message & " (type its name, or nothing to cancel): " & String.Join(", ", found.Select(Function(f) f.Value.Name)))
            Do
                Dim name = Trim(Console.ReadLine())
                If name = "" Then Return "Cancel"
                Dim pick = found.Find(Function(f) f.Value.Name = name)
                If pick IsNot Nothing Then
                    Items.Clear()
                    Items.Add(pick)
                    Return "Normal"
                End If
            Loop
        End Function

        Private Sub Collect(node As AnyObject, filter As Object(), leaf As Object, found As List(Of SelectedElement))
            For Each c In node.Children
                If filter.Contains(c.Kind) Then found.Add(New SelectedElement With {.Value = c, .Reference = New Reference(c), .LeafProduct = leaf})
                Dim component = TryCast(c, ProductStructureTypeLib.Product)
                If component?.ReferenceProduct IsNot Nothing Then
                    Collect(component.ReferenceProduct.Parent, filter, component, found)
                Else
                    Collect(c, filter, leaf, found)
                End If
            Next
        End Sub

        Public Sub Copy()
            ' Unlike CATIA's copy, this takes only the texts of selected drawing views, and a
            ' selected element that is not a DrawingView throws an InvalidCastException.
            Clipboard = Items.SelectMany(Function(i) DirectCast(i.Value, DRAFTINGITF.DrawingView).Texts.Children).ToList()
        End Sub

        ' Pasting texts onto a face makes a sketch on it in the geometrical set of the face's part.
        Public Sub Paste()
            Dim face = DirectCast(Items(0).Reference.Parent, AnyObject)
            Dim part = face
            Do Until TypeOf part Is MECMOD.Part
                part = part.Parent
            Loop
            Dim body = part.Children.OfType(Of MECMOD.HybridBody).First()
            Dim sketch = body.Append(New MECMOD.Sketch With {.Name = DirectCast(part, MECMOD.Part).NewName("Sketch"), .Parent = body.Sketches}, "Sketch")
            sketch.Inputs.Add(face)
            sketch.Inputs.AddRange(Clipboard)
            Items.Clear()
            Add(sketch)
            ' Paste also prints the part's tree to standard output, which CATIA does not do.
            part.Print()
        End Sub
    End Class

End Namespace
