/*
 * A two-way Celsius/Fahrenheit converter form: typing in either box recomputes the other. Each
 * change handler checks focus, so it ignores changes written by the other handler. A shared key
 * filter limits input to digits, minus, period and backspace. A failed conversion writes
 * "Overflow" or "Format" into the other box, and that text is cleared when the box gains focus.
 */
namespace TemperatureConverter
{
	using System;
	using System.Windows.Forms;
	using System.Drawing;
	using System.Globalization;
	
	/// <summary>
	/// Summary description for FormTempConverter.
	/// </summary>
	public class FormTempConverter : System.Windows.Forms.Form
	{
		// Temperature Conversion Controls

		private System.Windows.Forms.Label labelCelsius;
		private System.Windows.Forms.Label labelFahrenheight;

		// Conversion Entry Fields

		private System.Windows.Forms.TextBox editCelsius;
		private System.Windows.Forms.TextBox editFahrenheight;

		// Variables
		private System.ComponentModel.Container components = null;

		public FormTempConverter()
		{
			InitializeComponent();
		}
		// Clean up any resources being used.

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				if(components!=null)
					components.Dispose();
			base.Dispose(disposing);
		}

		/// <summary>
		/// Both boxes share one key filter, while each has its own change and focus-entry handler.
		/// </summary>
		void InitializeComponent()
		{
			this.labelCelsius  = new System.Windows.Forms.Label();
			this.labelFahrenheight = new System.Windows.Forms.Label();
			this.editCelsius  = new System.Windows.Forms.TextBox();
			this.editFahrenheight = new System.Windows.Forms.TextBox();
			this.SuspendLayout();

			this.labelCelsius.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelCelsius.Location = new System.Drawing.Point(8, 16);
			this.labelCelsius.Name = "labelCelsius";
			this.labelCelsius.Size = new System.Drawing.Size(48, 16);
			this.labelCelsius.TabIndex = 0;
			this.labelCelsius.Text = "Celsius";

			this.labelFahrenheight.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelFahrenheight.Location = new System.Drawing.Point(8, 72);
			this.labelFahrenheight.Name = "labelFahrenheight";
			this.labelFahrenheight.Size = new System.Drawing.Size(80, 16);
			this.labelFahrenheight.TabIndex = 1;
			this.labelFahrenheight.Text = "Fahrenheight";

			this.editCelsius.Location = new System.Drawing.Point(9, 40);
			this.editCelsius.Name = "editCelsius";
			this.editCelsius.Size = new System.Drawing.Size(207, 20);
			this.editCelsius.TabIndex = 2;
			this.editCelsius.Text = "";
			this.editCelsius.TextChanged += new System.EventHandler(this.cbCelsius_TextChanged);
			this.editCelsius.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editCelsius.Enter += new System.EventHandler(this.cbCelsius_Enter);

			this.editFahrenheight.Location = new System.Drawing.Point(8, 96);
			this.editFahrenheight.Name = "editFahrenheight";
			this.editFahrenheight.Size = new System.Drawing.Size(208, 20);
			this.editFahrenheight.TabIndex = 3;
			this.editFahrenheight.Text = "";
			this.editFahrenheight.TextChanged += new System.EventHandler(this.cbFahrenheight_TextChanged);
			this.editFahrenheight.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editFahrenheight.Enter += new System.EventHandler(this.cbFahrenheight_Enter);

			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(226, 128);
			this.Controls.Add(this.editFahrenheight);
			this.Controls.Add(this.editCelsius);
			this.Controls.Add(this.labelFahrenheight);
			this.Controls.Add(this.labelCelsius);
			this.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormTempConverter";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = ".NET Temperature Converter in C#";
			this.ResumeLayout(false);
		}

		// Handler for Celsius Text Changes

