Imports System.Reflection
Imports System.Windows.Forms
Imports NUnit.Framework

' The jobs of the Visual Basic program's form, shown as its Sub Main shows it.
<TestFixture()> _
Public Class FormTests
  Private form As TempConverter.TempConverter.TempConverterForm
  Private celsius, fahrenheit As TextBox

  <SetUp()> _
  Public Sub ShowForm()
    ' Each test gets a fresh form, shown so that its fields can take focus, which the conversions
    ' in these tests depend on.
    form = New TempConverter.TempConverter.TempConverterForm
    form.Show()
    celsius = CType(form.Controls("editCelsius"), TextBox)
    fahrenheit = CType(form.Controls("editFahrenheight"), TextBox)
  End Sub

  <TearDown()> _
  Public Sub CloseForm()
    form.Dispose()
  End Sub

  ''' <summary>
  ''' Focus only queues the focus change; DoEvents lets the form process it, and the assertion stops
  ''' a test early if the field did not actually gain focus.
  ''' </summary>
  Private Shared Sub Enter(ByVal field As TextBox)
    field.Focus()
    Application.DoEvents()
    Assert.IsTrue(field.Focused)
  End Sub

  ''' <summary>
  ''' Focusing first matters: AnUnfocusedFieldDoesNotConvert shows that text set in a field without
  ''' focus does not update the other field.
  ''' </summary>
  Private Shared Sub Type(ByVal field As TextBox, ByVal text As String)
    Enter(field)
    field.Text = text
  End Sub

  ' Whether the field's own KeyPress wiring drops the key.
  Private Shared Function Dropped(ByVal field As TextBox, ByVal key As Char) As Boolean
    Dim args As New KeyPressEventArgs(key)
    ' OnKeyPress is protected, so reflection calls it to run the field's KeyPress handlers without
    ' a real keystroke; a handler setting Handled means the key is dropped.
    GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(field, New Object() {args})
    Return args.Handled
  End Function

  ' A locale with comma decimals: the fields still take and show the point that the key filter lets through.
  <Test(), SetCulture("de-DE")> _
  Public Sub CelsiusToFahrenheit()
    Type(celsius, "100")
    Assert.AreEqual("212", fahrenheit.Text)
    ' 37.5 × 9 / 5 + 32 = 67.5 + 32 = 99.5, written with a point even under a comma-decimal
    ' culture.
    celsius.Text = "37.5"
    Assert.AreEqual("99.5", fahrenheit.Text)
  End Sub

  <Test(), SetCulture("de-DE")> _
  Public Sub FahrenheitToCelsius()
    Type(fahrenheit, "212")
    Assert.AreEqual("100", celsius.Text)
    fahrenheit.Text = "99.5"
    Assert.AreEqual("37.5", celsius.Text)
  End Sub

  <Test()> _
  Public Sub KeyFilterLetsOnlyDigitsMinusPointAndBackspaceThrough()
    For Each field As TextBox In New TextBox() {celsius, fahrenheit}
      For Each key As Char In "09-." & ControlChars.Back
        Assert.IsFalse(Dropped(field, key), "{0} drops '{1}'", field.Name, key)
      Next
      ' The space inside this string is tested as a key too.
      For Each key As Char In "a e,/+"
        Assert.IsTrue(Dropped(field, key), "{0} keeps '{1}'", field.Name, key)
      Next
    Next
  End Sub

  <Test()> _
  Public Sub BadInputShowsFormatOrOverflowUntilThatFieldIsEntered()
    ' Forty nines is about 1E40, above the largest Single (about 3.4E38), so converting it fails
    ' with overflow rather than format.
    Dim tooLargeForASingle As New String("9"c, 40)
    ' The key filter lets "1-2" through, yet it is not a number, so the other field reports
    ' "Format".
    Type(celsius, "1-2")
    Assert.AreEqual("Format", fahrenheit.Text)
    Enter(fahrenheit)
    Assert.AreEqual("", fahrenheit.Text)
    fahrenheit.Text = tooLargeForASingle
    Assert.AreEqual("Overflow", celsius.Text)
    Enter(celsius)
    Assert.AreEqual("", celsius.Text)
    celsius.Text = tooLargeForASingle
    Assert.AreEqual("Overflow", fahrenheit.Text)
    Enter(fahrenheit)
    Assert.AreEqual("", fahrenheit.Text)
    fahrenheit.Text = "1-2"
    Assert.AreEqual("Format", celsius.Text)
    Enter(celsius)
    Assert.AreEqual("", celsius.Text)
  End Sub

  <Test()> _
  Public Sub EmptyOrLoneMinusClearsTheOtherField()
    For Each text As String In New String() {"", "-"}
      Type(celsius, "100")
      ' Celsius still has focus from Type, so this change is what drives the Fahrenheit field.
      celsius.Text = text
      Assert.AreEqual("", fahrenheit.Text)
      Type(fahrenheit, "212")
      fahrenheit.Text = text
      Assert.AreEqual("", celsius.Text)
    Next
  End Sub

  <Test()> _
  Public Sub AnUnfocusedFieldDoesNotConvert()
    Type(celsius, "100")
    fahrenheit.Text = "50"
    Assert.AreEqual("100", celsius.Text)
  End Sub
End Class

' TempConverter.Main.Main, for a caller that already runs a message loop.
<TestFixture()> _
Public Class MainTests
  <Test()> _
  Public Sub NewMainShowsTheConverterWindow()
    ' Only constructing Main is needed to show the form; it is found by name among the open forms
    ' and disposed here.
    Dim main As New TempConverter.Main.Main()
    Dim shown As Form = Application.OpenForms("TempConverterForm")
    Assert.IsNotNull(shown)
    Assert.IsTrue(shown.Visible)
    Assert.AreEqual(".NET Temperature Converter in VB", shown.Text)
    shown.Dispose()
  End Sub
End Class
