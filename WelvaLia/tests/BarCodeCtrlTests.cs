// Tests of WelvaLia through BarCodeCtrl: symbols drawn into GetBitmap() and read back by ZXing.
using System.Drawing;
using System.Text;
using WelvaLia;
using Xunit;
using ZXing;

public class BarCodeCtrlTests
{
	/// <summary>
	/// Builds a control in the order type, then value, with QR Model 2 set first, because the
	/// pattern generator fails any other QR model with errQRModel.
	/// </summary>
	static BarCodeCtrl Make(Types type, string value)
	{
		BarCodeCtrl bc = new BarCodeCtrl();
		bc.QRModel = QRModels.QRModel2;
		bc.Type = type;
		bc.Value = value;
		return bc;
	}

	static string Read(Bitmap bmp, BarcodeFormat format)
	{
		BarcodeReader reader = new BarcodeReader { AutoRotate = true };
		reader.Options.TryHarder = true;
		reader.Options.AssumeGS1 = true;	// FNC1 read as "]C1" first, GS after
		reader.Options.PossibleFormats = new[] { format };
		// Decode returns null when no symbol is found, so a failed read shows up as a null against
		// the expected text rather than as an exception.
		Result r = reader.Decode(bmp);
		return r == null ? null : r.Text;
	}

	[Theory]
	[InlineData(Types.JAN13, "490123456789", BarcodeFormat.EAN_13, "4901234567894")]
	[InlineData(Types.JAN8, "4901234", BarcodeFormat.EAN_8, "49012347")]
	[InlineData(Types.UPCA, "03600029145", BarcodeFormat.UPC_A, "036000291452")]
	[InlineData(Types.UPCE, "0123456", BarcodeFormat.UPC_E, "01234565")]
	[InlineData(Types.ITF14, "1234567890123", BarcodeFormat.ITF, "12345678901231")]
	[InlineData(Types.ITF, "1234567", BarcodeFormat.ITF, "12345670")]
	[InlineData(Types.CodaBar, "1234", BarcodeFormat.CODABAR, "12346")]
	[InlineData(Types.Code39, "CODE39", BarcodeFormat.CODE_39, "CODE39W")]
	[InlineData(Types.Code128, "Abc-123", BarcodeFormat.CODE_128, "Abc-123")]
	[InlineData(Types.EAN128, "(01)04912345678904(10)AB12", BarcodeFormat.CODE_128, "]C10104912345678904\u001d10AB12")]
	[InlineData(Types.QRCode, "処方箋ABC123", BarcodeFormat.QR_CODE, "処方箋ABC123")]
	[InlineData(Types.PDF417, "Hello PDF417", BarcodeFormat.PDF_417, "Hello PDF417")]
	public void DrawnSymbolReadsBack(Types type, string value, BarcodeFormat format, string expected)
	{
		BarCodeCtrl bc = Make(type, value);
		// The error check comes first, so a rejected value fails here instead of as a vague read
		// mismatch.
		Assert.Equal(ErrorNumbers.errNoError, bc.ErrorNumber);
		Assert.Equal(expected, Read(bc.GetBitmap(), format));
	}

	[Theory]
	[InlineData("49012345678AB", true, ErrorNumbers.errValue)]
	[InlineData("4901234567890", false, ErrorNumbers.errCheckDigit)]
	public void BadValueRaisesError(string value, bool checkCharMode, ErrorNumbers expected)
	{
		// Starts from a valid value so that the error seen can only come from the later
		// assignment.
		BarCodeCtrl bc = Make(Types.JAN13, "4901234567894");
		bc.CheckCharMode = checkCharMode;
		ErrorNumbers raised = ErrorNumbers.errNoError;
		// The handler keeps only the last error raised; it stays errNoError if the event never
		// fires.
		bc.Error += (s, e) => raised = e.ErrorNumber;
		bc.Value = value;
		Assert.Equal(expected, raised);
		Assert.Equal(expected, bc.ErrorNumber);
		// The message must contain hiragana, katakana or kanji, not just an error code.
		Assert.Matches("[ぁ-んァ-ヶ一-龠]", bc.ErrorMessage);
	}

