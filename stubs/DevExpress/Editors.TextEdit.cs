// Stand-in for the DevExpress WinForms controls (DevExpress.XtraEditors): what part 075 needs of TextEdit.
using System.Drawing;

namespace DevExpress.XtraEditors
{
    public partial class TextEdit
    {
        /// <summary>
        /// The editor takes Color.Transparent as its back colour, as the editors do (the banks screen
        /// takes a highlight off its ABI/CAB boxes that way): the box goes back to its default colour,
        /// where a plain TextBox would refuse a transparent colour.
        /// </summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set { base.BackColor = value == Color.Transparent ? Color.Empty : value; }
        }
    }
}
