// A stand-in for the Sort Solution .NET sort engine (Sort_Solution.NET_Lib.SortSolution): it reads
// the profile, sorts the input file's records in memory on their keys, drops filtered duplicates
// and writes the output file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Sort_Solution.NET_Lib {
    /// <summary>
    /// Parses Profile into input and output file names, an optional field delimiter and record end,
    /// sort keys and duplicate filters, then reads the input's lines as records, sorts them in
    /// memory by their key strings (ordinal, with each key's own direction), and writes them out,
    /// each followed by the record end, leaving out records that repeat an earlier key or record
    /// when filtered. Progress events run to 90 as records are read or written, then 100. Finished
    /// receives the counts, while profile, file and argument errors are reported through
    /// ErrorOccurred instead of being thrown.
    /// </summary>
    public class SortSolution {
        public class SortStats {
            public long BytesSorted;
            public long RecordsProcessed;
            public long RecordsFiltered;
        }

        public delegate void ProgressEventHandler(int Percent);
        public delegate void FinishedEventHandler(SortStats stats);
        public delegate void ErrorOccurredEventHandler(string Mess);

        public event ProgressEventHandler SortProgress;
        public event ProgressEventHandler MergeProgress;
        public event FinishedEventHandler Finished;
        public event ErrorOccurredEventHandler ErrorOccurred;

        /// <summary>Statements such as InputFile(...) KEY(Generic,ASC,1,0,0), one or several to a line. A file name runs to
        /// the ')' that the line's end or the next statement follows, so it may hold parentheses.</summary>
        public string Profile { get; set; }

        static readonly Regex Statement = new Regex(@"\G\s*(\w+)\s*\(((?<=(?i:File)\s*\()[^\r\n]*?(?=\)\s*(?:\w+\s*\(|$))|(?:""[^""]*""|[^"")])*)\)\s*");
        static readonly Regex Argument = new Regex(@"\s*(""[^""]*""|[^,]*?)\s*(,|$)");
        static readonly Regex Line = new Regex(@"[^\r\n]*(\r\n|\n|\r)|[^\r\n]+$");
        // Bytes pass through unchanged.
        static readonly Encoding Bytes = Encoding.GetEncoding(28591);

        class Key {
            public bool Descending;
            public int Field, Offset, Length;
        }

        public void Sort() {
            string input = null, output = null, fieldDelimiter = null, recordEnd = "\r\n";
            var keys = new List<Key>();
            bool uniqueKeys = false, uniqueRecords = false;
            try {
                string profile = Profile ?? "";
                int at = 0;
                for (Match m = Statement.Match(profile); m.Success; m = Statement.Match(profile, at)) {
                    at += m.Length;
                    string[] args = Arguments(m.Groups[2].Value);
                    switch (m.Groups[1].Value.ToUpperInvariant()) {
                        case "INPUTFILE": input = m.Groups[2].Value.Trim(); break;
                        case "OUTPUTFILE": output = m.Groups[2].Value.Trim(); break;
                        case "DRIVES": break; // work drives: this sort needs none
                        case "FILETYPE":
                            if (args.Length != 3 || !args[0].Equals("DELIMITED", StringComparison.OrdinalIgnoreCase))
                                throw new FormatException("FILETYPE takes DELIMITED, a field delimiter and a record end: " + m.Value.Trim());
                            fieldDelimiter = args[1];
                            recordEnd = new string(args[2].Split(',').Select(b => (char)Convert.ToByte(b.Trim(), 16)).ToArray());
                            break;
                        case "KEY":
                            int field, offset, length;
                            if (args.Length != 5 || !args[0].Equals("Generic", StringComparison.OrdinalIgnoreCase)
                                || !Regex.IsMatch(args[1], "^(ASC|DESC)$", RegexOptions.IgnoreCase)
                                || !int.TryParse(args[2], out field) || field < 1
                                || !int.TryParse(args[3], out offset) || offset < 0
                                || !int.TryParse(args[4], out length) || length < 0)
                                throw new FormatException("KEY takes Generic, ASC or DESC, field, offset and length: " + m.Value.Trim());
                            keys.Add(new Key { Descending = args[1].ToUpperInvariant() == "DESC", Field = field, Offset = offset, Length = length });
                            break;
                        case "FILTER":
                            string what = args.Length == 2 && args[0].Equals("DUPLICATES", StringComparison.OrdinalIgnoreCase) ? args[1].ToUpperInvariant() : "";
                            if (what == "KEYS") uniqueKeys = true;
                            else if (what == "RECORD") uniqueRecords = true;
                            else throw new FormatException("FILTER takes DUPLICATES and KEYS or RECORD: " + m.Value.Trim());
                            break;
                        default: throw new FormatException("Unknown profile statement: " + m.Value.Trim());
                    }
                }
                if (at < profile.Length) throw new FormatException("Bad profile statement: " + profile.Substring(at).Trim());
                if (input == null || output == null) throw new FormatException("The profile names no InputFile or no OutputFile");

                // Sort phase: the records are the input's lines, each keyed as it is read.
                string text = File.ReadAllText(input, Bytes);
                var records = new List<KeyValuePair<string[], string>>();
                int shown = -1;
                foreach (Match line in Line.Matches(text)) {
                    string record = line.Value.Substring(0, line.Length - line.Groups[1].Length);
                    records.Add(new KeyValuePair<string[], string>(KeysOf(record, keys, fieldDelimiter), record));
                    Report(SortProgress, (int)((line.Index + line.Length) * 90L / text.Length), ref shown);
                }
                var result = records.OrderBy(r => r.Key, Comparer<string[]>.Create((a, b) => {
                    for (int i = 0; i < a.Length; i++) {
                        int c = string.CompareOrdinal(a[i], b[i]);
                        if (c != 0) return keys.Count > 0 && keys[i].Descending ? -c : c;
                    }
                    return 0;
                })).ToList();
                Report(SortProgress, 100, ref shown);

                // Merge phase: the sorted records are written out, filtered duplicates left out.
                var stats = new SortStats { BytesSorted = Bytes.GetByteCount(text), RecordsProcessed = records.Count };
                var seenKeys = new HashSet<string>();
                var seenRecords = new HashSet<string>();
                var written = new StringBuilder();
                shown = -1;
                for (int i = 0; i < result.Count; i++) {
                    if ((uniqueKeys && !seenKeys.Add(string.Join("\0", result[i].Key))) | (uniqueRecords && !seenRecords.Add(result[i].Value)))
                        stats.RecordsFiltered++;
                    else
                        written.Append(result[i].Value).Append(recordEnd);
                    Report(MergeProgress, (int)((i + 1) * 90L / result.Count), ref shown);
                }
                File.WriteAllText(output, written.ToString(), Bytes);
                Report(MergeProgress, 100, ref shown);
                if (Finished != null) Finished(stats);
            }
            catch (Exception e) when (e is FormatException || e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException) {
                if (ErrorOccurred != null) ErrorOccurred(e.Message);
            }
        }

        static string[] Arguments(string text) {
            var args = new List<string>();
            for (Match m = Argument.Match(text); m.Success; m = m.NextMatch()) {
                args.Add(m.Groups[1].Value.Trim('"'));
                if (m.Groups[2].Value == "") break;
            }
            return args.ToArray();
        }

        /// <summary>A key is field Field (from 1) of the record, from Offset, Length characters long (0: to the field's end).
        /// Without a FILETYPE the record is one field; without a KEY the whole record is the key.</summary>
        static string[] KeysOf(string record, List<Key> keys, string fieldDelimiter) {
            if (keys.Count == 0) return new[] { record };
            string[] fields = fieldDelimiter == null ? new[] { record } : record.Split(new[] { fieldDelimiter }, StringSplitOptions.None);
            return keys.Select(k => {
                string field = k.Field <= fields.Length ? fields[k.Field - 1] : "";
                if (k.Offset >= field.Length) return "";
                return k.Length == 0 ? field.Substring(k.Offset) : field.Substring(k.Offset, Math.Min(k.Length, field.Length - k.Offset));
            }).ToArray();
        }

        static void Report(ProgressEventHandler progress, int percent, ref int shown) {
            if (percent == shown) return;
            shown = percent;
            if (progress != null) progress(percent);
        }
    }
}
