using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.Compatibility.VB6;

namespace Osadka
{
    internal partial class Form1
    {
        private System.ComponentModel.IContainer components;

        public Form1()
        {
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public MenuStrip MainMenu1;
        public ToolStripMenuItem mnufile;
        public ToolStripMenuItem ef;
        public ToolStripMenuItem opr;
        public ToolStripMenuItem edwdfv;
        public ToolStripMenuItem help_1;
        public ToolStripMenuItem rgono;
        public ToolStripMenuItem eiwoi;
        public ToolStripMenuItem owehoiqw;
        public ToolStripMenuItem kl;
        public GroupBox Frame1;
        public GroupBox Frame2;
        public GroupBox Frame3;
        public GroupBox Frame4;
        public GroupBox Frame5;
        public GroupBox Frame8;
        public TextBox _Text1_0;
        public TextBox _Text1_2;
        public TextBox _Text1_9;
        public TextBox _Text1_17;
        public TextBoxArray Text1;
        public RadioButton _Option2_0;
        public RadioButton _Option2_1;
        public RadioButtonArray Option2;
        public Label Label1;
        public Label Label2;
        public Label Label3;
        public Label Label4;
        public Label Label34;
        public Button Command1;
        public Button Command2;
        public Button Command3;
        public Button Command7;
        public Button Command8;
        public Button Command16;
        public Button Command17;
        public Button Command18;
        public Button Command29;
        public ComboBox Combo1;
        public ComboBox Combo4;
        public CheckBox Check3;
        public TextBox Text15;
        public ComboBox cboHKey;
        public TextBox txtKey;
        public TextBox txtSubkey;
        public Label lblValue;
        public Timer Timer2;
        public Timer Timer4;
        public Timer Timer10;

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            MainMenu1 = new MenuStrip();
            mnufile = new ToolStripMenuItem("Файл");
            ef = new ToolStripMenuItem();
            opr = new ToolStripMenuItem();
            edwdfv = new ToolStripMenuItem("Влияющие фундаменты");
            help_1 = new ToolStripMenuItem("Справка");
            rgono = new ToolStripMenuItem();
            eiwoi = new ToolStripMenuItem();
            owehoiqw = new ToolStripMenuItem();
            kl = new ToolStripMenuItem("Ключ");
            Frame1 = new GroupBox();
            Frame2 = new GroupBox();
            Frame3 = new GroupBox();
            Frame4 = new GroupBox();
            Frame5 = new GroupBox();
            Frame8 = new GroupBox();
            _Text1_0 = new TextBox();
            _Text1_2 = new TextBox();
            _Text1_9 = new TextBox();
            _Text1_17 = new TextBox();
            Text1 = new TextBoxArray(components);
            _Option2_0 = new RadioButton();
            _Option2_1 = new RadioButton();
            Option2 = new RadioButtonArray(components);
            Label1 = new Label();
            Label2 = new Label();
            Label3 = new Label();
            Label4 = new Label();
            Label34 = new Label();
            Command1 = new Button();
            Command2 = new Button();
            Command3 = new Button();
            Command7 = new Button();
            Command8 = new Button();
            Command16 = new Button();
            Command17 = new Button();
            Command18 = new Button();
            Command29 = new Button();
            Combo1 = new ComboBox();
            Combo4 = new ComboBox();
            Check3 = new CheckBox();
            Text15 = new TextBox();
            cboHKey = new ComboBox();
            txtKey = new TextBox();
            txtSubkey = new TextBox();
            lblValue = new Label();
            Timer2 = new Timer(components);
            Timer4 = new Timer(components);
            Timer10 = new Timer(components);
            SuspendLayout();

            MainMenu1.Items.AddRange(new ToolStripItem[] { mnufile, ef, opr, edwdfv, help_1, rgono, eiwoi, owehoiqw, kl });
            edwdfv.Click += edwdfv_Click;

            // Frame1: the base of the foundation.
            Frame1.Text = "Фундамент";
            Frame1.SetBounds(8, 32, 380, 120);
            Label1.Text = "Длина l, м:";
            Label1.SetBounds(8, 22, 120, 20);
            _Text1_2.SetBounds(132, 20, 80, 20);
            Label2.Text = "Ширина b, м:";
            Label2.SetBounds(8, 50, 120, 20);
            _Text1_0.SetBounds(132, 48, 80, 20);
            Command2.Text = "Прямоугольный";
            Command2.SetBounds(8, 80, 136, 28);
            Command2.Click += Command2_Click;
            Command7.Text = "Фундамент";
            Command7.SetBounds(152, 80, 136, 28);
            Command7.Click += Command7_Click;
            Frame1.Controls.AddRange(new Control[] { Label1, _Text1_2, Label2, _Text1_0, Command2, Command7 });

            // Frame2: the method of the settlement calculation.
            Frame2.Text = "Метод расчета";
            Frame2.SetBounds(396, 32, 380, 120);
            _Option2_0.Text = "ЛиДеПо (послойное суммирование)";
            _Option2_0.Checked = true;
            _Option2_0.SetBounds(8, 22, 280, 24);
            _Option2_1.Text = "ЛиДеСл (линейно-деформируемый слой)";
            _Option2_1.SetBounds(8, 50, 280, 24);
            Frame2.Controls.AddRange(new Control[] { _Option2_0, _Option2_1 });

            // Frame3: the piles that influence the calculated pile.
            Frame3.Text = "Сваи";
            Frame3.SetBounds(8, 160, 380, 176);
            Label3.Text = "Сторона (диаметр) сваи, м:";
            Label3.SetBounds(8, 22, 180, 20);
            _Text1_9.SetBounds(192, 20, 80, 20);
            Label4.Text = "Свай в кусте:";
            Label4.SetBounds(8, 50, 180, 20);
            _Text1_17.SetBounds(192, 48, 80, 20);
            Label34.Text = "Влияющие сваи ( 0):";
            Label34.SetBounds(8, 80, 200, 20);
            Combo4.DropDownStyle = ComboBoxStyle.DropDownList;
            Combo4.SetBounds(8, 104, 280, 24);
            Command17.Text = "Добавить";
            Command17.SetBounds(8, 136, 136, 28);
            Command17.Click += Command17_Click;
            Command3.Text = "Удалить";
            Command3.SetBounds(152, 136, 136, 28);
            Command3.Click += Command3_Click;
            Frame3.Controls.AddRange(new Control[] { Label3, _Text1_9, Label4, _Text1_17, Label34, Combo4, Command17, Command3 });

            // Frame4: the soil layers.
            Frame4.Text = "Грунтовые слои";
            Frame4.SetBounds(396, 160, 380, 176);
            Combo1.DropDownStyle = ComboBoxStyle.DropDownList;
            Combo1.SetBounds(8, 22, 280, 24);
            Command1.Text = "Добавить слой";
            Command1.SetBounds(8, 56, 136, 28);
            Command1.Click += Command1_Click;
            Command16.Text = "Таблица слоев";
            Command16.SetBounds(152, 56, 136, 28);
            Command16.Click += Command16_Click;
            Check3.Text = "Учет слоев торфа";
            Check3.SetBounds(8, 96, 200, 24);
            Check3.CheckStateChanged += Check3_CheckStateChanged;
            Command18.Text = "?";
            Command18.SetBounds(252, 94, 36, 28);
            Command18.Click += Command18_Click;
            Frame4.Controls.AddRange(new Control[] { Combo1, Command1, Command16, Check3, Command18 });

            Frame5.SetBounds(8, 344, 380, 64);
            Command8.Text = "Form3";
            Command8.SetBounds(8, 22, 136, 28);
            Command8.Click += Command8_Click;
            Frame5.Controls.Add(Command8);

            // Frame8: the key entry.
            Frame8.Text = "Ключ";
            Frame8.SetBounds(396, 344, 380, 64);
            Text15.SetBounds(8, 26, 180, 20);
            Text15.KeyPress += Text15_KeyPress;
            Command29.Text = "Ввод";
            Command29.SetBounds(196, 22, 92, 28);
            Command29.Click += Command29_Click;
            Frame8.Controls.AddRange(new Control[] { Text15, Command29 });

            Text1.SetIndex(_Text1_0, 0);
            Text1.SetIndex(_Text1_2, 2);
            Text1.SetIndex(_Text1_9, 9);
            Text1.SetIndex(_Text1_17, 17);
            Option2.SetIndex(_Option2_0, 0);
            Option2.SetIndex(_Option2_1, 1);

            // The registry look-up of the key code (cmdGetValue_Click), not shown.
            cboHKey.Items.AddRange(new object[] { "HKEY_CLASSES_ROOT", "HKEY_CURRENT_CONFIG", "HKEY_CURRENT_USER", "HKEY_LOCAL_MACHINE", "HKEY_USERS" });
            cboHKey.Visible = false;
            txtKey.Visible = false;
            txtSubkey.Visible = false;
            lblValue.Visible = false;

            Timer2.Interval = 100;
            Timer2.Tick += Timer2_Tick;
            Timer4.Interval = 100;
            Timer4.Tick += Timer4_Tick;
            Timer10.Interval = 1000;
            Timer10.Tick += Timer10_Tick;

            ClientSize = new Size(784, 416);
            Controls.AddRange(new Control[] { Frame1, Frame2, Frame3, Frame4, Frame5, Frame8, cboHKey, txtKey, txtSubkey, lblValue, MainMenu1 });
            MainMenuStrip = MainMenu1;
            FormBorderStyle = FormBorderStyle.FixedSingle;
            MaximizeBox = false;
            Text = "Осадка";
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
