// Stand-in for the third-party rich text editor control: a WinForms RichTextBox with the members
// the letter editor calls. The toolbar switches (bullets, file menu, insert image) are kept but
// there is no toolbar.
using System.Windows.Forms;

namespace RichTextEditor
{
    public class RichEditor : UserControl
    {
        private readonly RichTextBox box = new RichTextBox { Dock = DockStyle.Fill };

        public RichEditor()
        {
            Controls.Add(box);
        }

        public bool ShowByllets { get; set; }
        public bool ShowFileMenu { get; set; }
        public bool ShowInsertImage { get; set; }

        public void SetCurrentRTF(string rtf)
        {
            box.Rtf = rtf;
        }

        public void SetCurrentText(string text)
        {
            box.Text = text;
        }

        public string GetCurrentRTF()
        {
            return box.Rtf;
        }

        /// <summary>Types the text in at the caret, replacing any selection.</summary>
        public void InsertText(string text)
        {
            box.SelectedText = text;
        }
    }
}
