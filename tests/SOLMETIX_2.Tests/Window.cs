/*
 * Drives the real Form1 for tests through its private fields, inside a fresh temporary folder that
 * holds a copy of the demo database. The constructor copies the database, makes that folder the
 * current directory and clears the sensor variable before showing the form, and Dispose undoes
 * these steps. Click presses a control while a WinForms timer watches every other open form,
 * recording and closing message boxes and answering file dialogs. Image writes seeded test
 * pictures into the folder, and Rows reads the users table back from the copied file with SQLite.
 */
namespace SOLMETIX_2.Tests
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Windows.Forms;
    using Mono.Data.Sqlite;
    using SOLMETIX_2._0;

    /// <summary>
    /// The C# program's Form1, shown, with a copy of SolmetixDemo.mdb in a temporary working
    /// folder. Clicks run as a user's do; message boxes are recorded and closed, and a file
    /// dialog is answered with the file given, or cancelled.
    /// </summary>
    public sealed class Window : IDisposable
    {
        public readonly Form1 Form;
        public readonly List<string> Messages = new List<string>();
        /// <summary>
        /// A new Guid per Window means tests never share or overwrite each other's folder.
        /// </summary>
        public readonly string Folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        private readonly string home = Environment.CurrentDirectory;

        public Window()
        {
            Directory.CreateDirectory(this.Folder);
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolmetixDemo.mdb"), Path.Combine(this.Folder, "SolmetixDemo.mdb"));
            // Relative paths resolve inside the temporary folder from here on, so they refer to
            // the copied database.
            Environment.CurrentDirectory = this.Folder;
            // The variable is process-wide, so it is cleared to keep an image set by an earlier
            // Window from carrying over.
            this.Sensor(null);
            this.Form = new Form1();
            this.Form.Show();
        }

        public List<string> Log => this.Get<ListBox>("listBox1").Items.Cast<string>().ToList();

        /// <summary>
        /// Reads a private instance field of Form1 by its exact name and casts it to T.
        /// </summary>
        public T Get<T>(string name) => (T)typeof(Form1).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(this.Form);

        public void Type(string box, string text) => this.Get<Control>(box).Text = text;

        public void Sensor(string image) => Environment.SetEnvironmentVariable("SOLMETIX_SENSOR", image);

        /// <summary>
        /// A file dialog is answered only after some ticks: Mono's dialog deadlocks when it closes
        /// while its thread still makes thumbnails of the folder's images.
        /// </summary>
        public void Click(string button, string file = null)
        {
            // Ticks arrive only while a message loop runs, such as inside the modal dialog that
            // the click opens.
            Timer timer = new Timer { Interval = 50 };
            int ticks = 0;
            timer.Tick += (sender, e) =>
            {
                foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f != this.Form).ToList())
                {
                    // Only message boxes carry this private field, which is how they are told
                    // apart from file dialogs.
                    object text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(dialog);
                    if (text != null)
                    {
                        this.Messages.Add((string)text);
                        dialog.Close();
                    }
                    else if (ticks < 6)
                    {
                        // The count is shared by every non-message dialog, so a dialog is answered
                        // after six ticks of about 50 ms each.
                        ticks++;
                    }
                    else if (file != null)
                    {
                        dialog.AcceptButton.PerformClick();
                    }
                    else
                    {
                        dialog.Close();
                    }
                }
            };
            if (file != null)
            {
                // Both dialogs get the name, so whichever one the button opens starts with it.
                this.Get<FileDialog>("OpenFileDialog1").FileName = file;
                this.Get<FileDialog>("SaveFileDialog1").FileName = file;
            }
            timer.Start();
            try
            {
                Control control = this.Get<Control>(button);
                if (control is RadioButton radio)
                {
                    radio.PerformClick();
                }
                else
                {
                    ((Button)control).PerformClick();
                }
            }
            finally
            {
                // PerformClick returns only after any modal dialog has closed, so the timer is
                // stopped after that.
                timer.Dispose();
            }
        }

        /// <summary>
        /// A 64 x 64 grey image of 32 x 32 random cells; the first cells given as changed take
        /// other values.
        /// </summary>
        public string Image(int seed, int changed = 0)
        {
            string file = Path.Combine(this.Folder, "finger" + seed + "-" + changed + ".png");
            Random random = new Random(seed), other = new Random(seed + 1000);
            using (Bitmap image = new Bitmap(64, 64))
            {
                for (int cell = 0; cell < 1024; cell++)
                {
                    int grey = cell < changed ? other.Next(256) : random.Next(256);
                    if (cell < changed)
                    {
                        // The main sequence is still advanced, so from cell changed onward the
                        // values match Image(seed, 0); Image(5, 3) differs only in cells 0 to 2.
                        random.Next(256);
                    }
                    for (int i = 0; i < 4; i++)
                    {
                        // Each cell fills a 2 x 2 block: cell 33 with i = 3 sets pixel (3, 3).
                        image.SetPixel(cell % 32 * 2 + i % 2, cell / 32 * 2 + i / 2, Color.FromArgb(grey, grey, grey));
                    }
                }
                image.Save(file, ImageFormat.Png);
            }
            return file;
        }

        public List<object[]> Rows()
        {
            List<object[]> rows = new List<object[]>();
            using (SqliteConnection connection = new SqliteConnection("Data Source=" + Path.Combine(this.Folder, "SolmetixDemo.mdb")))
            {
                connection.Open();
                SqliteDataReader reader = new SqliteCommand("select id, username, policy, fingertemplate from users order by id", connection).ExecuteReader();
                while (reader.Read())
                {
                    // The id is read as a 64-bit integer; the other three columns keep whatever
                    // type the reader returns.
                    rows.Add(new object[] { reader.GetInt64(0), reader[1], reader[2], reader[3] });
                }
            }
            return rows;
        }

        public void Dispose()
        {
            this.Form.Dispose();
            // The previous directory is restored before the folder and everything written into it
            // are deleted.
            Environment.CurrentDirectory = this.home;
            Directory.Delete(this.Folder, true);
        }
    }
}
