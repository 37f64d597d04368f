// Stand-in for Easychart.Finance.Win.InputBox: a small dialog that asks for one line of text.
using System.Drawing;
using System.Windows.Forms;

namespace Easychart.Finance.Win
{
    public class InputBox : Form
    {
        private readonly TextBox tbInput = new TextBox();

        public InputBox(string Prompt, string Default)
        {
            Text = Application.ProductName;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            ClientSize = new Size(320, 96);
            Label lPrompt = new Label { Text = Prompt, Location = new Point(8, 8), Size = new Size(304, 20) };
            tbInput.Text = Default;
            tbInput.Location = new Point(8, 32);
            tbInput.Size = new Size(304, 20);
            Button bOK = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(156, 64), Size = new Size(75, 24) };
            Button bCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(237, 64), Size = new Size(75, 24) };
            Controls.AddRange(new Control[] { lPrompt, tbInput, bOK, bCancel });
            AcceptButton = bOK;
            CancelButton = bCancel;
        }

        /// <summary>The text entered, or an empty string when the dialog is cancelled.</summary>
        public static string ShowInputBox(string Prompt, string Default)
        {
            using (InputBox ib = new InputBox(Prompt, Default))
            {
                return ib.ShowDialog() == DialogResult.OK ? ib.tbInput.Text : "";
            }
        }
    }
}
