' Builds 3D text geometry in CATIA from a user-entered string and makes a solid-like shape from
' it. ConnectCATIA must run first, and SelectFace must run before Create3DText. SelectFace picks a
' face and stores its document, selection and part in module and F_Main fields. Create3DText
' renders the text in a temporary drawing, exports it to DXF, reopens it and pastes the resulting
' geometry onto that face as F_Main.Sketch1. Combine, Fill and Extrude then each build on the
' F_Main objects left by the step before.
Imports INFITF
Imports DRAFTINGITF
Imports MECMOD
Imports ProductStructureTypeLib
Imports System.Runtime.InteropServices
Imports HybridShapeTypeLib
Module M_Functions
    ''' <summary>
    ''' These three fields carry the picked face from SelectFace to Create3DText, which pastes
    ''' through Selection1 onto reference1.
    ''' </summary>
    Public ActiveDocument1 As Document
    Public Selection1
    Public reference1 As Reference

#Region "Getting Connection Objects Part.Instance document.active drawing"
    ''' <summary>
    ''' Attaches only when no session is stored. GetObject with no path fails if CATIA is not
    ''' running, and On Error Resume Next turns that failure into the Nothing check, which shows a
    ''' message and ends the whole program.
    ''' </summary>
    Public Sub ConnectCATIA()
        On Error Resume Next 'Helps avoid initializing errors
        If F_Main.CATIA Is Nothing Then
            F_Main.CATIA = GetObject(, "CATIA.Application")
            If F_Main.CATIA Is Nothing Then
                MsgBox("Could not connect to CATIA", MsgBoxStyle.Critical, "Error")
                End
            End If
        End If
    End Sub

#End Region

#Region "selection facebrep"
    Public Sub SelectFace()
        Dim string1 As String

        ActiveDocument1 = F_Main.CATIA.ActiveDocument
        Selection1 = ActiveDocument1.Selection
        Selection1.Clear()
        Dim InputObjectType(0) As Object
        InputObjectType(0) = "PlanarFace"
        ' SelectElement2 waits for the user to pick a planar face. Any status other than "Normal",
        ' such as a cancel, leaves reference1 and F_Main.Part1 as they were.
        string1 = Selection1.SelectElement2(InputObjectType, "Select a planar face", False)

        If string1 <> "Normal" Then
            Exit Sub
        End If

        reference1 = Selection1.Item(1).Reference

        ' In a product document the face lies in a part below the product, so the part is reached
        ' through the leaf product's reference product. In a part document it is the active part
        ' itself.
        If TypeName(ActiveDocument1) = "ProductDocument" Then
            F_Main.Part1 = Selection1.Item(1).LeafProduct.ReferenceProduct.Parent.Part

        ElseIf TypeName(ActiveDocument1) = "PartDocument" Then
            F_Main.Part1 = ActiveDocument1.Part
        End If

    End Sub
#End Region

#Region "Erstellen Textdraht"
    Public Sub Create3DText()

        Dim sketch1
        Dim Documents1 As [Documents]
        Dim DocDT, Copydoc As DrawingDocument
        Dim DraftingShs As [DrawingSheets]
        Dim Draftingsheet As DrawingSheet
        Dim dText As DrawingText
        Dim DraftingView As DrawingView
        Dim DraftingViews As DrawingViews
        Dim dxfPath As String
        Dim DraftingTexts As DrawingTexts
        Dim DraftingsShsSche As DrawingSheets
        Dim DraftingsheetSche As DrawingSheet

        sketch1 = F_Main.Part1.InWorkObject

        Documents1 = F_Main.CATIA.Documents
        ' The text is laid out in a new drawing at scale 1 so that it can be exported as 2D
        ' geometry.
        DocDT = Documents1.Add("Drawing")
        DraftingShs = DocDT.Sheets
        Draftingsheet = DraftingShs.Item(1)
        Draftingsheet.Scale = 1
        DraftingViews = Draftingsheet.Views
        DraftingView = DraftingViews.Item("Main View")
        DraftingTexts = DraftingView.Texts
        dText = DraftingTexts.Add(F_Main.TB_Text.Text, 0, 0)

        'with fonts something more or less
        If (F_Main.Font1 IsNot Nothing) Then
            Dim fontSize = 100.5
            ' Size and font name are both set over the (0, 0) character range. A font name that
            ' CATIA rejects is ignored, and the default font stays.
            dText.SetFontSize(0, 0, fontSize)
            Try
                dText.SetFontName(0, 0, F_Main.Font1.Name + " (TrueType)")
            Catch ex As Exception
            End Try

        End If
        dxfPath = F_Main.TempDir + "\TEMP.dxf"
        ' Exporting to DXF and reopening the file turns the text into plain drawing geometry.
        ' Opening the file makes that new drawing the active document, which is why the next steps
        ' read it from ActiveDocument.
        DocDT.ExportData(dxfPath, "dxf")
        DocDT.Close()

        Documents1.Open(dxfPath)
        Copydoc = F_Main.CATIA.ActiveDocument
        Dim oSel1 = Copydoc.Selection
        oSel1.Clear()
        DraftingsShsSche = Copydoc.Sheets
        DraftingsheetSche = DraftingsShsSche.Item(1)

        Dim DraftingViewsSche = DraftingsheetSche.Views
        Dim DraftingViewSche = DraftingViewsSche.Item("Main View")


        ' The whole main view is copied, then pasted onto the face stored by SelectFace. The first
        ' selected item after the paste is kept as F_Main.Sketch1 for Combine, Fill and Extrude.
        oSel1.Add(DraftingViewSche)
        oSel1.Copy()

        Selection1.clear()
        Selection1.Add(reference1)
        Selection1.Paste()

        F_Main.Sketch1 = Selection1.item(1).value

        ' The DXF file is deleted only after the document that opened it is closed.
        Copydoc.Close()

        System.IO.File.Delete(dxfPath)
    End Sub
#End Region

#Region "KÖRPER"
    Public Sub Combine()

        Dim oActiveDoc As PartDocument
        oActiveDoc = F_Main.CATIA.ActiveDocument '/this is the same as our active document
        Dim mySelection As Object
        mySelection = oActiveDoc.Selection '/i just get the reference to  the active Selection
        Dim myPart As Part
        myPart = oActiveDoc.Part ' /get the part from the active document
        Dim hybridShapeFactory1 As HybridShapeFactory
        hybridShapeFactory1 = myPart.HybridShapeFactory

        Dim SA_Sketch1 As Reference
        Dim SA_Curve1 As Reference
        Dim Items(0) As Object
        Dim resultat As String

        ' If Create3DText has not stored a sketch, the user picks one here. The user always picks
        ' the edge that the sketch is combined with.
        If (F_Main.Sketch1 Is Nothing) Then
            'Items this is a container to hold your object type  sketch
            Items(0) = "Sketch"
            mySelection.Clear()
            resultat = mySelection.SelectElement2(Items, "sketch", False) ' /1.user select his sketch in  the 3d
            F_Main.Sketch1 = mySelection.Item(1).Value
        End If
        SA_Sketch1 = myPart.CreateReferenceFromObject(F_Main.Sketch1)

        Items(0) = "Edge"
        mySelection.Clear()
        resultat = mySelection.SelectElement2(Items, "kurve", False) ' /2.user select his line/curve
        SA_Curve1 = mySelection.Item(1).Reference

        ' The combine is stored in F_Main so that Fill bounds itself by it instead of the raw
        ' sketch.
        F_Main.hybridShapeCombine1 = hybridShapeFactory1.AddNewCombine(SA_Sketch1, SA_Curve1, 1)

        Select Case TypeName(F_Main.Sketch1.Parent.Parent)
            Case ""
        End Select

        ' Sketch1.Parent.Parent is the container holding the sketch, and every later element is
        ' inserted into it.
        F_Main.Sketch1.Parent.Parent.InsertHybridShape(F_Main.hybridShapeCombine1)

        myPart.Update()

    End Sub

#End Region

#Region "Fill"
    Public Sub Fill()
        Dim shapeFact As HybridShapeFactory
        Dim boundRef As Reference
        shapeFact = F_Main.Part1.HybridShapeFactory

        F_Main.hybridShapeFill1 = shapeFact.AddNewFill
        ' If Combine has not run, the fill is bounded directly by the sketch. Fill still needs
        ' F_Main.Sketch1 in both cases, because the fill is inserted next to it.
        If F_Main.hybridShapeCombine1 IsNot Nothing Then

            boundRef = F_Main.Part1.CreateReferenceFromObject(F_Main.hybridShapeCombine1)

        Else
            boundRef = F_Main.Part1.CreateReferenceFromObject(F_Main.Sketch1)
        End If

        F_Main.hybridShapeFill1.AddBound(boundRef)
        F_Main.hybridShapeFill1.Continuity = 0

        F_Main.Sketch1.Parent.Parent.InsertHybridShape(F_Main.hybridShapeFill1)

        F_Main.Part1.Update()
    End Sub
#End Region

#Region "Extrude"
    ''' <summary>
    ''' Needs the fill from Fill and stops with a message otherwise. The extrusion direction is the
    ''' normal of a plane tangent to the fill. A point is placed on the fill with offset 0.0 along
    ''' direction (1, 1, 1), a tangent plane is made at that point, and the fill is extruded 75.9 on
    ''' one side and 0 on the other.
    ''' </summary>
    Public Sub Extrude()
        Dim pFact As HybridShapeFactory
        Dim stSelectionObj As Object
        Dim referenceExtrude As Reference
        Dim referencePlane As Reference
        Dim referencePoint As Reference
        Dim lengthDia As Double
        Dim stSelection10 As Selection
        Dim pVisSet1 As VisPropertySet
        Dim planetangent1 As HybridShapeTypeLib.HybridShapePlaneTangent
        Dim hybridPoint As HybridShapePointOnSurface
        Dim hybridShapeDirection1 As HybridShapeDirection
        Dim hybridShapeDirection2 As HybridShapeDirection
        Dim hybridShapeExtrude1 As HybridShapeExtrude
        Dim stSelection1 As Selection
        Dim stSelection2 As Selection
        Dim pVisSet2 As VisPropertySet
        Dim objDocContainer2 As Object
        pFact = F_Main.Part1.HybridShapeFactory
        stSelectionObj = F_Main.CATIA.ActiveDocument.Selection

        F_Main.CATIA.ActiveDocument.Selection.Clear()

        If (F_Main.hybridShapeFill1 IsNot Nothing) Then

            referenceExtrude = F_Main.Part1.CreateReferenceFromObject(F_Main.hybridShapeFill1)

        Else
            MsgBox("can't extrude")
            Exit Sub
        End If
        stSelection10 = F_Main.CATIA.ActiveDocument.Selection

        hybridShapeDirection2 = pFact.AddNewDirectionByCoord(1.0, 1.0, 1.0)

        hybridPoint = pFact.AddNewPointOnSurface(referenceExtrude, hybridShapeDirection2, 0.0)

        objDocContainer2 = F_Main.Sketch1.Parent.Parent
        objDocContainer2.InsertHybridShape(hybridPoint)

        ' Each helper is made the in-work object and the part is updated before a reference is
        ' taken from it.
        F_Main.Part1.InWorkObject = hybridPoint

        stSelection10.Clear()

        stSelection1 = F_Main.CATIA.ActiveDocument.Selection
        pVisSet1 = stSelection1.VisProperties
        stSelection1.Add(hybridPoint)
        ' The helper point and plane are hidden but stay in the tree, because the extrusion
        ' direction depends on them.
        pVisSet1.SetShow(CatVisPropertyShow.catVisPropertyNoShowAttr)

        F_Main.Part1.Update()

        referencePoint = F_Main.Part1.CreateReferenceFromObject(hybridPoint)

        planetangent1 = pFact.AddNewPlaneTangent(referenceExtrude, referencePoint)
        objDocContainer2.InsertHybridShape(planetangent1)
        F_Main.Part1.InWorkObject = planetangent1

        stSelectionObj.Clear()

        stSelection2 = F_Main.CATIA.ActiveDocument.Selection

        pVisSet2 = stSelection2.VisProperties
        stSelection2.Add(planetangent1)
        pVisSet2.SetShow(CatVisPropertyShow.catVisPropertyNoShowAttr)

        F_Main.Part1.Update()
        referencePlane = F_Main.Part1.CreateReferenceFromObject(planetangent1)
        hybridShapeDirection1 = pFact.AddNewDirection(referencePlane)

        lengthDia = 75.9
        hybridShapeExtrude1 = pFact.AddNewExtrude(referenceExtrude, lengthDia, 0.0, hybridShapeDirection1)
        objDocContainer2.InsertHybridShape(hybridShapeExtrude1)

        F_Main.Part1.InWorkObject = hybridShapeExtrude1
        F_Main.Part1.Update()

    End Sub
#End Region

End Module
