// Stand-in for the DevExpress WinForms controls (DevExpress.XtraEditors): members that part 149 calls.
using System;

namespace DevExpress.XtraEditors
{
    public partial class SimpleButton
    {
        /// <summary>
        /// Raises Click when the button is enabled, whether or not it can take the focus: a button
        /// with AllowFocus False (the touch keys of the retail screens) is clicked all the same.
        /// </summary>
        public new void PerformClick()
        {
            if (Enabled) OnClick(EventArgs.Empty);
        }
    }
}
