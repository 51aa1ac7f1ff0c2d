using System.Drawing;
using System.Windows.Forms;

namespace RPSFont
{
    /// <summary>
    /// Gives controls a font that covers the Unicode characters of every language the program shows.
    /// </summary>
    public class clsFont
    {
        public const string UNICODE_FONT_NAME = "Arial Unicode MS";

        /// <summary>
        /// Sets the font on every control and its children, keeping each one's size and style.
        /// </summary>
        public void SetFont(Control.ControlCollection objControls)
        {
            foreach (Control oControl in objControls)
            {
                oControl.Font = new Font(UNICODE_FONT_NAME, oControl.Font.Size, oControl.Font.Style);
                SetFont(oControl.Controls);
            }
        }
    }
}
