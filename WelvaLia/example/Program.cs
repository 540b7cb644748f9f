// Draws a value as the given barcode type with BarCodeCtrl and saves GetBitmap() as PNG.
// Usage: WelvaLiaExample.exe <Type> <value> <output.png>   (Type: a WelvaLia.Types member, e.g. JAN13, QRCode)
using System;
using System.Drawing.Imaging;
using WelvaLia;

static class Program
{
	static int Main(string[] args)
	{
		if (args.Length != 3)
		{
			Console.Error.WriteLine("usage: WelvaLiaExample <Type> <value> <output.png>");
			return 2;
		}
		BarCodeCtrl bc = new BarCodeCtrl();
		bc.QRModel = QRModels.QRModel2;
		bc.Type = (Types)Enum.Parse(typeof(Types), args[0], true);
		bc.Value = args[1];
		if (bc.ErrorNumber != ErrorNumbers.errNoError)
		{
			Console.Error.WriteLine(bc.ErrorNumber + ": " + bc.ErrorMessage);
			return 1;
		}
		bc.GetBitmap().Save(args[2], ImageFormat.Png);
		Console.WriteLine(args[2] + ": " + bc.NativeValue);
		return 0;
	}
}
