using System.Windows.Forms;

namespace Osadka
{
    // The form that Form1.Command8 opens. Nothing in the program tells what it holds, so it is
    // an empty form.
    internal class Form3 : Form
    {
        public Form3()
        {
            Text = "Form3";
        }
    }
}
