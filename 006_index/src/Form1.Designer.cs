using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace index
{
    partial class Form1
    {
        private System.ComponentModel.IContainer components;
        public ToolTip ToolTip1;

        [AccessedThroughProperty(nameof(DeleteButton))]
        private Button _DeleteButton;
        [AccessedThroughProperty(nameof(HelpButton_Renamed))]
        private Button _HelpButton_Renamed;
        [AccessedThroughProperty(nameof(IndexText))]
        private TextBox _IndexText;
        [AccessedThroughProperty(nameof(Label2))]
        private System.Windows.Forms.Label _Label2;
        [AccessedThroughProperty(nameof(DynaPlot1))]
        private DynaPlot.DynaPlot _DynaPlot1;

        [STAThread]
        public static void Main()
        {
            Application.Run(My.MyProject.Forms.Form1);
        }

        protected override void Dispose(bool Disposing)
        {
            if (Disposing)
            {
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(Disposing);
        }

        public virtual Button DeleteButton
        {
            [DebuggerNonUserCode]
            get
            {
                return _DeleteButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                if (_DeleteButton != null)
                    _DeleteButton.Click -= DeleteButton_Click;
                _DeleteButton = value;
                if (_DeleteButton != null)
                    _DeleteButton.Click += DeleteButton_Click;
            }
        }

        public virtual Button HelpButton_Renamed
        {
            [DebuggerNonUserCode]
            get
            {
                return _HelpButton_Renamed;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                if (_HelpButton_Renamed != null)
                    _HelpButton_Renamed.Click -= HelpButton_Renamed_Click;
                _HelpButton_Renamed = value;
                if (_HelpButton_Renamed != null)
                    _HelpButton_Renamed.Click += HelpButton_Renamed_Click;
            }
        }

        public virtual TextBox IndexText
        {
            [DebuggerNonUserCode]
            get
            {
                return _IndexText;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                _IndexText = value;
            }
        }

        public virtual System.Windows.Forms.Label Label2
        {
            [DebuggerNonUserCode]
            get
            {
                return _Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                _Label2 = value;
            }
        }

        internal virtual DynaPlot.DynaPlot DynaPlot1
        {
            [DebuggerNonUserCode]
            get
            {
                return _DynaPlot1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                _DynaPlot1 = value;
            }
        }

        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            ToolTip1 = new ToolTip(components);
            DeleteButton = new Button();
            HelpButton_Renamed = new Button();
            IndexText = new TextBox();
            Label2 = new System.Windows.Forms.Label();
            DynaPlot1 = new DynaPlot.DynaPlot();
            SuspendLayout();
            // 
            // DeleteButton
            // 
            DeleteButton.BackColor = System.Drawing.SystemColors.Control;
            DeleteButton.Cursor = System.Windows.Forms.Cursors.Default;
            DeleteButton.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
            DeleteButton.ForeColor = System.Drawing.SystemColors.ControlText;
            DeleteButton.Location = new System.Drawing.Point(128, 0);
            DeleteButton.Name = "DeleteButton";
            DeleteButton.RightToLeft = RightToLeft.No;
            DeleteButton.Size = new System.Drawing.Size(65, 25);
            DeleteButton.TabIndex = 3;
            DeleteButton.Text = "Delete";
            // 
            // HelpButton_Renamed
            // 
            HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control;
            HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default;
            HelpButton_Renamed.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
            HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText;
            HelpButton_Renamed.Location = new System.Drawing.Point(224, 0);
            HelpButton_Renamed.Name = "HelpButton_Renamed";
            HelpButton_Renamed.RightToLeft = RightToLeft.No;
            HelpButton_Renamed.Size = new System.Drawing.Size(65, 25);
            HelpButton_Renamed.TabIndex = 1;
            HelpButton_Renamed.Text = "Help";
            // 
            // IndexText
            // 
            IndexText.AcceptsReturn = true;
            IndexText.AutoSize = false;
            IndexText.BackColor = System.Drawing.SystemColors.Window;
            IndexText.Cursor = System.Windows.Forms.Cursors.IBeam;
            IndexText.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
            IndexText.ForeColor = System.Drawing.SystemColors.WindowText;
            IndexText.Location = new System.Drawing.Point(64, 3);
            IndexText.MaxLength = 0;
            IndexText.Name = "IndexText";
            IndexText.RightToLeft = RightToLeft.No;
            IndexText.Size = new System.Drawing.Size(33, 19);
            IndexText.TabIndex = 0;
            IndexText.Text = "2";
            // 
            // Label2
            // 
            Label2.BackColor = System.Drawing.SystemColors.Control;
            Label2.Cursor = System.Windows.Forms.Cursors.Default;
            Label2.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
            Label2.ForeColor = System.Drawing.SystemColors.ControlText;
            Label2.Location = new System.Drawing.Point(0, 4);
            Label2.Name = "Label2";
            Label2.RightToLeft = RightToLeft.No;
            Label2.Size = new System.Drawing.Size(57, 17);
            Label2.TabIndex = 2;
            Label2.Text = "Item No.";
            // 
            // DynaPlot1
            // 
            DynaPlot1.Axes.XAxis.StringFrom = "-1,1";
            DynaPlot1.Axes.XAxis.TimeFormat = "d\nT";
            DynaPlot1.Axes.Y1Axis.StringFrom = "-21";
            DynaPlot1.Axes.Y1Axis.StringTo = "220";
            DynaPlot1.Axes.Y1Axis.TimeFormat = "d\nT";
            DynaPlot1.Axes.Y1Axis.Visible = false;
            DynaPlot1.Axes.YAxis.StringFrom = "-1,1";
            DynaPlot1.Axes.YAxis.TimeFormat = "d\nT";
            DynaPlot1.Chart.Background.Bitmap = "";
            DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control;
            DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight;
            DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption;
            DynaPlot1.Chart.Border.MaxWidth = 4;
            DynaPlot1.Chart.Border.SizingFactor = 30;
            DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Raised;
            DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Raised;
            DynaPlot1.Chart.TextDescriptor.Cursor.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText;
            DynaPlot1.Chart.TextDescriptor.Legend.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.Title.Bold = false;
            DynaPlot1.Chart.TextDescriptor.Title.SizingFactor = 80;
            DynaPlot1.Chart.TextDescriptor.Title.Text = "Title";
            DynaPlot1.Chart.TextDescriptor.XNumbers.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.XText.Bold = false;
            DynaPlot1.Chart.TextDescriptor.XText.MaxFontSize = 25;
            DynaPlot1.Chart.TextDescriptor.XText.SizingFactor = 60;
            DynaPlot1.Chart.TextDescriptor.XText.Text = "XText";
            DynaPlot1.Chart.TextDescriptor.XUnit.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.XUnit.Text = "XUnit";
            DynaPlot1.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.Y1Text.Orientation = -90;
            DynaPlot1.Chart.TextDescriptor.Y1Text.SizingFactor = 60;
            DynaPlot1.Chart.TextDescriptor.Y1Text.Text = "Y1Text";
            DynaPlot1.Chart.TextDescriptor.Y1Unit.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit";
            DynaPlot1.Chart.TextDescriptor.YNumbers.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.YText.Orientation = 90;
            DynaPlot1.Chart.TextDescriptor.YText.SizingFactor = 60;
            DynaPlot1.Chart.TextDescriptor.YText.Text = "YText";
            DynaPlot1.Chart.TextDescriptor.YUnit.SizingFactor = 20;
            DynaPlot1.Chart.TextDescriptor.YUnit.Text = "YUnit";
            DynaPlot1.Legend.EnableSelection = true;
            ((Control)DynaPlot1).Location = new System.Drawing.Point(0, 40);
            DynaPlot1.Logo = "";
            ((Control)DynaPlot1).Name = "DynaPlot1";
            DynaPlot1.Plot.Background.Bitmap = "";
            DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black;
            DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight;
            DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue;
            DynaPlot1.Plot.Border.MaxWidth = 4;
            DynaPlot1.Plot.Border.SizingFactor = 40;
            DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Sunken;
            DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Sunken;
            ((Control)DynaPlot1).Size = new System.Drawing.Size(560, 304);
            ((Control)DynaPlot1).TabIndex = 4;
            // 
            // Form1
            // 
            AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            ClientSize = new System.Drawing.Size(578, 363);
            Controls.AddRange(new Control[] { DynaPlot1, DeleteButton, HelpButton_Renamed, IndexText, Label2 });
            Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
            Location = new System.Drawing.Point(4, 23);
            Name = "Form1";
            Text = "Index";
            ResumeLayout(false);
        }
    }
}
