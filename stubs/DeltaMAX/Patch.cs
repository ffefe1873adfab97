// Stand-in for the outside DeltaMAX patch engine, which cannot be had here. It holds only what the
// two sample programs call, and does the work for real in a plain format of its own: a diff file is
// a header (magic, the source's length and checksum) followed by instructions that copy a run of
// the source or add bytes that the source lacks.
using System;
using System.Collections.Generic;
using System.IO;

namespace DeltaMAX
{
    public delegate void ProgressEventHandler(double PercentComplete);
    public delegate void MessageEventHandler(int MessageCode);

    public class Patch
    {
        private const uint Magic = 0x44584D44; // "DMXD"
        private const byte OpEnd = 0, OpCopy = 1, OpAdd = 2;
        private const uint HashBase = 257;

        private const int ErrReadSource = 1, ErrReadTarget = 2, ErrReadDiff = 3, ErrWrite = 4,
            ErrNotDiff = 5, ErrWrongSource = 6, ErrAborted = 7;
        private static readonly string[] ErrorStrings = {
            "No error.",
            "The source file cannot be read.",
            "The target file cannot be read.",
            "The diff file cannot be read.",
            "The output file cannot be written.",
            "The diff file is not a DeltaMAX diff file.",
            "The diff file was made from another source file.",
            "Aborted by the user."
        };

        private const int MsgReadSource = 1, MsgReadTarget = 2, MsgReadDiff = 3, MsgCompare = 4,
            MsgApply = 5, MsgWriteDiff = 6, MsgWriteTarget = 7;
        private static readonly string[] MessageStrings = {
            "",
            "Reading source file...",
            "Reading target file...",
            "Reading diff file...",
            "Comparing source and target...",
            "Applying diff to source...",
            "Writing diff file...",
            "Writing target file..."
        };

        public event ProgressEventHandler Progress;
        public event MessageEventHandler Message;

        public bool Cancelled { get; set; }
        public string LicenseKey { get; set; }

        public int MemoryMaxPercent { get; set; } = 75;
        public int MemoryMax { get; set; } = 1024;
        public int FreeMemoryMin { get; set; } = 64;
        public int LowMemMode { get; set; } = 0;
        public int FootprintSize { get; set; } = 0;
        public bool AutoIncreaseFootprintSize { get; set; } = true;
        public bool EnableMultiPass { get; set; } = false;
        public int MultiPassThreshold { get; set; } = 60;
        public int MultiPassMaxAdditionalPasses { get; set; } = 2;

        public string GetErrorString(int nError)
        {
            return nError >= 0 && nError < ErrorStrings.Length ? ErrorStrings[nError] : "Unknown error " + nError + ".";
        }

        public string GetMessageString(int nMessage)
        {
            return nMessage > 0 && nMessage < MessageStrings.Length ? MessageStrings[nMessage] : "Unknown message " + nMessage + ".";
        }

        /// <summary>Create diff file from source file to target file.</summary>
        public int Encode(string source, string target, string diff)
        {
            byte[] src, tgt;
            if (!TryRead(MsgReadSource, source, out src)) return ErrReadSource;
            if (!TryRead(MsgReadTarget, target, out tgt)) return ErrReadTarget;
            if (Step(0)) return ErrAborted;

            OnMessage(MsgCompare);
            // Footprint: the shortest run of the source that a copy instruction is made for.
            int f = FootprintSize > 0 ? 8 << (FootprintSize - 1) : 16;
            uint pow = 1;
            for (int k = 1; k < f; k++) pow *= HashBase;
            var index = new Dictionary<uint, int>();
            for (int p = 0; p + f <= src.Length; p += f)
            {
                uint hp = Hash(src, p, f);
                if (!index.ContainsKey(hp)) index[hp] = p;
            }

            var ms = new MemoryStream();
            var w = new BinaryWriter(ms);
            w.Write(Magic);
            w.Write((long)src.Length);
            w.Write(Checksum(src));
            int i = 0, pending = 0, shown = 0;
            uint h = 0;
            bool rehash = true;
            while (i + f <= tgt.Length)
            {
                if (rehash) { h = Hash(tgt, i, f); rehash = false; }
                int p;
                if (index.TryGetValue(h, out p) && Same(src, p, tgt, i, f))
                {
                    int n = f;
                    while (p + n < src.Length && i + n < tgt.Length && src[p + n] == tgt[i + n]) n++;
                    WriteAdd(w, tgt, pending, i - pending);
                    w.Write(OpCopy); w.Write(p); w.Write(n);
                    i += n; pending = i; rehash = true;
                }
                else
                {
                    if (i + f < tgt.Length) h = (h - tgt[i] * pow) * HashBase + tgt[i + f];
                    i++;
                }
                if (StepTo(i, tgt.Length, ref shown)) return ErrAborted;
            }
            WriteAdd(w, tgt, pending, tgt.Length - pending);
            w.Write(OpEnd);
            if (Step(100)) return ErrAborted;

            OnMessage(MsgWriteDiff);
            return TryWrite(diff, ms.ToArray()) ? 0 : ErrWrite;
        }

