using System;
using System.Reflection;
using System.Windows.Forms;
using NUnit.Framework;

// The jobs of each C# program's form, shown as its program shows it. The last argument is the
// Celsius that 100 Fahrenheit gives: a float in two forms, a double in the J# one.
[TestFixture(typeof(TemperatureConverter.FormTempConverter), "37.77778")]
[TestFixture(typeof(TempConverter.FormTempConverter), "37.77778")]
[TestFixture(typeof(TempConverter.TempConverterForm), "37.7777777777778")]
public class FormTests
{
	readonly Type formType;
	readonly string celsiusFor100Fahrenheit;
	Form form;
	TextBox celsius, fahrenheit;

	public FormTests(Type formType, string celsiusFor100Fahrenheit)
	{
		this.formType = formType;
		this.celsiusFor100Fahrenheit = celsiusFor100Fahrenheit;
	}

	[SetUp]
	public void ShowForm()
	{
		form = (Form)Activator.CreateInstance(formType);
		form.Show();
		celsius = (TextBox)form.Controls["editCelsius"];
		fahrenheit = (TextBox)form.Controls["editFahrenheight"];
	}

	[TearDown]
	public void CloseForm()
	{
		form.Dispose();
	}

	static void Enter(TextBox field)
	{
		field.Focus();
		Application.DoEvents();
		Assert.IsTrue(field.Focused);
	}

	static void Type(TextBox field, string text)
	{
		Enter(field);
		field.Text = text;
	}

	// Whether the field's own KeyPress wiring drops the key.
	static bool Dropped(TextBox field, char key)
	{
		var args = new KeyPressEventArgs(key);
		typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(field, new object[] { args });
		return args.Handled;
	}

	// A locale with comma decimals: the fields still take and show the point that the key filter lets through.
	[Test, SetCulture("de-DE")]
	public void CelsiusToFahrenheit()
	{
		Type(celsius, "100");
		Assert.AreEqual("212", fahrenheit.Text);
		celsius.Text = "37.5";
		Assert.AreEqual("99.5", fahrenheit.Text);
	}

	[Test, SetCulture("de-DE")]
	public void FahrenheitToCelsius()
	{
		Type(fahrenheit, "212");
		Assert.AreEqual("100", celsius.Text);
		fahrenheit.Text = "100";
		Assert.AreEqual(celsiusFor100Fahrenheit, celsius.Text);
		fahrenheit.Text = "99.5";
		Assert.AreEqual("37.5", celsius.Text);
	}

	[Test]
	public void KeyFilterLetsOnlyDigitsMinusPointAndBackspaceThrough()
	{
		foreach (TextBox field in new[] { celsius, fahrenheit })
		{
			foreach (char key in "09-.\b")
				Assert.IsFalse(Dropped(field, key), "{0} drops '{1}'", field.Name, key);
			// ',' and '/' stand on either side of '-' and '.'.
			foreach (char key in "a e,/+")
				Assert.IsTrue(Dropped(field, key), "{0} keeps '{1}'", field.Name, key);
		}
	}

	[Test]
	public void BadInputShowsFormatOrOverflowUntilThatFieldIsEntered()
	{
		string tooLargeForAFloat = new string('9', 40);
		Type(celsius, "1-2");
		Assert.AreEqual("Format", fahrenheit.Text);
		Enter(fahrenheit);
		Assert.AreEqual("", fahrenheit.Text);
		fahrenheit.Text = tooLargeForAFloat;
		Assert.AreEqual("Overflow", celsius.Text);
		Enter(celsius);
		Assert.AreEqual("", celsius.Text);
		celsius.Text = tooLargeForAFloat;
		Assert.AreEqual("Overflow", fahrenheit.Text);
		Enter(fahrenheit);
		Assert.AreEqual("", fahrenheit.Text);
		fahrenheit.Text = "1-2";
		Assert.AreEqual("Format", celsius.Text);
		Enter(celsius);
		Assert.AreEqual("", celsius.Text);
	}

	[Test]
	public void EmptyOrLoneMinusClearsTheOtherField()
	{
		foreach (string text in new[] { "", "-" })
		{
			Type(celsius, "100");
			celsius.Text = text;
			Assert.AreEqual("", fahrenheit.Text);
			Type(fahrenheit, "212");
			fahrenheit.Text = text;
			Assert.AreEqual("", celsius.Text);
		}
	}

	[Test]
	public void AnUnfocusedFieldDoesNotConvert()
	{
		Type(celsius, "100");
		fahrenheit.Text = "50";
		Assert.AreEqual("100", celsius.Text);
	}
}
