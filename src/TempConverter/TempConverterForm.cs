/*
 * Two-way temperature converter window in which typing in either text box recomputes the other.
 * Each TextChanged handler converts only while its own box has focus, so writing the result into
 * the other box does not convert back. The KeyPress filter limits typed keys to digits, backspace,
 * minus and period. When parsing fails, the words "Overflow" or "Format" go into the other box,
 * and that box's Enter handler clears them once the user focuses it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace TempConverter
{
	public class TempConverterForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.TextBox editCelsius;
		private System.Windows.Forms.Label labelCelsius;
		private System.Windows.Forms.TextBox editFahrenheight;
		private System.Windows.Forms.Label labelFahrenheight;

		private System.ComponentModel.Container components = null;

		[STAThread]
		public static void Main()
		{
			// Run blocks until this form closes.
			Application.Run(new TempConverterForm());
		}

		public TempConverterForm()
		{
			InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing == true && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.editCelsius = new System.Windows.Forms.TextBox();
			this.labelCelsius = new System.Windows.Forms.Label();
			this.editFahrenheight = new System.Windows.Forms.TextBox();
			this.labelFahrenheight = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// editCelsius
			// 
			this.editCelsius.Location = new System.Drawing.Point(9, 40);
			this.editCelsius.Name = "editCelsius";
			this.editCelsius.Size = new System.Drawing.Size(199, 20);
			this.editCelsius.TabIndex = 3;
			this.editCelsius.Text = "";
			this.editCelsius.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editCelsius.TextChanged += new System.EventHandler(this.cbCelsius_TextChanged);
			this.editCelsius.Enter += new System.EventHandler(this.cbCelsius_Enter);
			// 
			// labelCelsius
			// 
			this.labelCelsius.Font = new System.Drawing.Font("Arial", 8.25F, ((System.Drawing.FontStyle)(System.Drawing.FontStyle.Bold)), System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelCelsius.Location = new System.Drawing.Point(8, 16);
			this.labelCelsius.Name = "labelCelsius";
			this.labelCelsius.Size = new System.Drawing.Size(48, 16);
			this.labelCelsius.TabIndex = 4;
			this.labelCelsius.Text = "Celsius";
			// 
			// editFahrenheight
			// 
			this.editFahrenheight.Location = new System.Drawing.Point(8, 96);
			this.editFahrenheight.Name = "editFahrenheight";
			this.editFahrenheight.Size = new System.Drawing.Size(200, 20);
			this.editFahrenheight.TabIndex = 5;
			this.editFahrenheight.Text = "";
			this.editFahrenheight.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cbcheck_KeyPress);
			this.editFahrenheight.TextChanged += new System.EventHandler(this.cbFahrenheight_TextChanged);
			this.editFahrenheight.Enter += new System.EventHandler(this.cbFahrenheight_Enter);
			// 
			// labelFahrenheight
			// 
			this.labelFahrenheight.Font = new System.Drawing.Font("Arial", 8.25F, ((System.Drawing.FontStyle)(System.Drawing.FontStyle.Bold)), System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.labelFahrenheight.Location = new System.Drawing.Point(8, 72);
			this.labelFahrenheight.Name = "labelFahrenheight";
			this.labelFahrenheight.Size = new System.Drawing.Size(80, 16);
			this.labelFahrenheight.TabIndex = 6;
			this.labelFahrenheight.Text = "Fahrenheight";
			// 
			// TempConverterForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(218, 128);
			this.Controls.Add(this.labelFahrenheight);
			this.Controls.Add(this.editFahrenheight);
			this.Controls.Add(this.editCelsius);
			this.Controls.Add(this.labelCelsius);
			this.Font = new System.Drawing.Font("Arial", 8.25F);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "TempConverterForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = ".NET Temperature Converter in J#";
			this.ResumeLayout(false);

		}	

		private void cbCelsius_TextChanged(System.Object sender, System.EventArgs e)
		{
			string sCelsius = editCelsius.Text;
			if(sCelsius.Length <= 0 || (sCelsius.Length == 1 && sCelsius.Equals("-")))
			{
				editFahrenheight.Text = "";
			}
			else if(editCelsius.Focused)
			{
				// Input that passes the key filter can still fail to parse, such as "1.2.3" or
				// "5-", which raises FormatException.
				float fCelsius = 0.0f;
				try
				{
					fCelsius = Convert.ToSingle(sCelsius, CultureInfo.InvariantCulture);
					// For example, 100 becomes 100 * 9 / 5 + 32 = 212.
					fCelsius = fCelsius * 9.0f/5.0f + 32;
				}
				catch(System.OverflowException)
				{
					editFahrenheight.Text = "Overflow";
					return;
				}
                catch(System.FormatException)
                {
                    editFahrenheight.Text = "Format";
                    return;
                }
                
				// The invariant culture keeps "." as the decimal separator, matching the key
				// filter, whatever the user's locale.
				editFahrenheight.Text = Convert.ToString(fCelsius, CultureInfo.InvariantCulture);
			}

		}

		private void cbFahrenheight_TextChanged(System.Object sender, System.EventArgs e)
		{
			string sFahr = editFahrenheight.Text;
			if(sFahr.Length <= 0 || (sFahr.Length == 1 && sFahr.Equals("-")))
			{
				editCelsius.Text = "";
			}
			else if(editFahrenheight.Focused)
			{
				double dCelsius = 0.0;
				try
				{
					// The text is parsed as a float and then widened, so for example 212 gives
					// (212 - 32) * 5 / 9 = 100.
					dCelsius = Convert.ToSingle(sFahr, CultureInfo.InvariantCulture);
					dCelsius = (dCelsius - 32) * 5.0/9.0;
				}
				catch(System.OverflowException)
				{
					editCelsius.Text = "Overflow";
					return;
				}
                catch(System.FormatException)
                {
                    editCelsius.Text = "Format";
                    return;
                }
                
				editCelsius.Text = Convert.ToString(dCelsius, CultureInfo.InvariantCulture);
			}
		}

		private void cbcheck_KeyPress(Object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Every key is rejected unless it is a digit or one of the characters whitelisted
			// below.
			e.Handled = true;
			if(char.IsDigit(e.KeyChar))
				e.Handled = false;

			switch(e.KeyChar)
			{
				case '\b' : // BackSpace
					e.Handled = false; break;
				case '-' :
					e.Handled = false; break;
				case '.' : // Period
					e.Handled = false; break;
				default : /* Do Nothing */; break;

			}
		}

		private void cbCelsius_Enter(System.Object sender, System.EventArgs e)
		{
			// This clears an error word left by the other box, so the user types into an empty
			// field.
			if(editCelsius.Text.Equals("Overflow")) editCelsius.Text = "";
			if(editCelsius.Text.Equals("Format")) editCelsius.Text = "";
		}

		private void cbFahrenheight_Enter(System.Object sender, System.EventArgs e)
		{
			if(editFahrenheight.Text.Equals("Overflow")) editFahrenheight.Text = "";
			if(editFahrenheight.Text.Equals("Format")) editFahrenheight.Text = "";
		}
	}
}
