// Stand-ins for the two Windows dialogs that TAPI shows, which these machines do not have: the dialing
// location (lineTranslateDialog) and a line's settings (lineConfigDialog). Each is a small modal form
// of labelled text boxes with OK and Cancel; OK keeps what was typed.
using System.Drawing;
using System.Windows.Forms;

namespace Stubs
{
    static class Dialogs
    {
        internal static void Translate()
        {
            // Only the country and city code can be edited, where Windows' Dialing Properties
            // dialog also holds the dialing rules.
            var values = Ask("Dialing Properties", ("Country code", Telephony.CountryCode), ("City code", Telephony.CityCode));
            if (values != null)
                lock (Telephony.Sync)
                {
                    Telephony.CountryCode = values[0];
                    Telephony.CityCode = values[1];
                }
        }

        internal static void Configure(Line line)
        {
            var values = Ask(line.Name + " Properties", ("Maximum speed", line.MaxRate.ToString()));
            if (values != null && int.TryParse(values[0], out int rate))
                lock (Telephony.Sync)
                    line.MaxRate = rate;
        }

        static string[] Ask(string title, params (string Label, string Value)[] fields)
        {
            using (var form = new Form { Text = title, FormBorderStyle = FormBorderStyle.FixedDialog, ClientSize = new Size(260, 40 + 28 * fields.Length) })
            {
                var boxes = new TextBox[fields.Length];
                for (int i = 0; i < fields.Length; i++)
                {
                    form.Controls.Add(new Label { Text = fields[i].Label, Location = new Point(8, 11 + 28 * i), AutoSize = true });
                    form.Controls.Add(boxes[i] = new TextBox { Name = fields[i].Label, Text = fields[i].Value, Location = new Point(120, 8 + 28 * i), Width = 130 });
                }
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(94, 8 + 28 * fields.Length) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(175, 8 + 28 * fields.Length) };
                form.Controls.AddRange(new Control[] { ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                if (form.ShowDialog() != DialogResult.OK)
                    return null;
                return System.Array.ConvertAll(boxes, b => b.Text.Trim());
            }
        }
    }
}
