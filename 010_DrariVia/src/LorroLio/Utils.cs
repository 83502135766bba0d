/*
 * Static helpers for balloon text, '|'-joined measurement values, file names, contrast colours and
 * calls with a time limit, plus shared OCR font lists. The methods marked for project conversion
 * read and edit comma-separated lists whose items may carry a "docID:" prefix. ReplaceCVSItem
 * falls back to AddCSVItem when it cannot replace in place, and GetDocIDsFromCSV reads the same
 * form through a regex.
 */
using DrariVia.API;
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Text.RegularExpressions;
using System.Linq;
using System.Xml.Serialization;
using System.Threading;
using System.Drawing.Imaging;
using System.Drawing;


namespace DrariVia.LorroLio
{
    class Utils
    {
        public const string MEASUREMENT_FIELD_ID = "__Measurement__";

        [Obsolete("Use only for converting old projects")]
        public const string HIGHLIGHT_MARKUP_ID = "__Highlight__";
        [Obsolete("Use only for converting old projects")]
        public const string LEADER_LINE_ID = "__LeaderLine__";

        public static int ANGULAR_UNIT_INDEX = 12;

        /// <summary>
        /// With key set, keyCharPlacement 0 puts keyID first and any other value puts it last; e.g.
        /// id "5" with key "A" gives "A5" or "5A".
        /// </summary>
        public static string GetBalloonText(string balloonId, bool key, int keyCharPlacement, string keyID)
        {
            if (!key) return balloonId;
            if (keyCharPlacement == 0) return keyID + balloonId;
            return balloonId + keyID;
        }

        /// <summary>
        /// Returns the text before the first '|', or the whole string when there is none, and null
        /// for null; e.g. "3.1|3.2" gives "3.1".
        /// </summary>
        internal static string GetFirstValue(string measurement)
        {
            string val = measurement;
            if (measurement != null)
            {
                var vals = measurement.Split('|');
                if (vals != null && vals.Length > 0) val = vals[0];
            }
            return val;
        }
        /// <summary>
        /// Replaces each invalid file-name character and each square bracket with '_', one for one,
        /// so the length is kept; e.g. "a/b[1]" becomes "a_b_1_".
        /// </summary>
        internal static string RemoveInvalidCharsFromPath(string path)
        {
            char[] invalidChars = System.IO.Path.GetInvalidFileNameChars();
            StringBuilder sb = new StringBuilder(path);
            for (int i = 0; i < sb.Length; i++)
            {
                if (invalidChars.Contains(sb[i]) || sb[i] == '[' || sb[i] == ']')
                    sb[i] = '_';
            }
            return sb.ToString();
        }

        /// <summary>
        /// Runs action on a thread-pool thread through the delegate's BeginInvoke and waits up to
        /// timeoutMilliseconds. If it finishes in time, EndInvoke rethrows any exception the action
        /// threw. On timeout, the captured thread is aborted if the action has started, and
        /// TimeoutException is thrown.
        /// </summary>
        internal static void CallWithTimeout(Action action, int timeoutMilliseconds)
        {
            Thread threadToKill = null;
            Action wrappedAction = () =>
            {
                threadToKill = Thread.CurrentThread;
                action();
            };

            IAsyncResult result = wrappedAction.BeginInvoke(null, null);
            if (result.AsyncWaitHandle.WaitOne(timeoutMilliseconds))
            {
                wrappedAction.EndInvoke(result);
            }
            else
            {
                if (threadToKill != null)
                    threadToKill.Abort();
                throw new TimeoutException();
            }
        }

        [Obsolete("Use only for project conversion", false)]
        public static bool IsNotFirstCSVItem(string value, string findValue)
        {
            bool result = false;
            if (!string.IsNullOrEmpty(value))
            {
                string[] vals = value.Split(new string[] { "," }, StringSplitOptions.RemoveEmptyEntries);
                if (vals != null && vals.Length > 1 && vals[0] != findValue)
                {
                    for (int i = 1; i < vals.Length; i++)
                    {
                        if (vals[i] == findValue)
                            return true;
                    }
                }
            }
            return result;
        }

        [Obsolete("Use only for project conversion", false)]
        public static string RetrieveFirstCSVItem(string value)
        {
            string result = value;
            if (!string.IsNullOrEmpty(value))
            {
                string[] vals = value.Split(new string[] { "," }, StringSplitOptions.RemoveEmptyEntries);
                if (vals != null && vals.Length > 0)
                {
                    var tempVal = vals[0].Split(new string[] { ":" }, StringSplitOptions.RemoveEmptyEntries);
                    result = tempVal.Length > 1 ? tempVal[1] : tempVal[0];
                }
            }
            return result;
        }

