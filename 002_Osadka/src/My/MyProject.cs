using System.Windows.Forms;

namespace Osadka.My
{
    // The default form instances of the program: each is made on first use, and made anew once
    // the last one was closed, as Visual Basic's default instances are.
    internal static class MyProject
    {
        internal static class Forms
        {
            private static Osadka.Form1 form1;
            private static Osadka.sloi sloi_;
            private static Osadka.sloi1 sloi1_;
            private static Osadka.sosed sosed_;
            private static Osadka.Form3 form3;

            public static Osadka.Form1 Form1 { get { return Get(ref form1); } }
            public static Osadka.sloi sloi { get { return Get(ref sloi_); } }
            public static Osadka.sloi1 sloi1 { get { return Get(ref sloi1_); } }
            public static Osadka.sosed sosed { get { return Get(ref sosed_); } }
            public static Osadka.Form3 Form3 { get { return Get(ref form3); } }

            private static T Get<T>(ref T instance) where T : Form, new()
            {
                if (instance == null || instance.IsDisposed)
                {
                    instance = new T();
                }
                return instance;
            }
        }
    }
}
