// Stand-in for the genset controller (a device): answers Modbus RTU frames (functions 1, 3, 5, 6 and 16,
// CRC, exception 2 for a register it does not hold) at its module address, over the register map of
// Mod_Enum_6100N_4G. What is written is what is read back.
using System;
using System.Collections.Generic;
using System.IO;

namespace Stubs
{
    public class Controller
    {
        // Model codes of monitor word 71, as the main window names them.
        public static readonly Dictionary<string, ushort> ModelCodes = new Dictionary<string, ushort>
        {
            { "HGM6110T", 6110 }, { "HGM6120T", 6120 }, { "HGM6110TD", 6111 }, { "HGM6120TD", 6121 }
        };
        public const int EventAddr = 10000, EventWords = 25, EventCount = 398, PictureAddr = 4000;

        public readonly Dictionary<int, ushort> Registers = new Dictionary<int, ushort>();
        public readonly bool[] Coils = new bool[128];
        // Remote-control commands received (function 5), by command number.
        public readonly List<int> Commands = new List<int>();
        public byte Address = 1;
        private readonly object gate = new object();

        public Controller(string model, int events = 3)
        {
            void Range(int from, int to) { for (int r = from; r <= to; r++) Registers[r] = 0; }
            Range(0, 128); Range(1000, 1153); Range(2000, 2131); Range(2500, 2566); Range(2600, 2794); Range(3000, 3120);
            Range(PictureAddr, PictureAddr + 4095); Range(EventAddr, EventAddr + EventCount * EventWords);
            Registers[71] = ModelCodes[model];
            Registers[50] = 10;                        // program version 1.0
            Registers[79] = 2024; Registers[80] = 5; Registers[81] = 20;
            Registers[72] = 2026; Registers[73] = 1; Registers[74] = 2; Registers[75] = 5; Registers[76] = 8;
            Registers[1073] = 318;                     // module password
            Registers[EventAddr] = (ushort)events;
            for (int e = 0; e < events; e++)
            {
                ushort[] rec = { (ushort)(1 + e % 2), (ushort)(e + 3), 2026, 1, (ushort)(e + 1), 10, 20, 30, 230, 231, 232, 500, 220, 221, 222, 501, 12, 13, 14, 85, 300, 60, 1500, 245, 80 };
                for (int w = 0; w < EventWords; w++) Registers[EventAddr + 1 + e * EventWords + w] = rec[w];
            }
        }

        public static ushort Crc(byte[] b, int len)
        {
            int crc = 0xFFFF;
            for (int i = 0; i < len; i++)
            {
                crc ^= b[i];
                for (int k = 0; k < 8; k++) crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
            }
            return (ushort)crc;
        }

        private static byte[] WithCrc(List<byte> f)
        {
            ushort c = Crc(f.ToArray(), f.Count);
            f.Add((byte)(c & 0xFF)); f.Add((byte)(c >> 8));
            return f.ToArray();
        }

        /// <summary>The reply to one request frame; null for a bad CRC, another address or a broadcast.</summary>
        public byte[] Handle(byte[] req)
        {
            if (req.Length < 8 || Crc(req, req.Length - 2) != (req[req.Length - 2] | req[req.Length - 1] << 8)) return null;
            if (req[0] != Address && req[0] != 0) return null;
            int func = req[1], start = req[2] << 8 | req[3], value = req[4] << 8 | req[5];
            var rep = new List<byte> { req[0], req[1] };
            lock (gate)
            {
                bool ok = true;
                switch (func)
                {
                    case 1:
                        ok = start + value <= Coils.Length;
                        if (!ok) break;
                        rep.Add((byte)((value + 7) / 8));
                        for (int i = 0; i < (value + 7) / 8; i++)
                        {
                            byte b = 0;
                            for (int k = 0; k < 8 && i * 8 + k < value; k++) if (Coils[start + i * 8 + k]) b |= (byte)(1 << k);
                            rep.Add(b);
                        }
                        break;
                    case 3:
                        for (int r = start; r < start + value; r++) ok &= Registers.ContainsKey(r);
                        if (!ok || value > 125) { ok = false; break; }
                        rep.Add((byte)(value * 2));
                        for (int r = start; r < start + value; r++) { rep.Add((byte)(Registers[r] >> 8)); rep.Add((byte)Registers[r]); }
                        break;
                    case 5:
                        ok = start <= 10 && value == 0xFF00;
                        if (ok) RemoteCommand(start);
                        for (int i = 2; i < 6; i++) rep.Add(req[i]);
                        break;
                    case 6:
                        ok = Registers.ContainsKey(start);
                        if (ok) Write(start, (ushort)value);
                        for (int i = 2; i < 6; i++) rep.Add(req[i]);
                        break;
                    case 16:
                        for (int r = start; r < start + value; r++) ok &= Registers.ContainsKey(r);
                        ok &= req.Length == 9 + value * 2 && req[6] == value * 2;
                        if (ok) for (int i = 0; i < value; i++) Write(start + i, (ushort)(req[7 + i * 2] << 8 | req[8 + i * 2]));
                        for (int i = 2; i < 6; i++) rep.Add(req[i]);
                        break;
                    default:
                        ok = false;
                        break;
                }
                if (req[0] == 0) return null;
                if (!ok) rep = new List<byte> { req[0], (byte)(func | 0x80), 2 };
            }
            return WithCrc(rep);
        }

        private void Write(int register, ushort value)
        {
            Registers[register] = value;
            // A record count of 0 empties the event log.
            if (register == EventAddr && value == 0)
                for (int r = EventAddr + 1; r <= EventAddr + EventCount * EventWords; r++) Registers[r] = 0;
        }

        // Start/stop set the generator state (monitor 34), auto/manual the auto-run state (monitor 36).
        private void RemoteCommand(int command)
        {
            Commands.Add(command);
            if (command == 0) Registers[34] = 1;
            if (command == 1) Registers[34] = 0;
            if (command == 3) Registers[36] = 1;
            if (command == 4) Registers[36] = 0;
        }

        /// <summary>The length of the request that starts with these bytes, or 0 while it cannot yet be told.</summary>
        public static int FrameLength(List<byte> b)
        {
            if (b.Count < 2) return 0;
            if (b[1] != 16) return 8;
            return b.Count < 7 ? 0 : 9 + b[6];
        }

        /// <summary>Answers the frames that arrive on a stream (one end of a pty pair) until it closes.</summary>
        public void Serve(Stream port)
        {
            var got = new List<byte>();
            var buf = new byte[512];
            int n;
            while ((n = port.Read(buf, 0, buf.Length)) > 0)
            {
                for (int i = 0; i < n; i++) got.Add(buf[i]);
                int len;
                while ((len = FrameLength(got)) > 0 && got.Count >= len)
                {
                    byte[] req = got.GetRange(0, len).ToArray();
                    byte[] rep = Handle(req);
                    if (rep == null && Crc(req, len - 2) != (req[len - 2] | req[len - 1] << 8))
                    {
                        got.Clear();     // out of step: wait for the next request
                        break;
                    }
                    got.RemoveRange(0, len);
                    if (rep != null) { port.Write(rep, 0, rep.Length); port.Flush(); }
                }
            }
        }
    }
}
