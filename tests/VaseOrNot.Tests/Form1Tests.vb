''' <summary>
''' Drives a shown Form1 through its controls, found by their visible text, and checks two kinds of
''' result: the text and colour of the result label, and pixels rendered from the form's single
''' panel. Controls are clicked, checked or unchecked. The panel is then drawn to a bitmap, and
''' colours are read at two fixed sample points or along a short vertical band. Each test builds its
''' own form through Shown and disposes it, so no state carries from one test to the next.
''' </summary>
Public Class Form1Tests

    ' Inside the vase at the panel's centre, and inside the left face.
    Private ReadOnly vasePoint As New Point(200, 200)
    Private ReadOnly facePoint As New Point(90, 200)

    Private Shared Function Find(Of T As Control)(form As Form, text As String) As T
        ' Single throws when no control, or more than one, of type T has this exact text, so a
        ' renamed or duplicated control fails the test here. Only the form's top-level controls
        ' are searched.
        Return form.Controls.OfType(Of T)().Single(Function(c) c.Text = text)
    End Function

    Private Shared Function Result(form As Form) As Label
        ' Either prefix is accepted because the label's wording changes between view mode and
        ' focus mode; exactly one label may match.
        Return form.Controls.OfType(Of Label)().Single(
            Function(l) l.Text.StartsWith("Currently seeing: ") OrElse l.Text.StartsWith("Focusing on: "))
    End Function

    Private Shared Function Render(form As Form) As Bitmap
        Dim panel As Panel = form.Controls.OfType(Of Panel)().Single()
        Dim bmp As New Bitmap(panel.Width, panel.Height)
        ' The bitmap holds the panel's current state; callers dispose it with Using.
        panel.DrawToBitmap(bmp, New Rectangle(0, 0, panel.Width, panel.Height))
        Return bmp
    End Function

    Private Shared Sub AssertPixel(expected As Color, bmp As Bitmap, p As Point)
        ' ARGB values are compared, since Color equality also compares names, and a named colour
        ' never equals a colour read back from a pixel.
        Assert.Equal(expected.ToArgb(), bmp.GetPixel(p.X, p.Y).ToArgb())
    End Sub

    ' Asserts the result label and the fill at the vase point and at the face point.
    Private Sub AssertView(form As Form, label As String, vase As Color, face As Color)
        Assert.Equal(label, Result(form).Text)
        Using bmp = Render(form)
            AssertPixel(vase, bmp, vasePoint)
            AssertPixel(face, bmp, facePoint)
        End Using
    End Sub

    ' The darkest pixel on the vertical through the top of the vase outline (200,50).
    Private Shared Function DarkestAtVaseTop(bmp As Bitmap) As Integer
        ' Samples y from 40 to 59 at x = 200 and scales brightness from 0..1 to 0..255. Taking the
        ' minimum means one dark outline pixel in the band is enough. A black pixel gives 0, while
        ' Silver fill gives 192.
        Return Enumerable.Range(40, 20).Min(Function(y) CInt(bmp.GetPixel(200, y).GetBrightness() * 255))
    End Function

    Private Shared Function Shown() As Form1
        Dim form As New Form1()
        ' Showing the form creates its window before any click or render.
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub Start_ShowsVaseAndFacesWithControls()
        Using form = Shown()
            Assert.Equal("Rubin's Vase Optical Illusion", form.Text)
            Assert.Equal(New Size(800, 600), form.Size)
            Assert.True(Find(Of RadioButton)(form, "Focus on Vase").Checked)
            Assert.False(Find(Of RadioButton)(form, "Focus on Faces").Checked)
            Assert.True(Find(Of CheckBox)(form, "Show Outline").Checked)
            Find(Of Button)(form, "Toggle View")
            Find(Of Button)(form, "Change Colors")
            ' Silver and DarkGray are also the fourth scheme in the colour cycle.
            AssertView(form, "Currently seeing: Vase", Color.Silver, Color.DarkGray)
            Using bmp = Render(form)
                Assert.True(DarkestAtVaseTop(bmp) < 100)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ToggleView_SwitchesBetweenFacesAloneAndVaseAlone()
        Using form = Shown()
            Dim toggle = Find(Of Button)(form, "Toggle View")

            ' In Faces view the vase area is White, and in Vase view the face area is White, so
            ' only one shape is filled at a time.
            toggle.PerformClick()
            Assert.Equal(Color.DarkBlue, Result(form).ForeColor)
            AssertView(form, "Currently seeing: Faces", Color.White, Color.DarkGray)

            toggle.PerformClick()
            Assert.Equal(Color.DarkGreen, Result(form).ForeColor)
            AssertView(form, "Currently seeing: Vase", Color.Silver, Color.White)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeColors_CyclesThroughFourSchemes()
        Using form = Shown()
            Dim change = Find(Of Button)(form, "Change Colors")
            Dim schemes = {
                {Color.LightBlue, Color.LightGoldenrodYellow},
                {Color.LightGreen, Color.LightPink},
                {Color.LightCoral, Color.LightCyan},
                {Color.Silver, Color.DarkGray}}
            ' Four clicks step through three light schemes and wrap back to the starting pair. The
            ' label keeps reading Vase throughout.
            For i = 0 To 3
                change.PerformClick()
                AssertView(form, "Currently seeing: Vase", schemes(i, 0), schemes(i, 1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Focus_DrawsOnlyTheChosenShape()
        Using form = Shown()
            ' Setting Checked raises the same change as a user click would, and the label switches
            ' to the "Focusing on: " prefix.
            Find(Of RadioButton)(form, "Focus on Faces").Checked = True
            AssertView(form, "Focusing on: Faces", Color.White, Color.DarkGray)

            Find(Of RadioButton)(form, "Focus on Vase").Checked = True
            AssertView(form, "Focusing on: Vase", Color.Silver, Color.White)
        End Using
    End Sub

    <Fact>
    Public Sub ShowOutline_Unchecked_DrawsNoOutline()
        Using form = Shown()
            Dim outline = Find(Of CheckBox)(form, "Show Outline")
            outline.Checked = False
            Using bmp = Render(form)
                ' The thresholds leave a gap between 100 and 150, so slight anti-aliasing cannot
                ' pass both checks.
                Assert.True(DarkestAtVaseTop(bmp) > 150)
            End Using
            outline.Checked = True
            Using bmp = Render(form)
                Assert.True(DarkestAtVaseTop(bmp) < 100)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Close_ReleasesTheForm()
        Dim form = Shown()
        ' Close on a modelessly shown form disposes it, which is why no Using wraps it.
        form.Close()
        Assert.True(form.IsDisposed)
    End Sub
End Class
