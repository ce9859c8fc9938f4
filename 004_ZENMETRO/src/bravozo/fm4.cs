/*
 * Makes Label9 blink on each Timer2 tick by swapping its text color between OLE color 192 and
 * Frame6's background.
 */
namespace bravozo
{
	using Microsoft.VisualBasic.CompilerServices;
	using System;
	using System.Drawing;
	using System.Windows.Forms;
	partial class Fm4 : System.Windows.Forms.Form
	{
		
		#region Methods
		
		private void Timer2_Tick(object eventSender, System.EventArgs eventArgs)
		{
			// If the text color matches neither value, neither branch runs and the label stays
			// unchanged.
			if (ColorTranslator.ToOle(this.Label9.ForeColor) == 192) {
				Label9.ForeColor = Frame6.BackColor;
			}
			else if (ColorTranslator.ToOle(this.Label9.ForeColor) == ColorTranslator.ToOle(this.Frame6.BackColor)) {
				Label9.ForeColor = ColorTranslator.FromOle(192);
			}
		}
		#endregion
	}
}
