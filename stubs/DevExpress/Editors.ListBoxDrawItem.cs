// Stand-in for the DevExpress WinForms controls (part 096): the drawing cache of a list item's
// custom draw, on the item's Graphics (FRMCRCRAC/FRMCRCRA2 draw the activity type's colour).
namespace DevExpress.XtraEditors
{
    public partial class ListBoxDrawItemEventArgs
    {
        private Utils.Drawing.GraphicsCache cache;
        public Utils.Drawing.GraphicsCache Cache { get { return cache ?? (cache = new Utils.Drawing.GraphicsCache(Graphics)); } }
    }
}
