Imports System.Reflection
Imports CAT_3DText

' Each job as a user does it: through the form's controls, with picks typed at the stand-in's prompt.
Public Class JobsTests

    Private Shared Function Start(kind As String) As F_Main
        Environment.SetEnvironmentVariable("CATIA_STANDIN", kind)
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
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(form.TB_Surface, {New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)})
    End Sub

    Private Shared Function Insert(form As F_Main, face As String, text As String) As DRAFTINGITF.DrawingText
        PickFace(form, face)
        form.TB_Text.Text = text
        form.BTN_INSERT.PerformClick()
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
        Assert.Equal("3D" & vbCrLf & "Text", text.Text)
        Assert.Same(M_Functions.reference1.Parent, form.Sketch1.Inputs(0))
        Assert.IsType(Of MECMOD.HybridBody)(form.Sketch1.Parent.Parent)
        Assert.False(IO.File.Exists(form.TempDir + "\TEMP.dxf"))
    End Sub

    <Fact>
    Public Sub InsertRefusesEmptyText()
        Dim form = Start("Part")
        PickFace(form, "Face.1")
        Assert.NotNull(Answer(Sub() form.BTN_INSERT.PerformClick(), "OK"))
        Assert.Null(form.Sketch1)
    End Sub

End Class