	[Fact]
	public void Rotate90SwapsWidthAndHeight()
	{
		BarCodeCtrl bc = Make(Types.Code128, "ROTATE");
		Bitmap flat = bc.GetBitmap();
		bc.Rotate = Rotates.Rotate90;
		Bitmap turned = bc.GetBitmap();
		// A 90-degree turn must swap the bitmap's dimensions exactly, and the turned symbol must
		// still read.
		Assert.Equal(flat.Width, turned.Height);
		Assert.Equal(flat.Height, turned.Width);
		Assert.Equal("ROTATE", Read(turned, BarcodeFormat.CODE_128));
	}

	[Fact]
	public void CustomerBarcodeBars()
	{
		// 1 long, 2 upper, 3 lower, 4 timing: start, 1-7, '-', 'A' (CC1 0), CC4 fill, check 1, stop
		string expected = "13" + "114132312123141321213" + "414" + "324144"
			+ new StringBuilder().Insert(0, "432", 10) + "114" + "31";
		Bitmap bmp = Make(Types.CustomBarCode, "1234567-A").GetBitmap();
		// Each bar is followed by a space of equal width, so the bitmap spans 2 × 67 = 134 modules
		// for the 67 expected bars.
		float module = bmp.Width / (expected.Length * 2f);
		StringBuilder bars = new StringBuilder();
		for (int i = 0; i < expected.Length; i++)
		{
			// Samples half a module into each bar's slot, away from its edges.
			int x = (int)((2 * i + 0.5f) * module);
			// A long bar is dark at all three heights, an upper bar at top and middle, a lower bar
			// at middle and bottom, and a timing bar only in the middle.
			bool top = Dark(bmp, x, bmp.Height / 6), mid = Dark(bmp, x, bmp.Height / 2), bottom = Dark(bmp, x, bmp.Height * 5 / 6);
			// '0' marks a light middle, meaning no bar was found at that slot.
			bars.Append(!mid ? '0' : top && bottom ? '1' : top ? '2' : bottom ? '3' : '4');
		}
		Assert.Equal(expected, bars.ToString());
	}

	// Drawn in millimetres: the black ratio and the pixel bar correction barely change the symbol.
	[Theory]
	[InlineData(150, 0)]
	[InlineData(100, 1)]
	public void MillimetreCode128(int blackRatio, int blackRevision)
	{
		BarCodeCtrl bc = Make(Types.Code128, "Abc-123 Abc-123 Abc-123");
		bc.Unit = Units.Millimeter;
		int width = bc.GetBitmap().Width;
		bc.BlackRatio = blackRatio;
		bc.BlackBarRevisionValue = blackRevision;
		Bitmap bmp = bc.GetBitmap();
		// The second drawing may be up to half as wide again as the first, but never narrower.
		Assert.InRange(bmp.Width, width, width * 3 / 2);
		Assert.Equal("Abc-123 Abc-123 Abc-123", Read(bmp, BarcodeFormat.CODE_128));
	}

	[Fact]
	public void ResizeRaisesSizeChanged()
	{
		BarCodeCtrl bc = Make(Types.Code128, "A");
		int raised = 0;
		bc.SizeChanged += (s, e) => raised++;
		// A longer value makes the symbol wider, so SizeChanged must fire at least once.
		bc.Value = "ABCDEFGH";
		Assert.True(raised > 0);
	}

	[Fact]
	public void ShortJan13NativeValueDraws()
	{
		BarCodeCtrl bc = Make(Types.JAN13, "4901234567894");
		bc.NativeValue = "4901";
		// A NativeValue shorter than JAN13's length must still give a bitmap rather than null.
		Assert.NotNull(bc.GetBitmap());
	}

	static bool Dark(Bitmap bmp, int x, int y)
	{
		// A pixel counts as dark when its HSL lightness is below one half.
		return bmp.GetPixel(x, y).GetBrightness() < 0.5f;
	}
}
