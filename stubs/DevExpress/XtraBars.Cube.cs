// Stand-in for more of DevExpress's bar manager (no registry serves DevExpress), as the pivot program reads it:
// an item's description and the paint style the manager's controller names.
namespace DevExpress.XtraBars
{
    public partial class BarItem
    {
        public string Description { get; set; } = "";
    }

    public class BarManagerController
    {
        public string PaintStyleName { get; set; } = "Default";
    }

    public partial class BarManager
    {
        readonly BarManagerController controller = new BarManagerController();
        public BarManagerController GetController() { return controller; }
    }
}
