/*
 * Holds a DialogResult code together with an accompanying text value.
 */
using System.Windows.Forms;

namespace TelerikWinFormGriglie {
    public class InputBoxResult {
        public DialogResult ReturnCode;
        public string Text;
    }
}
