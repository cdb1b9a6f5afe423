// Stand-in for the licensing library's evaluation monitor, as TaskPilot reads it (RegForm's trial
// count-down reads DaysInUse). It counts the real calendar days since the product first ran for this
// user on this machine, kept in a small file under the user's application data.
using System;
using System.Globalization;
using System.IO;

namespace Licensing
{
    public class EvaluationMonitor
    {
        private readonly string _file;
        private DateTime _firstUse;
        private DateTime _lastUse;
        private int _usageCount;

        /// <summary>Opens the evaluation record of the product and counts this run as one use.</summary>
        public EvaluationMonitor(string productId)
        {
            string folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Evaluation");
            if (string.IsNullOrEmpty(productId)) throw new ArgumentNullException("productId");
            foreach (char c in Path.GetInvalidFileNameChars()) productId = productId.Replace(c, '_');
            _file = Path.Combine(folder, productId + ".eval");
            Load();
            DateTime today = DateTime.Today;
            if (_firstUse == DateTime.MinValue) _firstUse = today;
            // A clock set back does not win days back: the latest day seen counts.
            if (today > _lastUse) _lastUse = today;
            _usageCount += 1;
            Save();
        }

        /// <summary>Days in use, counting the first day as 1: 1 on the day of the first run, 2 the next day, and so on.</summary>
        public int DaysInUse { get { return (_lastUse - _firstUse).Days + 1; } }

        private void Load()
        {
            if (!File.Exists(_file)) return;
            foreach (string line in File.ReadAllLines(_file))
            {
                int eq = line.IndexOf('=');
                if (eq < 0) continue;
                string name = line.Substring(0, eq).Trim();
                string value = line.Substring(eq + 1).Trim();
                DateTime day;
                int count;
                if (name == "FirstUse" && DateTime.TryParseExact(value, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out day)) _firstUse = day;
                else if (name == "LastUse" && DateTime.TryParseExact(value, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out day)) _lastUse = day;
                else if (name == "Uses" && int.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out count)) _usageCount = count;
            }
            if (_lastUse < _firstUse) _lastUse = _firstUse;
        }

        private void Save()
        {
            try
            {
                Directory.CreateDirectory(Path.GetDirectoryName(_file));
                File.WriteAllLines(_file, new[]
                {
                    "FirstUse=" + _firstUse.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture),
                    "LastUse=" + _lastUse.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture),
                    "Uses=" + _usageCount.ToString(CultureInfo.InvariantCulture),
                });
            }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }
    }
}
