// Stand-in for the Btrieve record manager (the BTRCALL entry of its client library), outside code
// that can't be had here. It keeps keyed, fixed-length records in its own file format (real
// Btrieve data files can't be read): a header with the record length and the key segments, then
// the records. Every change is written back to the file at once. The operation codes, key
// numbers, lock biases (+100, +200) and status codes follow Btrieve's.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace Btrieve
{
    public static class Btrv
    {
        public const int PositionBlockSize = 128;

        // Operations
        public const short Open = 0, Close = 1, Insert = 2, Update = 3, Delete = 4, GetEqual = 5,
            GetNext = 6, GetPrevious = 7, GetGreater = 8, GetGreaterOrEqual = 9, GetLessThan = 10,
            GetLessOrEqual = 11, GetFirst = 12, GetLast = 13, Create = 14, Stat = 15;

        // Status codes
        public const short Ok = 0, InvalidOperation = 1, IoError = 2, FileNotOpen = 3, KeyNotFound = 4,
            DuplicateKey = 5, InvalidKeyNumber = 6, InvalidPositioning = 8, EndOfFile = 9,
            FileNotFound = 12, KeyBufferTooShort = 21, DataBufferLength = 22, AccessDenied = 46,
            FileExists = 59, FileLocked = 85;

        // Key segment flags and types
        public const short DuplicatesAllowed = 1, Segmented = 16, Descending = 64;
        public const byte StringType = 0, IntegerType = 1, FloatType = 2, UnsignedType = 14;

        static readonly byte[] Magic = Encoding.ASCII.GetBytes("BTRSTUB1");
        static readonly Dictionary<string, StoreFile> Files = new Dictionary<string, StoreFile>(StringComparer.OrdinalIgnoreCase);
        static readonly Dictionary<int, Cursor> Cursors = new Dictionary<int, Cursor>();
        static int nextHandle = 1;

        /// <summary>
        /// One Btrieve call. Open and Create take the file path in keyBuffer (UTF-8, zero-ended)
        /// and the open mode (0 normal, -1 accelerated, -2 read-only, -3 verify, -4 exclusive) or
        /// the create mode (0 replace, -1 fail if the file exists) in keyNumber. Create takes
        /// Int32 record length, Int16 segment count, then per segment Int32 position (from 0),
        /// Int32 length, Int16 flags and a type byte. Stat returns Int32 record length, Int32
        /// record count and Int16 key count. Gets return the record in dataBuffer and its key in
        /// keyBuffer.
        /// </summary>
        public static short BTRCALL(short operation, byte[] positionBlock, byte[] dataBuffer, ref int dataLength, byte[] keyBuffer, short keyNumber)
        {
            lock (Files)
            {
                try
                {
                    // The % 100 drops any lock bias, so this stub never takes or checks a record
                    // lock, unlike Btrieve, which locks the record it reads when the operation
                    // carries such a bias.
                    return Call(operation % 100, positionBlock, dataBuffer, ref dataLength, keyBuffer, keyNumber);
                }
                catch (IOException)
                {
                    return IoError;
                }
                catch (UnauthorizedAccessException)
                {
                    return IoError;
                }
            }
        }

        static short Call(int op, byte[] pos, byte[] data, ref int dataLength, byte[] keyBuffer, short keyNumber)
        {
            if (op == Create) return CreateFile(PathOf(keyBuffer), data, keyNumber);
            if (op == Open) return OpenFile(pos, PathOf(keyBuffer), keyNumber);
            Cursor c;
            if (pos == null || !Cursors.TryGetValue(BitConverter.ToInt32(pos, 0), out c)) return FileNotOpen;
            var f = c.File;
            switch (op)
            {
                case Close:
                    Cursors.Remove(BitConverter.ToInt32(pos, 0));
                    Array.Clear(pos, 0, 4);
                    if (--f.OpenCount == 0) Files.Remove(f.Path);
                    if (c.Exclusive) f.Exclusive = false;
                    return Ok;
                case Stat:
                    if (data == null || data.Length < 10) return DataBufferLength;
                    BitConverter.GetBytes(f.RecordLength).CopyTo(data, 0);
                    BitConverter.GetBytes(f.Records.Count).CopyTo(data, 4);
                    BitConverter.GetBytes((short)f.Keys.Count).CopyTo(data, 8);
                    dataLength = 10;
                    return Ok;
                case Insert:
                case Update:
                    return Write(c, op, data, dataLength, keyBuffer, keyNumber);
                case Delete:
                    if (c.ReadOnly) return AccessDenied;
                    if (!f.Records.ContainsKey(c.Id)) return InvalidPositioning;
                    f.Records.Remove(c.Id);
                    f.Save();
                    return Ok;
            }
            if (op < GetEqual || op > GetLast) return InvalidOperation;
            if (keyNumber < 0 || keyNumber >= f.Keys.Count) return InvalidKeyNumber;
            var order = f.Sorted(keyNumber);
            int found = -1;
            switch (op)
            {
                case GetFirst:
                    found = order.Count > 0 ? 0 : -1;
                    break;
                case GetLast:
                    found = order.Count - 1;
                    break;
                case GetNext:
                case GetPrevious:
                    {
                        byte[] rec;
                        if (c.Id == 0) return InvalidPositioning;
                        var at = f.Records.TryGetValue(c.Id, out rec) ? f.KeyOf(keyNumber, rec) : c.Key;
                        // A GetNext or GetPrevious on a key number other than the one that set the
                        // position goes on from the current record in that key's order here, where
                        // Btrieve returns status 7 for a changed key number.
                        if (c.KeyNumber != keyNumber && rec == null) return InvalidPositioning;
                        if (op == GetNext)
                        {
                            for (int i = 0; i < order.Count && found < 0; i++)
                                if (f.Compare(keyNumber, order[i], at, c.Id) > 0) found = i;
                        }
                        else
                        {
                            for (int i = order.Count - 1; i >= 0 && found < 0; i--)
                                if (f.Compare(keyNumber, order[i], at, c.Id) < 0) found = i;
                        }
                        break;
                    }
                default:
                    {
                        var want = new byte[f.KeyLength(keyNumber)];
                        if (keyBuffer == null || keyBuffer.Length < want.Length) return KeyBufferTooShort;
                        Array.Copy(keyBuffer, want, want.Length);
                        // An equal key gives the first of its duplicates (GetEqual, GetGreaterOrEqual,
                        // GetLessOrEqual); otherwise the nearest key in the direction asked.
                        for (int i = 0; i < order.Count && found < 0; i++)
                        {
                            int cmp = f.CompareKeys(keyNumber, f.KeyOf(keyNumber, f.Records[order[i]]), want);
                            if (cmp == 0 && op != GetGreater && op != GetLessThan) found = i;
                            else if (cmp > 0 && (op == GetGreater || op == GetGreaterOrEqual)) found = i;
                        }
                        if (found < 0 && (op == GetLessThan || op == GetLessOrEqual))
                            for (int i = order.Count - 1; i >= 0 && found < 0; i--)
                                if (f.CompareKeys(keyNumber, f.KeyOf(keyNumber, f.Records[order[i]]), want) < 0) found = i;
                        if (found < 0) return op == GetEqual ? KeyNotFound : EndOfFile;
                        break;
                    }
            }
            if (found < 0) return EndOfFile;
            return Hand(c, f, order[found], keyNumber, data, ref dataLength, keyBuffer);
        }

        static short Hand(Cursor c, StoreFile f, int id, short keyNumber, byte[] data, ref int dataLength, byte[] keyBuffer)
        {
            var rec = f.Records[id];
            if (data == null || data.Length < rec.Length) return DataBufferLength;
            Array.Copy(rec, data, rec.Length);
            dataLength = rec.Length;
            c.Id = id;
            c.KeyNumber = keyNumber;
            c.Key = f.KeyOf(keyNumber, rec);
            if (keyBuffer != null) Array.Copy(c.Key, keyBuffer, Math.Min(c.Key.Length, keyBuffer.Length));
            return Ok;
        }

        static short Write(Cursor c, int op, byte[] data, int dataLength, byte[] keyBuffer, short keyNumber)
        {
            var f = c.File;
            if (c.ReadOnly) return AccessDenied;
            if (data == null || dataLength != f.RecordLength || data.Length < dataLength) return DataBufferLength;
            if (op == Update && !f.Records.ContainsKey(c.Id)) return InvalidPositioning;
            var rec = new byte[dataLength];
            Array.Copy(data, rec, dataLength);
            int self = op == Update ? c.Id : 0;
            for (int k = 0; k < f.Keys.Count; k++)
            {
                // Only the duplicates, segmented and descending flags have any effect in this
                // stub, so an Update may change any key, unlike Btrieve, which refuses with status
                // 10 a change to a key that lacks the modifiable flag.
                if ((f.Keys[k][0].Flags & DuplicatesAllowed) != 0) continue;
                var key = f.KeyOf(k, rec);
                foreach (var other in f.Records)
                    if (other.Key != self && f.CompareKeys(k, f.KeyOf(k, other.Value), key) == 0) return DuplicateKey;
            }
            int id = op == Update ? c.Id : f.NextId++;
            f.Records[id] = rec;
            f.Save();
            short kn = keyNumber >= 0 && keyNumber < f.Keys.Count ? keyNumber : (short)0;
            int len = dataLength;
            return Hand(c, f, id, kn, rec, ref len, keyBuffer);
        }

        static short OpenFile(byte[] pos, string path, short mode)
        {
            if (pos == null || pos.Length < 4) return InvalidOperation;
            StoreFile f;
            if (!Files.TryGetValue(path, out f))
            {
                if (!File.Exists(path)) return FileNotFound;
                f = StoreFile.Load(path);
                if (f == null) return IoError;
                Files[path] = f;
            }
            if (f.Exclusive || (mode == -4 && f.OpenCount > 0)) return FileLocked;
            f.OpenCount++;
            // Accelerated (-1) and verify (-3) opens act here just as a normal open does, with
            // nothing changed in how writes reach the file.
            var c = new Cursor { File = f, ReadOnly = mode == -2, Exclusive = mode == -4 };
            if (c.Exclusive) f.Exclusive = true;
            int h = nextHandle++;
            Cursors[h] = c;
            BitConverter.GetBytes(h).CopyTo(pos, 0);
            return Ok;
        }

        static short CreateFile(string path, byte[] spec, short mode)
        {
            if (mode == -1 && File.Exists(path)) return FileExists;
            if (Files.ContainsKey(path)) return FileLocked;
            if (spec == null || spec.Length < 6) return DataBufferLength;
            var f = new StoreFile { Path = path, RecordLength = BitConverter.ToInt32(spec, 0) };
            int n = BitConverter.ToInt16(spec, 4);
            if (spec.Length < 6 + n * 11) return DataBufferLength;
            List<Segment> key = null;
            for (int i = 0; i < n; i++)
            {
                int o = 6 + i * 11;
                var s = new Segment { Position = BitConverter.ToInt32(spec, o), Length = BitConverter.ToInt32(spec, o + 4), Flags = BitConverter.ToInt16(spec, o + 8), Type = spec[o + 10] };
                if (s.Position < 0 || s.Length <= 0 || s.Position + s.Length > f.RecordLength) return InvalidOperation;
                if (key == null) f.Keys.Add(key = new List<Segment>());
                key.Add(s);
                if ((s.Flags & Segmented) == 0) key = null;
            }
            f.Save();
            return Ok;
        }

        static string PathOf(byte[] keyBuffer)
        {
            if (keyBuffer == null) return "";
            int n = Array.IndexOf(keyBuffer, (byte)0);
            return System.IO.Path.GetFullPath(Encoding.UTF8.GetString(keyBuffer, 0, n < 0 ? keyBuffer.Length : n));
        }

        class Cursor
        {
            public StoreFile File;
            public bool ReadOnly, Exclusive;
            public int Id;
            public short KeyNumber;
            public byte[] Key;
        }

        class Segment
        {
            public int Position, Length;
            public short Flags;
            public byte Type;
        }

        class StoreFile
        {
            public string Path;
            public int RecordLength, NextId = 1, OpenCount;
            public bool Exclusive;
            public readonly List<List<Segment>> Keys = new List<List<Segment>>();
            public readonly SortedDictionary<int, byte[]> Records = new SortedDictionary<int, byte[]>();

            public int KeyLength(int k)
            {
                int n = 0;
                foreach (var s in Keys[k]) n += s.Length;
                return n;
            }

            public byte[] KeyOf(int k, byte[] rec)
            {
                var key = new byte[KeyLength(k)];
                int o = 0;
                foreach (var s in Keys[k])
                {
                    Array.Copy(rec, s.Position, key, o, s.Length);
                    o += s.Length;
                }
                return key;
            }

            /// <summary>Compares two key values of key k segment by segment, by segment type.</summary>
            public int CompareKeys(int k, byte[] a, byte[] b)
            {
                int o = 0;
                foreach (var s in Keys[k])
                {
                    int c = CompareSegment(s, a, b, o);
                    if ((s.Flags & Descending) != 0) c = -c;
                    if (c != 0) return c;
                    o += s.Length;
                }
                return 0;
            }

            /// <summary>Orders the record with this id against a position (key value, id).</summary>
            public int Compare(int k, int id, byte[] key, int atId)
            {
                int c = CompareKeys(k, KeyOf(k, Records[id]), key);
                return c != 0 ? c : id.CompareTo(atId);
            }

            static int CompareSegment(Segment s, byte[] a, byte[] b, int o)
            {
                switch (s.Type)
                {
                    case IntegerType:
                        return ReadSigned(a, o, s.Length).CompareTo(ReadSigned(b, o, s.Length));
                    case FloatType:
                        return s.Length == 4 ? BitConverter.ToSingle(a, o).CompareTo(BitConverter.ToSingle(b, o))
                                             : BitConverter.ToDouble(a, o).CompareTo(BitConverter.ToDouble(b, o));
                    case UnsignedType:
                        for (int i = s.Length - 1; i >= 0; i--)
                            if (a[o + i] != b[o + i]) return a[o + i].CompareTo(b[o + i]);
                        return 0;
                    // Any key type other than integer, float and unsigned binary (date, time,
                    // decimal, zstring and the rest) is compared here byte by byte from the first
                    // byte, unlike Btrieve, which orders each of those types by its own rules.
                    default:
                        for (int i = 0; i < s.Length; i++)
                            if (a[o + i] != b[o + i]) return a[o + i].CompareTo(b[o + i]);
                        return 0;
                }
            }

            static long ReadSigned(byte[] a, int o, int len)
            {
                switch (len)
                {
                    case 1: return (sbyte)a[o];
                    case 2: return BitConverter.ToInt16(a, o);
                    case 4: return BitConverter.ToInt32(a, o);
                    default: return BitConverter.ToInt64(a, o);
                }
            }

            /// <summary>Record ids in the order of key k; equal keys keep insertion order.</summary>
            public List<int> Sorted(int k)
            {
                var ids = new List<int>(Records.Keys);
                var keys = new Dictionary<int, byte[]>();
                foreach (var id in ids) keys[id] = KeyOf(k, Records[id]);
                ids.Sort((x, y) =>
                {
                    int c = CompareKeys(k, keys[x], keys[y]);
                    return c != 0 ? c : x.CompareTo(y);
                });
                return ids;
            }

            public void Save()
            {
                using (var w = new BinaryWriter(new MemoryStream()))
                {
                    w.Write(Magic);
                    w.Write(RecordLength);
                    w.Write(NextId);
                    w.Write((short)Keys.Count);
                    foreach (var key in Keys)
                    {
                        w.Write((short)key.Count);
                        foreach (var s in key)
                        {
                            w.Write(s.Position);
                            w.Write(s.Length);
                            w.Write(s.Flags);
                            w.Write(s.Type);
                        }
                    }
                    w.Write(Records.Count);
                    foreach (var r in Records)
                    {
                        w.Write(r.Key);
                        w.Write(r.Value);
                    }
                    File.WriteAllBytes(Path, ((MemoryStream)w.BaseStream).ToArray());
                }
            }

            public static StoreFile Load(string path)
            {
                using (var r = new BinaryReader(File.OpenRead(path)))
                {
                    var magic = r.ReadBytes(Magic.Length);
                    if (Encoding.ASCII.GetString(magic) != Encoding.ASCII.GetString(Magic)) return null;
                    var f = new StoreFile { Path = path, RecordLength = r.ReadInt32(), NextId = r.ReadInt32() };
                    int keys = r.ReadInt16();
                    for (int k = 0; k < keys; k++)
                    {
                        var key = new List<Segment>();
                        int segs = r.ReadInt16();
                        for (int i = 0; i < segs; i++)
                            key.Add(new Segment { Position = r.ReadInt32(), Length = r.ReadInt32(), Flags = r.ReadInt16(), Type = r.ReadByte() });
                        f.Keys.Add(key);
                    }
                    int n = r.ReadInt32();
                    for (int i = 0; i < n; i++) f.Records[r.ReadInt32()] = r.ReadBytes(f.RecordLength);
                    return f;
                }
            }
        }
    }
}
