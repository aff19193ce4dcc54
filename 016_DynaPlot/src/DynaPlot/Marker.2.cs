using System.Windows.Forms;

namespace DynaPlot;

public partial class Marker {
internal void Reset() {
}

internal void SetMouseMove(Control c) {
}
}