        [Obsolete("Use only for project conversion", false)]
        public static string[] RetrieveCSVItems(int docID, string value)
        {
            if (!string.IsNullOrEmpty(value))
            {
                string[] vals = value.Split(new string[] { "," }, StringSplitOptions.RemoveEmptyEntries);
                if (vals != null && vals.Length > 1)
                {
                    List<string> sResult = new List<string>();
                    for (int i = 0; i < vals.Length; i++)
                    {
                        var cleanVal = vals[i].Trim();
                        if (!string.IsNullOrEmpty(cleanVal))
                        {
                            var tempVal = cleanVal.Split(new string[] { ":" }, StringSplitOptions.RemoveEmptyEntries);
                            if (docID >= 0 && tempVal[0] == docID.ToString())
                                sResult.Add(tempVal.Length > 1 ? tempVal[1] : tempVal[0]);
                            else if (docID < 0)
                                sResult.Add(tempVal.Length > 1 ? tempVal[1] : tempVal[0]);
                        }

                    }
                    return sResult.ToArray();
                }
            }
            return new string[] { value };
        }

        [Obsolete("Use only for project conversion", false)]
        public static string AddCSVItem(int oldDocID, string curValue, int docID, string newValue)
        {
            StringBuilder sb = new StringBuilder();
            if (!string.IsNullOrEmpty(newValue))
            {
                if (string.IsNullOrEmpty(curValue)) { sb.Append(docID.ToString() + ":" + newValue); return sb.ToString(); }

                if (curValue.Contains(":"))
                    sb.Append(curValue);
                else
                    sb.Append(oldDocID.ToString() + ":" + curValue);
                sb.Append("," + docID.ToString() + ":" + newValue);
            }
            return sb.ToString();
        }

        [Obsolete("Use only for project conversion", false)]
        public static string ReplaceCVSItem(string currentValue, int index, int docID, string newValue)
        {
            if (index < 0) return currentValue;
            string[] vals = currentValue.Split(new string[] { "," }, StringSplitOptions.RemoveEmptyEntries);
            if (vals == null || vals.Length == 0) return AddCSVItem(docID, currentValue, docID, newValue); 
            if (index >= vals.Length) return AddCSVItem(docID, currentValue, docID, newValue); 

            if (vals[index].Contains(":"))
                vals[index] = docID.ToString() + ":" + newValue;
            else
                vals[index] = newValue;

            var sb = new StringBuilder(vals[0]);
            for (int i = 1; i < vals.Length; i++)
            {
                sb.Append("," + vals[i]);
            }

            return sb.ToString();
        }

        // http://stackoverflow.com/questions/1259556/color-blending-algorithm
        internal static Color ContrastColor(Color color)
        {
            int d = 0;

            // Counting the perceptive luminance - human eye favors green color... 
            double a = 1 - (0.299 * color.R + 0.587 * color.G + 0.114 * color.B) / 255;

            // e.g. pure blue (0,0,255) gives a = 1 − 0.114 = 0.886, so white, while white gives a
            // = 0 and so black.
            if (a < 0.5)
                d = 0; // bright colors - black font
            else
                d = 255; // dark colors - white font
            return Color.FromArgb(d, d, d);
        }

        /// <summary>
        /// Matches a whole item of the form digits:digits and captures the number before the colon.
        /// </summary>
        private static readonly Regex _rx = new Regex(@"^(\d+):\d+$",
                                           RegexOptions.Compiled);

        /// <summary>
        /// Returns distinct leading numbers in first-seen order, skipping items that do not match
        /// or that overflow int; e.g. "3:10,3:11,5:2,x" gives [3, 5].
        /// </summary>
        internal static List<int> GetDocIDsFromCSV(string MarkupUID)
        {
            List<int> docIDs = new List<int>();
            string[] split_list = MarkupUID.Split(new Char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            if (split_list.Length == 0)
                return new List<int>();
            foreach (string split in split_list)
            {
                Match m = _rx.Match(split);
                int uid_set_id;
                if (m.Success && int.TryParse(m.Groups[1].Value, out uid_set_id)
                    && !docIDs.Contains(uid_set_id))
                    docIDs.Add(uid_set_id);
            }

            return docIDs;
        }

        /// <summary>
        /// Static lists shared by all callers and starting empty; the 5 is only an initial
        /// capacity.
        /// </summary>
        public static List<string> OCRFonts = new List<string>();
        public static List<string> NotesOCRFonts = new List<string>(5);

    }
}
