/*
 * Converts temperatures between Celsius and Fahrenheit in both directions as the user types, in a
 * small fixed window. Both text boxes share one key filter. Each box's TextChanged handler parses
 * its own text with the invariant culture and writes the result, or an error word, into the other
 * box. Focus decides which box drives a conversion, and entering a box clears any error word left
 * in it.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.ComponentModel;
using System.Windows.Forms;

namespace TempConverter
{
	public partial class FormTempConverter : System.Windows.Forms.Form
	{
		private System.Windows.Forms.TextBox editCelsius;
		private System.Windows.Forms.Label labelCelsius;
		private System.Windows.Forms.Label labelFahrenheight;
		private System.Windows.Forms.TextBox editFahrenheight;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public FormTempConverter()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{				
			if( disposing )
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.editCelsius = new System.Windows.Forms.TextBox();
			this.labelCelsius = new System.Windows.Forms.Label();
			this.labelFahrenheight = new System.Windows.Forms.Label();
			this.editFahrenheight = new System.Windows.Forms.TextBox();
			this.SuspendLayout();
			// 
			// editCelsius
			// 
			this.editCelsius.Location = new System.Drawing.Point(9, 40);
			this.editCelsius.Name = "editCelsius";
			this.editCelsius.Size = new System.Drawing.Size(207, 20);
			this.editCelsius.TabIndex = 3;
			this.editCelsius.Text = "";
			this.editCelsius.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editCelsius.TextChanged += new System.EventHandler(this.cbCelsius_TextChanged);
			this.editCelsius.Enter += new System.EventHandler(this.cbCelsius_Enter);
			// 
			// labelCelsius
			// 
			this.labelCelsius.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelCelsius.Location = new System.Drawing.Point(8, 16);
			this.labelCelsius.Name = "labelCelsius";
			this.labelCelsius.Size = new System.Drawing.Size(48, 16);
			this.labelCelsius.TabIndex = 4;
			this.labelCelsius.Text = "Celsius";
			// 
			// labelFahrenheight
			// 
			this.labelFahrenheight.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelFahrenheight.Location = new System.Drawing.Point(8, 72);
			this.labelFahrenheight.Name = "labelFahrenheight";
			this.labelFahrenheight.Size = new System.Drawing.Size(80, 16);
			this.labelFahrenheight.TabIndex = 5;
			this.labelFahrenheight.Text = "Fahrenheight";
			// 
			// editFahrenheight
			// 
			this.editFahrenheight.Location = new System.Drawing.Point(8, 96);
			this.editFahrenheight.Name = "editFahrenheight";
			this.editFahrenheight.Size = new System.Drawing.Size(208, 20);
			this.editFahrenheight.TabIndex = 6;
			this.editFahrenheight.Text = "";
			this.editFahrenheight.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editFahrenheight.TextChanged += new System.EventHandler(this.cbFahrenheight_TextChanged);
			this.editFahrenheight.Enter += new System.EventHandler(this.cbFahrenheight_Enter);
			// 
			// FormTempConverter
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(226, 128);
			this.Controls.Add(this.editFahrenheight);
			this.Controls.Add(this.labelFahrenheight);
			this.Controls.Add(this.labelCelsius);
			this.Controls.Add(this.editCelsius);
			this.Font = new System.Drawing.Font("Arial", 8.25F);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormTempConverter";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = ".NET Temperature Converter in C++";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Each key starts rejected and is allowed only if a test below accepts it, so digits,
		/// backspace, '-' and '.' pass in any order and text such as "1-2" can reach the parser.
		/// </summary>
		private void cbcheck_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			e.Handled = true;
			if(char.IsDigit(e.KeyChar)){e.Handled=false;}
			// The range '-' to '.' is exactly those two characters. The non-short-circuit operators
			// still give the intended precedence, with & grouped before |.
			if(e.KeyChar=='\b' | e.KeyChar>='-' & e.KeyChar<='.'){e.Handled=false;}
		}

		private void cbCelsius_TextChanged(object sender, System.EventArgs e)
		{
			// An empty field or a lone "-" clears the other field. Only the focused field converts,
			// so the text it writes into the other field is not converted back.
			if(editCelsius.Text.Length <= 0 | editCelsius.Text.Equals("-")){editFahrenheight.Text = ""; return;}
			if(editCelsius.Focused == false){return;}
			// The invariant culture reads '.' as the decimal point whatever the system locale; for
			// example "37.5" gives 99.5, while "1-2" fails to parse and shows "Format".
			try
			{
				// Celsius to Fahrenheit: 100 * 9 / 5 + 32 = 212.
				editFahrenheight.Text = (Convert.ToSingle(editCelsius.Text, CultureInfo.InvariantCulture) * 9 / 5 + 32).ToString(CultureInfo.InvariantCulture);
			}
			catch(System.OverflowException){editFahrenheight.Text = "Overflow";}
			catch(System.FormatException){editFahrenheight.Text = "Format";}
		}

		private void cbFahrenheight_TextChanged(object sender, System.EventArgs e)
		{
			if(editFahrenheight.Text.Length <= 0 | editFahrenheight.Text.Equals("-")){editCelsius.Text = ""; return;}
			if(editFahrenheight.Focused == false){return;}
			// For example "-40" gives (-40 - 32) * 5 / 9 = -40, the point where both scales agree.
			try
			{
				// Fahrenheit to Celsius: (212 - 32) * 5 / 9 = 100.
				editCelsius.Text = ((Convert.ToSingle(editFahrenheight.Text, CultureInfo.InvariantCulture) - 32) * 5 / 9).ToString(CultureInfo.InvariantCulture);
			}
			catch(System.OverflowException){editCelsius.Text = "Overflow";}
			catch(System.FormatException){editCelsius.Text = "Format";}
		}

		// Entering a field clears the error word that the other field's handler left in it.
		private void cbCelsius_Enter(object sender, System.EventArgs e)
		{
			// These literals must match the words the catch blocks write, or an error word would
			// stay when the box is entered.
			if(editCelsius.Text == "Overflow" | editCelsius.Text == "Format"){editCelsius.Text = "";}
		}

		private void cbFahrenheight_Enter(object sender, System.EventArgs e)
		{
			if(editFahrenheight.Text == "Overflow" | editFahrenheight.Text == "Format"){editFahrenheight.Text = "";}
		}
	}
}