		private void cbCelsius_TextChanged(object sender, System.EventArgs e)
		{
			// Determine whether the Fahrenheight Field should be cleared

			if (editCelsius.Text.Length <= 0 ||
				(editCelsius.Text.Length == 1 && editCelsius.Text.Equals("-")))
			{
				// This check comes before the focus test, so clearing the box or leaving only a
				// minus sign always blanks the other box.
				editFahrenheight.Text = "";
				return;
			}

			// Return if Editing Fahrenheight (Cased by Fahrenheight Changing)

			if (editCelsius.Focused == false)
			{
				// Writing into the other box raises its TextChanged; that box is not focused, so
				// its handler stops here, which keeps the two boxes from updating each other in a
				// loop.
				return; 
			}

			// Refresh the Fahrenheight Text Field

			float fltCelsius = 0;
			try
			{
				// Invariant culture makes '.' the decimal separator, matching the key filter;
				// input such as "1.2.3" or "5-" still passes the filter and raises FormatException
				// here.
				fltCelsius = Convert.ToSingle(editCelsius.Text, CultureInfo.InvariantCulture);
				// For 100 this gives 100 * 9 / 5 + 32 = 212.
				fltCelsius = (fltCelsius * 9 / 5) + 32;
			}
			catch (System.OverflowException)
			{
				editFahrenheight.Text = "Overflow";
				return;
			}
			catch (System.FormatException)
			{
				editFahrenheight.Text = "Format";
				return;
			}
			editFahrenheight.Text = fltCelsius.ToString(CultureInfo.InvariantCulture);
		}

		// Handler for Fahrenheight Text Changes

		private void cbFahrenheight_TextChanged(object sender, System.EventArgs e)
		{
			// Determine whether the Celsius Field Should Be Cleared

			if (editFahrenheight.Text.Length <= 0 ||
				(editFahrenheight.Text.Length == 1 && editFahrenheight.Text.Equals("-")))
			{
				editCelsius.Text = "";
				return;
			}

			// Return if Editting Celsius (Caused by Celsius Changed)

			if (editFahrenheight.Focused == false)
			{
				return; 
			}

			// Refresh the Celsius Text Field

			float fltFahrenheight = 0;
			try
			{
				fltFahrenheight = Convert.ToSingle(editFahrenheight.Text, CultureInfo.InvariantCulture);
				// For 212 this gives (212 - 32) * 5 / 9 = 100.
				fltFahrenheight = (fltFahrenheight - 32) * 5 / 9;
			}
			catch (System.OverflowException)
			{
				editCelsius.Text = "Overflow";
				return;
			}
			catch (System.FormatException)
			{
				editCelsius.Text = "Format";
				return;
			}
			editCelsius.Text = fltFahrenheight.ToString(CultureInfo.InvariantCulture);
		}

		// Handler for Key Presses in Both Fahrenheight and Celsius
		// This makes sure only Numeric, negative and decimal characters are used

		private void cbcheck_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Rejects every key by default, then allows digits, backspace, minus and period again.
			e.Handled = true;
			if (char.IsDigit(e.KeyChar) == true)
			{
				e.Handled = false;
			}
			switch(e.KeyChar)
			{
				case '\b':
				case '-':
				case '.':
					e.Handled = false;
					break;
			}
		}

		// Receiving the Focus from Celsius
		private void cbCelsius_Enter(object sender, System.EventArgs e)
		{
			if (editCelsius.Text == "Overflow")
			{
				// Clearing the error text fires the TextChanged handler, which sees an empty box
				// and blanks the Fahrenheit box too.
				editCelsius.Text = "";
			}
			if (editCelsius.Text == "Format")
			{
				editCelsius.Text = "";
			}
		}

		// Receiving the Focus from Fahrenheight
		private void cbFahrenheight_Enter(object sender, System.EventArgs e)
		{
			if (editFahrenheight.Text == "Overflow")
			{
				editFahrenheight.Text = "";
			}
			if (editFahrenheight.Text == "Format")
			{
				editFahrenheight.Text = "";
			}
		}
	}
}
