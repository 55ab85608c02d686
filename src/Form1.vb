' Shows a figure-ground illusion in a window: a vase shape and two flanking face shapes are built
' as GraphicsPath figures and painted on a panel, while buttons, radio buttons and a checkbox
' change what gets painted. The constructor runs InitializeForm, CreateControls and SetupControls
' in that order, because the tooltips and focus set in SetupControls need the controls to exist.
' The click and change handlers only rewrite shared fields (showVase, showFaces, the brushes and
' pens) and the result label, then invalidate the panel. pnlDrawing_Paint reads those fields and
' the outline checkbox on every repaint, so all drawing happens there.
Imports System.Drawing.Drawing2D

''' <summary>
''' The constructor builds the form in code through InitializeForm and CreateControls. The
''' size and controls set there are what appear.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Members of Brushes are shared system brushes, so these fields are only ever reassigned to
    ''' other stock brushes by btnChangeColors_Click and are not disposed anywhere.
    ''' </summary>
    Private vaseBrush As Brush = Brushes.Silver
    Private faceBrush As Brush = Brushes.DarkGray
    ''' <summary>
    ''' The form owns the two pens. The color handler changes their Color in place instead of
    ''' creating new pens, and OnFormClosing disposes them.
    ''' </summary>
    Private vasePen As New Pen(Color.Black, 2)
    Private facePen As New Pen(Color.DarkSlateGray, 1)
    ''' <summary>
    ''' Both flags start True, so the first paint shows the vase and both faces together. The toggle
    ''' and radio handlers later set them to opposite values.
    ''' </summary>
    Private showVase As Boolean = True
    Private showFaces As Boolean = True
    ''' <summary>
    ''' Index of the active color scheme, from 0 to 3. Scheme 0 matches the initial brush and pen
    ''' values above.
    ''' </summary>
    Private currentColors As Integer = 0

    Public Sub New()
        ' Set up form properties
        InitializeForm()

        ' Setup controls
        CreateControls()
        SetupControls()
    End Sub

    ' Form properties initialization
    Private Sub InitializeForm()
        Me.Text = "Rubin's Vase Optical Illusion"
        Me.Size = New Size(800, 600)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.BackColor = Color.White

        ' Enable double buffering to reduce flickering
        Me.DoubleBuffered = True
    End Sub

    ' Create and set up all controls
    Private Sub CreateControls()
        ' Create title label
        lblTitle = New Label()
        lblTitle.Text = "Rubin's Vase Optical Illusion"
        lblTitle.Font = New Font("Arial", 16, FontStyle.Bold)
        lblTitle.ForeColor = Color.DarkBlue
        lblTitle.AutoSize = True
        lblTitle.Location = New Point(20, 10)

        ' Create description label
        lblDescription = New Label()
        ' With AutoSize off, the label stays 300x150 however long the text is.
        lblDescription.Text = "A vase or not? What do you see? " & vbCrLf &
                             "Perhaps you didn't see any faces, but a vase? " & vbCrLf &
                             "That's possible too! This illusion is called 'Rubin's Vase' " & vbCrLf &
                             "and was named after the scientist who first discovered it. " & vbCrLf &
                             "It depends on which lines you focus on. " & vbCrLf &
                             "If you look at the center, you see a vase. " & vbCrLf &
                             "If you look at the sides of the drawing, you see the faces."
        lblDescription.Font = New Font("Arial", 10)
        lblDescription.ForeColor = Color.DarkSlateGray
        lblDescription.AutoSize = False
        lblDescription.Size = New Size(300, 150)
        lblDescription.Location = New Point(20, 50)

        ' Create drawing panel
        pnlDrawing = New Panel()
        pnlDrawing.BackColor = Color.White
        pnlDrawing.BorderStyle = BorderStyle.FixedSingle
        ' At 400 by 400, pnlDrawing_Paint computes a center of (200, 200) and places the caption's
        ' top-left corner at y = 360.
        pnlDrawing.Size = New Size(400, 400)
        pnlDrawing.Location = New Point(350, 50)

        ' Add paint handler to panel
        AddHandler pnlDrawing.Paint, AddressOf pnlDrawing_Paint

        ' Create toggle view button
        btnToggleView = New Button()
        btnToggleView.Text = "Toggle View"
        btnToggleView.Size = New Size(120, 30)
        btnToggleView.Location = New Point(20, 220)
        btnToggleView.Font = New Font("Arial", 10)

        ' Add click handler
        AddHandler btnToggleView.Click, AddressOf btnToggleView_Click

        ' Create color change button
        btnChangeColors = New Button()
        btnChangeColors.Text = "Change Colors"
        btnChangeColors.Size = New Size(120, 30)
        btnChangeColors.Location = New Point(150, 220)
        btnChangeColors.Font = New Font("Arial", 10)

        ' Add click handler
        AddHandler btnChangeColors.Click, AddressOf btnChangeColors_Click

        ' Create radio buttons for focus selection
        radVaseFocus = New RadioButton()
        radVaseFocus.Text = "Focus on Vase"
        radVaseFocus.Size = New Size(120, 20)
        radVaseFocus.Location = New Point(20, 260)
        radVaseFocus.Font = New Font("Arial", 9)
        ' Checked is set before any handler is attached, so radFocus_CheckedChanged does not run
        ' here and both shapes stay visible until a control is used.
        radVaseFocus.Checked = True

        radFaceFocus = New RadioButton()
        radFaceFocus.Text = "Focus on Faces"
        radFaceFocus.Size = New Size(120, 20)
        radFaceFocus.Location = New Point(150, 260)
        radFaceFocus.Font = New Font("Arial", 9)

        ' Add handlers to radio buttons
        AddHandler radVaseFocus.CheckedChanged, AddressOf radFocus_CheckedChanged
        ' Both buttons share one handler, which reads both Checked states rather than sender, so
        ' the result depends only on which button is checked when it runs.
        AddHandler radFaceFocus.CheckedChanged, AddressOf radFocus_CheckedChanged

        ' Create checkbox for outline visibility
        chkShowOutline = New CheckBox()
        chkShowOutline.Text = "Show Outline"
        chkShowOutline.Size = New Size(120, 20)
        chkShowOutline.Location = New Point(20, 290)
        chkShowOutline.Font = New Font("Arial", 9)
        ' This is set before its handler is attached, so it triggers no repaint. The paint handler
        ' reads Checked directly each time it draws.
        chkShowOutline.Checked = True

        ' Add handler to checkbox
        AddHandler chkShowOutline.CheckedChanged, AddressOf chkShowOutline_CheckedChanged

        ' Create result text
        lblResult = New Label()
        lblResult.Text = "Currently seeing: Vase"
        lblResult.Font = New Font("Arial", 11, FontStyle.Bold)
        lblResult.ForeColor = Color.DarkGreen
        lblResult.AutoSize = True
        lblResult.Location = New Point(20, 330)

        ' Add all controls to form
        Me.Controls.Add(lblTitle)
        Me.Controls.Add(lblDescription)
        Me.Controls.Add(pnlDrawing)
        Me.Controls.Add(btnToggleView)
        Me.Controls.Add(btnChangeColors)
        Me.Controls.Add(radVaseFocus)
        Me.Controls.Add(radFaceFocus)
        Me.Controls.Add(chkShowOutline)
        Me.Controls.Add(lblResult)
    End Sub

    ' Setup controls with additional properties
    Private Sub SetupControls()
        ' Add tooltips to make UI more user-friendly
        Dim tip As New ToolTip()
        tip.SetToolTip(btnToggleView, "Switch between vase and faces")
        tip.SetToolTip(btnChangeColors, "Change color scheme")
        tip.SetToolTip(radVaseFocus, "Try to see the vase")
        tip.SetToolTip(radFaceFocus, "Try to see the faces")
        tip.SetToolTip(chkShowOutline, "Toggle outline visibility")

        ' Add keyboard focus to the drawing panel for better interaction
        pnlDrawing.Focus()
    End Sub

    ''' <summary>
    ''' Redraws everything from the shared fields on each Paint event: the vase first, then the
    ''' faces, then the caption. A later shape paints over an earlier one where they overlap.
    ''' </summary>
    Private Sub pnlDrawing_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' With the 400-pixel panel both coordinates are 200. Every shape coordinate below is an
        ' offset from this center, so a different panel size moves the figure but keeps its size.
        Dim centerX As Single = pnlDrawing.Width / 2
        Dim centerY As Single = pnlDrawing.Height / 2
        Dim vaseWidth As Single = 150
        Dim vaseHeight As Single = 300

        If showVase Then
            ' Draw the vase
            ' Create vase path (top, middle, bottom)
            Dim vasePath As New GraphicsPath()

            ' Draw top part
            vasePath.AddArc(centerX - vaseWidth / 2, centerY - vaseHeight / 2, vaseWidth, 80, 180, 180)
            ' The arc before this is the top rim. Its box is at (125, 50), 150 wide and 80 high,
            ' and it sweeps 180 degrees clockwise from the left end to the right end (275, 90).
            ' This curve starts at that same point, pinches in to x = 250 at the center height and
            ' flares back out to (275, 310).
            vasePath.AddCurve(New Point() {
                New Point(CInt(centerX + vaseWidth / 2), CInt(centerY - vaseHeight / 2 + 40)),
                New Point(CInt(centerX + vaseWidth / 3), CInt(centerY)),
                New Point(CInt(centerX + vaseWidth / 2), CInt(centerY + vaseHeight / 2 - 40))
            })

            ' Draw bottom part (mirror of top)
            vasePath.AddArc(centerX - vaseWidth / 2, centerY + vaseHeight / 2 - 80, vaseWidth, 80, 0, 180)
            ' The bottom arc before this runs from (275, 310) through the lowest point (200, 350)
            ' to (125, 310). This curve mirrors the right side back up through x = 150 to (125,
            ' 90), where the top arc starts, so each piece joins the next end to end.
            vasePath.AddCurve(New Point() {
                New Point(CInt(centerX - vaseWidth / 2), CInt(centerY + vaseHeight / 2 - 40)),
                New Point(CInt(centerX - vaseWidth / 3), CInt(centerY)),
                New Point(CInt(centerX - vaseWidth / 2), CInt(centerY - vaseHeight / 2 + 40))
            })

            ' Closing turns the pieces into one fillable region. The last curve already ends at
            ' the first arc's start point, so the closing segment has zero length.
            vasePath.CloseFigure()
            ' The fill comes before the outline, so the pen stroke is drawn on top of the fill's
            ' edge.
            g.FillPath(vaseBrush, vasePath)
            If chkShowOutline.Checked Then
                g.DrawPath(vasePen, vasePath)
            End If
            ' Paths are created and disposed within each paint, so none outlives a single Paint
            ' event.
            vasePath.Dispose()
        End If

        ' Draw the faces (if showFaces is true)
        If showFaces Then
            Dim faceWidth As Single = 100
            Dim faceHeight As Single = 180

            ' Left face
            Dim leftFacePath As New GraphicsPath()
            ' The left face's arcs sit in a 100 by 60 box at x = 45. This one spans y = 110 to 170
            ' and, starting at 90 degrees, runs from the bottom (95, 170) around the left edge to
            ' the top (95, 110).
            leftFacePath.AddArc(centerX - vaseWidth / 2 - faceWidth + 20, centerY - faceHeight / 2, faceWidth, 60, 90, 180)
            ' Runs down the inner edge beside the vase, from (105, 140) through (115, 200) to
            ' (105, 260). The path adds a straight line from the previous arc's end to this
            ' curve's first point.
            leftFacePath.AddCurve(New Point() {
                New Point(CInt(centerX - vaseWidth / 2 - 20), CInt(centerY - faceHeight / 2 + 30)),
                New Point(CInt(centerX - vaseWidth / 2 - 10), CInt(centerY)),
                New Point(CInt(centerX - vaseWidth / 2 - 20), CInt(centerY + faceHeight / 2 - 30))
            })
            ' This box spans y = 230 to 290. Starting at 270 degrees, the arc runs from the top
            ' (95, 230) around the right edge to the bottom (95, 290).
            leftFacePath.AddArc(centerX - vaseWidth / 2 - faceWidth + 20, centerY + faceHeight / 2 - 60, faceWidth, 60, 270, 180)
            ' Returns along the outer edge from (45, 260) through (65, 200) to (45, 140) before
            ' CloseFigure links the path back to the first arc.
            leftFacePath.AddCurve(New Point() {
                New Point(CInt(centerX - vaseWidth / 2 - faceWidth + 20), CInt(centerY + faceHeight / 2 - 30)),
                New Point(CInt(centerX - vaseWidth / 2 - faceWidth + 40), CInt(centerY)),
                New Point(CInt(centerX - vaseWidth / 2 - faceWidth + 20), CInt(centerY - faceHeight / 2 + 30))
            })
            leftFacePath.CloseFigure()
            g.FillPath(faceBrush, leftFacePath)
            If chkShowOutline.Checked Then
                g.DrawPath(facePen, leftFacePath)
            End If
            leftFacePath.Dispose()

            ' Right face
            Dim rightFacePath As New GraphicsPath()
            ' The right face mirrors the left face's numbers about centerX, so its boxes start at
            ' x = 255. The arc start angles 270 and 90 are swapped, so each arc bulges to the
            ' opposite side.
            rightFacePath.AddArc(centerX + vaseWidth / 2 - 20, centerY - faceHeight / 2, faceWidth, 60, 270, 180)
            rightFacePath.AddCurve(New Point() {
                New Point(CInt(centerX + vaseWidth / 2 + 20), CInt(centerY - faceHeight / 2 + 30)),
                New Point(CInt(centerX + vaseWidth / 2 + 10), CInt(centerY)),
                New Point(CInt(centerX + vaseWidth / 2 + 20), CInt(centerY + faceHeight / 2 - 30))
            })
            rightFacePath.AddArc(centerX + vaseWidth / 2 - 20, centerY + faceHeight / 2 - 60, faceWidth, 60, 90, 180)
            rightFacePath.AddCurve(New Point() {
                New Point(CInt(centerX + vaseWidth / 2 + faceWidth - 20), CInt(centerY + faceHeight / 2 - 30)),
                New Point(CInt(centerX + vaseWidth / 2 + faceWidth - 40), CInt(centerY)),
                New Point(CInt(centerX + vaseWidth / 2 + faceWidth - 20), CInt(centerY - faceHeight / 2 + 30))
            })
            rightFacePath.CloseFigure()
            g.FillPath(faceBrush, rightFacePath)
            If chkShowOutline.Checked Then
                g.DrawPath(facePen, rightFacePath)
            End If
            rightFacePath.Dispose()
        End If

        ' Add explanatory text at the bottom
        Dim infoFont As New Font("Arial", 8, FontStyle.Italic)
        ' Drawn after the shapes and regardless of the flags, so the caption is always visible.
        ' Its top-left corner sits 40 pixels above the panel's bottom edge.
        g.DrawString("Look at the center for vase" & vbCrLf &
                    "Look at the sides for faces",
                    infoFont, Brushes.DarkGray, New PointF(10, pnlDrawing.Height - 40))
        ' A new Font is created on every paint, so it is disposed as soon as the text is drawn.
        infoFont.Dispose()
    End Sub

    ''' <summary>
    ''' From the initial state, where both flags are True, the first click gives showVase = False
    ''' and showFaces = True, so the label reads Faces. The next click brings the vase back.
    ''' </summary>
    Private Sub btnToggleView_Click(sender As Object, e As EventArgs)
        ' The faces are shown exactly when the vase is not, so each click draws the shape the
        ' label names.
        showVase = Not showVase
        showFaces = Not showVase

        ' Update the result label
        If showVase Then
            lblResult.Text = "Currently seeing: Vase"
            lblResult.ForeColor = Color.DarkGreen
        Else
            lblResult.Text = "Currently seeing: Faces"
            lblResult.ForeColor = Color.DarkBlue
        End If

        ' Trigger repaint
        pnlDrawing.Invalidate()
    End Sub

    Private Sub btnChangeColors_Click(sender As Object, e As EventArgs)
        ' Cycle through different color combinations
        currentColors = (currentColors + 1) Mod 4

        ' Mod 4 wraps the index, so starting from 0 the clicks give 1, 2, 3, 0. Case 0 restores
        ' the values the fields were initialised with.
        Select Case currentColors
            Case 0
                ' Default: Black and white
                vaseBrush = Brushes.Silver
                faceBrush = Brushes.DarkGray
                ' Only the pens' Color changes. The Pen objects stay the same, so the disposal in
                ' OnFormClosing still covers them.
                vasePen.Color = Color.Black
                facePen.Color = Color.DarkSlateGray
            Case 1
                ' Blue and yellow
                vaseBrush = Brushes.LightBlue
                faceBrush = Brushes.LightGoldenrodYellow
                vasePen.Color = Color.DarkBlue
                facePen.Color = Color.Goldenrod
            Case 2
                ' Green and pink
                vaseBrush = Brushes.LightGreen
                faceBrush = Brushes.LightPink
                vasePen.Color = Color.DarkGreen
                facePen.Color = Color.DarkRed
            Case 3
                ' Red and cyan
                vaseBrush = Brushes.LightCoral
                faceBrush = Brushes.LightCyan
                vasePen.Color = Color.DarkRed
                facePen.Color = Color.DarkCyan
        End Select

        ' Trigger repaint
        pnlDrawing.Invalidate()
    End Sub

    ''' <summary>
    ''' Overrides whatever the toggle button last set, so the most recently used control decides
    ''' which shape is drawn. If neither button is checked, the flags keep their values but the
    ''' panel still repaints.
    ''' </summary>
    Private Sub radFocus_CheckedChanged(sender As Object, e As EventArgs)
        If radVaseFocus.Checked Then
            showVase = True
            showFaces = False
            lblResult.Text = "Focusing on: Vase"
        ElseIf radFaceFocus.Checked Then
            showVase = False
            showFaces = True
            lblResult.Text = "Focusing on: Faces"
        End If

        ' Trigger repaint
        pnlDrawing.Invalidate()
    End Sub

    ''' <summary>
    ''' Nothing is stored here. The paint handler reads chkShowOutline.Checked itself, so
    ''' invalidating is enough to make the outlines appear or vanish.
    ''' </summary>
    Private Sub chkShowOutline_CheckedChanged(sender As Object, e As EventArgs)
        ' Trigger repaint
        pnlDrawing.Invalidate()
    End Sub

    ' Release the pens when the form closes
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Only the pens are disposed, because the brushes come from the shared Brushes set. The
        ' base call runs afterwards so the normal closing handling still happens.
        vasePen.Dispose()
        facePen.Dispose()
        MyBase.OnFormClosing(e)
    End Sub
End Class
