using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO.Ports;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using LicenseGuard;
using StringResources;

namespace PLCAP
{
	[DesignerGenerated]
	public class PropertyForm : Form
	{
        private IContainer components;

        [AccessedThroughProperty("PropertyGrid1")]
		private PropertyGrid _PropertyGrid1;

		[AccessedThroughProperty("SerialPort1")]
		private SerialPort _SerialPort1;

		public PropertyForm()
		{
            ExpiryChecker.CheckExpiry();
            Load += (System.EventHandler)PropertyForm_Load;
			InitializeComponent();
		}

		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			
			try
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			components = new Container();
            ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(PropertyForm));
			PropertyGrid1 = new PropertyGrid();
			SetSerialPort(new SerialPort(this.components));
			SuspendLayout();
			this.PropertyGrid1.Dock = DockStyle.Fill;
			this.PropertyGrid1.Location = new Point(0, 0);
			this.PropertyGrid1.Name = "PropertyGrid1";
			this.PropertyGrid1.Size = new Size(369, 444);
			this.PropertyGrid1.TabIndex = 0;
			PropertyGrid1.ToolbarVisible = false;
			this.AutoScaleDimensions = new SizeF(6f, 12f);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.ClientSize = new Size(369, 444);
			base.Controls.Add(PropertyGrid1);
			this.Icon = (Icon)componentResourceManager.GetObject("$this.Icon");
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "PropertyForm";
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = StringLookup.GetString(53098);
			base.ResumeLayout(false);
		}

		internal virtual PropertyGrid PropertyGrid1
		{
			get
			{
				return this._PropertyGrid1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._PropertyGrid1 = value;
			}
		}

		[SpecialName]
		internal virtual SerialPort GetSerialPort()
		{
			return this._SerialPort1;
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		[SpecialName]
		internal virtual void SetSerialPort(System.IO.Ports.SerialPort WithEventsValue)
		{
			this._SerialPort1 = WithEventsValue;
		}

		private void PropertyForm_Load(object sender, EventArgs e)
		{
			if (Information.IsNothing(RuntimeHelpers.GetObjectValue(PropertyGrid1.SelectedObject)))
			{
				Close();
			}
		}

		public void SetObj(ref object Obj)
		{
			PropertyGrid1.SelectedObject = RuntimeHelpers.GetObjectValue(Obj);
		}
	}
}
