/*
 * Gives a Properties value a modal editor in the property grid. EditValue gets the Windows Forms
 * editor service from the provider and shows a PropertiesEditorDialog on the current value. When
 * the user confirms with OK, it notifies the context of the change and returns the dialog's
 * EditedProperties.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel;
using System.Windows.Forms.Design;

namespace DataSeries
{
  internal class PropertiesUiEditor : System.Drawing.Design.UITypeEditor
  {

    public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
    {
      if( context!=null )
        return UITypeEditorEditStyle.Modal;
      return base.GetEditStyle(context);
    }

    public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
    {
      if (context!=null && provider!=null) 
      {
        IWindowsFormsEditorService editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
        if( editorService!=null )
        {
          // create form to allow editing of seriesspecific *2 properties
          DynaPlot.PropertiesEditorDialog dialog = new DynaPlot.PropertiesEditorDialog(editorService,(DynaPlot.Properties)value);
          if( editorService.ShowDialog(dialog)== DialogResult.OK )
          {
            context.OnComponentChanged();
            return dialog.EditedProperties;
          }
        }
      }
      // When the user cancels, or when the context, provider or service is missing, the base
      // editor returns the value unchanged.
      return base.EditValue(context, provider, value);
    }
  }  
}
