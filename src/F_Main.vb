' Windows form that collects the input for building text in CATIA. On load it connects to CATIA.
' The user then picks a planar face or plane by double-clicking the surface box, types text, and
' chooses a font shown in a live preview. Insert goes ahead only when M_Functions.reference1 has
' been set by the face selection and the text box is not empty. Combine, Fill and Extrude each
' pass straight to M_Functions. While the CATIA selection runs, the form hides itself and
' reappears afterwards.
Imports INFITF
Imports MECMOD
Imports HybridShapeTypeLib
Public Class F_Main

    '******************************************
    '****************** Public Variables ******
    '******************************************
    Public CATIA As INFITF.Application
    Public TempDir As String
    Public Font1 As System.Drawing.Font
    Public Part1 As MECMOD.Part
    Public hybridBody1 As MECMOD.HybridBody
    Public Sketch1 As MECMOD.Sketch
    Public hybridShapeCombine1 As hybridShapeTypeLib.HybridShapeCombine
    Public hybridShapeFill1 As hybridShapeTypeLib.HybridShapeFill

    '******************************************
    '****************** Form Load  ************
    '******************************************

    Private Sub F_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        M_Functions.ConnectCATIA()
        TempDir = System.Environment.GetEnvironmentVariable("TEMP").ToString
        Dim toolTip As New ToolTip()

        toolTip.SetToolTip(Me.TB_Surface, "double-click here and select a planar surface or a plane")
        ' The box starts with a hint instead of a value, so an empty-looking box means nothing has
        ' been selected yet.
        Me.TB_Surface.Text = "double-click here and select a planar surface or a plane"
        ' Italic marks the hint; the double-click handler switches back to Regular before it
        ' writes the selected element's name.
        Me.TB_Surface.Font = New System.Drawing.Font("", Me.TB_Surface.Font.Size, System.Drawing.FontStyle.Italic)

    End Sub
    '******************************************
    '****************** ButtonClicks   ********
    '******************************************

    Private Sub BTN_INSERT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_INSERT.Click

        ' Both a selected reference and non-empty text are required, so Create3DText is never
        ' reached with either missing.
        If IsNothing(M_Functions.reference1) <> True And Me.TB_Text.Text <> "" Then

            M_Functions.Create3DText()

        Else

            MsgBox("Please select a planar face / a plane first and fill-in some text.", MsgBoxStyle.Critical)

        End If

    End Sub

    Private Sub BTN_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Font.Click

        Try
            FontDialog1.ShowDialog()
        Catch ex As Exception
            MsgBox("Please select a true-type font.", MsgBoxStyle.Critical, "Font-Error")
            ' After an error the dialog reopens through a recursive call; once a font is accepted,
            ' each pending call also runs the assignments below.
            BTN_Font_Click(Nothing, Nothing)
        End Try

        ' If the dialog is cancelled, FontDialog1.Font keeps its previous value, so Font1 and the
        ' preview stay unchanged.
        Me.Font1 = FontDialog1.Font
        Me.LBL_Preview.Font = Me.Font1

    End Sub

    Private Sub BTN_Combine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Combine.Click

        M_Functions.Combine()

    End Sub

    Private Sub BTN_Fill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Fill.Click

        M_Functions.Fill()

    End Sub

    Private Sub BTN_Extrude_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Extrude.Click

        M_Functions.Extrude()

    End Sub

    '******************************************
    '****************** TextBox TextChanged ***
    '******************************************
    Private Sub TB_Text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Text.TextChanged

        ' An empty entry shows "Sample" so the preview label never goes blank.
        If Me.TB_Text.Text = "" Then

            Me.LBL_Preview.Text = "Sample"

        Else

            Me.LBL_Preview.Text = Me.TB_Text.Text

        End If

    End Sub

    '******************************************
    '****************** TextBox MouseDoubleClick
    '******************************************
    Private Sub TB_Surface_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_Surface.MouseDoubleClick

        Me.TB_Surface.Font = New System.Drawing.Font("", TB_Surface.Font.Size, System.Drawing.FontStyle.Regular)
        Me.TB_Surface.Text = ""
        ' Hiding the form lets the user click in the CATIA window; SelectFace returns before the
        ' form is shown again.
        Me.Hide()
        M_Functions.SelectFace()
        ' Before any face was picked, a cancelled selection leaves reference1 unset and the box empty.
        If M_Functions.reference1 IsNot Nothing Then Me.TB_Surface.Text = M_Functions.reference1.Parent.Name
        Me.Show()
    End Sub

End Class
