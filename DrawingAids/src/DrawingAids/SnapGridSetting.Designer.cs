#pragma warning disable
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Diagnostics;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using ObjLib;
namespace DrawingAids
{
	[DesignerGenerated()]
	public class SnapGridSetting : Form
	{

      private IContainer components;
		[AccessedThroughProperty("TabControl1")]
		private TabControl _TabControl1;

		internal virtual TabControl GetTabControl1()
		{
			return this._TabControl1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTabControl1(TabControl value)
		{
			this._TabControl1 = value;
		}
		[AccessedThroughProperty("TabPage1")]
		private TabPage _TabPage1;

		internal virtual TabPage GetTabPage1()
		{
			return this._TabPage1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTabPage1(TabPage value)
		{
			EventHandler eventHandler = this.TabPage1_Click;
			if (this._TabPage1 != null)
			{
				this._TabPage1.Click -= eventHandler;
			}
			this._TabPage1 = value;
			if (this._TabPage1 != null)
			{
				this._TabPage1.Click += eventHandler;
			}
		}
		[AccessedThroughProperty("TabPage2")]
		private TabPage _TabPage2;

		internal virtual TabPage GetTabPage2()
		{
			return this._TabPage2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTabPage2(TabPage value)
		{
			this._TabPage2 = value;
		}
		[AccessedThroughProperty("TabPage3")]
		private TabPage _TabPage3;

		internal virtual TabPage GetTabPage3()
		{
			return this._TabPage3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTabPage3(TabPage value)
		{
			this._TabPage3 = value;
		}
		[AccessedThroughProperty("Label4")]
		private Label _Label4;

		internal virtual Label GetLabel4()
		{
			return this._Label4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel4(Label value)
		{
			this._Label4 = value;
		}
		[AccessedThroughProperty("ComboBox4")]
		private ComboBox _ComboBox4;

		internal virtual ComboBox GetComboBox4()
		{
			return this._ComboBox4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetComboBox4(ComboBox value)
		{
			this._ComboBox4 = value;
		}
		[AccessedThroughProperty("Label3")]
		private Label _Label3;

		internal virtual Label GetLabel3()
		{
			return this._Label3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel3(Label value)
		{
			this._Label3 = value;
		}
		[AccessedThroughProperty("ComboBox3")]
		private ComboBox _ComboBox3;

		internal virtual ComboBox GetComboBox3()
		{
			return this._ComboBox3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetComboBox3(ComboBox value)
		{
			this._ComboBox3 = value;
		}
		[AccessedThroughProperty("Label2")]
		private Label _Label2;

		internal virtual Label GetLabel2()
		{
			return this._Label2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel2(Label value)
		{
			this._Label2 = value;
		}
		[AccessedThroughProperty("Label1")]
		private Label _Label1;

		internal virtual Label GetLabel1()
		{
			return this._Label1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel1(Label value)
		{
			this._Label1 = value;
		}
		[AccessedThroughProperty("CheckBox2")]
		private CheckBox _CheckBox2;

		internal virtual CheckBox GetCheckBox2()
		{
			return this._CheckBox2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox2(CheckBox value)
		{
			this._CheckBox2 = value;
		}
		[AccessedThroughProperty("CheckBox1")]
		private CheckBox _CheckBox1;

		internal virtual CheckBox GetCheckBox1()
		{
			return this._CheckBox1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox1(CheckBox value)
		{
			this._CheckBox1 = value;
		}
		[AccessedThroughProperty("GroupBox3")]
		private GroupBox _GroupBox3;

		internal virtual GroupBox GetGroupBox3()
		{
			return this._GroupBox3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox3(GroupBox value)
		{
			this._GroupBox3 = value;
		}
		[AccessedThroughProperty("RadioButton2")]
		private RadioButton _RadioButton2;

		internal virtual RadioButton GetRadioButton2()
		{
			return this._RadioButton2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetRadioButton2(RadioButton value)
		{
			this._RadioButton2 = value;
		}
		[AccessedThroughProperty("RadioButton1")]
		private RadioButton _RadioButton1;

		internal virtual RadioButton GetRadioButton1()
		{
			return this._RadioButton1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetRadioButton1(RadioButton value)
		{
			this._RadioButton1 = value;
		}
		[AccessedThroughProperty("GroupBox2")]
		private GroupBox _GroupBox2;

		internal virtual GroupBox GetGroupBox2()
		{
			return this._GroupBox2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox2(GroupBox value)
		{
			this._GroupBox2 = value;
		}
		[AccessedThroughProperty("Label8")]
		private Label _Label8;

		internal virtual Label GetLabel8()
		{
			return this._Label8;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel8(Label value)
		{
			this._Label8 = value;
		}
		[AccessedThroughProperty("TextBox4")]
		private TextBox _TextBox4;

		internal virtual TextBox GetTextBox4()
		{
			return this._TextBox4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox4(TextBox value)
		{
			this._TextBox4 = value;
		}
		[AccessedThroughProperty("Label9")]
		private Label _Label9;

		internal virtual Label GetLabel9()
		{
			return this._Label9;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel9(Label value)
		{
			this._Label9 = value;
		}
		[AccessedThroughProperty("TextBox5")]
		private TextBox _TextBox5;

		internal virtual TextBox GetTextBox5()
		{
			return this._TextBox5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox5(TextBox value)
		{
			this._TextBox5 = value;
		}
		[AccessedThroughProperty("Label10")]
		private Label _Label10;

		internal virtual Label GetLabel10()
		{
			return this._Label10;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel10(Label value)
		{
			this._Label10 = value;
		}
		[AccessedThroughProperty("TextBox6")]
		private TextBox _TextBox6;

		internal virtual TextBox GetTextBox6()
		{
			return this._TextBox6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox6(TextBox value)
		{
			this._TextBox6 = value;
		}
		[AccessedThroughProperty("GroupBox1")]
		private GroupBox _GroupBox1;

		internal virtual GroupBox GetGroupBox1()
		{
			return this._GroupBox1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox1(GroupBox value)
		{
			this._GroupBox1 = value;
		}
		[AccessedThroughProperty("Label7")]
		private Label _Label7;

		internal virtual Label GetLabel7()
		{
			return this._Label7;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel7(Label value)
		{
			this._Label7 = value;
		}
		[AccessedThroughProperty("TextBox3")]
		private TextBox _TextBox3;

		internal virtual TextBox GetTextBox3()
		{
			return this._TextBox3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox3(TextBox value)
		{
			this._TextBox3 = value;
		}
		[AccessedThroughProperty("Label6")]
		private Label _Label6;

		internal virtual Label GetLabel6()
		{
			return this._Label6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel6(Label value)
		{
			this._Label6 = value;
		}
		[AccessedThroughProperty("TextBox2")]
		private TextBox _TextBox2;

		internal virtual TextBox GetTextBox2()
		{
			return this._TextBox2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox2(TextBox value)
		{
			this._TextBox2 = value;
		}
		[AccessedThroughProperty("Label5")]
		private Label _Label5;

		internal virtual Label GetLabel5()
		{
			return this._Label5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel5(Label value)
		{
			this._Label5 = value;
		}
		[AccessedThroughProperty("TextBox1")]
		private TextBox _TextBox1;

		internal virtual TextBox GetTextBox1()
		{
			return this._TextBox1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox1(TextBox value)
		{
			this._TextBox1 = value;
		}
		[AccessedThroughProperty("GroupBox6")]
		private GroupBox _GroupBox6;

		internal virtual GroupBox GetGroupBox6()
		{
			return this._GroupBox6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox6(GroupBox value)
		{
			this._GroupBox6 = value;
		}
		[AccessedThroughProperty("CheckBox4")]
		private CheckBox _CheckBox4;

		internal virtual CheckBox GetCheckBox4()
		{
			return this._CheckBox4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox4(CheckBox value)
		{
			this._CheckBox4 = value;
		}
		[AccessedThroughProperty("TextBox7")]
		private TextBox _TextBox7;

		internal virtual TextBox GetTextBox7()
		{
			return this._TextBox7;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetTextBox7(TextBox value)
		{
			this._TextBox7 = value;
		}
		[AccessedThroughProperty("GroupBox5")]
		private GroupBox _GroupBox5;

		internal virtual GroupBox GetGroupBox5()
		{
			return this._GroupBox5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox5(GroupBox value)
		{
			this._GroupBox5 = value;
		}
		[AccessedThroughProperty("RadioButton3")]
		private RadioButton _RadioButton3;

		internal virtual RadioButton GetRadioButton3()
		{
			return this._RadioButton3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetRadioButton3(RadioButton value)
		{
			this._RadioButton3 = value;
		}
		[AccessedThroughProperty("RadioButton4")]
		private RadioButton _RadioButton4;

		internal virtual RadioButton GetRadioButton4()
		{
			return this._RadioButton4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetRadioButton4(RadioButton value)
		{
			this._RadioButton4 = value;
		}
		[AccessedThroughProperty("GroupBox4")]
		private GroupBox _GroupBox4;

		internal virtual GroupBox GetGroupBox4()
		{
			return this._GroupBox4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox4(GroupBox value)
		{
			this._GroupBox4 = value;
		}
		[AccessedThroughProperty("Button2")]
		private Button _Button2;

		internal virtual Button GetButton2()
		{
			return this._Button2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton2(Button value)
		{
			this._Button2 = value;
		}
		[AccessedThroughProperty("Button1")]
		private Button _Button1;

		internal virtual Button GetButton1()
		{
			return this._Button1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton1(Button value)
		{
			this._Button1 = value;
		}
		[AccessedThroughProperty("ListBox1")]
		private ListBox _ListBox1;

		internal virtual ListBox GetListBox1()
		{
			return this._ListBox1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetListBox1(ListBox value)
		{
			this._ListBox1 = value;
		}
		[AccessedThroughProperty("Label12")]
		private Label _Label12;

		internal virtual Label GetLabel12()
		{
			return this._Label12;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel12(Label value)
		{
			this._Label12 = value;
		}
		[AccessedThroughProperty("ComboBox5")]
		private ComboBox _ComboBox5;

		internal virtual ComboBox GetComboBox5()
		{
			return this._ComboBox5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetComboBox5(ComboBox value)
		{
			this._ComboBox5 = value;
		}
		[AccessedThroughProperty("Label11")]
		private Label _Label11;

		internal virtual Label GetLabel11()
		{
			return this._Label11;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetLabel11(Label value)
		{
			this._Label11 = value;
		}
		[AccessedThroughProperty("CheckBox3")]
		private CheckBox _CheckBox3;

		internal virtual CheckBox GetCheckBox3()
		{
			return this._CheckBox3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox3(CheckBox value)
		{
			this._CheckBox3 = value;
		}
		[AccessedThroughProperty("GroupBox7")]
		private GroupBox _GroupBox7;

		internal virtual GroupBox GetGroupBox7()
		{
			return this._GroupBox7;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetGroupBox7(GroupBox value)
		{
			this._GroupBox7 = value;
		}
		[AccessedThroughProperty("CheckBox6")]
		private CheckBox _CheckBox6;

		internal virtual CheckBox GetCheckBox6()
		{
			return this._CheckBox6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox6(CheckBox value)
		{
			this._CheckBox6 = value;
		}
		[AccessedThroughProperty("CheckBox5")]
		private CheckBox _CheckBox5;

		internal virtual CheckBox GetCheckBox5()
		{
			return this._CheckBox5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox5(CheckBox value)
		{
			this._CheckBox5 = value;
		}
		[AccessedThroughProperty("Button4")]
		private Button _Button4;

		internal virtual Button GetButton4()
		{
			return this._Button4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton4(Button value)
		{
			this._Button4 = value;
		}
		[AccessedThroughProperty("Button3")]
		private Button _Button3;

		internal virtual Button GetButton3()
		{
			return this._Button3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton3(Button value)
		{
			this._Button3 = value;
		}
		[AccessedThroughProperty("PictureBox9")]
		private PictureBox _PictureBox9;

		internal virtual PictureBox GetPictureBox9()
		{
			return this._PictureBox9;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox9(PictureBox value)
		{
			this._PictureBox9 = value;
		}
		[AccessedThroughProperty("CheckBox14")]
		private CheckBox _CheckBox14;

		internal virtual CheckBox GetCheckBox14()
		{
			return this._CheckBox14;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox14(CheckBox value)
		{
			this._CheckBox14 = value;
		}
		[AccessedThroughProperty("PictureBox8")]
		private PictureBox _PictureBox8;

		internal virtual PictureBox GetPictureBox8()
		{
			return this._PictureBox8;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox8(PictureBox value)
		{
			this._PictureBox8 = value;
		}
		[AccessedThroughProperty("CheckBox13")]
		private CheckBox _CheckBox13;

		internal virtual CheckBox GetCheckBox13()
		{
			return this._CheckBox13;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox13(CheckBox value)
		{
			this._CheckBox13 = value;
		}
		[AccessedThroughProperty("PictureBox7")]
		private PictureBox _PictureBox7;

		internal virtual PictureBox GetPictureBox7()
		{
			return this._PictureBox7;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox7(PictureBox value)
		{
			this._PictureBox7 = value;
		}
		[AccessedThroughProperty("CheckBox12")]
		private CheckBox _CheckBox12;

		internal virtual CheckBox GetCheckBox12()
		{
			return this._CheckBox12;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox12(CheckBox value)
		{
			this._CheckBox12 = value;
		}
		[AccessedThroughProperty("PictureBox6")]
		private PictureBox _PictureBox6;

		internal virtual PictureBox GetPictureBox6()
		{
			return this._PictureBox6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox6(PictureBox value)
		{
			this._PictureBox6 = value;
		}
		[AccessedThroughProperty("CheckBox11")]
		private CheckBox _CheckBox11;

		internal virtual CheckBox GetCheckBox11()
		{
			return this._CheckBox11;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox11(CheckBox value)
		{
			this._CheckBox11 = value;
		}
		[AccessedThroughProperty("PictureBox5")]
		private PictureBox _PictureBox5;

		internal virtual PictureBox GetPictureBox5()
		{
			return this._PictureBox5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox5(PictureBox value)
		{
			this._PictureBox5 = value;
		}
		[AccessedThroughProperty("CheckBox10")]
		private CheckBox _CheckBox10;

		internal virtual CheckBox GetCheckBox10()
		{
			return this._CheckBox10;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox10(CheckBox value)
		{
			this._CheckBox10 = value;
		}
		[AccessedThroughProperty("PictureBox4")]
		private PictureBox _PictureBox4;

		internal virtual PictureBox GetPictureBox4()
		{
			return this._PictureBox4;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox4(PictureBox value)
		{
			this._PictureBox4 = value;
		}
		[AccessedThroughProperty("CheckBox9")]
		private CheckBox _CheckBox9;

		internal virtual CheckBox GetCheckBox9()
		{
			return this._CheckBox9;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox9(CheckBox value)
		{
			this._CheckBox9 = value;
		}
		[AccessedThroughProperty("PictureBox3")]
		private PictureBox _PictureBox3;

		internal virtual PictureBox GetPictureBox3()
		{
			return this._PictureBox3;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox3(PictureBox value)
		{
			this._PictureBox3 = value;
		}
		[AccessedThroughProperty("CheckBox8")]
		private CheckBox _CheckBox8;

		internal virtual CheckBox GetCheckBox8()
		{
			return this._CheckBox8;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox8(CheckBox value)
		{
			this._CheckBox8 = value;
		}
		[AccessedThroughProperty("PictureBox2")]
		private PictureBox _PictureBox2;

		internal virtual PictureBox GetPictureBox2()
		{
			return this._PictureBox2;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox2(PictureBox value)
		{
			this._PictureBox2 = value;
		}
		[AccessedThroughProperty("CheckBox7")]
		private CheckBox _CheckBox7;

		internal virtual CheckBox GetCheckBox7()
		{
			return this._CheckBox7;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetCheckBox7(CheckBox value)
		{
			this._CheckBox7 = value;
		}
		[AccessedThroughProperty("PictureBox1")]
		private PictureBox _PictureBox1;

		internal virtual PictureBox GetPictureBox1()
		{
			return this._PictureBox1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox1(PictureBox value)
		{
			this._PictureBox1 = value;
		}
		[AccessedThroughProperty("ColorDialog1")]
		private ColorDialog _ColorDialog1;

		internal virtual ColorDialog GetColorDialog1()
		{
			return this._ColorDialog1;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetColorDialog1(ColorDialog value)
		{
			this._ColorDialog1 = value;
		}
		[AccessedThroughProperty("PictureBox11")]
		private PictureBox _PictureBox11;

		internal virtual PictureBox GetPictureBox11()
		{
			return this._PictureBox11;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox11(PictureBox value)
		{
			EventHandler eventHandler = this.PictureBox11_Click;
			if (this._PictureBox11 != null)
			{
				this._PictureBox11.Click -= eventHandler;
			}
			this._PictureBox11 = value;
			if (this._PictureBox11 != null)
			{
				this._PictureBox11.Click += eventHandler;
			}
		}
		[AccessedThroughProperty("PictureBox10")]
		private PictureBox _PictureBox10;

		internal virtual PictureBox GetPictureBox10()
		{
			return this._PictureBox10;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetPictureBox10(PictureBox value)
		{
			EventHandler eventHandler = this.PictureBox10_Click;
			if (this._PictureBox10 != null)
			{
				this._PictureBox10.Click -= eventHandler;
			}
			this._PictureBox10 = value;
			if (this._PictureBox10 != null)
			{
				this._PictureBox10.Click += eventHandler;
			}
		}
		[AccessedThroughProperty("Button5")]
		private Button _Button5;

		internal virtual Button GetButton5()
		{
			return this._Button5;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton5(Button value)
		{
			EventHandler eventHandler = this.Button5_Click;
			if (this._Button5 != null)
			{
				this._Button5.Click -= eventHandler;
			}
			this._Button5 = value;
			if (this._Button5 != null)
			{
				this._Button5.Click += eventHandler;
			}
		}
		[AccessedThroughProperty("Button6")]
		private Button _Button6;

		internal virtual Button GetButton6()
		{
			return this._Button6;
		}
		[MethodImpl(MethodImplOptions.Synchronized)]
		internal virtual void SetButton6(Button value)
		{
			EventHandler eventHandler = this.Button6_Click;
			if (this._Button6 != null)
			{
				this._Button6.Click -= eventHandler;
			}
			this._Button6 = value;
			if (this._Button6 != null)
			{
				this._Button6.Click += eventHandler;
			}
		}
		public SnapGridSetting()
		{
			base.Load += new EventHandler(this.SnapGridSetting_Load);
			this.InitializeComponent();
		}

		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && this.components != null)
				{
					this.components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(SnapGridSetting));
			this.SetTabControl1(new TabControl());
			this.SetTabPage1(new TabPage());
			this.SetPictureBox11(new PictureBox());
			this.SetPictureBox10(new PictureBox());
			this.SetLabel4(new Label());
			this.SetComboBox4(new ComboBox());
			this.SetLabel3(new Label());
			this.SetComboBox3(new ComboBox());
			this.SetLabel2(new Label());
			this.SetLabel1(new Label());
			this.SetCheckBox2(new CheckBox());
			this.SetCheckBox1(new CheckBox());
			this.SetGroupBox3(new GroupBox());
			this.SetRadioButton2(new RadioButton());
			this.SetRadioButton1(new RadioButton());
			this.SetGroupBox2(new GroupBox());
			this.SetLabel8(new Label());
			this.SetTextBox4(new TextBox());
			this.SetLabel9(new Label());
			this.SetTextBox5(new TextBox());
			this.SetLabel10(new Label());
			this.SetTextBox6(new TextBox());
			this.SetGroupBox1(new GroupBox());
			this.SetLabel7(new Label());
			this.SetTextBox3(new TextBox());
			this.SetLabel6(new Label());
			this.SetTextBox2(new TextBox());
			this.SetLabel5(new Label());
			this.SetTextBox1(new TextBox());
			this.SetTabPage2(new TabPage());
			this.SetGroupBox6(new GroupBox());
			this.SetCheckBox4(new CheckBox());
			this.SetTextBox7(new TextBox());
			this.SetGroupBox5(new GroupBox());
			this.SetRadioButton3(new RadioButton());
			this.SetRadioButton4(new RadioButton());
			this.SetGroupBox4(new GroupBox());
			this.SetButton2(new Button());
			this.SetButton1(new Button());
			this.SetListBox1(new ListBox());
			this.SetLabel12(new Label());
			this.SetComboBox5(new ComboBox());
			this.SetLabel11(new Label());
			this.SetCheckBox3(new CheckBox());
			this.SetTabPage3(new TabPage());
			this.SetGroupBox7(new GroupBox());
			this.SetCheckBox6(new CheckBox());
			this.SetCheckBox5(new CheckBox());
			this.SetButton4(new Button());
			this.SetButton3(new Button());
			this.SetPictureBox9(new PictureBox());
			this.SetCheckBox14(new CheckBox());
			this.SetPictureBox8(new PictureBox());
			this.SetCheckBox13(new CheckBox());
			this.SetPictureBox7(new PictureBox());
			this.SetCheckBox12(new CheckBox());
			this.SetPictureBox6(new PictureBox());
			this.SetCheckBox11(new CheckBox());
			this.SetPictureBox5(new PictureBox());
			this.SetCheckBox10(new CheckBox());
			this.SetPictureBox4(new PictureBox());
			this.SetCheckBox9(new CheckBox());
			this.SetPictureBox3(new PictureBox());
			this.SetCheckBox8(new CheckBox());
			this.SetPictureBox2(new PictureBox());
			this.SetCheckBox7(new CheckBox());
			this.SetPictureBox1(new PictureBox());
			this.SetColorDialog1(new ColorDialog());
			this.SetButton5(new Button());
			this.SetButton6(new Button());
			this.GetTabControl1().SuspendLayout();
			this.GetTabPage1().SuspendLayout();
			((ISupportInitialize)this.GetPictureBox11()).BeginInit();
			((ISupportInitialize)this.GetPictureBox10()).BeginInit();
			this.GetGroupBox3().SuspendLayout();
			this.GetGroupBox2().SuspendLayout();
			this.GetGroupBox1().SuspendLayout();
			this.GetTabPage2().SuspendLayout();
			this.GetGroupBox6().SuspendLayout();
			this.GetGroupBox5().SuspendLayout();
			this.GetGroupBox4().SuspendLayout();
			this.GetTabPage3().SuspendLayout();
			this.GetGroupBox7().SuspendLayout();
			((ISupportInitialize)this.GetPictureBox9()).BeginInit();
			((ISupportInitialize)this.GetPictureBox8()).BeginInit();
			((ISupportInitialize)this.GetPictureBox7()).BeginInit();
			((ISupportInitialize)this.GetPictureBox6()).BeginInit();
			((ISupportInitialize)this.GetPictureBox5()).BeginInit();
			((ISupportInitialize)this.GetPictureBox4()).BeginInit();
			((ISupportInitialize)this.GetPictureBox3()).BeginInit();
			((ISupportInitialize)this.GetPictureBox2()).BeginInit();
			((ISupportInitialize)this.GetPictureBox1()).BeginInit();
			this.SuspendLayout();
			//
			//TabControl1
			//
			this.GetTabControl1().Controls.Add(this.GetTabPage1());
			this.GetTabControl1().Controls.Add(this.GetTabPage2());
			this.GetTabControl1().Controls.Add(this.GetTabPage3());
			this.GetTabControl1().Location = new Point(12, 12);
			this.GetTabControl1().Name = "TabControl1";
			this.GetTabControl1().SelectedIndex = 0;
			this.GetTabControl1().Size = new Size(408, 276);
			this.GetTabControl1().TabIndex = 0;
			//
			//TabPage1
			//
			this.GetTabPage1().BackColor = Color.White;
			this.GetTabPage1().Controls.Add(this.GetPictureBox11());
			this.GetTabPage1().Controls.Add(this.GetPictureBox10());
			this.GetTabPage1().Controls.Add(this.GetLabel4());
			this.GetTabPage1().Controls.Add(this.GetComboBox4());
			this.GetTabPage1().Controls.Add(this.GetLabel3());
			this.GetTabPage1().Controls.Add(this.GetComboBox3());
			this.GetTabPage1().Controls.Add(this.GetLabel2());
			this.GetTabPage1().Controls.Add(this.GetLabel1());
			this.GetTabPage1().Controls.Add(this.GetCheckBox2());
			this.GetTabPage1().Controls.Add(this.GetCheckBox1());
			this.GetTabPage1().Controls.Add(this.GetGroupBox3());
			this.GetTabPage1().Controls.Add(this.GetGroupBox2());
			this.GetTabPage1().Controls.Add(this.GetGroupBox1());
			this.GetTabPage1().Location = new Point(4, 22);
			this.GetTabPage1().Name = "TabPage1";
			this.GetTabPage1().Padding = new Padding(3);
			this.GetTabPage1().Size = new Size(400, 250);
			this.GetTabPage1().TabIndex = 0;
			this.GetTabPage1().Text = "Grid";
			//
			//PictureBox11
			//
			this.GetPictureBox11().BorderStyle = BorderStyle.FixedSingle;
			this.GetPictureBox11().Location = new Point(282, 120);
			this.GetPictureBox11().Name = "PictureBox11";
			this.GetPictureBox11().Size = new Size(18, 18);
			this.GetPictureBox11().TabIndex = 14;
			this.GetPictureBox11().TabStop = false;
			//
			//PictureBox10
			//
			this.GetPictureBox10().BorderStyle = BorderStyle.FixedSingle;
			this.GetPictureBox10().Location = new Point(90, 120);
			this.GetPictureBox10().Name = "PictureBox10";
			this.GetPictureBox10().Size = new Size(18, 18);
			this.GetPictureBox10().TabIndex = 13;
			this.GetPictureBox10().TabStop = false;
			//
			//Label4
			//
			this.GetLabel4().AutoSize = true;
			this.GetLabel4().Location = new Point(208, 146);
			this.GetLabel4().Name = "Label4";
			this.GetLabel4().Size = new Size(54, 13);
			this.GetLabel4().TabIndex = 12;
			this.GetLabel4().Text = "Minor Dash";
			//
			//ComboBox4
			//
			this.GetComboBox4().DropDownStyle = ComboBoxStyle.DropDownList;
			this.GetComboBox4().FormattingEnabled = true;
			this.GetComboBox4().Items.AddRange(new object[] {
			"Dots",
			"Dash"
		});
			this.GetComboBox4().Location = new Point(282, 143);
			this.GetComboBox4().Name = "ComboBox4";
			this.GetComboBox4().Size = new Size(93, 21);
			this.GetComboBox4().TabIndex = 11;
			//
			//Label3
			//
			this.GetLabel3().AutoSize = true;
			this.GetLabel3().Location = new Point(16, 143);
			this.GetLabel3().Name = "Label3";
			this.GetLabel3().Size = new Size(34, 13);
			this.GetLabel3().TabIndex = 10;
			this.GetLabel3().Text = "Major";
			//
			//ComboBox3
			//
			this.GetComboBox3().DropDownStyle = ComboBoxStyle.DropDownList;
			this.GetComboBox3().FormattingEnabled = true;
			this.GetComboBox3().Items.AddRange(new object[] {
			"Dots",
			"Dash"
		});
			this.GetComboBox3().Location = new Point(90, 143);
			this.GetComboBox3().Name = "ComboBox3";
			this.GetComboBox3().Size = new Size(93, 21);
			this.GetComboBox3().TabIndex = 9;
			//
			//Label2
			//
			this.GetLabel2().AutoSize = true;
			this.GetLabel2().Location = new Point(208, 120);
			this.GetLabel2().Name = "Label2";
			this.GetLabel2().Size = new Size(61, 13);
			this.GetLabel2().TabIndex = 8;
			this.GetLabel2().Text = "Minor Color";
			//
			//Label1
			//
			this.GetLabel1().AutoSize = true;
			this.GetLabel1().Location = new Point(16, 120);
			this.GetLabel1().Name = "Label1";
			this.GetLabel1().Size = new Size(37, 13);
			this.GetLabel1().TabIndex = 6;
			this.GetLabel1().Text = "Major";
			//
			//CheckBox2
			//
			this.GetCheckBox2().AutoSize = true;
			this.GetCheckBox2().Location = new Point(19, 211);
			this.GetCheckBox2().Name = "CheckBox2";
			this.GetCheckBox2().Size = new Size(94, 17);
			this.GetCheckBox2().TabIndex = 4;
			this.GetCheckBox2().Text = "Refresh Screen";
			this.GetCheckBox2().UseVisualStyleBackColor = true;
			//
			//CheckBox1
			//
			this.GetCheckBox1().AutoSize = true;
			this.GetCheckBox1().Location = new Point(19, 188);
			this.GetCheckBox1().Name = "CheckBox1";
			this.GetCheckBox1().Size = new Size(136, 17);
			this.GetCheckBox1().TabIndex = 3;
			this.GetCheckBox1().Text = "Enable Auto Adjustment";
			this.GetCheckBox1().UseVisualStyleBackColor = true;
			//
			//GroupBox3
			//
			this.GetGroupBox3().Controls.Add(this.GetRadioButton2());
			this.GetGroupBox3().Controls.Add(this.GetRadioButton1());
			this.GetGroupBox3().Location = new Point(203, 178);
			this.GetGroupBox3().Name = "GroupBox3";
			this.GetGroupBox3().Size = new Size(182, 66);
			this.GetGroupBox3().TabIndex = 2;
			this.GetGroupBox3().TabStop = false;
			this.GetGroupBox3().Text = "Auto Adjustment Option";
			this.GetGroupBox3().Visible = false;
			//
			//RadioButton2
			//
			this.GetRadioButton2().AutoSize = true;
			this.GetRadioButton2().Checked = true;
			this.GetRadioButton2().Location = new Point(7, 39);
			this.GetRadioButton2().Name = "RadioButton2";
			this.GetRadioButton2().Size = new Size(103, 17);
			this.GetRadioButton2().TabIndex = 1;
			this.GetRadioButton2().TabStop = true;
			this.GetRadioButton2().Text = "Keep Major Value";
			this.GetRadioButton2().UseVisualStyleBackColor = true;
			//
			//RadioButton1
			//
			this.GetRadioButton1().AutoSize = true;
			this.GetRadioButton1().Location = new Point(7, 19);
			this.GetRadioButton1().Name = "RadioButton1";
			this.GetRadioButton1().Size = new Size(105, 17);
			this.GetRadioButton1().TabIndex = 0;
			this.GetRadioButton1().Text = "Keep Current Size";
			this.GetRadioButton1().UseVisualStyleBackColor = true;
			//
			//GroupBox2
			//
			this.GetGroupBox2().Controls.Add(this.GetLabel8());
			this.GetGroupBox2().Controls.Add(this.GetTextBox4());
			this.GetGroupBox2().Controls.Add(this.GetLabel9());
			this.GetGroupBox2().Controls.Add(this.GetTextBox5());
			this.GetGroupBox2().Controls.Add(this.GetLabel10());
			this.GetGroupBox2().Controls.Add(this.GetTextBox6());
			this.GetGroupBox2().Location = new Point(203, 6);
			this.GetGroupBox2().Name = "GroupBox2";
			this.GetGroupBox2().Size = new Size(191, 107);
			this.GetGroupBox2().TabIndex = 1;
			this.GetGroupBox2().TabStop = false;
			this.GetGroupBox2().Text = "Major Spacing";
			//
			//Label8
			//
			this.GetLabel8().AutoSize = true;
			this.GetLabel8().Location = new Point(27, 81);
			this.GetLabel8().Name = "Label8";
			this.GetLabel8().Size = new Size(17, 13);
			this.GetLabel8().TabIndex = 17;
			this.GetLabel8().Text = "Z :";
			//
			//TextBox4
			//
			this.GetTextBox4().Location = new Point(50, 78);
			this.GetTextBox4().Name = "TextBox4";
			this.GetTextBox4().Size = new Size(83, 20);
			this.GetTextBox4().TabIndex = 16;
			this.GetTextBox4().Text = "0";
			//
			//Label9
			//
			this.GetLabel9().AutoSize = true;
			this.GetLabel9().Location = new Point(27, 55);
			this.GetLabel9().Name = "Label9";
			this.GetLabel9().Size = new Size(17, 13);
			this.GetLabel9().TabIndex = 15;
			this.GetLabel9().Text = "Y :";
			//
			//TextBox5
			//
			this.GetTextBox5().Location = new Point(50, 52);
			this.GetTextBox5().Name = "TextBox5";
			this.GetTextBox5().Size = new Size(83, 20);
			this.GetTextBox5().TabIndex = 14;
			this.GetTextBox5().Text = "0";
			//
			//Label10
			//
			this.GetLabel10().AutoSize = true;
			this.GetLabel10().Location = new Point(27, 29);
			this.GetLabel10().Name = "Label10";
			this.GetLabel10().Size = new Size(17, 13);
			this.GetLabel10().TabIndex = 13;
			this.GetLabel10().Text = "X :";
			//
			//TextBox6
			//
			this.GetTextBox6().Location = new Point(50, 26);
			this.GetTextBox6().Name = "TextBox6";
			this.GetTextBox6().Size = new Size(83, 20);
			this.GetTextBox6().TabIndex = 12;
			this.GetTextBox6().Text = "0";
			//
			//GroupBox1
			//
			this.GetGroupBox1().Controls.Add(this.GetLabel7());
			this.GetGroupBox1().Controls.Add(this.GetTextBox3());
			this.GetGroupBox1().Controls.Add(this.GetLabel6());
			this.GetGroupBox1().Controls.Add(this.GetTextBox2());
			this.GetGroupBox1().Controls.Add(this.GetLabel5());
			this.GetGroupBox1().Controls.Add(this.GetTextBox1());
			this.GetGroupBox1().Location = new Point(15, 6);
			this.GetGroupBox1().Name = "GroupBox1";
			this.GetGroupBox1().Size = new Size(182, 107);
			this.GetGroupBox1().TabIndex = 0;
			this.GetGroupBox1().TabStop = false;
			this.GetGroupBox1().Text = "Grid Size (Minor)";
			//
			//Label7
			//
			this.GetLabel7().AutoSize = true;
			this.GetLabel7().Location = new Point(6, 81);
			this.GetLabel7().Name = "Label7";
			this.GetLabel7().Size = new Size(17, 13);
			this.GetLabel7().TabIndex = 11;
			this.GetLabel7().Text = "Z :";
			//
			//TextBox3
			//
			this.GetTextBox3().Location = new Point(29, 78);
			this.GetTextBox3().Name = "TextBox3";
			this.GetTextBox3().Size = new Size(83, 20);
			this.GetTextBox3().TabIndex = 10;
			this.GetTextBox3().Text = "10";
			//
			//Label6
			//
			this.GetLabel6().AutoSize = true;
			this.GetLabel6().Location = new Point(6, 55);
			this.GetLabel6().Name = "Label6";
			this.GetLabel6().Size = new Size(17, 13);
			this.GetLabel6().TabIndex = 9;
			this.GetLabel6().Text = "Y :";
			//
			//TextBox2
			//
			this.GetTextBox2().Location = new Point(29, 52);
			this.GetTextBox2().Name = "TextBox2";
			this.GetTextBox2().Size = new Size(83, 20);
			this.GetTextBox2().TabIndex = 8;
			this.GetTextBox2().Text = "10";
			//
			//Label5
			//
			this.GetLabel5().AutoSize = true;
			this.GetLabel5().Location = new Point(6, 29);
			this.GetLabel5().Name = "Label5";
			this.GetLabel5().Size = new Size(17, 13);
			this.GetLabel5().TabIndex = 7;
			this.GetLabel5().Text = "X :";
			//
			//TextBox1
			//
			this.GetTextBox1().Location = new Point(29, 26);
			this.GetTextBox1().Name = "TextBox1";
			this.GetTextBox1().Size = new Size(83, 20);
			this.GetTextBox1().TabIndex = 0;
			this.GetTextBox1().Text = "10";
			//
			//TabPage2
			//
			this.GetTabPage2().BackColor = Color.White;
			this.GetTabPage2().Controls.Add(this.GetGroupBox6());
			this.GetTabPage2().Controls.Add(this.GetGroupBox5());
			this.GetTabPage2().Controls.Add(this.GetGroupBox4());
			this.GetTabPage2().Controls.Add(this.GetCheckBox3());
			this.GetTabPage2().Location = new Point(4, 22);
			this.GetTabPage2().Name = "TabPage2";
			this.GetTabPage2().Padding = new Padding(3);
			this.GetTabPage2().Size = new Size(400, 250);
			this.GetTabPage2().TabIndex = 1;
			this.GetTabPage2().Text = "Snapping";
			//
			//GroupBox6
			//
			this.GetGroupBox6().Controls.Add(this.GetCheckBox4());
			this.GetGroupBox6().Controls.Add(this.GetTextBox7());
			this.GetGroupBox6().Location = new Point(216, 146);
			this.GetGroupBox6().Name = "GroupBox6";
			this.GetGroupBox6().Size = new Size(168, 98);
			this.GetGroupBox6().TabIndex = 7;
			this.GetGroupBox6().TabStop = false;
			this.GetGroupBox6().Text = "Offset";
			//
			//CheckBox4
			//
			this.GetCheckBox4().AutoSize = true;
			this.GetCheckBox4().Location = new Point(13, 67);
			this.GetCheckBox4().Name = "CheckBox4";
			this.GetCheckBox4().Size = new Size(125, 17);
			this.GetCheckBox4().TabIndex = 5;
			this.GetCheckBox4().Text = "Enable Fixed Offset";
			this.GetCheckBox4().UseVisualStyleBackColor = true;
			//
			//TextBox7
			//
			this.GetTextBox7().Enabled = false;
			this.GetTextBox7().Location = new Point(13, 27);
			this.GetTextBox7().Name = "TextBox7";
			this.GetTextBox7().Size = new Size(111, 20);
			this.GetTextBox7().TabIndex = 0;
			//
			//GroupBox5
			//
			this.GetGroupBox5().Controls.Add(this.GetRadioButton3());
			this.GetGroupBox5().Controls.Add(this.GetRadioButton4());
			this.GetGroupBox5().Location = new Point(216, 30);
			this.GetGroupBox5().Name = "GroupBox5";
			this.GetGroupBox5().Size = new Size(168, 97);
			this.GetGroupBox5().TabIndex = 6;
			this.GetGroupBox5().TabStop = false;
			this.GetGroupBox5().Text = "Default Snap";
			//
			//RadioButton3
			//
			this.GetRadioButton3().AutoSize = true;
			this.GetRadioButton3().Checked = true;
			this.GetRadioButton3().Location = new Point(16, 51);
			this.GetRadioButton3().Name = "RadioButton3";
			this.GetRadioButton3().Size = new Size(138, 17);
			this.GetRadioButton3().TabIndex = 3;
			this.GetRadioButton3().TabStop = true;
			this.GetRadioButton3().Text = "Nearest Point On Model";
			this.GetRadioButton3().UseVisualStyleBackColor = true;
			//
			//RadioButton4
			//
			this.GetRadioButton4().AutoSize = true;
			this.GetRadioButton4().Location = new Point(16, 25);
			this.GetRadioButton4().Name = "RadioButton4";
			this.GetRadioButton4().Size = new Size(66, 17);
			this.GetRadioButton4().TabIndex = 2;
			this.GetRadioButton4().Text = "Grid Point";
			this.GetRadioButton4().UseVisualStyleBackColor = true;
			//
			//GroupBox4
			//
			this.GetGroupBox4().Controls.Add(this.GetButton2());
			this.GetGroupBox4().Controls.Add(this.GetButton1());
			this.GetGroupBox4().Controls.Add(this.GetListBox1());
			this.GetGroupBox4().Controls.Add(this.GetLabel12());
			this.GetGroupBox4().Controls.Add(this.GetComboBox5());
			this.GetGroupBox4().Controls.Add(this.GetLabel11());
			this.GetGroupBox4().Location = new Point(16, 30);
			this.GetGroupBox4().Name = "GroupBox4";
			this.GetGroupBox4().Size = new Size(194, 214);
			this.GetGroupBox4().TabIndex = 5;
			this.GetGroupBox4().TabStop = false;
			this.GetGroupBox4().Text = "Snapping Property";
			//
			//Button2
			//
			this.GetButton2().BackColor = SystemColors.Control;
			this.GetButton2().Enabled = false;
			this.GetButton2().FlatStyle = FlatStyle.Popup;
			this.GetButton2().Location = new Point(105, 138);
			this.GetButton2().Name = "Button2";
			this.GetButton2().Size = new Size(70, 26);
			this.GetButton2().TabIndex = 5;
			this.GetButton2().Text = "Delete";
			this.GetButton2().UseVisualStyleBackColor = false;
			//
			//Button1
			//
			this.GetButton1().BackColor = SystemColors.Control;
			this.GetButton1().Enabled = false;
			this.GetButton1().FlatStyle = FlatStyle.Popup;
			this.GetButton1().Location = new Point(105, 106);
			this.GetButton1().Name = "Button1";
			this.GetButton1().Size = new Size(70, 26);
			this.GetButton1().TabIndex = 4;
			this.GetButton1().Text = "Add";
			this.GetButton1().UseVisualStyleBackColor = false;
			//
			//ListBox1
			//
			this.GetListBox1().FormattingEnabled = true;
			this.GetListBox1().Location = new Point(17, 105);
			this.GetListBox1().Name = "ListBox1";
			this.GetListBox1().Size = new Size(82, 95);
			this.GetListBox1().TabIndex = 3;
			//
			//Label12
			//
			this.GetLabel12().AutoSize = true;
			this.GetLabel12().Location = new Point(12, 84);
			this.GetLabel12().Name = "Label12";
			this.GetLabel12().Size = new Size(90, 13);
			this.GetLabel12().TabIndex = 2;
			this.GetLabel12().Text = "Position of Snaps";
			//
			//ComboBox5
			//
			this.GetComboBox5().FormattingEnabled = true;
			this.GetComboBox5().Items.AddRange(new object[] {
			"Auto Projection",
			"Cursor Position",
			"Grid Center",
			"Entity Begin",
			"Entity Center",
			"Entity End",
			"0",
			"Nothing"
		});
			this.GetComboBox5().Location = new Point(16, 47);
			this.GetComboBox5().Name = "ComboBox5";
			this.GetComboBox5().Size = new Size(88, 21);
			this.GetComboBox5().TabIndex = 1;
			this.GetComboBox5().Text = "Cursor Position";
			//
			//Label11
			//
			this.GetLabel11().AutoSize = true;
			this.GetLabel11().Location = new Point(13, 27);
			this.GetLabel11().Name = "Label11";
			this.GetLabel11().Size = new Size(92, 13);
			this.GetLabel11().TabIndex = 0;
			this.GetLabel11().Text = "Position of Pickers";
			//
			//CheckBox3
			//
			this.GetCheckBox3().AutoSize = true;
			this.GetCheckBox3().Location = new Point(16, 11);
			this.GetCheckBox3().Name = "CheckBox3";
			this.GetCheckBox3().Size = new Size(127, 17);
			this.GetCheckBox3().TabIndex = 4;
			this.GetCheckBox3().Text = "Enable Drafting Aids";
			this.GetCheckBox3().UseVisualStyleBackColor = true;
			//
			//TabPage3
			//
			this.GetTabPage3().BackColor = Color.White;
			this.GetTabPage3().Controls.Add(this.GetGroupBox7());
			this.GetTabPage3().Controls.Add(this.GetCheckBox5());
			this.GetTabPage3().Location = new Point(4, 22);
			this.GetTabPage3().Name = "TabPage3";
			this.GetTabPage3().Size = new Size(400, 250);
			this.GetTabPage3().TabIndex = 2;
			this.GetTabPage3().Text = "Colors";
			//
			//GroupBox7
			//
			this.GetGroupBox7().Controls.Add(this.GetButton4());
			this.GetGroupBox7().Controls.Add(this.GetButton3());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox9());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox14());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox8());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox13());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox7());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox12());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox6());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox11());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox5());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox10());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox4());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox9());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox3());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox8());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox2());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox7());
			this.GetGroupBox7().Controls.Add(this.GetPictureBox1());
			this.GetGroupBox7().Controls.Add(this.GetCheckBox6());
			this.GetGroupBox7().Location = new Point(17, 30);
			this.GetGroupBox7().Name = "GroupBox7";
			this.GetGroupBox7().Size = new Size(371, 217);
			this.GetGroupBox7().TabIndex = 6;
			this.GetGroupBox7().TabStop = false;
			this.GetGroupBox7().Text = "Drafting Aids Colors";
			//
			//Button4
			//
			this.GetButton4().BackColor = SystemColors.Control;
			this.GetButton4().FlatStyle = FlatStyle.Popup;
			this.GetButton4().Location = new Point(282, 177);
			this.GetButton4().Name = "Button4";
			this.GetButton4().Size = new Size(70, 26);
			this.GetButton4().TabIndex = 19;
			this.GetButton4().Text = "All";
			this.GetButton4().UseVisualStyleBackColor = false;
			//
			//Button3
			//
			this.GetButton3().BackColor = SystemColors.Control;
			this.GetButton3().FlatStyle = FlatStyle.Popup;
			this.GetButton3().Location = new Point(206, 177);
			this.GetButton3().Name = "Button3";
			this.GetButton3().Size = new Size(70, 26);
			this.GetButton3().TabIndex = 18;
			this.GetButton3().Text = "None";
			this.GetButton3().UseVisualStyleBackColor = false;
			//
			//PictureBox9
			//
			this.GetPictureBox9().Image = (Image)resources.GetObject("PictureBox9.Image");
			this.GetPictureBox9().Location = new Point(205, 123);
			this.GetPictureBox9().Name = "PictureBox9";
			this.GetPictureBox9().Size = new Size(24, 24);
			this.GetPictureBox9().TabIndex = 17;
			this.GetPictureBox9().TabStop = false;
			//
			//CheckBox14
			//
			this.GetCheckBox14().AutoSize = true;
			this.GetCheckBox14().Location = new Point(237, 127);
			this.GetCheckBox14().Name = "CheckBox14";
			this.GetCheckBox14().Size = new Size(45, 17);
			this.GetCheckBox14().TabIndex = 16;
			this.GetCheckBox14().Text = "Snap";
			this.GetCheckBox14().UseVisualStyleBackColor = true;
			//
			//PictureBox8
			//
			this.GetPictureBox8().Image = (Image)resources.GetObject("PictureBox8.Image");
			this.GetPictureBox8().Location = new Point(205, 91);
			this.GetPictureBox8().Name = "PictureBox8";
			this.GetPictureBox8().Size = new Size(24, 24);
			this.GetPictureBox8().TabIndex = 15;
			this.GetPictureBox8().TabStop = false;
			//
			//CheckBox13
			//
			this.GetCheckBox13().AutoSize = true;
			this.GetCheckBox13().Location = new Point(237, 95);
			this.GetCheckBox13().Name = "CheckBox13";
			this.GetCheckBox13().Size = new Size(63, 17);
			this.GetCheckBox13().TabIndex = 14;
			this.GetCheckBox13().Text = "Border";
			this.GetCheckBox13().UseVisualStyleBackColor = true;
			//
			//PictureBox7
			//
			this.GetPictureBox7().Image = (Image)resources.GetObject("PictureBox7.Image");
			this.GetPictureBox7().Location = new Point(205, 59);
			this.GetPictureBox7().Name = "PictureBox7";
			this.GetPictureBox7().Size = new Size(24, 24);
			this.GetPictureBox7().TabIndex = 13;
			this.GetPictureBox7().TabStop = false;
			//
			//CheckBox12
			//
			this.GetCheckBox12().AutoSize = true;
			this.GetCheckBox12().Location = new Point(237, 63);
			this.GetCheckBox12().Name = "CheckBox12";
			this.GetCheckBox12().Size = new Size(66, 17);
			this.GetCheckBox12().TabIndex = 12;
			this.GetCheckBox12().Text = "Bearing";
			this.GetCheckBox12().UseVisualStyleBackColor = true;
			//
			//PictureBox6
			//
			this.GetPictureBox6().Image = (Image)resources.GetObject("PictureBox6.Image");
			this.GetPictureBox6().Location = new Point(205, 30);
			this.GetPictureBox6().Name = "PictureBox6";
			this.GetPictureBox6().Size = new Size(24, 24);
			this.GetPictureBox6().TabIndex = 11;
			this.GetPictureBox6().TabStop = false;
			//
			//CheckBox11
			//
			this.GetCheckBox11().AutoSize = true;
			this.GetCheckBox11().Location = new Point(237, 34);
			this.GetCheckBox11().Name = "CheckBox11";
			this.GetCheckBox11().Size = new Size(91, 17);
			this.GetCheckBox11().TabIndex = 10;
			this.GetCheckBox11().Text = "Point Toggle";
			this.GetCheckBox11().UseVisualStyleBackColor = true;
			//
			//PictureBox5
			//
			this.GetPictureBox5().Image = (Image)resources.GetObject("PictureBox5.Image");
			this.GetPictureBox5().Location = new Point(15, 153);
			this.GetPictureBox5().Name = "PictureBox5";
			this.GetPictureBox5().Size = new Size(24, 24);
			this.GetPictureBox5().TabIndex = 9;
			this.GetPictureBox5().TabStop = false;
			//
			//CheckBox10
			//
			this.GetCheckBox10().AutoSize = true;
			this.GetCheckBox10().Location = new Point(47, 157);
			this.GetCheckBox10().Name = "CheckBox10";
			this.GetCheckBox10().Size = new Size(81, 17);
			this.GetCheckBox10().TabIndex = 8;
			this.GetCheckBox10().Text = "Background";
			this.GetCheckBox10().UseVisualStyleBackColor = true;
			//
			//PictureBox4
			//
			this.GetPictureBox4().Image = (Image)resources.GetObject("PictureBox4.Image");
			this.GetPictureBox4().Location = new Point(15, 120);
			this.GetPictureBox4().Name = "PictureBox4";
			this.GetPictureBox4().Size = new Size(24, 24);
			this.GetPictureBox4().TabIndex = 7;
			this.GetPictureBox4().TabStop = false;
			//
			//CheckBox9
			//
			this.GetCheckBox9().AutoSize = true;
			this.GetCheckBox9().Location = new Point(47, 124);
			this.GetCheckBox9().Name = "CheckBox9";
			this.GetCheckBox9().Size = new Size(52, 17);
			this.GetCheckBox9().TabIndex = 6;
			this.GetCheckBox9().Text = "Angle";
			this.GetCheckBox9().UseVisualStyleBackColor = true;
			//
			//PictureBox3
			//
			this.GetPictureBox3().Image = (Image)resources.GetObject("PictureBox3.Image");
			this.GetPictureBox3().Location = new Point(15, 88);
			this.GetPictureBox3().Name = "PictureBox3";
			this.GetPictureBox3().Size = new Size(24, 24);
			this.GetPictureBox3().TabIndex = 5;
			this.GetPictureBox3().TabStop = false;
			//
			//CheckBox8
			//
			this.GetCheckBox8().AutoSize = true;
			this.GetCheckBox8().Location = new Point(47, 92);
			this.GetCheckBox8().Name = "CheckBox8";
			this.GetCheckBox8().Size = new Size(57, 17);
			this.GetCheckBox8().TabIndex = 4;
			this.GetCheckBox8().Text = "Marker";
			this.GetCheckBox8().UseVisualStyleBackColor = true;
			//
			//PictureBox2
			//
			this.GetPictureBox2().Image = (Image)resources.GetObject("PictureBox2.Image");
			this.GetPictureBox2().Location = new Point(15, 56);
			this.GetPictureBox2().Name = "PictureBox2";
			this.GetPictureBox2().Size = new Size(24, 24);
			this.GetPictureBox2().TabIndex = 3;
			this.GetPictureBox2().TabStop = false;
			//
			//CheckBox7
			//
			this.GetCheckBox7().AutoSize = true;
			this.GetCheckBox7().Location = new Point(47, 60);
			this.GetCheckBox7().Name = "CheckBox7";
			this.GetCheckBox7().Size = new Size(66, 17);
			this.GetCheckBox7().TabIndex = 2;
			this.GetCheckBox7().Text = "Gridline";
			this.GetCheckBox7().UseVisualStyleBackColor = true;
			//
			//PictureBox1
			//
			this.GetPictureBox1().Image = (Image)resources.GetObject("PictureBox1.Image");
			this.GetPictureBox1().Location = new Point(15, 27);
			this.GetPictureBox1().Name = "PictureBox1";
			this.GetPictureBox1().Size = new Size(24, 24);
			this.GetPictureBox1().TabIndex = 1;
			this.GetPictureBox1().TabStop = false;
			//
			//CheckBox6
			//
			this.GetCheckBox6().AutoSize = true;
			this.GetCheckBox6().Location = new Point(47, 31);
			this.GetCheckBox6().Name = "CheckBox6";
			this.GetCheckBox6().Size = new Size(68, 17);
			this.GetCheckBox6().TabIndex = 0;
			this.GetCheckBox6().Text = "Individual";
			this.GetCheckBox6().UseVisualStyleBackColor = true;
			//
			//CheckBox5
			//
			this.GetCheckBox5().AutoSize = true;
			this.GetCheckBox5().Location = new Point(17, 7);
			this.GetCheckBox5().Name = "CheckBox5";
			this.GetCheckBox5().Size = new Size(123, 17);
			this.GetCheckBox5().TabIndex = 5;
			this.GetCheckBox5().Text = "Enable Custom Color";
			this.GetCheckBox5().UseVisualStyleBackColor = true;
			//
			//Button5
			//
			this.GetButton5().Location = new Point(270, 294);
			this.GetButton5().Name = "Button5";
			this.GetButton5().Size = new Size(72, 27);
			this.GetButton5().TabIndex = 1;
			this.GetButton5().Text = "OK";
			this.GetButton5().UseVisualStyleBackColor = true;
			//
			//Button6
			//
			this.GetButton6().Location = new Point(348, 294);
			this.GetButton6().Name = "Button6";
			this.GetButton6().Size = new Size(72, 27);
			this.GetButton6().TabIndex = 2;
			this.GetButton6().Text = "Cancel";
			this.GetButton6().UseVisualStyleBackColor = true;
			//
			//SnapGridSetting
			//
			this.AutoScaleDimensions = new SizeF(6f, 13f);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.White;
			this.ClientSize = new Size(432, 327);
			this.Controls.Add(this.GetButton6());
			this.Controls.Add(this.GetButton5());
			this.Controls.Add(this.GetTabControl1());
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.Name = "SnapGridSetting";
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Text = "Workspace Setting";
			this.CancelButton = this.GetButton6();
			this.GetTabControl1().ResumeLayout(false);
			this.GetTabPage1().ResumeLayout(false);
			this.GetTabPage1().PerformLayout();
			((ISupportInitialize)this.GetPictureBox11()).EndInit();
			((ISupportInitialize)this.GetPictureBox10()).EndInit();
			this.GetGroupBox3().ResumeLayout(false);
			this.GetGroupBox3().PerformLayout();
			this.GetGroupBox2().ResumeLayout(false);
			this.GetGroupBox2().PerformLayout();
			this.GetGroupBox1().ResumeLayout(false);
			this.GetGroupBox1().PerformLayout();
			this.GetTabPage2().ResumeLayout(false);
			this.GetTabPage2().PerformLayout();
			this.GetGroupBox6().ResumeLayout(false);
			this.GetGroupBox6().PerformLayout();
			this.GetGroupBox5().ResumeLayout(false);
			this.GetGroupBox5().PerformLayout();
			this.GetGroupBox4().ResumeLayout(false);
			this.GetGroupBox4().PerformLayout();
			this.GetTabPage3().ResumeLayout(false);
			this.GetTabPage3().PerformLayout();
			this.GetGroupBox7().ResumeLayout(false);
			this.GetGroupBox7().PerformLayout();
			((ISupportInitialize)this.GetPictureBox9()).EndInit();
			((ISupportInitialize)this.GetPictureBox8()).EndInit();
			((ISupportInitialize)this.GetPictureBox7()).EndInit();
			((ISupportInitialize)this.GetPictureBox6()).EndInit();
			((ISupportInitialize)this.GetPictureBox5()).EndInit();
			((ISupportInitialize)this.GetPictureBox4()).EndInit();
			((ISupportInitialize)this.GetPictureBox3()).EndInit();
			((ISupportInitialize)this.GetPictureBox2()).EndInit();
			((ISupportInitialize)this.GetPictureBox1()).EndInit();
			this.ResumeLayout(false);

		}
		private void SnapGridSetting_Load(object sender, EventArgs e)
		{
			this.GetTextBox3().Text = Microsoft.VisualBasic.Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorSize", new object[0], null, null, null), null, "Z", new object[0], null, null, null)), "0.00");
			this.GetTextBox2().Text = Microsoft.VisualBasic.Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorSize", new object[0], null, null, null), null, "Y", new object[0], null, null, null)), "0.00");
			this.GetTextBox1().Text = Microsoft.VisualBasic.Strings.Format(RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorSize", new object[0], null, null, null), null, "X", new object[0], null, null, null)), "0.00");
			this.GetTextBox6().Text = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorSize", new object[0], null, null, null), null, "X", new object[0], null, null, null));
			this.GetTextBox5().Text = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorSize", new object[0], null, null, null), null, "Y", new object[0], null, null, null));
			this.GetTextBox4().Text = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorSize", new object[0], null, null, null), null, "Z", new object[0], null, null, null));
			if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_Spacing", new object[0], null, null, null), 0, false))
			{
				this.GetRadioButton1().Checked = true;
			}
			else
			{
				this.GetRadioButton2().Checked = true;
			}
			this.GetCheckBox1().Checked = Conversions.ToBoolean(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_AutoAdjust", new object[0], null, null, null));
			this.GetCheckBox2().Checked = Conversions.ToBoolean(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_DynEnlargeScreen", new object[0], null, null, null));
			this.GetPictureBox10().BackColor = Color.FromArgb(Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorColor", new object[0], null, null, null), null, "X", new object[0], null, null, null)), Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorColor", new object[0], null, null, null), null, "Y", new object[0], null, null, null)), Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorColor", new object[0], null, null, null), null, "Z", new object[0], null, null, null)));
			this.GetPictureBox11().BackColor = Color.FromArgb(Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorColor", new object[0], null, null, null), null, "X", new object[0], null, null, null)), Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorColor", new object[0], null, null, null), null, "Y", new object[0], null, null, null)), Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorColor", new object[0], null, null, null), null, "Z", new object[0], null, null, null)));
			this.GetComboBox3().SelectedIndex = Conversions.ToInteger(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MinorDash", new object[0], null, null, null));
			this.GetComboBox4().SelectedIndex = Conversions.ToInteger(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_MajorDash", new object[0], null, null, null));
			this.GetComboBox5().Items.Clear();
			object index = default, loopEnd = default;
			if (ObjectFlowControl.ForLoopControl.ForLoopInitObj(index, 0, Operators.SubtractObject(NewLateBinding.LateGet(NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_SnapState", new object[0], null, null, null), null, "SnapGrid_SnapQty", new object[0], null, null, null), 1), 1, ref loopEnd, ref index))
			{
				do
				{
					object[] arguments = new object[] { index };
					bool[] copyBack = new bool[] { true };
					object snapState = NewLateBinding.LateGet(global::A.D.A, null, "SnapGrid_SnapState", arguments, null, null, copyBack);
					if (copyBack[0])
					{
						index = RuntimeHelpers.GetObjectValue(arguments[0]);
					}
					this.GetComboBox5().Items.Add(RuntimeHelpers.GetObjectValue(snapState));
				}
				while (ObjectFlowControl.ForLoopControl.ForNextCheckObj(index, loopEnd, ref index));
			}
		}

		private void Button6_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void TabPage1_Click(object sender, EventArgs e)
		{

		}
		private void PictureBox11_Click(object sender, EventArgs e)
		{
			if (this.GetColorDialog1().ShowDialog() == DialogResult.OK)
			{
				this.GetPictureBox11().BackColor = this.GetColorDialog1().Color;
			}
		}

		private void PictureBox10_Click(object sender, EventArgs e)
		{
			if (this.GetColorDialog1().ShowDialog() == DialogResult.OK)
			{
				this.GetPictureBox10().BackColor = this.GetColorDialog1().Color;
			}
		}

		private void Button5_Click(object sender, EventArgs e)
		{
			ObjLib.Vector MinorSize = default(ObjLib.Vector);
			MinorSize.X = Conversion.Val(this.GetTextBox1().Text);
			MinorSize.Y = Conversion.Val(this.GetTextBox2().Text);
			MinorSize.Z = Conversion.Val(this.GetTextBox3().Text);
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MinorSize", new object[] {
			MinorSize}, null, null);
			ObjLib.Vector MajorSize = default(ObjLib.Vector);
			MajorSize.X = Conversion.Val(this.GetTextBox6().Text);
			MajorSize.Y = Conversion.Val(this.GetTextBox5().Text);
			MajorSize.Z = Conversion.Val(this.GetTextBox4().Text);
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MajorSize", new object[] {
			MajorSize}, null, null);
			if (this.GetRadioButton1().Checked)
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_Spacing", new object[] {
				0}, null, null);
			}
			else
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_Spacing", new object[] {
				1}, null, null);
			}
			if (this.GetCheckBox1().Checked)
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_AutoAdjust", new object[] {
				true}, null, null);
			}
			else
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_AutoAdjust", new object[] {
				false}, null, null);
			}
			if (this.GetCheckBox2().Checked)
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_DynEnlargeScreen", new object[] {
				true}, null, null);
			}
			else
			{
				NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_DynEnlargeScreen", new object[] {
				false}, null, null);
			}
			ObjLib.Vector NewMinorColor = default(ObjLib.Vector);
			NewMinorColor.X = (this.GetPictureBox10().BackColor).R;
			NewMinorColor.Y = (this.GetPictureBox10().BackColor).G;
			NewMinorColor.Z = (this.GetPictureBox10().BackColor).B;
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MinorColor", new object[] {
			NewMinorColor}, null, null);
			ObjLib.Vector NewMajorColor = default(ObjLib.Vector);
			NewMajorColor.X = (this.GetPictureBox11().BackColor).R;
			NewMajorColor.Y = (this.GetPictureBox11().BackColor).G;
			NewMajorColor.Z = (this.GetPictureBox11().BackColor).B;
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MajorColor", new object[] {
			NewMajorColor}, null, null);
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MinorDash", new object[] {
			this.GetComboBox3().SelectedIndex}, null, null);
			NewLateBinding.LateSet(global::A.D.A, null, "SnapGrid_MajorDash", new object[] {
			this.GetComboBox4().SelectedIndex}, null, null);
			NewLateBinding.LateCall(global::A.D.A, null, "SnapGrid_Applies", new object[0], null, null, null, true);
			NewLateBinding.LateCall(global::A.D.A, null, "SnapGrid_Dynamic", new object[0], null, null, null, true);
			this.Close();
		}
	}
}
