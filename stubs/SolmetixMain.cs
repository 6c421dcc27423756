// Stand-in for the SOLMETIX sensor control (an ActiveX control over a USB fingerprint sensor),
// which can't be had here. The finger on the sensor is the image file named by the setting
// SOLMETIX_SENSOR. A template is text computed from an image's pixels: which cells of a 32 x 32
// grid over the image are darker than the image's middle grey, after the engine version.
namespace Solmetix
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Linq;
    using System.Security.Cryptography;
    using System.Text;

    /// <summary>
    /// Emulates a fingerprint sensor control. Every capture reads the image file named by the
    /// environment variable again, keeps its bitmap for the save methods and turns it through
    /// TemplateOf into a versioned hex template. Register writes that template to the first slot
    /// marked '0' in CheckFinger, marks the slot '1' and clears the other registered slots, while
    /// GetVerTemplate only fills VerifyTemplate. Score compares two templates bit by bit, giving
    /// 100 when all 1024 bits agree and 0 when half or fewer do, and MatchFinger and buffer
    /// identification accept a score at or above OneToOneThreshold. Buffers are id-to-template maps
    /// under handles counting up from 1; Encrypt and Decrypt wrap text in AES with an HMAC, the
    /// beep and lights only print to the console, and the members listed last throw
    /// NotSupportedException.
    /// </summary>
    public class SolmetixMain : ISolmetixMain
    {
        private const int Grid = 32;
        private const string Hex = "0123456789ABCDEF";
        private int engineVersion = 9;
        private Bitmap lastImage;
        private string fileTemplate = "";
        private string[] regTemplates = new string[10];
        private readonly Dictionary<int, Dictionary<int, string>> buffers = new Dictionary<int, Dictionary<int, string>>();
        private int lastHandle;

        public int OneToOneThreshold { get; set; } = 10;
        public bool IsAutoRegister { get; set; }
        public string CheckFinger { get; set; }
        public int FingerIndex { get; private set; }
        public string VerifyTemplate { get; private set; } = "";
        public string RegisterTemplate { get; private set; }

        private static string SensorFile => Environment.GetEnvironmentVariable("SOLMETIX_SENSOR") ?? "";

        public int InitSensor() => File.Exists(SensorFile) ? 0 : 2;

        public int SetFPEngineVersion(int FPVersion)
        {
            this.engineVersion = FPVersion;
            return 0;
        }

        /// <summary>
        /// Captures into the first finger slot whose CheckFinger character is '0'.
        /// </summary>
        public bool Register()
        {
            int slot = (this.CheckFinger ?? "").IndexOf('0');
            if (slot < 0 || slot >= 10)
            {
                return false;
            }
            string template = this.TemplateOf(SensorFile);
            if (template == "")
            {
                return false;
            }
            this.CheckFinger = this.CheckFinger.Substring(0, slot) + "1" + this.CheckFinger.Substring(slot + 1);
            this.regTemplates = new string[10];
            this.regTemplates[slot] = template;
            this.FingerIndex = slot + 1;
            this.RegisterTemplate = template;
            return true;
        }

        public bool GetVerTemplate()
        {
            this.VerifyTemplate = this.TemplateOf(SensorFile);
            return this.VerifyTemplate != "";
        }

        public string GetRegFingerTemplate(int AFingerOrder) =>
            AFingerOrder >= 1 && AFingerOrder <= 10 ? this.regTemplates[AFingerOrder - 1] : null;

        public bool MatchFinger(string ARegTemplate, string AVerTemplate)
        {
            int score = Score(ARegTemplate, AVerTemplate);
            return score >= 0 && score >= this.OneToOneThreshold;
        }

        public string GetRegTemplateFromFile(string AFileName, int dpi) => this.TemplateOf(AFileName);

        public string GetVerTemplateFromFile(string AFileName, int dpi) => this.TemplateOf(AFileName);

        public bool AddImageFile(string AFileName, int dpi) => (this.fileTemplate = this.TemplateOf(AFileName)) != "";

        public string GetTemplateString() => this.fileTemplate;

        public bool SaveFingerTemplateAsJPG(string FileName) => this.Save(FileName, ImageFormat.Jpeg);

        public bool SaveFingerTemplateAsBMP(string FileName) => this.Save(FileName, ImageFormat.Bmp);

        /// <summary>
        /// AES under a key derived from Key; the Base64 text holds the IV, the ciphertext and an
        /// HMAC, so Decrypt under another key answers an empty string.
        /// </summary>
        public string Encrypt(string ATemplate, string Key)
        {
            using (Aes aes = Aes.Create())
            {
                aes.Key = DerivedKey(Key);
                byte[] plain = Encoding.UTF8.GetBytes(ATemplate ?? "");
                byte[] body = aes.IV.Concat(aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)).ToArray();
                return Convert.ToBase64String(body.Concat(Mac(Key, body)).ToArray());
            }
        }

        public string Decrypt(string ATemplate, string Key)
        {
            byte[] all;
            try
            {
                all = Convert.FromBase64String(ATemplate ?? "");
            }
            catch (FormatException)
            {
                return "";
            }
            byte[] body = all.Take(all.Length - 32).ToArray();
            if (body.Length < 32 || !Mac(Key, body).SequenceEqual(all.Skip(body.Length)))
            {
                return "";
            }
            using (Aes aes = Aes.Create())
            {
                aes.Key = DerivedKey(Key);
                aes.IV = body.Take(16).ToArray();
                return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(body, 16, body.Length - 16));
            }
        }

        /// <summary>
        /// Language files lie in the program's folder.
        /// </summary>
        public bool SetLanguageFile(string FileName)
        {
            try
            {
                File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName));
                return true;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException)
            {
                return false;
            }
        }

        public int PlayBeep(bool bValue) => Signal("beep", bValue);

        public int PlayGreenLight(bool bValue) => Signal("green light", bValue);

        public int PlayRedLight(bool bValue) => Signal("red light", bValue);

        public int CreateBuffer()
        {
            this.buffers[++this.lastHandle] = new Dictionary<int, string>();
            return this.lastHandle;
        }

        public int AddRegTemplateToBuffer(int FpHandle, int FPID, string Template)
        {
            if (!this.buffers.TryGetValue(FpHandle, out Dictionary<int, string> buffer) || Bits(Template, out _) == null)
            {
                return 0;
            }
            buffer[FPID] = Template;
            return 1;
        }

        public int RemoveRegTemplateFromBuffer(int FpHandle, int FPID) =>
            this.buffers.TryGetValue(FpHandle, out Dictionary<int, string> buffer) && buffer.Remove(FPID) ? 1 : 0;

        /// <summary>
        /// The id of the best-scoring entry that matches as MatchFinger does, else -1.
        /// </summary>
        public int IdentificationTemplateFromBuffer(int FpHandle, string Template)
        {
            int best = -1, bestScore = -1;
            if (this.buffers.TryGetValue(FpHandle, out Dictionary<int, string> buffer))
            {
                foreach (KeyValuePair<int, string> entry in buffer)
                {
                    int score = Score(entry.Value, Template);
                    if (score > bestScore && this.MatchFinger(entry.Value, Template))
                    {
                        best = entry.Key;
                        bestScore = score;
                    }
                }
            }
            return best;
        }

        public void FreeBuffer(int FpHandle) => this.buffers.Remove(FpHandle);

        /// <summary>
        /// Reads the image now, keeps it as the last image taken and answers its template, or an
        /// empty string when the file can't be read as an image.
        /// </summary>
        private string TemplateOf(string file)
        {
            try
            {
                using (FileStream stream = File.OpenRead(file))
                using (Image image = Image.FromStream(stream))
                {
                    this.lastImage = new Bitmap(image);
                }
            }
            catch (Exception e) when (e is IOException || e is ArgumentException || e is UnauthorizedAccessException)
            {
                return "";
            }
            double[] cells = new double[Grid * Grid];
            int[] counts = new int[Grid * Grid];
            for (int y = 0; y < this.lastImage.Height; y++)
            {
                for (int x = 0; x < this.lastImage.Width; x++)
                {
                    int cell = y * Grid / this.lastImage.Height * Grid + x * Grid / this.lastImage.Width;
                    cells[cell] += this.lastImage.GetPixel(x, y).GetBrightness();
                    counts[cell]++;
                }
            }
            double[] means = cells.Select((sum, i) => sum / Math.Max(1, counts[i])).ToArray();
            double middle = means.OrderBy(m => m).ElementAt(means.Length / 2);
            StringBuilder text = new StringBuilder("SMX" + this.engineVersion + ":");
            for (int i = 0; i < means.Length; i += 4)
            {
                text.Append(Hex[Enumerable.Range(i, 4).Aggregate(0, (n, j) => n * 2 + (means[j] < middle ? 1 : 0))]);
            }
            return text.ToString();
        }

        private static bool[] Bits(string template, out int version)
        {
            version = 0;
            string[] parts = (template ?? "").Split(':');
            if (parts.Length != 2 || !parts[0].StartsWith("SMX") || !int.TryParse(parts[0].Substring(3), out version)
                || parts[1].Length != Grid * Grid / 4 || parts[1].Any(c => Hex.IndexOf(c) < 0))
            {
                return null;
            }
            return parts[1].SelectMany(c => Enumerable.Range(0, 4).Select(j => (Hex.IndexOf(c) & (8 >> j)) != 0)).ToArray();
        }

        /// <summary>
        /// 100 for the same cells, near 0 for unrelated ones; -1 when either text isn't a template
        /// or the engine versions differ.
        /// </summary>
        private static int Score(string reg, string ver)
        {
            bool[] a = Bits(reg, out int regVersion), b = Bits(ver, out int verVersion);
            if (a == null || b == null || regVersion != verVersion)
            {
                return -1;
            }
            int same = a.Zip(b, (x, y) => x == y).Count(equal => equal);
            return Math.Max(0, (2 * same - a.Length) * 100 / a.Length);
        }

        private bool Save(string file, ImageFormat format)
        {
            if (this.lastImage == null || string.IsNullOrEmpty(file))
            {
                return false;
            }
            this.lastImage.Save(file, format);
            return true;
        }

        private static byte[] DerivedKey(string key)
        {
            using (SHA256 sha = SHA256.Create())
            {
                return sha.ComputeHash(Encoding.UTF8.GetBytes(key ?? ""));
            }
        }

        private static byte[] Mac(string key, byte[] body)
        {
            using (HMACSHA256 hmac = new HMACSHA256(DerivedKey(key)))
            {
                return hmac.ComputeHash(body);
            }
        }

        private static int Signal(string name, bool on)
        {
            Console.WriteLine("SOLMETIX sensor: " + name + (on ? " on" : " off"));
            return 0;
        }

        // Members of ISolmetixMain that no code of the programs calls.
        public stdole.IFontDisp get_Font() => throw new NotSupportedException();
        public void let_Font(stdole.IFontDisp Value) => throw new NotSupportedException();
        public void set_Font(ref stdole.IFontDisp Value) => throw new NotSupportedException();
        public bool Verify() => throw new NotSupportedException();
        public object CompressTemplate(string ATemplate) => throw new NotSupportedException();
        public string GetVerFingerTemplate(int AFingerOrder) => throw new NotSupportedException();
        public object DecodeTemplate(string ATemplate) => throw new NotSupportedException();
        public string EncodeTemplate(object ATemplate) => throw new NotSupportedException();
        public int WriteTemplateToCard(string ARegTemplate, int iUserID, bool bChangePwd, bool bExtUserIDFmt) => throw new NotSupportedException();
        public bool Set6FPCardKey(int AKey1, int AKey2, int AKey3, int AKey4, int AKey5, int AKey6) => throw new NotSupportedException();
        public bool SetNew6FPCardKey(int ANKey1, int ANKey2, int ANKey3, int ANKey4, int ANKey5, int ANKey6) => throw new NotSupportedException();
        public int EmptyMFCard(bool bExtUserIDFmt) => throw new NotSupportedException();
        public int ReadTemplateFromCard(ref string ARegTemplate, ref int iUserID, bool bExtUserIDFmt) => throw new NotSupportedException();
        public void EndSolmetix() => throw new NotSupportedException();
        public void BeginEnroll() => throw new NotSupportedException();
        public void CancelEnroll() => throw new NotSupportedException();
        public void PrintImageAt(int HDC, int X, int Y, int Width, int Height) => throw new NotSupportedException();
    }
}
