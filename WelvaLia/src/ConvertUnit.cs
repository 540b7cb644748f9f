/*
 * Converts lengths between pixels, millimetres, inches and points, and also accepts
 * System.Drawing.GraphicsUnit values as the source unit. Each public entry point switches on the
 * source unit and hands off to a private ConvertFromX method. That method switches on the target
 * unit and applies a fixed factor (25.4 mm or 72 points per inch) together with the dots-per-inch
 * passed in fResolution. Results in pixels are snapped to whole numbers, while the other units
 * stay fractional. ConvertPixel goes through millimetres to move a pixel count between
 * resolutions: 100 px at 96 dpi is 26.458 mm, which is 312.5 + 0.51 truncated to 313 px at 300
 * dpi.
 */
namespace WelvaLia
{
	/// <summary>
	/// 単位変換クラス
	/// 都度変換は有効桁数の関係により、精度が悪くなるため、
	/// IBarCode.GetScaleHeight/GetScaleWidthへ移行する。
	/// 現在は、画像の書き出しにのみ使用している。
	/// </summary>
	internal class ConvertUnit
	{
		/// <summary>
		/// ピクセル解像度の変換（ミリメートル基準）
		/// </summary>
		/// <param name="fSrcResolution">変換前の解像度</param>
		/// <param name="fDstResolution">変換後の解像度</param>
		/// <param name="fValue">ピクセル値</param>
		/// <returns></returns>
		public float ConvertPixel(float fSrcResolution, float fDstResolution, float fValue)
		{
			// ミリ単位へ変換をする
			fValue = ConvertUnits(Units.Pixel, Units.Millimeter, fValue, fSrcResolution);

			// ピクセル単位へ変換をする
			return ConvertUnits(Units.Millimeter, Units.Pixel, fValue, fDstResolution);
		}

