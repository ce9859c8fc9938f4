/*
 * Starts the program by running the shared default Form1 instance as its main window.
 */
using System;
using System.Windows.Forms;
using Osadka.My;

namespace Osadka
{
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(MyProject.Forms.Form1);
        }
    }
}
