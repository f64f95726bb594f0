// Stand-in for DevExpress's pivot grid (no registry serves DevExpress): the control the cube export takes.
using System.Windows.Forms;

namespace DevExpress.XtraPivotGrid
{
    public partial class PivotGridControl : UserControl
    {
    }
}
