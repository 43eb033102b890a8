/*
 * Runs the temperature converter form as the application's main window.
 */
using System.Windows.Forms;
using TemperatureConverter;

public class MainThing
	{
		[System.STAThread]
		static void Main() {
                        Application.Run(new FormTempConverter());
                }
	}
