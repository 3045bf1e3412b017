// Stands in for Telerik UI for WinForms: RadMessageBox, a modal message box that returns the button pressed.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public static class RadMessageBox
    {
        public static bool ShowInTaskbar { get; set; }
        /// <summary>
        /// Both overloads show the window with no owner and no theme, unlike Telerik, which styles
        /// the box with the application theme.
        /// </summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => ShowBox(null, text, caption, buttons, RadMessageIcon.None);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, RadMessageIcon icon) => ShowBox(null, text, caption, buttons, icon);

        static DialogResult ShowBox(IWin32Window parent, string text, string caption, MessageBoxButtons buttons, RadMessageIcon icon)
        {
            using (var box = new RadMessageBoxForm(text, caption, buttons, icon))
            {
                box.ShowInTaskbar = ShowInTaskbar;
                return parent != null ? box.ShowDialog(parent) : box.ShowDialog();
            }
        }
    }

    /// <summary>The window of RadMessageBox: the text, an icon and one button per answer (named btnOK, btnYes, ...).</summary>
    public class RadMessageBoxForm : Form
    {
        public RadMessageBoxForm(string text, string caption, MessageBoxButtons buttons, RadMessageIcon icon)
        {
            Name = "RadMessageBoxForm";
            Text = caption ?? "";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            Font = new Font("Microsoft Sans Serif", 9f);

            int left = 16;
            Icon sys = icon == RadMessageIcon.Error ? SystemIcons.Error : icon == RadMessageIcon.Question ? SystemIcons.Question
                : icon == RadMessageIcon.Exclamation ? SystemIcons.Exclamation : icon == RadMessageIcon.Info ? SystemIcons.Information : null;
            if (sys != null)
            {
                Controls.Add(new PictureBox { Name = "picIcon", Image = sys.ToBitmap(), Location = new Point(16, 16), Size = new Size(32, 32), SizeMode = PictureBoxSizeMode.Zoom });
                left = 60;
            }
            Size textSize = TextRenderer.MeasureText(text ?? "", Font, new Size(460, 0), TextFormatFlags.WordBreak);
            var label = new Label { Name = "lblMessage", Text = text ?? "", Location = new Point(left, 20), Size = new Size(textSize.Width + 8, textSize.Height + 4) };
            Controls.Add(label);

            DialogResult[] results;
            switch (buttons)
            {
                case MessageBoxButtons.OKCancel: results = new[] { DialogResult.OK, DialogResult.Cancel }; break;
                case MessageBoxButtons.YesNo: results = new[] { DialogResult.Yes, DialogResult.No }; break;
                case MessageBoxButtons.YesNoCancel: results = new[] { DialogResult.Yes, DialogResult.No, DialogResult.Cancel }; break;
                case MessageBoxButtons.RetryCancel: results = new[] { DialogResult.Retry, DialogResult.Cancel }; break;
                case MessageBoxButtons.AbortRetryIgnore: results = new[] { DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore }; break;
                default: results = new[] { DialogResult.OK }; break;
            }
            int top = Math.Max(label.Bottom, sys != null ? 48 : 0) + 16;
            int width = Math.Max(Math.Max(left + label.Width + 16, results.Length * 90 + 24), 280);
            int x = width - results.Length * 90 - 4;
            var made = new Button[results.Length];
            for (int i = 0; i < results.Length; i++)
            {
                var b = new Button { Name = "btn" + results[i], Text = ButtonText(results[i]), DialogResult = results[i], Location = new Point(x + i * 90, top), Size = new Size(82, 26) };
                Controls.Add(b);
                made[i] = b;
                if (results[i] == DialogResult.Cancel || (results.Length == 1)) CancelButton = b;
            }
            AcceptButton = made[0];
            ActiveControl = made[0];
            ClientSize = new Size(width, top + 40);
        }

        /// <summary>
        /// Captions are fixed Spanish texts here; Telerik takes them from its message box
        /// localization provider, whose default texts are English. Any result not named below, such
        /// as Ignore, gets the last caption.
        /// </summary>
        static string ButtonText(DialogResult r)
        {
            switch (r)
            {
                case DialogResult.OK: return "Aceptar";
                case DialogResult.Cancel: return "Cancelar";
                case DialogResult.Yes: return "Sí";
                case DialogResult.No: return "No";
                case DialogResult.Abort: return "Anular";
                case DialogResult.Retry: return "Reintentar";
                default: return "Omitir";
            }
        }
    }
}
