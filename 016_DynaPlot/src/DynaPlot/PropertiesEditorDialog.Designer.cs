namespace DynaPlot
{
	public partial class PropertiesEditorDialog
	{
		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.tabControl = new System.Windows.Forms.TabControl();
			this.tabPage1 = new System.Windows.Forms.TabPage();
			this.tabPage2 = new System.Windows.Forms.TabPage();
			this.tabPage3 = new System.Windows.Forms.TabPage();
			this.tabPage4 = new System.Windows.Forms.TabPage();
			this.tabPage5 = new System.Windows.Forms.TabPage();
			this.tabPage6 = new System.Windows.Forms.TabPage();
			this.tabPage7 = new System.Windows.Forms.TabPage();
			this.tabPage8 = new System.Windows.Forms.TabPage();
			this.button1 = new System.Windows.Forms.Button();
			this.button2 = new System.Windows.Forms.Button();
			this.button3 = new System.Windows.Forms.Button();
			this.button4 = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.label1 = new System.Windows.Forms.Label();
			this.chartBorderTypeComboBox = new System.Windows.Forms.ComboBox();
			this.chartBorderTypeHighlightComboBox = new System.Windows.Forms.ComboBox();
			this.label2 = new System.Windows.Forms.Label();
			this.chartBorderColorButton = new System.Windows.Forms.Button();
			this.chartBorderHighlightColorButton = new System.Windows.Forms.Button();
			this.label3 = new System.Windows.Forms.Label();
			this.chartBorderMaxWidthTextBox = new System.Windows.Forms.TextBox();
			this.label4 = new System.Windows.Forms.Label();
			this.chartBorderSizingFactorTextBox = new System.Windows.Forms.TextBox();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.chartBackgroundColorButton = new System.Windows.Forms.Button();
			this.chartTransparentCheckBox = new System.Windows.Forms.CheckBox();
			this.groupBox3 = new System.Windows.Forms.GroupBox();
			this.chartBitmapTextBox = new System.Windows.Forms.TextBox();
			this.button5 = new System.Windows.Forms.Button();
			this.chartStretchBitmapCheckBox = new System.Windows.Forms.CheckBox();
			this.groupBox4 = new System.Windows.Forms.GroupBox();
			this.label6 = new System.Windows.Forms.Label();
			this.plotBorderTypeComboBox = new System.Windows.Forms.ComboBox();
			this.plotBorderColorButton = new System.Windows.Forms.Button();
			this.label7 = new System.Windows.Forms.Label();
			this.plotBorderMaxWidthTextBox = new System.Windows.Forms.TextBox();
			this.label5 = new System.Windows.Forms.Label();
			this.plotBorderSizingFactorTextBox = new System.Windows.Forms.TextBox();
			this.groupBox5 = new System.Windows.Forms.GroupBox();
			this.plotBackgroundColorButton = new System.Windows.Forms.Button();
			this.plotTransparentCheckBox = new System.Windows.Forms.CheckBox();
			this.groupBox6 = new System.Windows.Forms.GroupBox();
			this.plotBitmapTextBox = new System.Windows.Forms.TextBox();
			this.button6 = new System.Windows.Forms.Button();
			this.plotStretchBitmapCheckBox = new System.Windows.Forms.CheckBox();
			this.label14 = new System.Windows.Forms.Label();
			this.axisComboBox = new System.Windows.Forms.ComboBox();
			this.axisVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.labelsCenterAlignedCheckBox = new System.Windows.Forms.CheckBox();
			this.tickMarksCheckBox = new System.Windows.Forms.CheckBox();
			this.label10 = new System.Windows.Forms.Label();
			this.annotationComboBox = new System.Windows.Forms.ComboBox();
			this.label11 = new System.Windows.Forms.Label();
			this.scaleTypeComboBox = new System.Windows.Forms.ComboBox();
			this.label9 = new System.Windows.Forms.Label();
			this.gridTypeComboBox = new System.Windows.Forms.ComboBox();
			this.label12 = new System.Windows.Forms.Label();
			this.fromTextBox = new System.Windows.Forms.TextBox();
			this.fromDateTimePicker = new System.Windows.Forms.DateTimePicker();
			this.label13 = new System.Windows.Forms.Label();
			this.toTextBox = new System.Windows.Forms.TextBox();
			this.toDateTimePicker = new System.Windows.Forms.DateTimePicker();
			this.label8 = new System.Windows.Forms.Label();
			this.timeFormatTextBox = new System.Windows.Forms.TextBox();
			this.label23 = new System.Windows.Forms.Label();
			this.textDescriptorComboBox = new System.Windows.Forms.ComboBox();
			this.label22 = new System.Windows.Forms.Label();
			this.descriptorTextTextBox = new System.Windows.Forms.TextBox();
			this.label21 = new System.Windows.Forms.Label();
			this.fontNameComboBox = new System.Windows.Forms.ComboBox();
			this.label20 = new System.Windows.Forms.Label();
			this.orientationTextBox = new System.Windows.Forms.TextBox();
			this.label19 = new System.Windows.Forms.Label();
			this.minFontSizeTextBox = new System.Windows.Forms.TextBox();
			this.label18 = new System.Windows.Forms.Label();
			this.maxFontSizeTextBox = new System.Windows.Forms.TextBox();
			this.label15 = new System.Windows.Forms.Label();
			this.textSizingFactorTextBox = new System.Windows.Forms.TextBox();
			this.label17 = new System.Windows.Forms.Label();
			this.textColorButton = new System.Windows.Forms.Button();
			this.label16 = new System.Windows.Forms.Label();
			this.textBackgroundColorButton = new System.Windows.Forms.Button();
			this.textBackgroundTransparentCheckBox = new System.Windows.Forms.CheckBox();
			this.textVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.textBoldCheckBox = new System.Windows.Forms.CheckBox();
			this.groupBox7 = new System.Windows.Forms.GroupBox();
			this.label33 = new System.Windows.Forms.Label();
			this.label34 = new System.Windows.Forms.Label();
			this.label35 = new System.Windows.Forms.Label();
			this.label32 = new System.Windows.Forms.Label();
			this.xMajorColorButton = new System.Windows.Forms.Button();
			this.xMajorWidthTextBox = new System.Windows.Forms.TextBox();
			this.xMajorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.label31 = new System.Windows.Forms.Label();
			this.xMinorColorButton = new System.Windows.Forms.Button();
			this.xMinorWidthTextBox = new System.Windows.Forms.TextBox();
			this.xMinorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.label27 = new System.Windows.Forms.Label();
			this.yMajorColorButton = new System.Windows.Forms.Button();
			this.yMajorWidthTextBox = new System.Windows.Forms.TextBox();
			this.yMajorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.label26 = new System.Windows.Forms.Label();
			this.yMinorColorButton = new System.Windows.Forms.Button();
			this.yMinorWidthTextBox = new System.Windows.Forms.TextBox();
			this.yMinorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.label25 = new System.Windows.Forms.Label();
			this.y1MajorColorButton = new System.Windows.Forms.Button();
			this.y1MajorWidthTextBox = new System.Windows.Forms.TextBox();
			this.y1MajorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.label24 = new System.Windows.Forms.Label();
			this.y1MinorColorButton = new System.Windows.Forms.Button();
			this.y1MinorWidthTextBox = new System.Windows.Forms.TextBox();
			this.y1MinorStyleComboBox = new System.Windows.Forms.ComboBox();
			this.groupBox8 = new System.Windows.Forms.GroupBox();
			this.label36 = new System.Windows.Forms.Label();
			this.activeCursorColorButton = new System.Windows.Forms.Button();
			this.label37 = new System.Windows.Forms.Label();
			this.inactiveCursorColorButton = new System.Windows.Forms.Button();
			this.label38 = new System.Windows.Forms.Label();
			this.labelAxisComboBox = new System.Windows.Forms.ComboBox();
			this.label39 = new System.Windows.Forms.Label();
			this.label40 = new System.Windows.Forms.Label();
			this.label41 = new System.Windows.Forms.Label();
			this.label42 = new System.Windows.Forms.Label();
			this.label43 = new System.Windows.Forms.Label();
			this.labelTextsListBox = new System.Windows.Forms.ListBox();
			this.labelPositionsListBox = new System.Windows.Forms.ListBox();
			this.labelGridLinesListBox = new System.Windows.Forms.ListBox();
			this.labelTickMarksListBox = new System.Windows.Forms.ListBox();
			this.labelPrioritiesListBox = new System.Windows.Forms.ListBox();
			this.labelTextTextBox = new System.Windows.Forms.TextBox();
			this.labelPositionTextBox = new System.Windows.Forms.TextBox();
			this.labelGridLineComboBox = new System.Windows.Forms.ComboBox();
			this.labelTickMarkComboBox = new System.Windows.Forms.ComboBox();
			this.labelPriorityCheckBox = new System.Windows.Forms.CheckBox();
			this.button7 = new System.Windows.Forms.Button();
			this.button8 = new System.Windows.Forms.Button();
			this.button9 = new System.Windows.Forms.Button();
			this.button10 = new System.Windows.Forms.Button();
			this.groupBox10 = new System.Windows.Forms.GroupBox();
			this.dataCurveStylesListBox = new DataSeries.LineStyleListBox();
			this.label44 = new System.Windows.Forms.Label();
			this.dataCurveStyleComboBox = new System.Windows.Forms.ComboBox();
			this.dataCurveWidthComboBox = new System.Windows.Forms.ComboBox();
			this.dataCurveColorButton = new System.Windows.Forms.Button();
			this.button11 = new System.Windows.Forms.Button();
			this.button12 = new System.Windows.Forms.Button();
			this.groupBox9 = new System.Windows.Forms.GroupBox();
			this.toleranceCurveStylesListBox = new DataSeries.LineStyleListBox();
			this.label45 = new System.Windows.Forms.Label();
			this.toleranceCurveStyleComboBox = new System.Windows.Forms.ComboBox();
			this.toleranceCurveWidthComboBox = new System.Windows.Forms.ComboBox();
			this.toleranceCurveColorButton = new System.Windows.Forms.Button();
			this.button13 = new System.Windows.Forms.Button();
			this.button14 = new System.Windows.Forms.Button();
			this.groupBox11 = new System.Windows.Forms.GroupBox();
			this.logoTextBox = new System.Windows.Forms.TextBox();
			this.button15 = new System.Windows.Forms.Button();
			this.groupBox12 = new System.Windows.Forms.GroupBox();
			this.button17 = new System.Windows.Forms.Button();
			this.button18 = new System.Windows.Forms.Button();
			this.button16 = new System.Windows.Forms.Button();
			this.colorDialog = new System.Windows.Forms.ColorDialog();
			this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
			this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
			this.tabControl.SuspendLayout();
			this.tabPage1.SuspendLayout();
			this.tabPage2.SuspendLayout();
			this.tabPage3.SuspendLayout();
			this.tabPage4.SuspendLayout();
			this.tabPage5.SuspendLayout();
			this.tabPage6.SuspendLayout();
			this.tabPage7.SuspendLayout();
			this.tabPage8.SuspendLayout();
			this.groupBox1.SuspendLayout();
			this.groupBox2.SuspendLayout();
			this.groupBox3.SuspendLayout();
			this.groupBox4.SuspendLayout();
			this.groupBox5.SuspendLayout();
			this.groupBox6.SuspendLayout();
			this.groupBox7.SuspendLayout();
			this.groupBox8.SuspendLayout();
			this.groupBox10.SuspendLayout();
			this.groupBox9.SuspendLayout();
			this.groupBox11.SuspendLayout();
			this.groupBox12.SuspendLayout();
			this.SuspendLayout();
			// 
			// tabControl
			// 
			this.tabControl.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.tabPage1,
				this.tabPage2,
				this.tabPage3,
				this.tabPage4,
				this.tabPage5,
				this.tabPage6,
				this.tabPage7,
				this.tabPage8});
			this.tabControl.Location = new System.Drawing.Point(8, 8);
			this.tabControl.Name = "tabControl";
			this.tabControl.SelectedIndex = 0;
			this.tabControl.Size = new System.Drawing.Size(464, 344);
			this.tabControl.TabIndex = 0;
			// 
			// tabPage1
			// 
			this.tabPage1.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.groupBox1,
				this.groupBox2,
				this.groupBox3});
			this.tabPage1.Location = new System.Drawing.Point(4, 22);
			this.tabPage1.Name = "tabPage1";
			this.tabPage1.Size = new System.Drawing.Size(456, 318);
			this.tabPage1.TabIndex = 0;
			this.tabPage1.Text = "Chart";
			// 
			// tabPage2
			// 
			this.tabPage2.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.groupBox4,
				this.groupBox5,
				this.groupBox6});
			this.tabPage2.Location = new System.Drawing.Point(4, 22);
			this.tabPage2.Name = "tabPage2";
			this.tabPage2.Size = new System.Drawing.Size(456, 318);
			this.tabPage2.TabIndex = 1;
			this.tabPage2.Text = "Plot";
			// 
			// tabPage3
			// 
			this.tabPage3.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label14,
				this.axisComboBox,
				this.axisVisibleCheckBox,
				this.labelsCenterAlignedCheckBox,
				this.tickMarksCheckBox,
				this.label10,
				this.annotationComboBox,
				this.label11,
				this.scaleTypeComboBox,
				this.label9,
				this.gridTypeComboBox,
				this.label12,
				this.fromTextBox,
				this.fromDateTimePicker,
				this.label13,
				this.toTextBox,
				this.toDateTimePicker,
				this.label8,
				this.timeFormatTextBox});
			this.tabPage3.Location = new System.Drawing.Point(4, 22);
			this.tabPage3.Name = "tabPage3";
			this.tabPage3.Size = new System.Drawing.Size(456, 318);
			this.tabPage3.TabIndex = 2;
			this.tabPage3.Text = "Axes";
			// 
			// tabPage4
			// 
			this.tabPage4.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label23,
				this.textDescriptorComboBox,
				this.label22,
				this.descriptorTextTextBox,
				this.label21,
				this.fontNameComboBox,
				this.label20,
				this.orientationTextBox,
				this.label19,
				this.minFontSizeTextBox,
				this.label18,
				this.maxFontSizeTextBox,
				this.label15,
				this.textSizingFactorTextBox,
				this.label17,
				this.textColorButton,
				this.label16,
				this.textBackgroundColorButton,
				this.textBackgroundTransparentCheckBox,
				this.textVisibleCheckBox,
				this.textBoldCheckBox});
			this.tabPage4.Location = new System.Drawing.Point(4, 22);
			this.tabPage4.Name = "tabPage4";
			this.tabPage4.Size = new System.Drawing.Size(456, 318);
			this.tabPage4.TabIndex = 3;
			this.tabPage4.Text = "Texts";
			// 
			// tabPage5
			// 
			this.tabPage5.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.groupBox7,
				this.groupBox8});
			this.tabPage5.Location = new System.Drawing.Point(4, 22);
			this.tabPage5.Name = "tabPage5";
			this.tabPage5.Size = new System.Drawing.Size(456, 318);
			this.tabPage5.TabIndex = 4;
			this.tabPage5.Text = "Pens";
			// 
			// tabPage6
			// 
			this.tabPage6.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label38,
				this.labelAxisComboBox,
				this.label39,
				this.label40,
				this.label41,
				this.label42,
				this.label43,
				this.labelTextsListBox,
				this.labelPositionsListBox,
				this.labelGridLinesListBox,
				this.labelTickMarksListBox,
				this.labelPrioritiesListBox,
				this.labelTextTextBox,
				this.labelPositionTextBox,
				this.labelGridLineComboBox,
				this.labelTickMarkComboBox,
				this.labelPriorityCheckBox,
				this.button7,
				this.button8,
				this.button9,
				this.button10});
			this.tabPage6.Location = new System.Drawing.Point(4, 22);
			this.tabPage6.Name = "tabPage6";
			this.tabPage6.Size = new System.Drawing.Size(456, 318);
			this.tabPage6.TabIndex = 5;
			this.tabPage6.Text = "Labels";
			// 
			// tabPage7
			// 
			this.tabPage7.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.groupBox10,
				this.groupBox9});
			this.tabPage7.Location = new System.Drawing.Point(4, 22);
			this.tabPage7.Name = "tabPage7";
			this.tabPage7.Size = new System.Drawing.Size(456, 318);
			this.tabPage7.TabIndex = 6;
			this.tabPage7.Text = "Curve pens";
			// 
			// tabPage8
			// 
			this.tabPage8.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.groupBox11,
				this.groupBox12,
				this.button16});
			this.tabPage8.Location = new System.Drawing.Point(4, 22);
			this.tabPage8.Name = "tabPage8";
			this.tabPage8.Size = new System.Drawing.Size(456, 318);
			this.tabPage8.TabIndex = 7;
			this.tabPage8.Text = "Logo and skins";
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(152, 360);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(75, 23);
			this.button1.TabIndex = 1;
			this.button1.Text = "OK";
			this.button1.Click += new System.EventHandler(this.okButton_Click);
			// 
			// button2
			// 
			this.button2.Location = new System.Drawing.Point(232, 360);
			this.button2.Name = "button2";
			this.button2.Size = new System.Drawing.Size(75, 23);
			this.button2.TabIndex = 2;
			this.button2.Text = "Cancel";
			this.button2.Click += new System.EventHandler(this.cancelButton_Click);
			// 
			// button3
			// 
			this.button3.Location = new System.Drawing.Point(312, 360);
			this.button3.Name = "button3";
			this.button3.Size = new System.Drawing.Size(75, 23);
			this.button3.TabIndex = 3;
			this.button3.Text = "Apply";
			this.button3.Click += new System.EventHandler(this.applyButton_Click);
			// 
			// button4
			// 
			this.button4.Location = new System.Drawing.Point(392, 360);
			this.button4.Name = "button4";
			this.button4.Size = new System.Drawing.Size(75, 23);
			this.button4.TabIndex = 4;
			this.button4.Text = "Help";
			this.button4.Click += new System.EventHandler(this.helpButton_Click);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label1,
				this.chartBorderTypeComboBox,
				this.chartBorderTypeHighlightComboBox,
				this.label2,
				this.chartBorderColorButton,
				this.chartBorderHighlightColorButton,
				this.label3,
				this.chartBorderMaxWidthTextBox,
				this.label4,
				this.chartBorderSizingFactorTextBox});
			this.groupBox1.Location = new System.Drawing.Point(8, 8);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(440, 136);
			this.groupBox1.TabIndex = 5;
			this.groupBox1.Text = "Border";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(12, 24);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(100, 16);
			this.label1.Text = "Type / highlight";
			// 
			// chartBorderTypeComboBox
			// 
			this.chartBorderTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.chartBorderTypeComboBox.Items.AddRange(new object[] {
				"None",
				"Raised",
				"Sunken",
				"Plain",
				"EtchedOut",
				"EtchedIn",
				"FrameOut",
				"FrameIn"});
			this.chartBorderTypeComboBox.Location = new System.Drawing.Point(120, 20);
			this.chartBorderTypeComboBox.Name = "chartBorderTypeComboBox";
			this.chartBorderTypeComboBox.Size = new System.Drawing.Size(140, 21);
			this.chartBorderTypeComboBox.TabIndex = 6;
			// 
			// chartBorderTypeHighlightComboBox
			// 
			this.chartBorderTypeHighlightComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.chartBorderTypeHighlightComboBox.Items.AddRange(new object[] {
				"None",
				"Raised",
				"Sunken",
				"Plain",
				"EtchedOut",
				"EtchedIn",
				"FrameOut",
				"FrameIn"});
			this.chartBorderTypeHighlightComboBox.Location = new System.Drawing.Point(272, 20);
			this.chartBorderTypeHighlightComboBox.Name = "chartBorderTypeHighlightComboBox";
			this.chartBorderTypeHighlightComboBox.Size = new System.Drawing.Size(140, 21);
			this.chartBorderTypeHighlightComboBox.TabIndex = 7;
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(12, 56);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(100, 16);
			this.label2.Text = "Color / highlight";
			// 
			// chartBorderColorButton
			// 
			this.chartBorderColorButton.Location = new System.Drawing.Point(120, 52);
			this.chartBorderColorButton.Name = "chartBorderColorButton";
			this.chartBorderColorButton.Size = new System.Drawing.Size(140, 23);
			this.chartBorderColorButton.TabIndex = 8;
			this.chartBorderColorButton.Click += new System.EventHandler(this.chartBorderColorButton_Click);
			// 
			// chartBorderHighlightColorButton
			// 
			this.chartBorderHighlightColorButton.Location = new System.Drawing.Point(272, 52);
			this.chartBorderHighlightColorButton.Name = "chartBorderHighlightColorButton";
			this.chartBorderHighlightColorButton.Size = new System.Drawing.Size(140, 23);
			this.chartBorderHighlightColorButton.TabIndex = 9;
			this.chartBorderHighlightColorButton.Click += new System.EventHandler(this.chartBorderHighlightColorButton_Click);
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(12, 84);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(100, 16);
			this.label3.Text = "Max. width";
			// 
			// chartBorderMaxWidthTextBox
			// 
			this.chartBorderMaxWidthTextBox.Location = new System.Drawing.Point(120, 82);
			this.chartBorderMaxWidthTextBox.Name = "chartBorderMaxWidthTextBox";
			this.chartBorderMaxWidthTextBox.Size = new System.Drawing.Size(60, 20);
			this.chartBorderMaxWidthTextBox.TabIndex = 10;
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(12, 108);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(100, 16);
			this.label4.Text = "Sizing factor";
			// 
			// chartBorderSizingFactorTextBox
			// 
			this.chartBorderSizingFactorTextBox.Location = new System.Drawing.Point(120, 106);
			this.chartBorderSizingFactorTextBox.Name = "chartBorderSizingFactorTextBox";
			this.chartBorderSizingFactorTextBox.Size = new System.Drawing.Size(60, 20);
			this.chartBorderSizingFactorTextBox.TabIndex = 11;
			// 
			// groupBox2
			// 
			this.groupBox2.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.chartBackgroundColorButton,
				this.chartTransparentCheckBox});
			this.groupBox2.Location = new System.Drawing.Point(8, 152);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(440, 56);
			this.groupBox2.TabIndex = 12;
			this.groupBox2.Text = "Background color";
			// 
			// chartBackgroundColorButton
			// 
			this.chartBackgroundColorButton.Location = new System.Drawing.Point(12, 20);
			this.chartBackgroundColorButton.Name = "chartBackgroundColorButton";
			this.chartBackgroundColorButton.Size = new System.Drawing.Size(140, 23);
			this.chartBackgroundColorButton.TabIndex = 13;
			this.chartBackgroundColorButton.Click += new System.EventHandler(this.chartBackgroundColorButton_Click);
			// 
			// chartTransparentCheckBox
			// 
			this.chartTransparentCheckBox.Location = new System.Drawing.Point(172, 22);
			this.chartTransparentCheckBox.Name = "chartTransparentCheckBox";
			this.chartTransparentCheckBox.Size = new System.Drawing.Size(150, 20);
			this.chartTransparentCheckBox.TabIndex = 14;
			this.chartTransparentCheckBox.Text = "Transparent";
			// 
			// groupBox3
			// 
			this.groupBox3.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.chartBitmapTextBox,
				this.button5,
				this.chartStretchBitmapCheckBox});
			this.groupBox3.Location = new System.Drawing.Point(8, 216);
			this.groupBox3.Name = "groupBox3";
			this.groupBox3.Size = new System.Drawing.Size(440, 80);
			this.groupBox3.TabIndex = 15;
			this.groupBox3.Text = "Background bitmap";
			// 
			// chartBitmapTextBox
			// 
			this.chartBitmapTextBox.Location = new System.Drawing.Point(12, 22);
			this.chartBitmapTextBox.Name = "chartBitmapTextBox";
			this.chartBitmapTextBox.Size = new System.Drawing.Size(330, 20);
			this.chartBitmapTextBox.TabIndex = 16;
			// 
			// button5
			// 
			this.button5.Location = new System.Drawing.Point(352, 20);
			this.button5.Name = "button5";
			this.button5.Size = new System.Drawing.Size(75, 23);
			this.button5.TabIndex = 17;
			this.button5.Text = "Browse...";
			this.button5.Click += new System.EventHandler(this.chartBitmapBrowseButton_Click);
			// 
			// chartStretchBitmapCheckBox
			// 
			this.chartStretchBitmapCheckBox.Location = new System.Drawing.Point(12, 50);
			this.chartStretchBitmapCheckBox.Name = "chartStretchBitmapCheckBox";
			this.chartStretchBitmapCheckBox.Size = new System.Drawing.Size(150, 20);
			this.chartStretchBitmapCheckBox.TabIndex = 18;
			this.chartStretchBitmapCheckBox.Text = "Stretch";
			// 
			// groupBox4
			// 
			this.groupBox4.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label6,
				this.plotBorderTypeComboBox,
				this.plotBorderColorButton,
				this.label7,
				this.plotBorderMaxWidthTextBox,
				this.label5,
				this.plotBorderSizingFactorTextBox});
			this.groupBox4.Location = new System.Drawing.Point(8, 8);
			this.groupBox4.Name = "groupBox4";
			this.groupBox4.Size = new System.Drawing.Size(440, 112);
			this.groupBox4.TabIndex = 19;
			this.groupBox4.Text = "Border";
			// 
			// label6
			// 
			this.label6.Location = new System.Drawing.Point(12, 24);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(100, 16);
			this.label6.Text = "Type / color";
			// 
			// plotBorderTypeComboBox
			// 
			this.plotBorderTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.plotBorderTypeComboBox.Items.AddRange(new object[] {
				"None",
				"Raised",
				"Sunken",
				"Plain",
				"EtchedOut",
				"EtchedIn",
				"FrameOut",
				"FrameIn"});
			this.plotBorderTypeComboBox.Location = new System.Drawing.Point(120, 20);
			this.plotBorderTypeComboBox.Name = "plotBorderTypeComboBox";
			this.plotBorderTypeComboBox.Size = new System.Drawing.Size(140, 21);
			this.plotBorderTypeComboBox.TabIndex = 20;
			// 
			// plotBorderColorButton
			// 
			this.plotBorderColorButton.Location = new System.Drawing.Point(272, 20);
			this.plotBorderColorButton.Name = "plotBorderColorButton";
			this.plotBorderColorButton.Size = new System.Drawing.Size(140, 23);
			this.plotBorderColorButton.TabIndex = 21;
			this.plotBorderColorButton.Click += new System.EventHandler(this.plotBorderColorButton_Click);
			// 
			// label7
			// 
			this.label7.Location = new System.Drawing.Point(12, 56);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(100, 16);
			this.label7.Text = "Max. width";
			// 
			// plotBorderMaxWidthTextBox
			// 
			this.plotBorderMaxWidthTextBox.Location = new System.Drawing.Point(120, 54);
			this.plotBorderMaxWidthTextBox.Name = "plotBorderMaxWidthTextBox";
			this.plotBorderMaxWidthTextBox.Size = new System.Drawing.Size(60, 20);
			this.plotBorderMaxWidthTextBox.TabIndex = 22;
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(12, 84);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(100, 16);
			this.label5.Text = "Sizing factor";
			// 
			// plotBorderSizingFactorTextBox
			// 
			this.plotBorderSizingFactorTextBox.Location = new System.Drawing.Point(120, 82);
			this.plotBorderSizingFactorTextBox.Name = "plotBorderSizingFactorTextBox";
			this.plotBorderSizingFactorTextBox.Size = new System.Drawing.Size(60, 20);
			this.plotBorderSizingFactorTextBox.TabIndex = 23;
			// 
			// groupBox5
			// 
			this.groupBox5.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.plotBackgroundColorButton,
				this.plotTransparentCheckBox});
			this.groupBox5.Location = new System.Drawing.Point(8, 128);
			this.groupBox5.Name = "groupBox5";
			this.groupBox5.Size = new System.Drawing.Size(440, 56);
			this.groupBox5.TabIndex = 24;
			this.groupBox5.Text = "Background color";
			// 
			// plotBackgroundColorButton
			// 
			this.plotBackgroundColorButton.Location = new System.Drawing.Point(12, 20);
			this.plotBackgroundColorButton.Name = "plotBackgroundColorButton";
			this.plotBackgroundColorButton.Size = new System.Drawing.Size(140, 23);
			this.plotBackgroundColorButton.TabIndex = 25;
			this.plotBackgroundColorButton.Click += new System.EventHandler(this.plotBackgroundColorButton_Click);
			// 
			// plotTransparentCheckBox
			// 
			this.plotTransparentCheckBox.Location = new System.Drawing.Point(172, 22);
			this.plotTransparentCheckBox.Name = "plotTransparentCheckBox";
			this.plotTransparentCheckBox.Size = new System.Drawing.Size(150, 20);
			this.plotTransparentCheckBox.TabIndex = 26;
			this.plotTransparentCheckBox.Text = "Transparent";
			// 
			// groupBox6
			// 
			this.groupBox6.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.plotBitmapTextBox,
				this.button6,
				this.plotStretchBitmapCheckBox});
			this.groupBox6.Location = new System.Drawing.Point(8, 192);
			this.groupBox6.Name = "groupBox6";
			this.groupBox6.Size = new System.Drawing.Size(440, 80);
			this.groupBox6.TabIndex = 27;
			this.groupBox6.Text = "Background bitmap";
			// 
			// plotBitmapTextBox
			// 
			this.plotBitmapTextBox.Location = new System.Drawing.Point(12, 22);
			this.plotBitmapTextBox.Name = "plotBitmapTextBox";
			this.plotBitmapTextBox.Size = new System.Drawing.Size(330, 20);
			this.plotBitmapTextBox.TabIndex = 28;
			// 
			// button6
			// 
			this.button6.Location = new System.Drawing.Point(352, 20);
			this.button6.Name = "button6";
			this.button6.Size = new System.Drawing.Size(75, 23);
			this.button6.TabIndex = 29;
			this.button6.Text = "Browse...";
			this.button6.Click += new System.EventHandler(this.plotBitmapBrowseButton_Click);
			// 
			// plotStretchBitmapCheckBox
			// 
			this.plotStretchBitmapCheckBox.Location = new System.Drawing.Point(12, 50);
			this.plotStretchBitmapCheckBox.Name = "plotStretchBitmapCheckBox";
			this.plotStretchBitmapCheckBox.Size = new System.Drawing.Size(150, 20);
			this.plotStretchBitmapCheckBox.TabIndex = 30;
			this.plotStretchBitmapCheckBox.Text = "Stretch";
			// 
			// label14
			// 
			this.label14.Location = new System.Drawing.Point(16, 20);
			this.label14.Name = "label14";
			this.label14.Size = new System.Drawing.Size(100, 16);
			this.label14.Text = "Axis";
			// 
			// axisComboBox
			// 
			this.axisComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.axisComboBox.Items.AddRange(new object[] {
				"X axis",
				"Y axis",
				"Y1 axis"});
			this.axisComboBox.Location = new System.Drawing.Point(128, 16);
			this.axisComboBox.Name = "axisComboBox";
			this.axisComboBox.Size = new System.Drawing.Size(140, 21);
			this.axisComboBox.TabIndex = 31;
			this.axisComboBox.SelectedIndexChanged += new System.EventHandler(this.axisComboBox_SelectedIndexChanged);
			// 
			// axisVisibleCheckBox
			// 
			this.axisVisibleCheckBox.Location = new System.Drawing.Point(296, 16);
			this.axisVisibleCheckBox.Name = "axisVisibleCheckBox";
			this.axisVisibleCheckBox.Size = new System.Drawing.Size(150, 20);
			this.axisVisibleCheckBox.TabIndex = 32;
			this.axisVisibleCheckBox.Text = "Visible";
			// 
			// labelsCenterAlignedCheckBox
			// 
			this.labelsCenterAlignedCheckBox.Location = new System.Drawing.Point(296, 40);
			this.labelsCenterAlignedCheckBox.Name = "labelsCenterAlignedCheckBox";
			this.labelsCenterAlignedCheckBox.Size = new System.Drawing.Size(150, 20);
			this.labelsCenterAlignedCheckBox.TabIndex = 33;
			this.labelsCenterAlignedCheckBox.Text = "Labels centre aligned";
			// 
			// tickMarksCheckBox
			// 
			this.tickMarksCheckBox.Location = new System.Drawing.Point(296, 64);
			this.tickMarksCheckBox.Name = "tickMarksCheckBox";
			this.tickMarksCheckBox.Size = new System.Drawing.Size(150, 20);
			this.tickMarksCheckBox.TabIndex = 34;
			this.tickMarksCheckBox.Text = "Tick marks";
			// 
			// label10
			// 
			this.label10.Location = new System.Drawing.Point(16, 52);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(100, 16);
			this.label10.Text = "Annotation";
			// 
			// annotationComboBox
			// 
			this.annotationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.annotationComboBox.Items.AddRange(new object[] {
				"None",
				"Auto",
				"Custom",
				"DateTime",
				"Engineering"});
			this.annotationComboBox.Location = new System.Drawing.Point(128, 48);
			this.annotationComboBox.Name = "annotationComboBox";
			this.annotationComboBox.Size = new System.Drawing.Size(140, 21);
			this.annotationComboBox.TabIndex = 35;
			this.annotationComboBox.SelectedIndexChanged += new System.EventHandler(this.annotationComboBox_SelectedIndexChanged);
			// 
			// label11
			// 
			this.label11.Location = new System.Drawing.Point(16, 84);
			this.label11.Name = "label11";
			this.label11.Size = new System.Drawing.Size(100, 16);
			this.label11.Text = "Scale type";
			// 
			// scaleTypeComboBox
			// 
			this.scaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.scaleTypeComboBox.Items.AddRange(new object[] {
				"Lin",
				"Log"});
			this.scaleTypeComboBox.Location = new System.Drawing.Point(128, 80);
			this.scaleTypeComboBox.Name = "scaleTypeComboBox";
			this.scaleTypeComboBox.Size = new System.Drawing.Size(140, 21);
			this.scaleTypeComboBox.TabIndex = 36;
			// 
			// label9
			// 
			this.label9.Location = new System.Drawing.Point(16, 116);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(100, 16);
			this.label9.Text = "Grid type";
			// 
			// gridTypeComboBox
			// 
			this.gridTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.gridTypeComboBox.Items.AddRange(new object[] {
				"None",
				"Normal",
				"Axes"});
			this.gridTypeComboBox.Location = new System.Drawing.Point(128, 112);
			this.gridTypeComboBox.Name = "gridTypeComboBox";
			this.gridTypeComboBox.Size = new System.Drawing.Size(140, 21);
			this.gridTypeComboBox.TabIndex = 37;
			// 
			// label12
			// 
			this.label12.Location = new System.Drawing.Point(16, 148);
			this.label12.Name = "label12";
			this.label12.Size = new System.Drawing.Size(100, 16);
			this.label12.Text = "From";
			// 
			// fromTextBox
			// 
			this.fromTextBox.Location = new System.Drawing.Point(128, 144);
			this.fromTextBox.Name = "fromTextBox";
			this.fromTextBox.Size = new System.Drawing.Size(140, 20);
			this.fromTextBox.TabIndex = 38;
			// 
			// fromDateTimePicker
			// 
			this.fromDateTimePicker.Location = new System.Drawing.Point(128, 144);
			this.fromDateTimePicker.Name = "fromDateTimePicker";
			this.fromDateTimePicker.Size = new System.Drawing.Size(200, 20);
			this.fromDateTimePicker.TabIndex = 39;
			this.fromDateTimePicker.Visible = false;
			// 
			// label13
			// 
			this.label13.Location = new System.Drawing.Point(16, 180);
			this.label13.Name = "label13";
			this.label13.Size = new System.Drawing.Size(100, 16);
			this.label13.Text = "To";
			// 
			// toTextBox
			// 
			this.toTextBox.Location = new System.Drawing.Point(128, 176);
			this.toTextBox.Name = "toTextBox";
			this.toTextBox.Size = new System.Drawing.Size(140, 20);
			this.toTextBox.TabIndex = 40;
			// 
			// toDateTimePicker
			// 
			this.toDateTimePicker.Location = new System.Drawing.Point(128, 176);
			this.toDateTimePicker.Name = "toDateTimePicker";
			this.toDateTimePicker.Size = new System.Drawing.Size(200, 20);
			this.toDateTimePicker.TabIndex = 41;
			this.toDateTimePicker.Visible = false;
			// 
			// label8
			// 
			this.label8.Location = new System.Drawing.Point(16, 212);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(100, 16);
			this.label8.Text = "Time format";
			// 
			// timeFormatTextBox
			// 
			this.timeFormatTextBox.Location = new System.Drawing.Point(128, 208);
			this.timeFormatTextBox.Name = "timeFormatTextBox";
			this.timeFormatTextBox.Size = new System.Drawing.Size(140, 20);
			this.timeFormatTextBox.TabIndex = 42;
			// 
			// label23
			// 
			this.label23.Location = new System.Drawing.Point(16, 20);
			this.label23.Name = "label23";
			this.label23.Size = new System.Drawing.Size(100, 16);
			this.label23.Text = "Text item";
			// 
			// textDescriptorComboBox
			// 
			this.textDescriptorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.textDescriptorComboBox.Items.AddRange(new object[] {
				"Title",
				"X",
				"Y",
				"Y1",
				"XUnit",
				"YUnit",
				"Y1Unit",
				"XNumbers",
				"YNumbers",
				"Y1Numbers",
				"Cursor",
				"Legend",
				"Marker"});
			this.textDescriptorComboBox.Location = new System.Drawing.Point(128, 16);
			this.textDescriptorComboBox.Name = "textDescriptorComboBox";
			this.textDescriptorComboBox.Size = new System.Drawing.Size(140, 21);
			this.textDescriptorComboBox.TabIndex = 43;
			this.textDescriptorComboBox.SelectedIndexChanged += new System.EventHandler(this.textDescriptorComboBox_SelectedIndexChanged);
			// 
			// label22
			// 
			this.label22.Location = new System.Drawing.Point(16, 52);
			this.label22.Name = "label22";
			this.label22.Size = new System.Drawing.Size(100, 16);
			this.label22.Text = "Text";
			// 
			// descriptorTextTextBox
			// 
			this.descriptorTextTextBox.Location = new System.Drawing.Point(128, 48);
			this.descriptorTextTextBox.Name = "descriptorTextTextBox";
			this.descriptorTextTextBox.Size = new System.Drawing.Size(300, 20);
			this.descriptorTextTextBox.TabIndex = 44;
			// 
			// label21
			// 
			this.label21.Location = new System.Drawing.Point(16, 84);
			this.label21.Name = "label21";
			this.label21.Size = new System.Drawing.Size(100, 16);
			this.label21.Text = "Font";
			// 
			// fontNameComboBox
			// 
			this.fontNameComboBox.Location = new System.Drawing.Point(128, 80);
			this.fontNameComboBox.Name = "fontNameComboBox";
			this.fontNameComboBox.Size = new System.Drawing.Size(200, 21);
			this.fontNameComboBox.TabIndex = 45;
			// 
			// label20
			// 
			this.label20.Location = new System.Drawing.Point(16, 116);
			this.label20.Name = "label20";
			this.label20.Size = new System.Drawing.Size(100, 16);
			this.label20.Text = "Orientation";
			// 
			// orientationTextBox
			// 
			this.orientationTextBox.Location = new System.Drawing.Point(128, 112);
			this.orientationTextBox.Name = "orientationTextBox";
			this.orientationTextBox.Size = new System.Drawing.Size(60, 20);
			this.orientationTextBox.TabIndex = 46;
			// 
			// label19
			// 
			this.label19.Location = new System.Drawing.Point(16, 148);
			this.label19.Name = "label19";
			this.label19.Size = new System.Drawing.Size(100, 16);
			this.label19.Text = "Min. font size";
			// 
			// minFontSizeTextBox
			// 
			this.minFontSizeTextBox.Location = new System.Drawing.Point(128, 144);
			this.minFontSizeTextBox.Name = "minFontSizeTextBox";
			this.minFontSizeTextBox.Size = new System.Drawing.Size(60, 20);
			this.minFontSizeTextBox.TabIndex = 47;
			// 
			// label18
			// 
			this.label18.Location = new System.Drawing.Point(16, 180);
			this.label18.Name = "label18";
			this.label18.Size = new System.Drawing.Size(100, 16);
			this.label18.Text = "Max. font size";
			// 
			// maxFontSizeTextBox
			// 
			this.maxFontSizeTextBox.Location = new System.Drawing.Point(128, 176);
			this.maxFontSizeTextBox.Name = "maxFontSizeTextBox";
			this.maxFontSizeTextBox.Size = new System.Drawing.Size(60, 20);
			this.maxFontSizeTextBox.TabIndex = 48;
			// 
			// label15
			// 
			this.label15.Location = new System.Drawing.Point(16, 212);
			this.label15.Name = "label15";
			this.label15.Size = new System.Drawing.Size(100, 16);
			this.label15.Text = "Sizing factor";
			// 
			// textSizingFactorTextBox
			// 
			this.textSizingFactorTextBox.Location = new System.Drawing.Point(128, 208);
			this.textSizingFactorTextBox.Name = "textSizingFactorTextBox";
			this.textSizingFactorTextBox.Size = new System.Drawing.Size(60, 20);
			this.textSizingFactorTextBox.TabIndex = 49;
			// 
			// label17
			// 
			this.label17.Location = new System.Drawing.Point(240, 116);
			this.label17.Name = "label17";
			this.label17.Size = new System.Drawing.Size(100, 16);
			this.label17.Text = "Text color";
			// 
			// textColorButton
			// 
			this.textColorButton.Location = new System.Drawing.Point(352, 112);
			this.textColorButton.Name = "textColorButton";
			this.textColorButton.Size = new System.Drawing.Size(60, 23);
			this.textColorButton.TabIndex = 50;
			this.textColorButton.Click += new System.EventHandler(this.textColorButton_Click);
			// 
			// label16
			// 
			this.label16.Location = new System.Drawing.Point(240, 148);
			this.label16.Name = "label16";
			this.label16.Size = new System.Drawing.Size(100, 16);
			this.label16.Text = "Background color";
			// 
			// textBackgroundColorButton
			// 
			this.textBackgroundColorButton.Location = new System.Drawing.Point(352, 144);
			this.textBackgroundColorButton.Name = "textBackgroundColorButton";
			this.textBackgroundColorButton.Size = new System.Drawing.Size(60, 23);
			this.textBackgroundColorButton.TabIndex = 51;
			this.textBackgroundColorButton.Click += new System.EventHandler(this.textBackgroundColorButton_Click);
			// 
			// textBackgroundTransparentCheckBox
			// 
			this.textBackgroundTransparentCheckBox.Location = new System.Drawing.Point(240, 176);
			this.textBackgroundTransparentCheckBox.Name = "textBackgroundTransparentCheckBox";
			this.textBackgroundTransparentCheckBox.Size = new System.Drawing.Size(180, 20);
			this.textBackgroundTransparentCheckBox.TabIndex = 52;
			this.textBackgroundTransparentCheckBox.Text = "Transparent background";
			// 
			// textVisibleCheckBox
			// 
			this.textVisibleCheckBox.Location = new System.Drawing.Point(16, 244);
			this.textVisibleCheckBox.Name = "textVisibleCheckBox";
			this.textVisibleCheckBox.Size = new System.Drawing.Size(100, 20);
			this.textVisibleCheckBox.TabIndex = 53;
			this.textVisibleCheckBox.Text = "Visible";
			// 
			// textBoldCheckBox
			// 
			this.textBoldCheckBox.Location = new System.Drawing.Point(128, 244);
			this.textBoldCheckBox.Name = "textBoldCheckBox";
			this.textBoldCheckBox.Size = new System.Drawing.Size(100, 20);
			this.textBoldCheckBox.TabIndex = 54;
			this.textBoldCheckBox.Text = "Bold";
			// 
			// groupBox7
			// 
			this.groupBox7.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label33,
				this.label34,
				this.label35,
				this.label32,
				this.xMajorColorButton,
				this.xMajorWidthTextBox,
				this.xMajorStyleComboBox,
				this.label31,
				this.xMinorColorButton,
				this.xMinorWidthTextBox,
				this.xMinorStyleComboBox,
				this.label27,
				this.yMajorColorButton,
				this.yMajorWidthTextBox,
				this.yMajorStyleComboBox,
				this.label26,
				this.yMinorColorButton,
				this.yMinorWidthTextBox,
				this.yMinorStyleComboBox,
				this.label25,
				this.y1MajorColorButton,
				this.y1MajorWidthTextBox,
				this.y1MajorStyleComboBox,
				this.label24,
				this.y1MinorColorButton,
				this.y1MinorWidthTextBox,
				this.y1MinorStyleComboBox});
			this.groupBox7.Location = new System.Drawing.Point(8, 8);
			this.groupBox7.Name = "groupBox7";
			this.groupBox7.Size = new System.Drawing.Size(440, 208);
			this.groupBox7.TabIndex = 55;
			this.groupBox7.Text = "Grid pens";
			// 
			// label33
			// 
			this.label33.Location = new System.Drawing.Point(110, 20);
			this.label33.Name = "label33";
			this.label33.Size = new System.Drawing.Size(60, 16);
			this.label33.Text = "Color";
			// 
			// label34
			// 
			this.label34.Location = new System.Drawing.Point(185, 20);
			this.label34.Name = "label34";
			this.label34.Size = new System.Drawing.Size(50, 16);
			this.label34.Text = "Width";
			// 
			// label35
			// 
			this.label35.Location = new System.Drawing.Point(240, 20);
			this.label35.Name = "label35";
			this.label35.Size = new System.Drawing.Size(60, 16);
			this.label35.Text = "Style";
			// 
			// label32
			// 
			this.label32.Location = new System.Drawing.Point(12, 44);
			this.label32.Name = "label32";
			this.label32.Size = new System.Drawing.Size(90, 16);
			this.label32.Text = "X major";
			// 
			// xMajorColorButton
			// 
			this.xMajorColorButton.Location = new System.Drawing.Point(110, 40);
			this.xMajorColorButton.Name = "xMajorColorButton";
			this.xMajorColorButton.Size = new System.Drawing.Size(60, 23);
			this.xMajorColorButton.TabIndex = 56;
			this.xMajorColorButton.Click += new System.EventHandler(this.xMajorColorButton_Click);
			// 
			// xMajorWidthTextBox
			// 
			this.xMajorWidthTextBox.Location = new System.Drawing.Point(185, 41);
			this.xMajorWidthTextBox.Name = "xMajorWidthTextBox";
			this.xMajorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.xMajorWidthTextBox.TabIndex = 57;
			// 
			// xMajorStyleComboBox
			// 
			this.xMajorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.xMajorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.xMajorStyleComboBox.Location = new System.Drawing.Point(240, 40);
			this.xMajorStyleComboBox.Name = "xMajorStyleComboBox";
			this.xMajorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.xMajorStyleComboBox.TabIndex = 58;
			// 
			// label31
			// 
			this.label31.Location = new System.Drawing.Point(12, 70);
			this.label31.Name = "label31";
			this.label31.Size = new System.Drawing.Size(90, 16);
			this.label31.Text = "X minor";
			// 
			// xMinorColorButton
			// 
			this.xMinorColorButton.Location = new System.Drawing.Point(110, 66);
			this.xMinorColorButton.Name = "xMinorColorButton";
			this.xMinorColorButton.Size = new System.Drawing.Size(60, 23);
			this.xMinorColorButton.TabIndex = 59;
			this.xMinorColorButton.Click += new System.EventHandler(this.xMinorColorButton_Click);
			// 
			// xMinorWidthTextBox
			// 
			this.xMinorWidthTextBox.Location = new System.Drawing.Point(185, 67);
			this.xMinorWidthTextBox.Name = "xMinorWidthTextBox";
			this.xMinorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.xMinorWidthTextBox.TabIndex = 60;
			// 
			// xMinorStyleComboBox
			// 
			this.xMinorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.xMinorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.xMinorStyleComboBox.Location = new System.Drawing.Point(240, 66);
			this.xMinorStyleComboBox.Name = "xMinorStyleComboBox";
			this.xMinorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.xMinorStyleComboBox.TabIndex = 61;
			// 
			// label27
			// 
			this.label27.Location = new System.Drawing.Point(12, 96);
			this.label27.Name = "label27";
			this.label27.Size = new System.Drawing.Size(90, 16);
			this.label27.Text = "Y major";
			// 
			// yMajorColorButton
			// 
			this.yMajorColorButton.Location = new System.Drawing.Point(110, 92);
			this.yMajorColorButton.Name = "yMajorColorButton";
			this.yMajorColorButton.Size = new System.Drawing.Size(60, 23);
			this.yMajorColorButton.TabIndex = 62;
			this.yMajorColorButton.Click += new System.EventHandler(this.yMajorColorButton_Click);
			// 
			// yMajorWidthTextBox
			// 
			this.yMajorWidthTextBox.Location = new System.Drawing.Point(185, 93);
			this.yMajorWidthTextBox.Name = "yMajorWidthTextBox";
			this.yMajorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.yMajorWidthTextBox.TabIndex = 63;
			// 
			// yMajorStyleComboBox
			// 
			this.yMajorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.yMajorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.yMajorStyleComboBox.Location = new System.Drawing.Point(240, 92);
			this.yMajorStyleComboBox.Name = "yMajorStyleComboBox";
			this.yMajorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.yMajorStyleComboBox.TabIndex = 64;
			// 
			// label26
			// 
			this.label26.Location = new System.Drawing.Point(12, 122);
			this.label26.Name = "label26";
			this.label26.Size = new System.Drawing.Size(90, 16);
			this.label26.Text = "Y minor";
			// 
			// yMinorColorButton
			// 
			this.yMinorColorButton.Location = new System.Drawing.Point(110, 118);
			this.yMinorColorButton.Name = "yMinorColorButton";
			this.yMinorColorButton.Size = new System.Drawing.Size(60, 23);
			this.yMinorColorButton.TabIndex = 65;
			this.yMinorColorButton.Click += new System.EventHandler(this.yMinorColorButton_Click);
			// 
			// yMinorWidthTextBox
			// 
			this.yMinorWidthTextBox.Location = new System.Drawing.Point(185, 119);
			this.yMinorWidthTextBox.Name = "yMinorWidthTextBox";
			this.yMinorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.yMinorWidthTextBox.TabIndex = 66;
			// 
			// yMinorStyleComboBox
			// 
			this.yMinorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.yMinorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.yMinorStyleComboBox.Location = new System.Drawing.Point(240, 118);
			this.yMinorStyleComboBox.Name = "yMinorStyleComboBox";
			this.yMinorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.yMinorStyleComboBox.TabIndex = 67;
			// 
			// label25
			// 
			this.label25.Location = new System.Drawing.Point(12, 148);
			this.label25.Name = "label25";
			this.label25.Size = new System.Drawing.Size(90, 16);
			this.label25.Text = "Y1 major";
			// 
			// y1MajorColorButton
			// 
			this.y1MajorColorButton.Location = new System.Drawing.Point(110, 144);
			this.y1MajorColorButton.Name = "y1MajorColorButton";
			this.y1MajorColorButton.Size = new System.Drawing.Size(60, 23);
			this.y1MajorColorButton.TabIndex = 68;
			this.y1MajorColorButton.Click += new System.EventHandler(this.y1MajorColorButton_Click);
			// 
			// y1MajorWidthTextBox
			// 
			this.y1MajorWidthTextBox.Location = new System.Drawing.Point(185, 145);
			this.y1MajorWidthTextBox.Name = "y1MajorWidthTextBox";
			this.y1MajorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.y1MajorWidthTextBox.TabIndex = 69;
			// 
			// y1MajorStyleComboBox
			// 
			this.y1MajorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.y1MajorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.y1MajorStyleComboBox.Location = new System.Drawing.Point(240, 144);
			this.y1MajorStyleComboBox.Name = "y1MajorStyleComboBox";
			this.y1MajorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.y1MajorStyleComboBox.TabIndex = 70;
			// 
			// label24
			// 
			this.label24.Location = new System.Drawing.Point(12, 174);
			this.label24.Name = "label24";
			this.label24.Size = new System.Drawing.Size(90, 16);
			this.label24.Text = "Y1 minor";
			// 
			// y1MinorColorButton
			// 
			this.y1MinorColorButton.Location = new System.Drawing.Point(110, 170);
			this.y1MinorColorButton.Name = "y1MinorColorButton";
			this.y1MinorColorButton.Size = new System.Drawing.Size(60, 23);
			this.y1MinorColorButton.TabIndex = 71;
			this.y1MinorColorButton.Click += new System.EventHandler(this.y1MinorColorButton_Click);
			// 
			// y1MinorWidthTextBox
			// 
			this.y1MinorWidthTextBox.Location = new System.Drawing.Point(185, 171);
			this.y1MinorWidthTextBox.Name = "y1MinorWidthTextBox";
			this.y1MinorWidthTextBox.Size = new System.Drawing.Size(40, 20);
			this.y1MinorWidthTextBox.TabIndex = 72;
			// 
			// y1MinorStyleComboBox
			// 
			this.y1MinorStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.y1MinorStyleComboBox.Items.AddRange(new object[] {
				"Solid",
				"Dash",
				"Dot",
				"DashDot",
				"DashDotDot",
				"Invisible",
				"Dot2",
				"Dot3",
				"Dot4",
				"Dot5",
				"Dash2",
				"Dash3",
				"Dash4",
				"Dash5"});
			this.y1MinorStyleComboBox.Location = new System.Drawing.Point(240, 170);
			this.y1MinorStyleComboBox.Name = "y1MinorStyleComboBox";
			this.y1MinorStyleComboBox.Size = new System.Drawing.Size(120, 21);
			this.y1MinorStyleComboBox.TabIndex = 73;
			// 
			// groupBox8
			// 
			this.groupBox8.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.label36,
				this.activeCursorColorButton,
				this.label37,
				this.inactiveCursorColorButton});
			this.groupBox8.Location = new System.Drawing.Point(8, 224);
			this.groupBox8.Name = "groupBox8";
			this.groupBox8.Size = new System.Drawing.Size(440, 80);
			this.groupBox8.TabIndex = 74;
			this.groupBox8.Text = "Cursor pens";
			// 
			// label36
			// 
			this.label36.Location = new System.Drawing.Point(12, 24);
			this.label36.Name = "label36";
			this.label36.Size = new System.Drawing.Size(90, 16);
			this.label36.Text = "Active cursor";
			// 
			// activeCursorColorButton
			// 
			this.activeCursorColorButton.Location = new System.Drawing.Point(110, 20);
			this.activeCursorColorButton.Name = "activeCursorColorButton";
			this.activeCursorColorButton.Size = new System.Drawing.Size(60, 23);
			this.activeCursorColorButton.TabIndex = 75;
			this.activeCursorColorButton.Click += new System.EventHandler(this.activeCursorColorButton_Click);
			// 
			// label37
			// 
			this.label37.Location = new System.Drawing.Point(12, 52);
			this.label37.Name = "label37";
			this.label37.Size = new System.Drawing.Size(90, 16);
			this.label37.Text = "Inactive cursor";
			// 
			// inactiveCursorColorButton
			// 
			this.inactiveCursorColorButton.Location = new System.Drawing.Point(110, 48);
			this.inactiveCursorColorButton.Name = "inactiveCursorColorButton";
			this.inactiveCursorColorButton.Size = new System.Drawing.Size(60, 23);
			this.inactiveCursorColorButton.TabIndex = 76;
			this.inactiveCursorColorButton.Click += new System.EventHandler(this.inactiveCursorColorButton_Click);
			// 
			// label38
			// 
			this.label38.Location = new System.Drawing.Point(16, 16);
			this.label38.Name = "label38";
			this.label38.Size = new System.Drawing.Size(60, 16);
			this.label38.Text = "Axis";
			// 
			// labelAxisComboBox
			// 
			this.labelAxisComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.labelAxisComboBox.Items.AddRange(new object[] {
				"X axis",
				"Y axis",
				"Y1 axis"});
			this.labelAxisComboBox.Location = new System.Drawing.Point(80, 12);
			this.labelAxisComboBox.Name = "labelAxisComboBox";
			this.labelAxisComboBox.Size = new System.Drawing.Size(120, 21);
			this.labelAxisComboBox.TabIndex = 77;
			this.labelAxisComboBox.SelectedIndexChanged += new System.EventHandler(this.labelAxisComboBox_SelectedIndexChanged);
			// 
			// label39
			// 
			this.label39.Location = new System.Drawing.Point(8, 44);
			this.label39.Name = "label39";
			this.label39.Size = new System.Drawing.Size(110, 16);
			this.label39.Text = "Text";
			// 
			// label40
			// 
			this.label40.Location = new System.Drawing.Point(122, 44);
			this.label40.Name = "label40";
			this.label40.Size = new System.Drawing.Size(80, 16);
			this.label40.Text = "Position";
			// 
			// label41
			// 
			this.label41.Location = new System.Drawing.Point(206, 44);
			this.label41.Name = "label41";
			this.label41.Size = new System.Drawing.Size(80, 16);
			this.label41.Text = "Grid line";
			// 
			// label42
			// 
			this.label42.Location = new System.Drawing.Point(290, 44);
			this.label42.Name = "label42";
			this.label42.Size = new System.Drawing.Size(80, 16);
			this.label42.Text = "Tick mark";
			// 
			// label43
			// 
			this.label43.Location = new System.Drawing.Point(374, 44);
			this.label43.Name = "label43";
			this.label43.Size = new System.Drawing.Size(72, 16);
			this.label43.Text = "Priority";
			// 
			// labelTextsListBox
			// 
			this.labelTextsListBox.Location = new System.Drawing.Point(8, 62);
			this.labelTextsListBox.Name = "labelTextsListBox";
			this.labelTextsListBox.Size = new System.Drawing.Size(110, 160);
			this.labelTextsListBox.TabIndex = 78;
			this.labelTextsListBox.SelectedIndexChanged += new System.EventHandler(this.labelTextsListBox_SelectedIndexChanged);
			// 
			// labelPositionsListBox
			// 
			this.labelPositionsListBox.Location = new System.Drawing.Point(122, 62);
			this.labelPositionsListBox.Name = "labelPositionsListBox";
			this.labelPositionsListBox.Size = new System.Drawing.Size(80, 160);
			this.labelPositionsListBox.TabIndex = 79;
			this.labelPositionsListBox.SelectedIndexChanged += new System.EventHandler(this.labelPositionsListBox_SelectedIndexChanged);
			// 
			// labelGridLinesListBox
			// 
			this.labelGridLinesListBox.Location = new System.Drawing.Point(206, 62);
			this.labelGridLinesListBox.Name = "labelGridLinesListBox";
			this.labelGridLinesListBox.Size = new System.Drawing.Size(80, 160);
			this.labelGridLinesListBox.TabIndex = 80;
			this.labelGridLinesListBox.SelectedIndexChanged += new System.EventHandler(this.labelGridLinesListBox_SelectedIndexChanged);
			// 
			// labelTickMarksListBox
			// 
			this.labelTickMarksListBox.Location = new System.Drawing.Point(290, 62);
			this.labelTickMarksListBox.Name = "labelTickMarksListBox";
			this.labelTickMarksListBox.Size = new System.Drawing.Size(80, 160);
			this.labelTickMarksListBox.TabIndex = 81;
			this.labelTickMarksListBox.SelectedIndexChanged += new System.EventHandler(this.labelTickMarksListBox_SelectedIndexChanged);
			// 
			// labelPrioritiesListBox
			// 
			this.labelPrioritiesListBox.Location = new System.Drawing.Point(374, 62);
			this.labelPrioritiesListBox.Name = "labelPrioritiesListBox";
			this.labelPrioritiesListBox.Size = new System.Drawing.Size(72, 160);
			this.labelPrioritiesListBox.TabIndex = 82;
			this.labelPrioritiesListBox.SelectedIndexChanged += new System.EventHandler(this.labelPrioritiesListBox_SelectedIndexChanged);
			// 
			// labelTextTextBox
			// 
			this.labelTextTextBox.Location = new System.Drawing.Point(8, 230);
			this.labelTextTextBox.Name = "labelTextTextBox";
			this.labelTextTextBox.Size = new System.Drawing.Size(110, 20);
			this.labelTextTextBox.TabIndex = 83;
			// 
			// labelPositionTextBox
			// 
			this.labelPositionTextBox.Location = new System.Drawing.Point(122, 230);
			this.labelPositionTextBox.Name = "labelPositionTextBox";
			this.labelPositionTextBox.Size = new System.Drawing.Size(80, 20);
			this.labelPositionTextBox.TabIndex = 84;
			// 
			// labelGridLineComboBox
			// 
			this.labelGridLineComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.labelGridLineComboBox.Items.AddRange(new object[] {
				"None",
				"Minor",
				"Major"});
			this.labelGridLineComboBox.Location = new System.Drawing.Point(206, 230);
			this.labelGridLineComboBox.Name = "labelGridLineComboBox";
			this.labelGridLineComboBox.Size = new System.Drawing.Size(80, 21);
			this.labelGridLineComboBox.TabIndex = 85;
			// 
			// labelTickMarkComboBox
			// 
			this.labelTickMarkComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.labelTickMarkComboBox.Items.AddRange(new object[] {
				"None",
				"Short",
				"Medium",
				"Long"});
			this.labelTickMarkComboBox.Location = new System.Drawing.Point(290, 230);
			this.labelTickMarkComboBox.Name = "labelTickMarkComboBox";
			this.labelTickMarkComboBox.Size = new System.Drawing.Size(80, 21);
			this.labelTickMarkComboBox.TabIndex = 86;
			// 
			// labelPriorityCheckBox
			// 
			this.labelPriorityCheckBox.Location = new System.Drawing.Point(374, 230);
			this.labelPriorityCheckBox.Name = "labelPriorityCheckBox";
			this.labelPriorityCheckBox.Size = new System.Drawing.Size(72, 20);
			this.labelPriorityCheckBox.TabIndex = 87;
			this.labelPriorityCheckBox.Text = "Priority";
			// 
			// button7
			// 
			this.button7.Location = new System.Drawing.Point(8, 264);
			this.button7.Name = "button7";
			this.button7.Size = new System.Drawing.Size(75, 23);
			this.button7.TabIndex = 88;
			this.button7.Text = "Apply";
			this.button7.Click += new System.EventHandler(this.labelApplyButton_Click);
			// 
			// button8
			// 
			this.button8.Location = new System.Drawing.Point(88, 264);
			this.button8.Name = "button8";
			this.button8.Size = new System.Drawing.Size(75, 23);
			this.button8.TabIndex = 89;
			this.button8.Text = "Add";
			this.button8.Click += new System.EventHandler(this.labelAddButton_Click);
			// 
			// button9
			// 
			this.button9.Location = new System.Drawing.Point(168, 264);
			this.button9.Name = "button9";
			this.button9.Size = new System.Drawing.Size(75, 23);
			this.button9.TabIndex = 90;
			this.button9.Text = "Insert";
			this.button9.Click += new System.EventHandler(this.labelInsertButton_Click);
			// 
			// button10
			// 
			this.button10.Location = new System.Drawing.Point(248, 264);
			this.button10.Name = "button10";
			this.button10.Size = new System.Drawing.Size(75, 23);
			this.button10.TabIndex = 91;
			this.button10.Text = "Delete";
			this.button10.Click += new System.EventHandler(this.labelDeleteButton_Click);
			// 
			// groupBox10
			// 
			this.groupBox10.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.dataCurveStylesListBox,
				this.label44,
				this.dataCurveStyleComboBox,
				this.dataCurveWidthComboBox,
				this.dataCurveColorButton,
				this.button11,
				this.button12});
			this.groupBox10.Location = new System.Drawing.Point(8, 8);
			this.groupBox10.Name = "groupBox10";
			this.groupBox10.Size = new System.Drawing.Size(216, 296);
			this.groupBox10.TabIndex = 92;
			this.groupBox10.Text = "Data curves";
			// 
			// dataCurveStylesListBox
			// 
			this.dataCurveStylesListBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.dataCurveStylesListBox.ItemHeight = 16;
			this.dataCurveStylesListBox.Location = new System.Drawing.Point(10, 20);
			this.dataCurveStylesListBox.Name = "dataCurveStylesListBox";
			this.dataCurveStylesListBox.Size = new System.Drawing.Size(196, 164);
			this.dataCurveStylesListBox.TabIndex = 93;
			this.dataCurveStylesListBox.SelectedIndexChanged += new System.EventHandler(this.dataCurveStylesListBox_SelectedIndexChanged);
			// 
			// label44
			// 
			this.label44.Location = new System.Drawing.Point(10, 194);
			this.label44.Name = "label44";
			this.label44.Size = new System.Drawing.Size(196, 16);
			this.label44.Text = "Style / width / color";
			// 
			// dataCurveStyleComboBox
			// 
			this.dataCurveStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.dataCurveStyleComboBox.Location = new System.Drawing.Point(10, 212);
			this.dataCurveStyleComboBox.Name = "dataCurveStyleComboBox";
			this.dataCurveStyleComboBox.Size = new System.Drawing.Size(96, 21);
			this.dataCurveStyleComboBox.TabIndex = 94;
			this.dataCurveStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.dataCurveStyleComboBox_SelectedIndexChanged);
			// 
			// dataCurveWidthComboBox
			// 
			this.dataCurveWidthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.dataCurveWidthComboBox.Location = new System.Drawing.Point(110, 212);
			this.dataCurveWidthComboBox.Name = "dataCurveWidthComboBox";
			this.dataCurveWidthComboBox.Size = new System.Drawing.Size(44, 21);
			this.dataCurveWidthComboBox.TabIndex = 95;
			this.dataCurveWidthComboBox.SelectedIndexChanged += new System.EventHandler(this.dataCurveWidthComboBox_SelectedIndexChanged);
			// 
			// dataCurveColorButton
			// 
			this.dataCurveColorButton.Location = new System.Drawing.Point(158, 211);
			this.dataCurveColorButton.Name = "dataCurveColorButton";
			this.dataCurveColorButton.Size = new System.Drawing.Size(48, 23);
			this.dataCurveColorButton.TabIndex = 96;
			this.dataCurveColorButton.Click += new System.EventHandler(this.dataCurveColorButton_Click);
			// 
			// button11
			// 
			this.button11.Location = new System.Drawing.Point(10, 250);
			this.button11.Name = "button11";
			this.button11.Size = new System.Drawing.Size(75, 23);
			this.button11.TabIndex = 97;
			this.button11.Text = "Add";
			this.button11.Click += new System.EventHandler(this.addDataCurveButton_Click);
			// 
			// button12
			// 
			this.button12.Location = new System.Drawing.Point(90, 250);
			this.button12.Name = "button12";
			this.button12.Size = new System.Drawing.Size(75, 23);
			this.button12.TabIndex = 98;
			this.button12.Text = "Delete";
			this.button12.Click += new System.EventHandler(this.deleteDataCurveButton_Click);
			// 
			// groupBox9
			// 
			this.groupBox9.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.toleranceCurveStylesListBox,
				this.label45,
				this.toleranceCurveStyleComboBox,
				this.toleranceCurveWidthComboBox,
				this.toleranceCurveColorButton,
				this.button13,
				this.button14});
			this.groupBox9.Location = new System.Drawing.Point(232, 8);
			this.groupBox9.Name = "groupBox9";
			this.groupBox9.Size = new System.Drawing.Size(216, 296);
			this.groupBox9.TabIndex = 99;
			this.groupBox9.Text = "Tolerance curves";
			// 
			// toleranceCurveStylesListBox
			// 
			this.toleranceCurveStylesListBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.toleranceCurveStylesListBox.ItemHeight = 16;
			this.toleranceCurveStylesListBox.Location = new System.Drawing.Point(10, 20);
			this.toleranceCurveStylesListBox.Name = "toleranceCurveStylesListBox";
			this.toleranceCurveStylesListBox.Size = new System.Drawing.Size(196, 164);
			this.toleranceCurveStylesListBox.TabIndex = 100;
			this.toleranceCurveStylesListBox.SelectedIndexChanged += new System.EventHandler(this.toleranceCurveStylesListBox_SelectedIndexChanged);
			// 
			// label45
			// 
			this.label45.Location = new System.Drawing.Point(10, 194);
			this.label45.Name = "label45";
			this.label45.Size = new System.Drawing.Size(196, 16);
			this.label45.Text = "Style / width / color";
			// 
			// toleranceCurveStyleComboBox
			// 
			this.toleranceCurveStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.toleranceCurveStyleComboBox.Location = new System.Drawing.Point(10, 212);
			this.toleranceCurveStyleComboBox.Name = "toleranceCurveStyleComboBox";
			this.toleranceCurveStyleComboBox.Size = new System.Drawing.Size(96, 21);
			this.toleranceCurveStyleComboBox.TabIndex = 101;
			this.toleranceCurveStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.toleranceCurveStyleComboBox_SelectedIndexChanged);
			// 
			// toleranceCurveWidthComboBox
			// 
			this.toleranceCurveWidthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.toleranceCurveWidthComboBox.Location = new System.Drawing.Point(110, 212);
			this.toleranceCurveWidthComboBox.Name = "toleranceCurveWidthComboBox";
			this.toleranceCurveWidthComboBox.Size = new System.Drawing.Size(44, 21);
			this.toleranceCurveWidthComboBox.TabIndex = 102;
			this.toleranceCurveWidthComboBox.SelectedIndexChanged += new System.EventHandler(this.toleranceCurveWidthComboBox_SelectedIndexChanged);
			// 
			// toleranceCurveColorButton
			// 
			this.toleranceCurveColorButton.Location = new System.Drawing.Point(158, 211);
			this.toleranceCurveColorButton.Name = "toleranceCurveColorButton";
			this.toleranceCurveColorButton.Size = new System.Drawing.Size(48, 23);
			this.toleranceCurveColorButton.TabIndex = 103;
			this.toleranceCurveColorButton.Click += new System.EventHandler(this.toleranceCurveColorButton_Click);
			// 
			// button13
			// 
			this.button13.Location = new System.Drawing.Point(10, 250);
			this.button13.Name = "button13";
			this.button13.Size = new System.Drawing.Size(75, 23);
			this.button13.TabIndex = 104;
			this.button13.Text = "Add";
			this.button13.Click += new System.EventHandler(this.addToleranceCurveButton_Click);
			// 
			// button14
			// 
			this.button14.Location = new System.Drawing.Point(90, 250);
			this.button14.Name = "button14";
			this.button14.Size = new System.Drawing.Size(75, 23);
			this.button14.TabIndex = 105;
			this.button14.Text = "Delete";
			this.button14.Click += new System.EventHandler(this.deleteToleranceCurveButton_Click);
			// 
			// groupBox11
			// 
			this.groupBox11.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.logoTextBox,
				this.button15});
			this.groupBox11.Location = new System.Drawing.Point(8, 8);
			this.groupBox11.Name = "groupBox11";
			this.groupBox11.Size = new System.Drawing.Size(440, 56);
			this.groupBox11.TabIndex = 106;
			this.groupBox11.Text = "Logo bitmap";
			// 
			// logoTextBox
			// 
			this.logoTextBox.Location = new System.Drawing.Point(12, 22);
			this.logoTextBox.Name = "logoTextBox";
			this.logoTextBox.Size = new System.Drawing.Size(330, 20);
			this.logoTextBox.TabIndex = 107;
			// 
			// button15
			// 
			this.button15.Location = new System.Drawing.Point(352, 20);
			this.button15.Name = "button15";
			this.button15.Size = new System.Drawing.Size(75, 23);
			this.button15.TabIndex = 108;
			this.button15.Text = "Browse...";
			this.button15.Click += new System.EventHandler(this.logoBrowseButton_Click);
			// 
			// groupBox12
			// 
			this.groupBox12.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.button17,
				this.button18});
			this.groupBox12.Location = new System.Drawing.Point(8, 72);
			this.groupBox12.Name = "groupBox12";
			this.groupBox12.Size = new System.Drawing.Size(440, 56);
			this.groupBox12.TabIndex = 109;
			this.groupBox12.Text = "Skin";
			// 
			// button17
			// 
			this.button17.Location = new System.Drawing.Point(12, 20);
			this.button17.Name = "button17";
			this.button17.Size = new System.Drawing.Size(100, 23);
			this.button17.TabIndex = 110;
			this.button17.Text = "Save skin...";
			this.button17.Click += new System.EventHandler(this.saveSkinButton_Click);
			// 
			// button18
			// 
			this.button18.Location = new System.Drawing.Point(120, 20);
			this.button18.Name = "button18";
			this.button18.Size = new System.Drawing.Size(100, 23);
			this.button18.TabIndex = 111;
			this.button18.Text = "Load skin...";
			this.button18.Click += new System.EventHandler(this.loadSkinButton_Click);
			// 
			// button16
			// 
			this.button16.Location = new System.Drawing.Point(16, 140);
			this.button16.Name = "button16";
			this.button16.Size = new System.Drawing.Size(75, 23);
			this.button16.TabIndex = 112;
			this.button16.Text = "About...";
			this.button16.Click += new System.EventHandler(this.aboutButton_Click);
			// 
			// PropertiesEditorDialog
			// 
			this.AcceptButton = this.button1;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.button2;
			this.ClientSize = new System.Drawing.Size(480, 392);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.tabControl,
				this.button1,
				this.button2,
				this.button3,
				this.button4});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "PropertiesEditorDialog";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Chart properties";
			this.tabControl.ResumeLayout(false);
			this.tabPage1.ResumeLayout(false);
			this.tabPage2.ResumeLayout(false);
			this.tabPage3.ResumeLayout(false);
			this.tabPage4.ResumeLayout(false);
			this.tabPage5.ResumeLayout(false);
			this.tabPage6.ResumeLayout(false);
			this.tabPage7.ResumeLayout(false);
			this.tabPage8.ResumeLayout(false);
			this.groupBox1.ResumeLayout(false);
			this.groupBox2.ResumeLayout(false);
			this.groupBox3.ResumeLayout(false);
			this.groupBox4.ResumeLayout(false);
			this.groupBox5.ResumeLayout(false);
			this.groupBox6.ResumeLayout(false);
			this.groupBox7.ResumeLayout(false);
			this.groupBox8.ResumeLayout(false);
			this.groupBox10.ResumeLayout(false);
			this.groupBox9.ResumeLayout(false);
			this.groupBox11.ResumeLayout(false);
			this.groupBox12.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion
	}
}
