<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FC2_QCTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.TxtQuality = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtDelta = New System.Windows.Forms.TextBox
        Me.TxtCore = New System.Windows.Forms.TextBox
        Me.TxtMinutiae = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(79, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Get File"
        '
        'TxtQuality
        '
        Me.TxtQuality.Location = New System.Drawing.Point(70, 85)
        Me.TxtQuality.Name = "TxtQuality"
        Me.TxtQuality.Size = New System.Drawing.Size(100, 21)
        Me.TxtQuality.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 20)
        Me.Label1.Text = "Quality"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 20)
        Me.Label2.Text = "Deltas"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(1, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 20)
        Me.Label3.Text = "Cores"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 20)
        Me.Label4.Text = "Minutiae"
        '
        'TxtDelta
        '
        Me.TxtDelta.Location = New System.Drawing.Point(70, 123)
        Me.TxtDelta.Name = "TxtDelta"
        Me.TxtDelta.Size = New System.Drawing.Size(100, 21)
        Me.TxtDelta.TabIndex = 6
        '
        'TxtCore
        '
        Me.TxtCore.Location = New System.Drawing.Point(70, 161)
        Me.TxtCore.Name = "TxtCore"
        Me.TxtCore.Size = New System.Drawing.Size(100, 21)
        Me.TxtCore.TabIndex = 7
        '
        'TxtMinutiae
        '
        Me.TxtMinutiae.Location = New System.Drawing.Point(70, 196)
        Me.TxtMinutiae.Name = "TxtMinutiae"
        Me.TxtMinutiae.Size = New System.Drawing.Size(100, 21)
        Me.TxtMinutiae.TabIndex = 8
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(79, 223)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 23)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "QUIT"
        '
        'FC2_QCTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TxtMinutiae)
        Me.Controls.Add(Me.TxtCore)
        Me.Controls.Add(Me.TxtDelta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtQuality)
        Me.Controls.Add(Me.Button1)
        Me.Menu = Me.mainMenu1
        Me.Name = "FC2_QCTest"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtQuality As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtDelta As System.Windows.Forms.TextBox
    Friend WithEvents TxtCore As System.Windows.Forms.TextBox
    Friend WithEvents TxtMinutiae As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
