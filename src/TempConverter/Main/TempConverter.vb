' A Windows Forms form keeps a Celsius and a Fahrenheit text box in step, converting whichever box
' the user is typing in and writing the result into the other. Key presses in both boxes go
' through one shared filter that lets only digits, minus, period and backspace through. Each
' TextChanged handler converts only while its own box has focus, so the text written into the
' other box is not converted back. Failed conversions show the word "Overflow" or "Format" in the
' other box, and each box's Enter handler clears those words when it gains focus.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace TempConverter.Main
Public Class Main 
  Sub New() 
     ' Show returns at once; the message loop is started only by Application.Run in
     ' TempConverterForm.Main.
     Dim form As New TempConverter.TempConverterForm 
     form.Show()
  End Sub     'New 
End Class     'Main 

End Namespace

Namespace TempConverter.TempConverter

Partial Public Class TempConverterForm

  <STAThread()> _
  Public Shared Sub Main()
    ' Application.Run blocks until the form closes, and Windows Forms needs the single-threaded
    ' apartment set by STAThread.
    Application.Run(New TempConverterForm)
  End Sub 'Main

    Public Sub New()
        MyBase.New()

       'This call is required by the Windows Form Designer.
        InitializeComponent()

       'Add any initialization after the InitializeComponent() call
    End Sub

  Private Sub editCelsius_TextChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles editCelsius.TextChanged
    ' An empty box or a lone "-" (the start of a negative number) clears Fahrenheit instead of
    ' reporting a Format error.
    If editCelsius.Text.Length <= 0 _
        Or (editCelsius.Text.Length = 1 _
        And editCelsius.Text.Equals("-")) Then
      editFahrenheight.Text = ""
    ElseIf Not editCelsius.Focused Then
      Exit Sub
    Else
      Dim temperature As Single = 0.0
      Try
        ' The invariant culture makes "." the decimal separator, matching the key filter; for
        ' example, "100" gives 100 * 9 / 5 + 32 = 212.
        temperature = Convert.ToSingle(editCelsius.Text, System.Globalization.CultureInfo.InvariantCulture)
        temperature = (temperature * 9 / 5) + 32
      Catch ex As OverflowException
        editFahrenheight.Text = "Overflow"
        Exit Sub
      Catch ex As FormatException
        editFahrenheight.Text = "Format"
        Exit Sub
      End Try
      editFahrenheight.Text = temperature.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End If
  End Sub 'editCelsius_TextChanged 

  Private Sub editFahrenheight_TextChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles editFahrenheight.TextChanged
    If editFahrenheight.Text.Length <= 0 _
     Or (editFahrenheight.Text.Length = 1 _
     And editFahrenheight.Text.Equals("-")) Then
      editCelsius.Text = ""
    ElseIf Not editFahrenheight.Focused Then
      Exit Sub
    Else
      Dim temperature As Single = 0.0
      Try
        temperature = Convert.ToSingle(editFahrenheight.Text, System.Globalization.CultureInfo.InvariantCulture)
        ' For example, "212" gives (212 - 32) * 5 / 9 = 100; text the filter lets through but that
        ' is not a number, such as "1.2.3" or "5-", raises FormatException.
        temperature = ((temperature - 32) * 5 / 9)
      Catch ex As OverflowException
        editCelsius.Text = "Overflow"
        Exit Sub
      Catch ex As FormatException
        editCelsius.Text = "Format"
        Exit Sub
      End Try
      editCelsius.Text = temperature.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End If
  End Sub 'editFahrenheight_TextChanged 


  Private Sub check_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    ' Every key is rejected by default and let through only as a digit, '-', '.' or backspace; the
    ' position of '-' or '.' is not checked.
    e.Handled = True
    If Char.IsDigit(e.KeyChar) Then
      e.Handled = False
    End If
    Select Case e.KeyChar
      Case "-"c
        e.Handled = False
      Case "."c
        e.Handled = False
      Case Chr(Keys.Back)
        e.Handled = False
    End Select
  End Sub 'check_KeyPress 

  Private Sub editCelsius_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
  Handles editCelsius.KeyPress
    check_KeyPress(sender, e)
  End Sub 'editCelsius_KeyPress 

  Private Sub editFahrenheight_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
  Handles editFahrenheight.KeyPress
    check_KeyPress(sender, e)
  End Sub 'editFahrenheight_KeyPress 

  Private Sub editCelsius_Enter(ByVal sender As Object, ByVal e As EventArgs) _
  Handles editCelsius.Enter
    ' Only the exact marker words are cleared, so a real value stays for editing.
    If editCelsius.Text = "Overflow" Then
      editCelsius.Text = ""
    End If
    If editCelsius.Text = "Format" Then
      editCelsius.Text = ""
    End If
  End Sub 'editCelsius_Enter 

  Private Sub editFahrenheight_Enter(ByVal sender As Object, ByVal e As EventArgs) _
  Handles editFahrenheight.Enter
    If editFahrenheight.Text = "Overflow" Then
      editFahrenheight.Text = ""
    End If
    If editFahrenheight.Text = "Format" Then
      editFahrenheight.Text = ""
    End If
  End Sub 'editFahrenheight_Enter 


End Class 'TempConverterForm 

End Namespace
