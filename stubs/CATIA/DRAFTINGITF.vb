' A stand-in for CATIA's automation API (namespace DRAFTINGITF), not CATIA: only what src/ calls. Its
' drawings export their texts to a real DXF file and read one back.
Imports INFITF

Namespace DRAFTINGITF

    Public Class DrawingDocument
        Inherits Document
        Public Sheets As New DrawingSheets

        Friend Sub New()
            Sheets.Append(New DrawingSheet With {.Name = "Sheet.1"}).Views.Append(New DrawingView With {.Name = "Main View"})
        End Sub

        Private Function Texts() As IEnumerable(Of DrawingText)
            Return Sheets.Children.SelectMany(Function(s) DirectCast(s, DrawingSheet).Views.Children).
                SelectMany(Function(v) DirectCast(v, DrawingView).Texts.Children).Cast(Of DrawingText)()
        End Function

        ' Each text becomes a TEXT entity: its layer, place, height, string and style (the font).
        Public Sub ExportData(FileName As String, Format As String)
            ' Format is ignored here and a DXF holding only the texts is always written, while
            ' CATIA writes the whole drawing in the format that Format names.
            Dim dxf As New List(Of String) From {"0", "SECTION", "2", "ENTITIES"}
            For Each t In Texts()
                dxf.AddRange({"0", "TEXT", "8", "0", "10", Str(t.X).Trim(), "20", Str(t.Y).Trim(), "30", "0",
                              "40", Str(t.Size).Trim(), "1", t.Text.Replace(vbCrLf, "\P"), "7", t.Font})
            Next
            dxf.AddRange({"0", "ENDSEC", "0", "EOF"})
            IO.File.WriteAllLines(FileName, dxf)
        End Sub

        ' Opening a DXF file makes a drawing like a new one, with the file's texts in its view.
        Friend Shared Function Read(FileName As String) As DrawingDocument
            Dim doc As New DrawingDocument With {.Name = FileName}
            Dim view = doc.Sheets.Item(1).Views.Item(1)
            Dim lines = IO.File.ReadAllLines(FileName)
            Dim t As DrawingText = Nothing
            For i = 0 To lines.Length - 2 Step 2
                Dim value = lines(i + 1)
                If lines(i).Trim() = "0" Then
                    t = If(value = "TEXT", view.Texts.Add("", 0, 0), Nothing)
                ElseIf t IsNot Nothing Then
                    Select Case lines(i).Trim()
                        Case "1" : t.Text = value.Replace("\P", vbCrLf)
                        Case "7" : t.Font = value
                        Case "10" : t.X = Val(value)
                        Case "20" : t.Y = Val(value)
                        Case "40" : t.Size = Val(value)
                    End Select
                End If
            Next
            Return doc
        End Function
    End Class

    Public Class DrawingSheets
        Inherits AnyObject

        Public Function Item(iIndex As Object) As DrawingSheet
            Return Child(iIndex)
        End Function
    End Class

    Public Class DrawingSheet
        Inherits AnyObject
        Public Scale As Double = 1
        Public Views As New DrawingViews
    End Class

    Public Class DrawingViews
        Inherits AnyObject

        Public Function Item(iIndex As Object) As DrawingView
            Return Child(iIndex)
        End Function
    End Class

    Public Class DrawingView
        Inherits AnyObject
        Public Texts As New DrawingTexts
    End Class

    Public Class DrawingTexts
        Inherits AnyObject

        Public Function Add(iText As String, iX As Double, iY As Double) As DrawingText
            Return Append(New DrawingText With {.Text = iText, .X = iX, .Y = iY})
        End Function
    End Class

    Public Class DrawingText
        Inherits AnyObject
        Friend Text As String
        Friend X, Y As Double
        Friend Size As Double = 3.5
        Friend Font As String = "STANDARD"

        ''' <summary>
        ''' The stub ignores iFirst and iNb and sets the size of the whole text, while CATIA changes
        ''' only the iNb characters from position iFirst.
        ''' </summary>
        Public Sub SetFontSize(iFirst As Integer, iNb As Integer, iFontSize As Double)
            Size = iFontSize
        End Sub

        ' Throws, as a missing font does, unless the font is installed on this machine.
        Public Sub SetFontName(iFirst As Integer, iNb As Integer, iFontName As String)
            ' Here too iFirst and iNb are ignored, so the font applies to the whole text.
            Dim family = iFontName.Replace(" (TrueType)", "")
            If Not New Drawing.Text.InstalledFontCollection().Families.Any(Function(f) f.Name = family) Then
                Throw New ArgumentException("Font not installed: " & iFontName)
            End If
            Font = family
        End Sub

        Friend Overrides Function Label() As String
            Return """" & Text & """ in " & Font & " " & Size
        End Function
    End Class

End Namespace
