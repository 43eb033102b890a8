Namespace TempConverter.TempConverter

Partial Public Class TempConverterForm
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
    Friend WithEvents labelCelsius As System.Windows.Forms.Label
    Friend WithEvents editCelsius As System.Windows.Forms.TextBox
    Friend WithEvents labelFahrenheight As System.Windows.Forms.Label
    Friend WithEvents editFahrenheight As System.Windows.Forms.TextBox
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.labelCelsius = New System.Windows.Forms.Label
        Me.editCelsius = New System.Windows.Forms.TextBox
        Me.labelFahrenheight = New System.Windows.Forms.Label
        Me.editFahrenheight = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'labelCelsius
        '
        Me.labelCelsius.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCelsius.Location = New System.Drawing.Point(8, 16)
        Me.labelCelsius.Name = "labelCelsius"
        Me.labelCelsius.Size = New System.Drawing.Size(48, 16)
        Me.labelCelsius.TabIndex = 5
        Me.labelCelsius.Text = "Celsius"
        '
        'editCelsius
        '
        Me.editCelsius.Location = New System.Drawing.Point(9, 40)
        Me.editCelsius.Name = "editCelsius"
        Me.editCelsius.Size = New System.Drawing.Size(207, 20)
        Me.editCelsius.TabIndex = 6
        Me.editCelsius.Text = ""
        '
        'labelFahrenheight
        '
        Me.labelFahrenheight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFahrenheight.Location = New System.Drawing.Point(8, 72)
        Me.labelFahrenheight.Name = "labelFahrenheight"
        Me.labelFahrenheight.Size = New System.Drawing.Size(80, 16)
        Me.labelFahrenheight.TabIndex = 7
        Me.labelFahrenheight.Text = "Fahrenheight"
        '
        'editFahrenheight
        '
        Me.editFahrenheight.Location = New System.Drawing.Point(9, 96)
        Me.editFahrenheight.Name = "editFahrenheight"
        Me.editFahrenheight.Size = New System.Drawing.Size(208, 20)
        Me.editFahrenheight.TabIndex = 8
        Me.editFahrenheight.Text = ""
        '
        'TempConverterForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(226, 128)
        Me.Controls.Add(Me.editFahrenheight)
        Me.Controls.Add(Me.labelFahrenheight)
        Me.Controls.Add(Me.editCelsius)
        Me.Controls.Add(Me.labelCelsius)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TempConverterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".NET Temperature Converter in VB"
        Me.ResumeLayout(False)

    End Sub

End Class 'TempConverterForm 

End Namespace