		/// <summary>
		/// GraphicsUnitの単位変換
		/// </summary>
		/// <param name="nSrcUnit">変換元の単位</param>
		/// <param name="nDstUnit">変換先の単位</param>
		/// <param name="fValue">値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>単位に合ったデータ</returns>
		public float ConvertGraphicsUnits(System.Drawing.GraphicsUnit nSrcUnit, Units nDstUnit, float fValue, float fResolution)
		{
			// GraphicsUnit.World has no case here, so a World source, like any unlisted value,
			// falls through and comes back unchanged.
			switch (nSrcUnit) 
			{
				case System.Drawing.GraphicsUnit.Pixel:
					return ConvertFromPixel(nDstUnit, fValue, fResolution);
				case System.Drawing.GraphicsUnit.Millimeter:
					return ConvertFromMillimeter(nDstUnit, fValue, fResolution);
				case System.Drawing.GraphicsUnit.Inch:
					return ConvertFromInch(nDstUnit, fValue, fResolution);
				case System.Drawing.GraphicsUnit.Point:
					return ConvertFromPoint(nDstUnit, fValue, fResolution);
				// Display and Document have no Units counterpart; their helpers treat them as 1/75
				// and 1/300 inch, as their divisors show.
				case System.Drawing.GraphicsUnit.Display:
					return ConvertFromDisplay(nDstUnit, fValue, fResolution);
				case System.Drawing.GraphicsUnit.Document:
					return ConvertFromDocument(nDstUnit, fValue, fResolution);
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// 画面単位の変換
		/// </summary>
		/// <param name="nSrcUnit">変換元の単位</param>
		/// <param name="nDstUnit">変換先の単位</param>
		/// <param name="fValue">値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>単位に合ったデータ</returns>
		public float ConvertUnits(Units nSrcUnit, Units nDstUnit, float fValue, float fResolution)
		{
			// No helper has a case for converting a unit to itself, so Pixel to Pixel or Inch to
			// Inch returns fValue untouched, fraction included.
			switch (nSrcUnit) 
			{
				case Units.Pixel:
					return ConvertFromPixel(nDstUnit, fValue, fResolution);
				case Units.Millimeter:
					return ConvertFromMillimeter(nDstUnit, fValue, fResolution);
				case Units.Inch:
					return ConvertFromInch(nDstUnit, fValue, fResolution);
				case Units.Point:
					return ConvertFromPoint(nDstUnit, fValue, fResolution);
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// フォントサイズの計算
		/// </summary>
		/// <param name="ConvFont">フォント</param>
		/// <returns>字面の高さに対する行間の比率</returns>
		public float ConvertFromFontSize(System.Drawing.Font ConvFont)
		{
			// フォントファミリーの取得
			System.Drawing.FontFamily fontFamily;
			// Only the family name is taken from ConvFont. The style is passed to each metric
			// call, so a bold face reports its own metrics. Both metrics are in design units, so
			// the ratio has no unit: an em size times this ratio gives the baseline-to-baseline
			// pitch in the same unit.
			fontFamily = new System.Drawing.FontFamily(ConvFont.Name);
			// １文字の字面の高さ
			float fEmHgt = fontFamily.GetEmHeight(ConvFont.Style);
			// ベースラインから次の行のベースラインまでの距離
			float fLineSp = fontFamily.GetLineSpacing(ConvFont.Style);
			fontFamily.Dispose();

			// 字面の高さに対する行間の比率を返す
			return fLineSp / fEmHgt;
		}


		/// <summary>
		/// TextUnitの単位（X軸）変換（ピクセル基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">ピクセル単位の値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>１文字の値</returns>
		private float ConvertFromPixel(Units nUnit, float fValue, float fResolution)
		{
			// fResolution is in dots per inch and is used only as a divisor here; a zero gives a
			// float infinity or NaN rather than an exception.
			switch (nUnit)
			{
				case Units.Millimeter:		// ミリ
					// Example: 96 px at 96 dpi is one inch, so 96 * 25.4 / 96 = 25.4 mm.
					return fValue * 25.4f / fResolution;
				case Units.Inch:		// インチ
					return fValue / fResolution;
				case Units.Point:		// ポイント
					return fValue * 72 / fResolution;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// TextUnitの単位（X軸）変換（ミリメートル基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>単位に合ったデータ</returns>
		private float ConvertFromMillimeter(Units nUnit, float fValue, float fResolution)
		{
			switch (nUnit)
			{
				case Units.Pixel:		// ピクセル	
					// Adding 0.51 and casting to int truncates, so a fraction of 0.49 or more
					// rounds up. For example, 10 mm at 96 dpi is 37.795, plus 0.51 is 38.305,
					// which becomes 38.
					return (int)(fValue * fResolution / 25.4f + 0.51f);
				case Units.Inch:		// インチ
					return fValue / 25.4f;
				case Units.Point:		// ポイント
					return fValue * 72 / 25.4f;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// TextUnitの単位（X軸）変換（インチ単位基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">ピクセル単位の値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>１文字の値</returns>
		private float ConvertFromInch(Units nUnit, float fValue, float fResolution)
		{
			switch (nUnit)
			{
				case Units.Pixel:		// ピクセル
					// Same snapping as the millimetre path: 1.5 inches at 203 dpi is 304.5, plus
					// 0.51 is 305.01, which gives 305.
					return (int)(fValue * fResolution + 0.51f);
				case Units.Millimeter:		// ミリメートル
					return fValue * 25.4f;
				case Units.Point:		// ポイント
					return fValue * 72;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// TextUnitの単位（X軸）変換（ポイント単位基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">ピクセル単位の値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>１文字の値</returns>
		private float ConvertFromPoint(Units nUnit, float fValue, float fResolution)
		{
			switch (nUnit)
			{
				case Units.Pixel:		// ピクセル
					// Example: 12 points at 96 dpi is exactly 16 px; 16.51 truncates back to 16.
					return (int)(fValue * fResolution / 72 + 0.51f);
				case Units.Millimeter:		// ミリメートル
					return fValue * 25.4f / 72;
				case Units.Inch:		// インチ
					return fValue / 72;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// TextUnitの単位（X軸）変換（ディスプレイ単位基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">ピクセル単位の値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>１文字の値</returns>
		private float ConvertFromDisplay(Units nUnit, float fValue, float fResolution)
		{
			switch (nUnit)
			{
				case Units.Pixel:		// ピクセル	
					// Example: 150 Display units at 300 dpi are two inches, which is 600 px.
					return (int)(fValue * fResolution / 75 + 0.51f);
				case Units.Millimeter:		// ミリメートル
					return fValue * 25.4f / 75;
				case Units.Inch:		// インチ
					return fValue / 75;
				case Units.Point:		// ポイント
					return fValue * 72 / 75;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}

		/// <summary>
		/// TextUnitの単位（X軸）変換（ドキュメント単位基準）
		/// </summary>
		/// <param name="nUnit">単位（TextUnit）の定数</param>
		/// <param name="fValue">ピクセル単位の値</param>
		/// <param name="fResolution">解像度</param>
		/// <returns>１文字の値</returns>
		private float ConvertFromDocument(Units nUnit, float fValue, float fResolution)
		{
			switch (nUnit)
			{
				case Units.Pixel:		// ピクセル
					// At 300 dpi a Document value maps one to one onto pixels, then goes through
					// the same +0.51 truncation.
					return (int)(fValue * fResolution / 300 + 0.51f);
				case Units.Millimeter:		// ミリメートル
					return fValue * 25.4f / 300;
				case Units.Inch:		// インチ
					return fValue / 300;
				case Units.Point:		// ポイント
					return fValue * 72 / 300;
			}

			// 単位が不明な場合、そのまま帰す
			return fValue;
		}
	}
}
