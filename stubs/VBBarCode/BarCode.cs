/*
 * Stand-in for the vendor's barcode pattern generator (assembly VBBarCode.BarCode 1.0.804.2805,
 * type SelnoviaBarCode.BarCode) that WelvaLia.BarCodeClass loads by reflection. It has only the
 * members BarCodeClass calls. ZXing.Net encodes every symbology it has; this class turns the
 * result into the pattern bytes BarCodeClass.Draw reads. Written here by hand: the Japanese postal
 * customer barcode and the check characters asked for by CheckCharMode and CheckPattern.
 * Not made (no package makes them): QR Model 1 (errQRModel), QR structured append (errQRConnect),
 * macro PDF417 (PDFInitialSymbol is ignored). QR and PDF417 text is encoded as Shift_JIS.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using ZXing;
using ZXing.OneD;
using ZXing.PDF417.Internal;
using ZXing.QrCode.Internal;

namespace SelnoviaBarCode
{
	public class BarCode
	{
		// WelvaLia.Types and WelvaLia.ErrorNumbers values
		const int JAN13 = 0, JAN8 = 1, UPCA = 2, UPCE = 3, ITF6 = 4, ITF14 = 5, ITF16 = 6, ITF = 7, CodaBar = 8,
			Code39 = 9, Code128 = 10, EAN128 = 11, Custom = 12, QR = 13, PDF = 14;
		const int errValue = 118, errCheckDigit = 119, errQRModel = 200, errQRConnect = 204, errQRSourceIsEmpty = 205,
			errQRSourceIsLarge = 206, errQRKanjiChar = 214, errPDFSourceIsEmpty = 305, errPDFSourceIsLarge = 306;
		const string C39 = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%", NW7 = "0123456789-$:/.+ABCD";

		public int Type { get; set; }
		public bool CheckCharMode { get; set; }
		public int CheckPattern { get; set; }
		public string StartChar { get; set; }
		public string StopChar { get; set; }
		public int CodeSet { get; set; }
		public int QRModel { get; set; }
		public int QRType { get; set; }
		public int QRLevel { get; set; }
		public int QRMask { get; set; }
		public int QRConnect { get; set; }
		public int QRSymbolNumber { get; set; }
		public byte QREscCode { get; set; }
		public int PDFModel { get; set; }
		public int PDFColumn { get; set; }
		public int PDFRow { get; set; }
		public int PDFLevel { get; set; }
		public bool PDFInitialSymbol { get; set; }
		public string NativeValue { get; private set; }
		public int ErrorNumber { get; private set; }
		public int QRAutoType { get; private set; }

		byte[] m_Pattern = new byte[0];
		Size m_Size;

		public string Value { set { Make(value, null); } }
		public byte[] ValueB { set { Make(null, value); } }

		public int GetPatternSize() { return m_Pattern.Length; }
		public byte[] GetPattern() { return m_Pattern; }
		public Size GetMatrixPatternSize() { return m_Size; }
		public byte[] GetMatrixPattern() { return m_Pattern; }

		void Make(string v, byte[] b)
		{
			m_Pattern = new byte[0];
			m_Size = Size.Empty;
			NativeValue = v ?? "";
			ErrorNumber = 0;
			try
			{
				switch (Type)
				{
				case JAN13: Upc(v, 13, 11, new EAN13Writer(), 0, 3, 45, 5, 92, 3); break;
				case JAN8: Upc(v, 8, 7, new EAN8Writer(), 0, 3, 31, 5, 64, 3); break;
				case UPCA: Upc(v, 12, 9, new EAN13Writer(), 0, 10, 45, 5, 85, 10); break;
				case UPCE: Upc(v, 8, 9, new UPCEWriter(), 0, 3, 45, 6); break;
				case ITF6: case ITF14: case ITF16: case ITF: Itf(v); break;
				case CodaBar: Codabar(v); break;
				case Code39:
					foreach (char c in v) if (C39.IndexOf(c) < 0 || c == '*') { Fail(errValue); return; }
					if (CheckCharMode) { int s = 0; foreach (char c in v) s += C39.IndexOf(c); v += C39[s % 43]; }
					NativeValue = "*" + v + "*";
					Elements(new Code39Writer().encode(v), 9, 2);
					break;
				case Code128: case EAN128: Code128Pattern(v); break;
				case Custom: Customer(v); break;
				case QR: Qr(v, b); break;
				case PDF: Pdf417(v, b); break;
				}
			}
			catch (ArgumentException) { Fail(errValue); }
		}

		void Fail(int err) { ErrorNumber = err; m_Pattern = new byte[0]; m_Size = Size.Empty; }

		static bool Digits(string v) { foreach (char c in v) if (c < '0' || c > '9') return false; return v.Length > 0; }

		// Modulus 10 weight 3-1 from the right, for JAN/UPC/ITF.
		static char Mod10W3(string v)
		{
			int s = 0;
			for (int i = 0; i < v.Length; i++) s += (v[v.Length - 1 - i] - '0') * (i % 2 == 0 ? 3 : 1);
			return (char)('0' + (10 - s % 10) % 10);
		}

		// Fixed-length numeric codes: with CheckCharMode the check digit is worked out from the
		// first len - 1 digits (one given in its place is replaced), else the given one is checked.
		bool FixedDigits(ref string v, int len, string forCheck)
		{
			if (!Digits(v) || v.Length != len && !(CheckCharMode && v.Length == len - 1)) { Fail(errValue); return false; }
			char cd = Mod10W3(forCheck ?? v.Substring(0, len - 1));
			if (CheckCharMode) v = v.Substring(0, len - 1) + cd;
			else if (v[len - 1] != cd) { Fail(errCheckDigit); return false; }
			return true;
		}

		// JAN/UPC: one byte a module, quiet modules around (GS1: 7 on the right, 9 for UPC-A), 2 for
		// the guard bars (and UPC-A's end digits), given as start and length pairs.
		void Upc(string v, int len, int quiet, UPCEANWriter w, params int[] guards)
		{
			string check = null;
			if (Type == UPCE)
			{
				if (!Digits(v) || v.Length < 7 || v.Length > 8 || v[0] > '1') { Fail(errValue); return; }
				check = UPCEReader.convertUPCEtoUPCA(v.Substring(0, 7) + "0").Substring(0, 11);
			}
			if (!FixedDigits(ref v, len, check)) return;
			NativeValue = v;
			bool[] bits = w.encode(Type == UPCA ? "0" + v : v);
			m_Pattern = new byte[bits.Length + quiet + (Type == UPCA ? 9 : 7)];
			for (int i = 0; i < bits.Length; i++) m_Pattern[quiet + i] = (byte)(bits[i] ? 1 : 0);
			for (int g = 0; g < guards.Length; g += 2)
				for (int i = guards[g]; i < guards[g] + guards[g + 1]; i++)
					if (bits[i]) m_Pattern[quiet + i] = 2;
		}

		void Itf(string v)
		{
			int len = Type == ITF6 ? 6 : Type == ITF14 ? 14 : Type == ITF16 ? 16 : 0;
			if (len > 0) { if (!FixedDigits(ref v, len, null)) return; }
			else
			{
				if (!Digits(v)) { Fail(errValue); return; }
				if (CheckCharMode) v += Mod10W3(v);
				if (v.Length % 2 == 1) v = "0" + v;
			}
			NativeValue = v;
			Elements(new ITFWriter().encode(v), 0, 3);
			// 10 quiet modules inside the bearer bars on each side
			byte[] p = new byte[m_Pattern.Length + 20];
			m_Pattern.CopyTo(p, 10);
			m_Pattern = p;
		}

		void Codabar(string v)
		{
			string st = Guard(StartChar), sp = Guard(StopChar);
			foreach (char c in v) if (NW7.IndexOf(c) < 0 || NW7.IndexOf(c) > 15) { Fail(errValue); return; }
			if (CheckCharMode)
			{
				int cd = NW7Check(st + v + sp, v);
				if (cd < 0) { Fail(errValue); return; }
				v += NW7[cd];
			}
			NativeValue = (StartChar ?? "A") + v + (StopChar ?? "A");
			Elements(new CodaBarWriter().encode(st + v + sp), 7, 2);
		}

		// StartChar/StopChar a-d, A-D, and t n * e for A B C D.
		static string Guard(string s)
		{
			int i = "tn*e".IndexOf(s ?? "A");
			return i >= 0 ? "ABCD".Substring(i, 1) : (s ?? "A").ToUpper();
		}

		// CheckPattern: Md16, Md10W2, Md10W3, Md11, Md11W, DR7 (7DR), Rz (7DSR). -1 when not numeric.
		int NW7Check(string all, string v)
		{
			int s = 0;
			if (CheckPattern == 0)
			{
				foreach (char c in all) s += NW7.IndexOf(c);
				return (16 - s % 16) % 16;
			}
			if (!Digits(v)) return -1;
			for (int i = 0; i < v.Length; i++)
			{
				int d = v[v.Length - 1 - i] - '0';
				switch (CheckPattern)
				{
				case 1: d *= i % 2 == 0 ? 2 : 1; s += d / 10 + d % 10; break;
				case 2: s += d * (i % 2 == 0 ? 3 : 1); break;
				case 3: s += d * (i + 2); break;
				case 4: s += d * (i % 6 + 2); break;
				}
			}
			if (CheckPattern <= 2) return (10 - s % 10) % 10;
			if (CheckPattern <= 4) return s % 11 <= 1 ? 0 : 11 - s % 11;
			foreach (char c in v) s = (s * 10 + c - '0') % 7;
			return CheckPattern == 5 ? s : 7 - s;
		}

		// Runs of modules to ElementTypes: 1 bar, 0 space, 4 wide bar, 3 wide space, 5 gap after
		// every perChar elements.
		void Elements(bool[] bits, int perChar, int wide)
		{
			List<byte> p = new List<byte>();
			int n = 0;
			for (int i = 0; i < bits.Length;)
			{
				int j = i;
				while (j < bits.Length && bits[j] == bits[i]) j++;
				if (perChar > 0 && n == perChar) { p.Add(5); n = 0; }
				else { p.Add((byte)(bits[i] ? (j - i >= wide ? 4 : 1) : (j - i >= wide ? 3 : 0))); n++; }
				i = j;
			}
			m_Pattern = p.ToArray();
		}

		void Code128Pattern(string v)
		{
			if (v.Length == 0) { Fail(errValue); return; }
			string data = v;
			if (Type == EAN128)
			{
				data = "";
				for (int i = 0; i < v.Length; i++)
					if (v[i] == '(') { if (i > 0) data += '\u00f1'; }
					else if (v[i] != ')') data += v[i];
				data = '\u00f1' + data;
			}
			Code128Writer w = new Code128Writer();
			bool[] bits;
			try
			{
				bits = CodeSet == 0 ? w.encode(data) : w.encode(data, new Dictionary<EncodeHintType, object> { { EncodeHintType.FORCE_CODE_SET, "ABC".Substring(CodeSet - 1, 1) } });
			}
			catch (ArgumentException) { bits = w.encode(data); }
			m_Pattern = new byte[bits.Length];
			for (int i = 0; i < bits.Length; i++) m_Pattern[i] = (byte)(bits[i] ? 1 : 0);
		}

		// カスタマバーコード: bars of 1 long, 2 upper, 3 lower, 4 timing, each followed by a space.
		static readonly string[] Bars = { "144", "114", "132", "312", "123", "141", "321", "213", "231", "411",
			"414", "324", "342", "234", "432", "243", "423", "441", "111" };	// 0-9, -, CC1-CC8

		void Customer(string v)
		{
			List<int> codes = new List<int>();
			foreach (char c in v)
			{
				if (c >= '0' && c <= '9') codes.Add(c - '0');
				else if (c == '-') codes.Add(10);
				else if (c >= 'A' && c <= 'Z') { codes.Add(11 + (c - 'A') / 10); codes.Add((c - 'A') % 10); }
				else { Fail(errValue); return; }
			}
			if (codes.Count < 7) { Fail(errValue); return; }
			if (codes.Count > 20) codes.RemoveRange(20, codes.Count - 20);
			while (codes.Count < 20) codes.Add(14);	// CC4 fills
			int s = 0;
			foreach (int c in codes) s += c;
			codes.Add((19 - s % 19) % 19);
			StringBuilder bars = new StringBuilder("13");
			foreach (int c in codes) bars.Append(Bars[c]);
			bars.Append("31");
			m_Pattern = new byte[bars.Length * 2];
			for (int i = 0; i < bars.Length; i++) m_Pattern[i * 2] = (byte)(bars[i] - '0');
		}

		void Qr(string v, byte[] b)
		{
			if (QRModel != 2) { Fail(errQRModel); return; }
			if (QRConnect != 0) { Fail(errQRConnect); return; }
			if ((v ?? "").Length == 0 && (b == null || b.Length == 0)) { Fail(errQRSourceIsEmpty); return; }
			Encoding sjis = Encoding.GetEncoding("Shift_JIS", EncoderFallback.ExceptionFallback, DecoderFallback.ExceptionFallback);
			if (v != null)
				try { sjis.GetBytes(v); } catch (EncoderFallbackException) { Fail(errQRKanjiChar); return; }
			var hints = new Dictionary<EncodeHintType, object> {
				{ EncodeHintType.CHARACTER_SET, v != null ? "Shift_JIS" : "ISO-8859-1" }, { EncodeHintType.DISABLE_ECI, true } };
			if (QRType > 0) hints[EncodeHintType.QR_VERSION] = QRType;
			if (QRMask > 0) hints[EncodeHintType.QR_MASK_PATTERN] = QRMask - 1;
			QRCode qr;
			try
			{
				qr = ZXing.QrCode.Internal.Encoder.encode(v ?? Encoding.GetEncoding("ISO-8859-1").GetString(b),
					new[] { ErrorCorrectionLevel.L, ErrorCorrectionLevel.M, ErrorCorrectionLevel.Q, ErrorCorrectionLevel.H }[QRLevel], hints);
			}
			catch (WriterException) { Fail(errQRSourceIsLarge); return; }
			QRAutoType = qr.Version.VersionNumber;
			ByteMatrix m = qr.Matrix;
			m_Size = new Size(m.Width, m.Height);
			m_Pattern = new byte[m.Width * m.Height];
			for (int y = 0; y < m.Height; y++)
				for (int x = 0; x < m.Width; x++) m_Pattern[y * m.Width + x] = (byte)(m[x, y] == 1 ? 1 : 0);
		}

		void Pdf417(string v, byte[] b)
		{
			if ((v ?? "").Length == 0 && (b == null || b.Length == 0)) { Fail(errPDFSourceIsEmpty); return; }
			var hints = new Dictionary<EncodeHintType, object> {
				{ EncodeHintType.CHARACTER_SET, v != null ? "Shift_JIS" : "ISO-8859-1" }, { EncodeHintType.DISABLE_ECI, true },
				{ EncodeHintType.MARGIN, 0 }, { EncodeHintType.ERROR_CORRECTION, (PDF417ErrorCorrectionLevel)PDFLevel },
				{ EncodeHintType.PDF417_DIMENSIONS, new Dimensions(PDFColumn > 0 ? PDFColumn : 1, PDFColumn > 0 ? PDFColumn : 30, PDFRow > 0 ? PDFRow : 3, PDFRow > 0 ? PDFRow : 90) } };
			if (PDFModel == 1) hints[EncodeHintType.PDF417_COMPACTION] = Compaction.BYTE;
			string s = v ?? Encoding.GetEncoding("ISO-8859-1").GetString(b);
			ZXing.Common.BitMatrix m;
			try
			{
				m = new ZXing.PDF417.PDF417Writer().encode(s, BarcodeFormat.PDF_417, 0, 0, hints);
				// The writer turns a symbol taller than wide; ask again for the upright one.
				if (m[8, 0]) m = new ZXing.PDF417.PDF417Writer().encode(s, BarcodeFormat.PDF_417, 0, 1, hints);
			}
			catch (WriterException) { Fail(errPDFSourceIsLarge); return; }
			// The writer repeats each row; neighbouring rows of a symbol always differ.
			List<byte> p = new List<byte>();
			for (int y = 0; y < m.Height; y++)
				if (y == 0 || !m.getRow(y, null).Equals(m.getRow(y - 1, null)))
					for (int x = 0; x < m.Width; x++) p.Add((byte)(m[x, y] ? 1 : 0));
			m_Size = new Size(m.Width, p.Count / m.Width);
			m_Pattern = p.ToArray();
		}
	}
}