        /// <summary>Create target file by applying diff file to source file.</summary>
        public int Decode(string source, string target, string diff)
        {
            byte[] src, d;
            if (!TryRead(MsgReadSource, source, out src)) return ErrReadSource;
            if (!TryRead(MsgReadDiff, diff, out d)) return ErrReadDiff;
            if (Step(0)) return ErrAborted;

            OnMessage(MsgApply);
            var output = new MemoryStream();
            try
            {
                var r = new BinaryReader(new MemoryStream(d));
                if (r.ReadUInt32() != Magic) return ErrNotDiff;
                if (r.ReadInt64() != src.Length || r.ReadUInt32() != Checksum(src)) return ErrWrongSource;
                int shown = 0;
                for (byte op; (op = r.ReadByte()) != OpEnd; )
                {
                    if (op == OpCopy)
                    {
                        int p = r.ReadInt32(), n = r.ReadInt32();
                        output.Write(src, p, n);
                    }
                    else if (op == OpAdd)
                    {
                        int n = r.ReadInt32();
                        byte[] b = r.ReadBytes(n);
                        if (b.Length != n) throw new EndOfStreamException();
                        output.Write(b, 0, n);
                    }
                    else return ErrNotDiff;
                    if (StepTo(r.BaseStream.Position, d.Length, ref shown)) return ErrAborted;
                }
            }
            catch (EndOfStreamException) { return ErrNotDiff; }
            catch (ArgumentException) { return ErrNotDiff; }
            if (Step(100)) return ErrAborted;

            OnMessage(MsgWriteTarget);
            return TryWrite(target, output.ToArray()) ? 0 : ErrWrite;
        }

        // Raises Progress, then tells whether the caller has asked to stop.
        private bool Step(double pct)
        {
            if (Progress != null) Progress(pct);
            return Cancelled;
        }

        // Raises Progress each time a whole percent more of the work is done, short of 100.
        private bool StepTo(long done, long total, ref int shown)
        {
            int pct = (int)(done * 100 / total);
            if (pct <= shown || pct >= 100) return false;
            shown = pct;
            return Step(pct);
        }

        private void OnMessage(int nMessage)
        {
            if (Message != null) Message(nMessage);
        }

        private bool TryRead(int nMessage, string path, out byte[] data)
        {
            OnMessage(nMessage);
            try { data = File.ReadAllBytes(path); return true; }
            catch (Exception) { data = null; return false; }
        }

        private static bool TryWrite(string path, byte[] data)
        {
            try { File.WriteAllBytes(path, data); return true; }
            catch (Exception) { return false; }
        }

        private static void WriteAdd(BinaryWriter w, byte[] data, int start, int count)
        {
            if (count == 0) return;
            w.Write(OpAdd); w.Write(count); w.Write(data, start, count);
        }

        private static uint Hash(byte[] data, int start, int count)
        {
            uint h = 0;
            for (int k = 0; k < count; k++) h = h * HashBase + data[start + k];
            return h;
        }

        private static bool Same(byte[] a, int i, byte[] b, int j, int count)
        {
            for (int k = 0; k < count; k++) if (a[i + k] != b[j + k]) return false;
            return true;
        }

        // FNV-1a over the whole source, so that Decode can tell a diff made from another source.
        private static uint Checksum(byte[] data)
        {
            uint h = 2166136261;
            foreach (byte b in data) h = (h ^ b) * 16777619;
            return h;
        }
    }
}
