<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New Size(800, 450)
        Text = "Form1"
    End Sub

    Private lblTitle As System.Windows.Forms.Label
    Private lblDescription As System.Windows.Forms.Label
    Private btnToggleView As System.Windows.Forms.Button
    Private btnChangeColors As System.Windows.Forms.Button
    Private radVaseFocus As System.Windows.Forms.RadioButton
    Private radFaceFocus As System.Windows.Forms.RadioButton
    Private chkShowOutline As System.Windows.Forms.CheckBox
    Private pnlDrawing As System.Windows.Forms.Panel
    Private lblResult As System.Windows.Forms.Label
End Class
