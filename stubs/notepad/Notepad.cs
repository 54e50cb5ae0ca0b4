// Stand-in for Windows Notepad (a host program), which 005's settings window starts as
// Process.Start("notepad.exe", "<file>") to show a log or the map-point file. Mono finds notepad.exe
// in the current folder, so 005 copies it beside its exe. Shows the file's text in a window; Save
// (Ctrl+S) writes the text back. A missing file opens empty, as Notepad offers to create it.
using System;
using System.IO;
using System.Windows.Forms;

static class Notepad
{
    [STAThread]
    static void Main(string[] args)
    {
        string file = string.Join(" ", args).Trim('"');
        var box = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill,
                                Text = File.Exists(file) ? File.ReadAllText(file) : "" };
        var form = new Form { Text = Path.GetFileName(file.Replace('\\', '/')) + " - Notepad", Width = 800, Height = 600, KeyPreview = true };
        form.Controls.Add(box);
        form.KeyDown += (s, e) => { if (e.Control && e.KeyCode == Keys.S) File.WriteAllText(file, box.Text); };
        Application.Run(form);
    }
}
