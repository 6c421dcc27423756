/*
 * These xUnit tests drive the demo form through a Window helper that clicks buttons, types into
 * fields, points the sensor at an image and reads back message boxes, log lines and database rows.
 * Each test makes its own Window in a using block. Most tests first store users with
 * RegisterFromFile and then check what capture, verify or buffer buttons report. Parallel runs are
 * switched off because PlayButtonsSwitchTheirSignalOnAndOff swaps the process-wide Console.Out, so
 * another test running at the same time could write into its capture or lose its own output.
 */
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace SOLMETIX_2.Tests
{
    using System;
    using System.Drawing;
    using System.IO;
    using System.Linq;
    using System.Windows.Forms;
    using Microsoft.VisualBasic.PowerPacks;
    using Xunit;

    public class Form1Tests
    {
        [Fact]
        public void Form1HasItsIconAndSeparatorLine()
        {
            using (Window window = new Window())
            {
                Assert.Equal(32, window.Form.Icon.Width);
                // The container must be one of the form's own controls, or its OnPaint would never
                // run and the line would not be drawn.
                ShapeContainer container = window.Get<ShapeContainer>("shapeContainer1");
                Assert.Contains(container, window.Form.Controls.Cast<Control>());
                // Assert.Equal compares the sequences element by element, so the container must
                // hold lineShape1 and no other shape.
                Assert.Equal(new Shape[] { window.Get<LineShape>("lineShape1") }, container.Shapes);
            }
        }

        [Fact]
        public void InitSensorTellsWhetherAFingerImageIsThere()
        {
            using (Window window = new Window())
            {
                // InitSensor answers 0 when the sensor file exists and 2 otherwise, so an existing
                // image and a missing file give the two results in that order.
                window.Sensor(window.Image(1));
                window.Click("btnInit");
                window.Sensor(Path.Combine(window.Folder, "none.png"));
                window.Click("btnInit");
                Assert.Equal(new[] { "Init Result : 0", "Init Result : 2" }, window.Messages);
            }
        }

        [Fact]
        public void SetLanguageLoadsEachOfTheSixAndIgnoresOtherText()
        {
            using (Window window = new Window())
            {
                foreach (string language in new[] { "ENGLISH", "CHINESE SIMPLIFIED", "CHINESE TRADITIONAL", "MALAY", "SPANISH", "ARABIC", "KLINGON" })
                {
                    window.Type("cboSetLanguage", language);
                    window.Click("btnSetLanguage");
                }
                // Exactly six "OK" messages means the seventh, unknown name raised no message at
                // all.
                Assert.Equal(Enumerable.Repeat("OK", 6), window.Messages);
            }
        }

        [Fact]
        public void FPVersionChoosesThePolicyAndEngineOfNewTemplates()
        {
            using (Window window = new Window())
            {
                window.Click("rdbten");
                RegisterFromFile(window, "ten", window.Image(1));
                window.Click("rdbnine");
                RegisterFromFile(window, "nine", window.Image(1));
                // Rows come back in the order they were stored, so the ten row comes first and its
                // policy column holds "10".
                Assert.Equal(new[] { "10", "9" }, window.Rows().Select(row => row[2]));
                // TemplateOf starts each template with "SMX", the engine version and a colon, so
                // the prefix shows which engine the radio button chose.
                Assert.Equal(new[] { "SMX10:", "SMX9:" }, window.Rows().Select(row => ((string)row[3]).Split(':')[0] + ":"));
            }
        }

        [Fact]
        public void RegisterShowsTheFingerIndexAndLogsCheckFinger()
        {
            using (Window window = new Window())
            {
                window.Sensor(window.Image(1));
                window.Click("btnRegister");
                // The first '0' of CheckFinger is slot 0, so FingerIndex is 0 + 1 = 1 and the
                // logged CheckFinger has only its first character turned to '1'.
                Assert.Equal("1", window.Get<Label>("lblFingerIndexResult").Text);
                Assert.Equal(new[] { "Please enter your username" }, window.Messages);
                Assert.Equal(new[] { "CheckFinger: 1000000000" }, window.Log);
                Assert.True(window.Get<Button>("btnOK").Enabled);
            }
        }

        [Fact]
        public void RegisterThenOkStoresTheUserWithItsPolicy()
        {
            using (Window window = new Window())
            {
                window.Sensor(window.Image(1));
                window.Click("btnRegister");
                window.Type("edtUserName", "alice");
                window.Click("btnOK");
                object[] row = window.Rows().Single();
                // Column 1 is the user name and column 2 the policy; with no radio button clicked
                // the policy is "9".
                Assert.Equal(new object[] { "alice", "9" }, row.Skip(1).Take(2));
                Assert.StartsWith("SMX9:", (string)row[3]);
                Assert.Equal("Registered User : alice", window.Log.Last());
            }
        }

        [Fact]
        public void VerifyLogsTheMatchingRowIdOrFalse()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                RegisterFromFile(window, "bob", window.Image(2));
                window.Sensor(window.Image(2));
                window.Click("btnVerify");
                window.Sensor(window.Image(3));
                window.Click("btnVerify");
                // bob is the second row stored, so a capture of his image reports row 2; the third
                // image matches neither row.
                Assert.Equal(new[] { "Verified :2", "Verified :False" }, window.Log.Where(line => line.StartsWith("Verified")));
            }
        }

        [Fact]
        public void RegTemplateFromFileNeedsAUserNameAndStoresTheFile()
        {
            using (Window window = new Window())
            {
                // Without a user name the button only prompts and stores nothing.
                window.Click("btnRegTplFromFile", window.Image(1));
                Assert.Equal(new[] { "Please enter your username" }, window.Messages);
                Assert.Empty(window.Rows());
                RegisterFromFile(window, "carol", window.Image(1));
                // This click passes no file and adds no row, so carol's row stays the only one and
                // the last message is still the insert notice, with its two spaces.
                window.Click("btnRegTplFromFile");
                Assert.Equal("carol", window.Rows().Single()[1]);
                Assert.Equal("Inserted  record", window.Messages.Last());
            }
        }

        [Fact]
        public void VerTemplateFromFileVerifiesTheFile()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Click("btnVerTplFromFile", window.Image(1));
                // A template compared with one made from the same image agrees in all 1024 cells,
                // so Score gives (2 × 1024 − 1024) × 100 / 1024 = 100.
                Assert.Contains("Verified :1", window.Log);
            }
        }

        [Fact]
        public void SaveTplWritesTheLastImageAsJpegAndBitmap()
        {
            using (Window window = new Window())
            {
                window.Sensor(window.Image(1));
                // Verify captures the image, which the sensor keeps as its last image; the save
                // buttons have nothing to write before a capture.
                window.Click("btnVerify");
                string jpg = Path.Combine(window.Folder, "saved.jpg"), bmp = Path.Combine(window.Folder, "saved.bmp");
                window.Click("btnSaveJpg", jpg);
                window.Click("btnSaveBmp", bmp);
                // A JPEG file starts with the bytes FF D8 and a BMP file with the letters "BM",
                // which tells the two formats apart.
                Assert.Equal(new byte[] { 0xFF, 0xD8 }, File.ReadAllBytes(jpg).Take(2));
                Assert.Equal("BM", new string(File.ReadAllBytes(bmp).Take(2).Select(b => (char)b).ToArray()));
            }
        }

        [Fact]
        public void EncryptAndDecryptRoundTripUnderTheSameKeyOnly()
        {
            using (Window window = new Window())
            {
                window.Type("txtKey", "secret");
                window.Type("txtStrEnc", "template text");
                window.Click("btnEncrypt");
                string cipher = window.Get<TextBox>("txtStrDec").Text;
                Assert.NotEqual("", cipher);
                // Clearing the plain-text box first proves that Decrypt wrote the text back rather
                // than the box keeping it.
                window.Type("txtStrEnc", "");
                window.Click("btnDecrypt");
                Assert.Equal("template text", window.Get<TextBox>("txtStrEnc").Text);
                window.Type("txtKey", "other");
                window.Click("btnDecrypt");
                // Under another key the HMAC appended to the ciphertext does not match, so Decrypt
                // answers an empty string.
                Assert.Equal("", window.Get<TextBox>("txtStrEnc").Text);
            }
        }

        [Fact]
        public void GetAndSetOneToOneThreshold()
        {
            using (Window window = new Window())
            {
                window.Type("edt1to1", "55");
                window.Click("btnSet1to1");
                // The box is emptied before Get so that the 55 shown afterwards must come from the
                // threshold itself.
                window.Type("edt1to1", "");
                window.Click("btnGet1to1");
                Assert.Equal("55", window.Get<TextBox>("edt1to1").Text);
                Assert.Equal(new[] { "Set OneToOneThreshold :55  OK", "OneToOneThreshold :55" }, window.Log);
            }
        }

        [Fact]
        public void PlayButtonsSwitchTheirSignalOnAndOff()
        {
            using (Window window = new Window())
            {
                TextWriter console = Console.Out;
                StringWriter output = new StringWriter();
                Console.SetOut(output);
                try
                {
                    window.Click("btnPlayBeep");
                    window.Click("btnPlayGreen");
                    window.Click("btnPlayRed");
                }
                finally
                {
                    // Restoring Console.Out in finally keeps later tests writing to the real
                    // console even when a click throws.
                    Console.SetOut(console);
                }
                // Each button switches its signal on and then off, giving two lines per button,
                // each with the prefix that Signal writes.
                Assert.Equal(
                    new[] { "beep on", "beep off", "green light on", "green light off", "red light on", "red light off" }.Select(s => "SOLMETIX sensor: " + s),
                    output.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries));
            }
        }

        [Fact]
        public void AddAllTemplatesIntoBufferCountsTheRowsOfTheCurrentPolicy()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                RegisterFromFile(window, "bob", window.Image(2));
                window.Click("rdbten");
                RegisterFromFile(window, "carol", window.Image(3));
                window.Click("rdbnine");
                window.Click("btnAddTempIntoBuffer");
                // carol is stored under policy 10, so with policy 9 chosen again only alice and
                // bob are added: 2.
                Assert.Equal(new[] { "Added Fingerprint to Buffer: 2" }, window.Log);
            }
        }

        [Fact]
        public void IdentificationFromBufferGivesTheMatchingIdOrFails()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                RegisterFromFile(window, "bob", window.Image(2));
                window.Click("btnAddTempIntoBuffer");
                window.Sensor(window.Image(2));
                window.Click("btnIdentifyFromBuffer");
                window.Sensor(window.Image(3));
                window.Click("btnIdentifyFromBuffer");
                // bob's template has id 2 in the buffer; image 3 matches neither entry, so the
                // second identification fails.
                Assert.Equal(new[] { "Verified Fingerprint: 2", "Verified failed!" }, window.Log.Where(line => line.StartsWith("Verified")));
            }
        }

        [Fact]
        public void RegisterTemplatesIntoBufferRefusesAStoredIdAndAddsANewOne()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Click("btnAddTempIntoBuffer");
                window.Sensor(window.Image(2));
                window.Type("txtUsernameBuffer", "1");
                window.Click("btnRegTempIntoBuffer");
                // Id 1 is already in the buffer, taken by alice's template.
                Assert.Equal("Duplicate User ID. Please insert others ID.", window.Messages.Last());
                window.Type("txtUsernameBuffer", "abc");
                window.Click("btnRegTempIntoBuffer");
                // The expected text is the standard message of the format error raised when "abc"
                // is parsed as a number.
                Assert.Equal("Input string was not in a correct format.", window.Messages.Last());
                window.Type("txtUsernameBuffer", "7");
                window.Click("btnRegTempIntoBuffer");
                Assert.Equal("Register template into buffer succesful!", window.Log.Last());
                // The sensor still shows image 2, whose template was just stored under id 7, so
                // identification picks 7.
                window.Click("btnIdentifyFromBuffer");
                Assert.Contains("Verified Fingerprint: 7", window.Log);
            }
        }

        [Fact]
        public void RemoveIdFromBufferSucceedsOnlyForAnIdInTheBuffer()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Click("btnAddTempIntoBuffer");
                window.Type("txtUserIdBuffer", "1");
                window.Click("btnRemoveIdFromBuffer");
                window.Click("btnRemoveIdFromBuffer");
                // Skip(1) drops the line logged when the buffer was filled; the second removal
                // fails because id 1 is already gone.
                Assert.Equal(new[] { "Remove ID from buffer succesful!", "Remove ID from buffer failed!" }, window.Log.Skip(1));
            }
        }

        [Fact]
        public void AFingerMatchesOnlyWhileItsScoreReachesTheThreshold()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Sensor(window.Image(1, changed: 256));
                window.Click("btnVerify");
                window.Type("edt1to1", "90");
                window.Click("btnSet1to1");
                window.Click("btnVerify");
                // The changed image must score at least the default threshold of 10 but below 90.
                // Score is (2 × same − 1024) × 100 / 1024, so 768 equal cells, for example, give
                // 50.
                Assert.Equal(new[] { "Verified :1", "Verified :False" }, window.Log.Where(line => line.StartsWith("Verified")));
            }
        }

        [Fact]
        public void TemplatesOfAnotherEngineVersionNeverMatch()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Click("rdbten");
                window.Sensor(window.Image(1));
                window.Click("btnVerify");
                // rdbten makes the capture a version 10 template while alice's is version 9, and
                // Score answers -1 for differing versions, so MatchFinger refuses even the same
                // image.
                Assert.Contains("Verified :False", window.Log);
            }
        }

        [Fact]
        public void WithoutASensorImageNothingIsCapturedAndNoStaleFingerIsIdentified()
        {
            using (Window window = new Window())
            {
                RegisterFromFile(window, "alice", window.Image(1));
                window.Click("btnAddTempIntoBuffer");
                window.Sensor(window.Image(1));
                window.Click("btnIdentifyFromBuffer");
                window.Sensor(null);
                // Without a readable image TemplateOf answers an empty string, and GetVerTemplate
                // stores it, so the earlier capture of image 1 is not identified a second time.
                window.Click("btnIdentifyFromBuffer");
                Assert.Equal(new[] { "Verified Fingerprint: 1" }, window.Log.Where(line => line.StartsWith("Verified")));
                int logged = window.Log.Count;
                window.Click("btnRegister");
                window.Click("btnVerify");
                Assert.Equal(logged, window.Log.Count);
                // The only message is the insert notice from RegisterFromFile, so Register failed
                // without prompting for a user name.
                Assert.Equal(new[] { "Inserted  record" }, window.Messages);
            }
        }

        [Fact]
        public void AFileThatIsNoImageGivesNoTemplate()
        {
            using (Window window = new Window())
            {
                string text = Path.Combine(window.Folder, "note.txt");
                File.WriteAllText(text, "not an image");
                RegisterFromFile(window, "alice", text);
                window.Click("btnVerTplFromFile", text);
                window.Click("btnVerTplFromFile");
                Assert.Empty(window.Rows());
                // Image.FromStream rejects the text file, so every template from it is empty and
                // nothing is stored or logged.
                Assert.Empty(window.Log);
            }
        }

        [Fact]
        public void AMissingDatabaseFileIsNotCreated()
        {
            using (Window window = new Window())
            {
                string database = Path.Combine(window.Folder, "SolmetixDemo.mdb");
                File.Delete(database);
                window.Sensor(window.Image(1));
                // OleDbConnection.Open throws when the database file is missing, before any SQLite
                // connection is opened.
                Assert.Throws<FileNotFoundException>(() => window.Click("btnVerify"));
                window.Click("btnAddTempIntoBuffer");
                Assert.Equal("Added Fingerprint to Buffer: 0", window.Log.Last());
                // Neither click left a database file behind, since Open throws before a connection
                // could create one.
                Assert.False(File.Exists(database));
            }
        }

        /// <summary>
        /// The user name is typed first because btnRegTplFromFile stores nothing without one.
        /// </summary>
        private static void RegisterFromFile(Window window, string user, string image)
        {
            window.Type("edtUserName", user);
            window.Click("btnRegTplFromFile", image);
        }
    }
}
