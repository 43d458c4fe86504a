// Stand-in for the third-party rich text editor control: a WinForms RichTextBox with the members
// the letter editor calls. The toolbar switches (bullets, file menu, insert image) are kept but
// there is no toolbar. Until the text is edited, GetCurrentRTF gives back the RTF it was given.
using System.Windows.Forms;

namespace RichTextEditor
{
    public class RichEditor : UserControl
    {
        private readonly RichTextBox box = new RichTextBox { Dock = DockStyle.Fill };
        private string given, loaded; // the RTF set last, and the box's own RTF of it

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
            given = rtf;
            loaded = box.Rtf;
        }

        public void SetCurrentText(string text)
        {
            box.Text = text;
            given = null;
        }

        public string GetCurrentRTF()
        {
            string rtf = box.Rtf;
            return given != null && rtf == loaded ? given : rtf;
        }

        /// <summary>Types the text in at the caret, replacing any selection.</summary>
        public void InsertText(string text)
        {
            box.SelectedText = text;
        }
    }
}
