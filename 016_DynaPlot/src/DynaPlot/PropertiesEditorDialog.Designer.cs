namespace DynaPlot
{
	public partial class PropertiesEditorDialog
	{
		private void InitializeComponent()
		{
		}
	}
}
