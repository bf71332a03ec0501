Imports System.Reflection
Imports CAT_3DText

' Each job as a user does it: through the form's controls, with picks typed at the stand-in's prompt.
Public Class JobsTests

    Private Shared Function Start(kind As String) As F_Main
        Environment.SetEnvironmentVariable("CATIA_STANDIN", kind)
        ' Setting the My.Forms default instance to Nothing disposes the old form, so the next read
        ' builds a new F_Main.
        Global.CAT_3DText.My.MyProject.Forms.F_Main = Nothing
        Dim form = Global.CAT_3DText.My.MyProject.Forms.F_Main
        form.Show()
        Return form
    End Function

    Private Shared Sub Typed(ParamArray lines As String())
        Console.SetIn(New IO.StringReader(String.Join(vbLf, lines) & vbLf))
    End Sub

    Private Shared Sub PickFace(form As F_Main, face As String)
        Typed(face)
        ' OnMouseDoubleClick is protected, so reflection calls it to raise TB_Surface's
        ' MouseDoubleClick as a left double-click at (1, 1) would.
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(form.TB_Surface, {New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)})
    End Sub

    Private Shared Function Insert(form As F_Main, face As String, text As String) As DRAFTINGITF.DrawingText
        PickFace(form, face)
        form.TB_Text.Text = text
        form.BTN_INSERT.PerformClick()
        ' Paste puts the picked face first in the sketch's Inputs and the copied texts after it,
        ' so index 1 is the first pasted text.
        Return form.Sketch1.Inputs(1)
    End Function

    ' Clicks, answers the modal dialog that the click opens with the button of that text, and gives
    ' back the dialog's caption, or Nothing when none opened.
    Private Shared Function Answer(click As Action, button As String) As String
        Dim caption As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   caption = dialog.Text
                                   dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
                               End Sub
        ' A modal dialog blocks click() but keeps pumping messages, so the Tick handler runs
        ' inside that loop, finds the dialog by Form.Modal and presses the button that closes it;
        ' if no dialog opens, click() returns before any tick and caption stays Nothing.
        timer.Start()
        click()
        timer.Dispose()
        Return caption
    End Function

    <Fact>
    Public Sub StartAttachesToCATIAAndShowsTheHint()
        Dim form = Start("Part")
        Assert.Equal("PartDocument", TypeName(form.CATIA.ActiveDocument))
        Assert.Equal("double-click here and select a planar surface or a plane", form.TB_Surface.Text)
    End Sub

    <Fact>
    Public Sub PickInAPartShowsTheFaceAndTakesThePart()
        Dim form = Start("Part")
        ' This clears a pick left by an earlier test; the empty typed line then cancels the first
        ' pick, after which the form must still be open.
        M_Functions.reference1 = Nothing
        PickFace(form, "")
        Assert.True(form.Visible AndAlso form.TB_Surface.Text = "")
        PickFace(form, "Face.2")
        Assert.Equal("Face.2", form.TB_Surface.Text)
        Assert.Same(form.CATIA.ActiveDocument.Part, form.Part1)
    End Sub

    <Fact>
    Public Sub PickInAProductTakesThePartOfThePickedComponent()
        Dim form = Start("Product")
        PickFace(form, "xy plane")
        Assert.Equal("xy plane", form.TB_Surface.Text)
        Assert.Equal("ProductDocument", TypeName(form.CATIA.ActiveDocument))
        Assert.Same(M_Functions.reference1.Parent.Parent, form.Part1)
    End Sub

    <Fact>
    Public Sub PreviewFollowsTheTextAndShowsSampleWhenEmpty()
        Dim form = Start("Part")
        form.TB_Text.Text = "Hallo"
        Assert.Equal("Hallo", form.LBL_Preview.Text)
        form.TB_Text.Text = ""
        Assert.Equal("Sample", form.LBL_Preview.Text)
    End Sub

    <Fact>
    Public Sub FontReachesThePreviewAndTheSketchAndCancelKeepsIt()
        Dim form = Start("Part")
        ' The font is set before the OK click so that the dialog returns it, and it must be
        ' installed, because SetFontName throws for a missing font.
        form.FontDialog1.Font = New Drawing.Font("DejaVu Serif", 12)
        Assert.Equal("Font", Answer(Sub() form.BTN_Font.PerformClick(), "OK"))
        Answer(Sub() form.BTN_Font.PerformClick(), "Cancel")
        Assert.Equal("DejaVu Serif", form.LBL_Preview.Font.Name)
        Dim text = Insert(form, "Face.1", "Abc")
        Assert.Equal("DejaVu Serif", text.Font)
        Assert.Equal(100.5, text.Size)
    End Sub

    <Fact>
    Public Sub InsertWritesTheTextAsASketchOnThePickedFace()
        Dim form = Start("Part")
        Dim text = Insert(form, "Face.3", "3D" & vbCrLf & "Text")
        ' ExportData writes the line break as \P and Read turns it back into vbCrLf, so both lines
        ' arrive unchanged.
        Assert.Equal("3D" & vbCrLf & "Text", text.Text)
        Assert.Same(M_Functions.reference1.Parent, form.Sketch1.Inputs(0))
        ' A sketch's Parent is its set's Sketches node, so the geometrical set is two Parents up.
        Assert.IsType(Of MECMOD.HybridBody)(form.Sketch1.Parent.Parent)
        Assert.False(IO.File.Exists(form.TempDir + "\TEMP.dxf"))
    End Sub

    <Fact>
    Public Sub InsertRefusesEmptyText()
        Dim form = Start("Part")
        PickFace(form, "Face.1")
        ' Any caption means that a message box opened; because TB_Text was never filled, no sketch
        ' may be made.
        Assert.NotNull(Answer(Sub() form.BTN_INSERT.PerformClick(), "OK"))
        Assert.Null(form.Sketch1)
    End Sub

    <Fact>
    Public Sub CombineJoinsTheInsertedSketchWithAPickedEdgeInItsSet()
        Dim form = Start("Part")
        Insert(form, "Face.1", "C")
        Typed("Edge.2")
        form.BTN_Combine.PerformClick()
        ' Combine inputs are References, whose Parent is the element, here the sketch and the
        ' picked edge.
        Assert.Same(form.Sketch1, form.hybridShapeCombine1.Inputs(0).Parent)
        Assert.Equal("Edge.2", form.hybridShapeCombine1.Inputs(1).Parent.Name)
        Assert.Same(form.Sketch1.Parent.Parent, form.hybridShapeCombine1.Parent)
    End Sub

    <Fact>
    Public Sub CombineTakesAPickedSketchWhenNoTextWasInserted()
        Dim form = Start("Part")
        Typed("Sketch.1", "Edge.1")
        form.BTN_Combine.PerformClick()
        Assert.Equal("Sketch.1", form.Sketch1.Name)
        Assert.Same(form.Sketch1, form.hybridShapeCombine1.Inputs(0).Parent)
    End Sub

    <Fact>
    Public Sub FillIsBoundedByTheCombine()
        Dim form = Start("Part")
        Insert(form, "Face.2", "F")
        Typed("Edge.1")
        form.BTN_Combine.PerformClick()
        form.BTN_Fill.PerformClick()
        Assert.Same(form.hybridShapeCombine1, form.hybridShapeFill1.Inputs(0).Parent)
        Assert.Equal(0, form.hybridShapeFill1.Continuity)
        Assert.Same(form.Sketch1.Parent.Parent, form.hybridShapeFill1.Parent)
    End Sub

    <Fact>
    Public Sub ExtrudeRaisesTheFillAlongItsTangentPlane()
        Dim form = Start("Part")
        Insert(form, "Face.3", "E")
        ' No combine is made this time, so the fill is bounded by the sketch itself.
        form.BTN_Fill.PerformClick()
        form.BTN_Extrude.PerformClick()
        Dim extrude As INFITF.AnyObject = form.Part1.InWorkObject
        ' AddNewExtrude stores the profile, both lengths and the direction in that order, so index
        ' 3 is the direction, which was made from the plane's reference; AddNewPlaneTangent stores
        ' the surface and then the point, so plane.Inputs(1) is the point.
        Dim direction As INFITF.AnyObject = extrude.Inputs(3)
        Dim plane As INFITF.AnyObject = direction.Inputs(0).Parent
        Dim point As INFITF.AnyObject = plane.Inputs(1).Parent
        Assert.Same(form.Sketch1, form.hybridShapeFill1.Inputs(0).Parent)
        Assert.Equal({form.hybridShapeFill1, 75.9, 0.0}, {extrude.Inputs(0).Parent, extrude.Inputs(1), extrude.Inputs(2)})
        Assert.Same(form.hybridShapeFill1, plane.Inputs(0).Parent)
        Assert.True(point.Hidden AndAlso plane.Hidden AndAlso Not extrude.Hidden)
    End Sub

    <Fact>
    Public Sub ExtrudeRefusesBeforeAnyFill()
        Dim form = Start("Part")
        PickFace(form, "Face.1")
        ' With no fill made, the extrude must stop at a message box.
        Assert.NotNull(Answer(Sub() form.BTN_Extrude.PerformClick(), "OK"))
    End Sub

End Class
