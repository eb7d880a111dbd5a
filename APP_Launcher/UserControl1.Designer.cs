using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace APP_Launcher
{
    [DesignerGenerated()]
    public class UserControl1 : System.Windows.Forms.UserControl
    {
        private System.ComponentModel.IContainer components;

        // UserControl overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null) components.Dispose();
            }
            finally { base.Dispose(disposing); }
        }

        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            CircleProgressBar_Target = new CircleProgressBar();
            SuspendLayout();
            // 
            // CircleProgressBar_Target
            // 
            CircleProgressBar_Target.BackColor = Color.LightBlue;
            CircleProgressBar_Target.ForeColor = Color.DodgerBlue;
            CircleProgressBar_Target.Location = new Point(5, 5);
            CircleProgressBar_Target.Dock = DockStyle.Fill;
            CircleProgressBar_Target.Name = "CircleProgressBar_Target";
            CircleProgressBar_Target.Size = new Size(300, 300);
            CircleProgressBar_Target.TabIndex = 2;
            CircleProgressBar_Target.Value = 42;
            // 
            // UserControl1
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.Font;
            Name = "UserControl1";
            Size = new Size(458, 337);
            Controls.Add(CircleProgressBar_Target);
            ResumeLayout(false);
        }

        public UserControl1() => InitializeComponent();

        private CircleProgressBar _CircleProgressBar_Target;

        internal virtual CircleProgressBar CircleProgressBar_Target
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            get
            {
                return _CircleProgressBar_Target;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _CircleProgressBar_Target = value;
            }
        }
    }
}
