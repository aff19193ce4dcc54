using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.ComponentModel;

namespace DynaPlot;

/// <summary>
/// Represents a collection of labels.
/// </summary>
/// <remarks>
/// Labels objects are accessed through the TimeLabels and StringLabels properties of the <see cref="IntPlot"/> class.
/// Do not instantiate a Labels object directly from your code.  They must be created from the StringLabels or TimeLabels of an IntPlot object,
/// otherwise they cannot report their position in the control.
/// </remarks>
public class Labels : CollectionBase
{
private DynaPlot.BoolChangedHandler redrawHandler;

internal Labels(DynaPlot.BoolChangedHandler redrawHandler)
{
this.redrawHandler = redrawHandler;
}

/// <summary>
/// Returns the Label at <paramref name="index"/>.
/// </summary>
[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
public Label this[int index] => (Label) List[index];

/// <summary>
/// Creates a new Label and adds it to the Labels collection.
/// </summary>
public Label Add(string label, double position)
{
Label l = new Label(label, position, GridLine.Minor, TickMark.Medium, false);
AddItem(l);
return l;
}

/// <summary>
/// Adds an existing Label object to the Labels collection.
/// </summary>
/// <param name="l">The label to add to the collection.</param>
internal void AddItem(Label l)
{
l.Index = List.Count;
List.Add(l);
}

/// <summary>
/// Removes the Label at index position <paramref name="index"/> from the collection.
/// </summary>
public void RemoveAt(int index)
{
int count = Count;
if(index < 0 || index > (count-1))
{
MessageBox.Show( string.Format("Plot point number must be in range 0 to {0}", count-1) );
return;
}

int removed = this[index].Index;
List.RemoveAt(index);

// Labels above the removed one move down by one, as in the other collections.
foreach(Label l in List)
if(l.Index > removed)
l.Index--;

redrawHandler(false);
}

/// <summary>
/// Finds the widest and the tallest label within the current x-axis range.
/// </summary>
internal void MeasureLabels(Graphics g, Font f, double min, double max, ref int widest, ref int h) {

SizeF s = new SizeF(0, 0);
widest = -1;
h = -1;

if(Count == 0)
return;

double first = ((Label) (List[0])).Position;
double last = ((Label) (List[Count-1])).Position;

bool descending = first > last;
bool reversed = min > max;

int start = 0,
incr = +1,
end = Count;

if(descending != reversed)
{
start = Count-1;
incr = -1;
end = -1;
}

double low = min,
high = max;

if(reversed)
{
low = max;
high = min;
}

for(int i = start; i != end; i += incr) {
double d = ((Label) (List[i])).Position;
if(d >= low && d <= high) {
SizeF v = g.MeasureString(((Label) (List[i])).Text, f);
if(v.Width > s.Width) {
s.Width = v.Width;
widest = i;
}
if(v.Height > s.Height) {
s.Height = v.Height;
h = i;
}
}

if(!reversed && d > high)
return;
if(reversed && d < low)
return;
}
}

private bool OutOfOrder(Label l1, Label l2, SortingOrder sortingOrder)
{
bool outOfOrder = l1.Position > l2.Position;

if(sortingOrder == SortingOrder.Ascending)
return outOfOrder;

return !outOfOrder;
}

/// <summary>
/// Sorts the labels in the collection.  This method can be used if labels are read from a file or from an external source.
/// </summary>
public void Sort(SortingOrder sortingOrder)
{
int n = List.Count;
int sortLength = n-1;

while(sortLength >= 0)
{
for(int i = 0; i < sortLength; ++i)
{
Label l1 = this[i];
Label l2 = this[i+1];

if(OutOfOrder(l1, l2, sortingOrder))
{
List[i] = l2;
List[i+1] = l1;
}
}
sortLength--;
}
}
}
