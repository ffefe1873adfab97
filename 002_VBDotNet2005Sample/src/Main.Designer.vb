Option Explicit On 

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Source As System.Windows.Forms.TextBox
    Friend WithEvents Destination As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Diff As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnEncode As System.Windows.Forms.Button
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Source = New System.Windows.Forms.TextBox
        Me.Destination = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Diff = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnEncode = New System.Windows.Forms.Button
        Me.Progress = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source:"
        '
        'Source
        '
        Me.Source.Location = New System.Drawing.Point(8, 24)
        Me.Source.Name = "Source"
        Me.Source.Size = New System.Drawing.Size(528, 20)
        Me.Source.TabIndex = 1
        '
        'Destination
        '
        Me.Destination.Location = New System.Drawing.Point(8, 64)
        Me.Destination.Name = "Destination"
        Me.Destination.Size = New System.Drawing.Size(528, 20)
        Me.Destination.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Destination:"
        '
        'Diff
        '
        Me.Diff.Location = New System.Drawing.Point(8, 104)
        Me.Diff.Name = "Diff"
        Me.Diff.Size = New System.Drawing.Size(528, 20)
        Me.Diff.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Diff:"
        '
        'btnEncode
        '
        Me.btnEncode.Location = New System.Drawing.Point(8, 133)
        Me.btnEncode.Name = "btnEncode"
        Me.btnEncode.Size = New System.Drawing.Size(75, 23)
        Me.btnEncode.TabIndex = 6
        Me.btnEncode.Text = "Encode"
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(8, 168)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(528, 16)
        Me.Progress.Step = 1
        Me.Progress.TabIndex = 7
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 203)
        Me.Controls.Add(Me.Progress)
        Me.Controls.Add(Me.btnEncode)
        Me.Controls.Add(Me.Diff)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Destination)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Source)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Main"
        Me.Text = "DeltaMAX Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
