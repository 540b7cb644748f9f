/*
 * Wraps a pattern generator loaded by reflection and turns its bar or matrix pattern into drawn
 * output on a Graphics, a bitmap, a metafile or a printed page. Each setter checks its input and
 * stores lengths in millimetres. When the encoding may change, the setter calls CreatePattern,
 * which pushes every relevant setting into the generator and reads back the pattern, the display
 * text and an error code. SetError then raises the Error event for a non-zero code, and
 * CalcBarCodeSize recomputes m_BarCodeSize. Draw renders the pattern for the current type and
 * rewrites m_BarCodeSize in the units it draws in. FillRectangle applies the rotation and the
 * print offset to each rectangle. Every output method recomputes the size first and then calls
 * Draw on its own Graphics.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Resources;


namespace WelvaLia
{
	/// <summary>
	/// バーコード表示クラスです。
	/// </summary>
	public class BarCodeClass
	{
		/// <summary>
		/// GetDC(IntPtr.Zero) returns the screen device context. The metafile methods use it only
		/// as the reference device for a new Metafile and hand it back through ReleaseDC as soon as
		/// the Metafile exists.
		/// </summary>
		[DllImport("User32.dll")]
		static extern IntPtr GetDC(IntPtr hWnd);
		/// <summary>
		/// Must be paired with every GetDC call, using the same window handle, IntPtr.Zero.
		/// </summary>
		[DllImport("User32.dll")]
		static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

		//----------------------------
		// public
		//----------------------------
		//コンストラクタ
		/// <summary>
		/// BarCodeClass クラスのインスタンスを初期化します。
		/// </summary>
		public BarCodeClass()
		{
			// The converter has to exist before anything else in the constructor, because CalcZoom
			// and the Element and size defaults below all convert through it.
			m_ConvertUnit	= new ConvertUnit();	// 単位変換クラス

			// 各バーコード共通
			m_nType			= Types.JAN13;			// バーコードのタイプ
			// Pixel units make CalcZoom snap the zoom so that one bar is a whole number of pixels
			// at the current resolution.
			m_nUnit			= Units.Pixel;			// バーコードのサイズ単位
			// Every pixel and millimetre conversion uses 96 dpi until DpiX or DpiY is set.
			m_fxDpi			= m_fyDpi	= 96;		// モニタの解像度
			// The setting is pushed to the generator on every CreatePattern call, whatever the
			// barcode type.
			m_bCheckCharMode=true;					// チェック文字を付加、印字するかどうか
			// 'a' is one of the characters the StartChar setter accepts. It is also the value the
			// setter falls back to when given a character it does not accept.
			m_chStartChar	= 'a';					// スタート文字
			// Same default and fallback rule as the start character. Only the CodaBar branch of
			// CreatePattern passes either character to the generator.
			m_chStopChar	= 'a';					// ストップ文字
			// Passed to the generator only for CodaBar. The setter accepts integer values 0
			// through 6.
			m_nCheckPattern	= CheckPatterns.Md16;	// チェックディジットパターン
			// Type forces CodeSetC whenever it switches to EAN128, so this automatic default only
			// holds for Code128.
			m_nCodeSet		= CodeSets.CodeSetAuto;	// コードセット	

			// Code128,
			m_strValue		= "1234567890123";		// 印字する文字列
			// Display text shown under the bars. CreatePattern overwrites it with the generator's
			// NativeValue after every pattern build, so this initial string is only seen if no
			// generator loads.
			m_strNativeValue= "1234567890123";
			// Rotation also swaps which resolution counts as horizontal in every size and drawing
			// calculation.
			m_nRotate		= Rotates.Rotate0;		// バーコードの回転
			// A zero m_dblPoint makes GetBarCodeSize2 size CustomBarCode from m_fPoint. For
			// example, the type is JAN13 here, so CalcZoom(80, true) accepts 80 and then snaps it
			// at 96 dpi. The bar is 0.33 × 0.8 = 0.264 mm, which is under one pixel of 0.2646 mm,
			// so it becomes one pixel. The zoom becomes (int)(100 × 0.2646 / 0.33 + 0.9) = 81, and
			// m_fPoint becomes 8.1.
			m_dblPoint		= 0;
			// 各バーコードのズーム値計算
			CalcZoom(80, true);	// ズーム

			// 各バーコード共通
			m_fBarHeight	= 0;					// バーの高さ
			// A zero target width means CalcBarCodeSize never calls CalcBarWidth, so the zoom and
			// the element width are used as set.
			m_fBarWidth		= 0;					// バーコード幅
			// At 100, FillRectangle leaves bar widths untouched. Only values between 50 and 150
			// pass the setter.
			m_nBlackRatio	= 100;					// 黒濃度
			// Affects the total height in CalcBarCodeSize and whether Draw writes the text. It
			// does not change the pattern.
			m_bDrawMessage	= true;					// メッセージ文字列を印字するかどうか
			// When false, Draw extends JAN and UPC guard bars (pattern value 2) below the normal
			// bars by zoom/100 mm.
			m_bFlatHeight	= false;				// バーの長さを自動計算するかどうか、
			// Only the ITF types read it: it adds a frame of 4.8 mm × zoom/100 on every side and
			// draws that frame.
			m_bBearer		= true;					// ITFのバーコードシンボルを二重枠で囲むかどうか
			// Two pixels at the Y resolution, stored in millimetres like every length field of
			// this class. Modules of CodaBar, Code39, Code128, QR and PDF417 take their width from
			// it.
			m_fElement		= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 2, m_fyDpi);		// エレメント幅
			// Zero means automatic: each type computes its own margin in CalcBarCodeSize,
			// GetBarCodeSize2 and Draw.
			m_fQuiet		= 0;					// 左右の余白幅
			// Wide elements of CodaBar and Code39 are this many times the narrow element. The
			// setter allows 2 to 3 and raises values below 2.2 when the element is under 0.508 mm.
			m_fBarRatio		= 2;					// WideBar等の倍率
			// Zero makes the gap between CodaBar or Code39 characters one element wide.
			m_fCharGap		= 0;					// 文字の間隔
			// Zero here only until the assignment further down. CalcBarCodeSize then recomputes it
			// for the linear types from FontSize or from the zoom.
			m_fCharHeight	= 0;					// 文字の高さ

			// QRCode
			m_nQRModel		=  QRModels.QRModel1;	// QRコードのモデル
			// QRAuto lets the generator choose the symbol size. QRAutoType reads that choice back
			// after a pattern has been built.
			m_nQRType		=  QRTypes.QRAuto;		// QRコードのタイプ
			// Passed unchanged to the generator. The setter accepts QRLevelL through QRLevelH.
			m_nQRLevel		=  QRLevels.QRLevelM;	// 誤り訂正レベル
			// AutoMask leaves the mask choice to the generator. The setter accepts AutoMask
			// through QRMask111.
			m_nQRMask		=  QRMasks.AutoMask;	// マスクパターン
			// NotConn is the only connect mode allowed while QRType is QRAuto. The QRType and
			// QRConnect setters each enforce half of that rule.
			m_nQRConnect	=  QRConnects.NotConn;	// 連接モード
			// Symbol position for connect modes. The setter accepts 0 through 15.
			m_nQRSymbolNumber=       0;				// シンボル符号位置
			// Sent to the generator as is. No range is checked here, so any problem only shows
			// through the ErrorNumber that CreatePattern reads back.
			m_bQREscCode	=  0;					// ECI開始符号

			// PDF417
			m_nPDFModel		= PDFModels.PDFDefault;	// PDF417のモデル
			// The setter allows 0 to 30. The value is passed through to the generator unchanged.
			m_nPDFColumn	= 0;					// 横方向データ欄最大文字数
			// The setter allows 0, or any value from 3 to 90.
			m_nPDFRow		= 0;					// 行数
			// The setter allows 0 to 8 for the PDF417 error correction level.
			m_nPDFLevel		= 0;					// 誤り訂正レベル
			// Passed to the generator for PDF417 only.
			m_bPDFInitialSymbol=false;				// マクロPDF417符号化ブロック

			// Only affects drawing and sizing, so the PDFRatio setter recomputes the size without
			// rebuilding the pattern.
			m_fPDFRatio		= 7.5F;					// 行の高さ = 行頭のモジュールの幅 * m_fPDFRatio

			// エラー
			m_nErrorNumber		= ErrorNumbers.errNoError;
			// The ErrorMessage getter replaces this string on every read by mapping m_nErrorNumber
			// to a resource key.
			m_strErrorMessage	= "";

			// 色とフォント
			m_clrBarColor	= Color.Black;
			// The background colour is used both for Graphics.Clear and for the background brush
			// below.
			m_clrBackColor	= Color.White;
			// With the snapped zoom of 81 this gives 2.4 × 0.81 = 1.944 mm.
			m_fCharHeight	= 2.4F * m_nZoom / 100.0F;
			// The point size is truncated to an int before the Font is built. CalcBarCodeSize
			// later rebuilds m_Font from its name and style, with an exact size.
			m_Font			= new Font("ＭＳ ゴシック", (int)m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, m_fyDpi));
			// Applied to the Graphics on every DrawString call, so it affects only the
			// human-readable text.
			m_nTextRenderingHint	= System.Drawing.Text.TextRenderingHint.SystemDefault;
			// Format used when GetMetafile and both SaveMetafile overloads create their Metafile.
			m_nEmfType		= EmfType.EmfPlusDual;
			// Pixel corrections that only the Code128 and EAN128 branches of Draw and
			// CalcBarCodeSize read. Zero means no correction.
			m_nBlackBarRevision	= 0;				// 黒バーの補正値
			// Same rule as the black correction, but applied to spaces.
			m_nWhiteBarRevision	= 0;				// 白バーの補正値

			// パターン
			m_nPatternSize	= 0;
			// Counts of wide elements and gaps are recomputed by CalcBarCodeSize from m_Pattern
			// each time, for the types that need them.
			m_nWideBarCount	= 0;
			// The gap count is nonzero only for CodaBar and Code39, where the pattern value 5
			// marks a gap between characters.
			m_nGapCount		= 0;
			// No pattern exists yet. A zero m_nPatternSize together with a zero
			// m_PatternSize.Width is the no-pattern state that Draw and CalcBarCodeSize test.
			m_Pattern		= null;

			// 描画用ブラシ
			m_brBarColor	= new SolidBrush(m_clrBarColor);
			// Fills the area behind the symbol in GetBitmap and at the start of every Draw branch.
			m_brBackColor	= new SolidBrush(m_clrBackColor);

			// バーコードの印字
			m_fxPrintPos	= 0;					// 印字時の座標
			// Reset together with the X offset once printing returns.
			m_fyPrintPos	= 0;					// 印字時の座標

			// True makes CreatePattern send the Value string for QR and PDF417. ValueB sets it
			// false so the byte array is sent instead.
			m_bUseValue		= true;					// Value を使用するフラグ
            
			// A 200 × 100 pixel area in millimetres, the same size CalcBarCodeSize and Draw fall
			// back to when no pattern exists.
			m_BarCodeSize.Width		= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 200.0F, m_fxDpi);		// バーコードの描画サイズ
			// The height uses the X resolution here, while the fallback in CalcBarCodeSize and
			// Draw uses the Y resolution.
			m_BarCodeSize.Height	= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 100.0F, m_fxDpi);

			// Generator type and instance stay null if the assembly cannot be loaded.
			// CreatePattern and QRAutoType check the instance for null before any reflection call.
			m_typeBarCode	= null;
			// Left null when loading fails, which turns CreatePattern into a no-op.
			m_objBarCode	= null;

			// バーコードクラスを生成
			System.Reflection.Assembly	bcAsm = null;
			// Loads the generator assembly by its full strong name. Only FileNotFoundException is
			// caught. It leaves the object without a generator, keeps the loader's message, and
			// leaves the pattern empty and the size at the fallback.
			try
			{
				// バーコードバージョンのチェック、起動時にチェック
				bcAsm		=		System.Reflection.Assembly.Load("VBBarCode.BarCode,Version=1.0.804.2805,Culture=neutral,PublicKeyToken=4a26b205a305f0d8");
			}
			catch(System.IO.FileNotFoundException ex )
			{
				// The next read of ErrorMessage overwrites this text, because that getter derives
				// the message from m_nErrorNumber, which stays errNoError here.
				m_strErrorMessage = ex.Message;
				// Keeps the null check below false, so neither the generator nor any pattern is
				// created.
				bcAsm =null;
			}

			// Pattern and size are only built when the assembly is present. SetError is not called
			// in the constructor, so a generator error at this point shows only through
			// ErrorNumber.
			if(bcAsm != null)
			{
				// Looks up the generator class by name and creates it with its parameterless
				// constructor. All later calls go through PropertyInfo and MethodInfo on this
				// type.
				m_typeBarCode	= bcAsm.GetType( "SelnoviaBarCode.BarCode" );
				// The order matters: CreatePattern fills m_Pattern and the pattern sizes, and
				// CalcBarCodeSize needs them to produce anything but the fallback size.
				m_objBarCode	= Activator.CreateInstance( m_typeBarCode );

				// バーコードのパターン生成
				CreatePattern();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

		//デストラクタ
		/// <summary>
		/// BarCodeClass クラスのインスタンスを解放します。
		/// </summary>
		~BarCodeClass()
		{
		}

        /// <summary>
        /// 印字する文字列を設定、または取得します。
        /// </summary>
        public string Value
        {
			// Returns the string last assigned, not the generator's display text, which is in
			// NativeValue.
			get { return m_strValue; }
			// Every successful assignment rebuilds the pattern, even for an unchanged string.
			set	
			{
				// A null string is ignored without raising an error, so the previous value and
				// pattern stay in place.
				if(value == null)
					return;

				// Cleared first so that only the generator's verdict, read back in CreatePattern,
				// decides the error.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Stored before CreatePattern, which passes m_strValue to the generator for every
				// type.
				m_strValue		= value;
				// Switches QR and PDF417 back from byte input to string input.
				m_bUseValue	= true;

				// バーコードのパターン生成
				CreatePattern();
				// Raised after CreatePattern so that the Error event carries the generator's error
				// code for this value.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードに表示する文字列を設定、または取得します。
        /// </summary>
        public string NativeValue
        {
			// After any pattern build this holds the generator's display text, not necessarily
			// what was last assigned here.
			get { return m_strNativeValue; }
			// Changes only the text; the pattern stays as it is.
			set	
			{
				// Null is ignored, like in Value.
				if(value == null)
					return;

				// Also switches QR and PDF417 back to string input, although no pattern is rebuilt
				// until some other setter calls CreatePattern.
				m_bUseValue		= true;
				// The error number is cleared, but SetError is not called, so no event fires from
				// this setter.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// The next CreatePattern call replaces this text with the generator's NativeValue.
				// Until then Draw prints it, and CalcBarWidth uses its length for CodaBar and
				// Code39.
				m_strNativeValue= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 印字するデータをバイト配列で設定、または取得します。
        /// </summary>
        public byte[] ValueB 
        {
			// Returns the stored copy itself, so changes to the returned array are visible to the
			// next CreatePattern call.
			get { return m_byteValue; }
			// Byte input is read only by the QRCode and PDF417 branches of CreatePattern. Other
			// types keep encoding m_strValue.
			set	
			{
				// Null is ignored and leaves the previous data in place.
				if(value == null)
					return;

				// False makes CreatePattern send m_byteValue instead of m_strValue, until Value or
				// NativeValue is set again.
				m_bUseValue= false;
				// Cleared so that only the generator's result for the new bytes is reported.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				
				// The caller's array is copied, so later changes by the caller do not reach the
				// pattern.
				Byte[]	temp = new Byte[value.Length];
				value.CopyTo(temp, 0);
				// The copy becomes the stored input for the next pattern build.
				m_byteValue = temp;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's verdict on the new bytes through the Error event.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}
        /// <summary>
        /// バーコードのタイプを設定、または取得します。
        /// </summary>
        public Types Type 
        {
			// Type and _Type read and write the same field.
			get { return m_nType; }
			// Changing the type rebuilds the pattern and, for the fixed-module types, re-validates
			// the zoom.
			set	
			{
				// Assigning the current type returns at once: no pattern rebuild, no error reset.
				if(m_nType == value)
					return;

				// Cleared so that an earlier failure does not linger once a valid type is
				// accepted.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Valid types lie between JAN13 and PDF417 in enum order. Any value outside is
				// rejected with errType, and the old type is kept.
				if(value < Types.JAN13 || value > Types.PDF417)
				{
					// The error is raised immediately. The stored type, pattern and size are
					// unchanged.
					m_nErrorNumber	= ErrorNumbers.errType;
					// Fires the Error event with errType.
					SetError();
					// Nothing else changes when the type is rejected.
					return;
				}
				// Must be stored before the code set rule and CreatePattern below, because both
				// branch on m_nType.
				m_nType	= value;
				//
				// Code128 のコードセットＣからの変更はする
				//　但し、EAN128からの変更はしない。
				//　EAN128はコードセットＣ以外はエラーとして設定
				//
				if(m_nType == Types.EAN128 && m_nCodeSet != CodeSets.CodeSetC)
					m_nCodeSet	= CodeSets.CodeSetC;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's error for the new type before the zoom is recomputed.
				SetError();
				// Zoom ranges and base bar widths in CalcZoom depend on the type, so only the
				// types CalcZoom handles are re-validated. For example, moving from JAN13 at zoom
				// 81 to ITF at 96 dpi in Pixel units gives 1.016 × 0.81 = 0.823 mm. That is 3
				// whole pixels, 0.794 mm, so the zoom becomes (int)(100 × 0.794 / 1.016 + 0.9) =
				// 79.
				switch(m_nType)
				{
				// JAN and UPC share a 50–200 zoom range in CalcZoom.
				case Types.JAN13:
				case Types.JAN8:
				case Types.UPCA:
				case Types.UPCE:
				// The ITF variants share a 25–120 zoom range in CalcZoom.
				case Types.ITF6:
				case Types.ITF14:
				case Types.ITF16:
				case Types.ITF:
				// CustomBarCode has an 80–200 zoom range, and in Pixel units its own snapping to
				// multiples of six pixels.
				case Types.CustomBarCode:
					// Any out-of-range error set by CalcZoom here is not raised as an event,
					// because SetError already ran above.
					CalcZoom(m_nZoom, true);
					// Types not listed keep their zoom. CalcZoom would return without touching
					// them anyway.
					break;
				}
					
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}
        /// <summary>
        /// Same validation, pattern rebuild and zoom re-check as Type, on the same field.
        /// </summary>
        public Types _Type 
        {
			// Reads the same field as Type.
			get { return m_nType; }
			// The setter body mirrors the Type setter step for step.
			set	
			{
				// Setting the current type again does nothing.
				if(m_nType == value)
					return;

				// Clears any earlier error before checking the new type.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Same enum-order range check as Type.
				if(value < Types.JAN13 || value > Types.PDF417)
				{
					// Rejected types leave every setting unchanged.
					m_nErrorNumber	= ErrorNumbers.errType;
					// Fires the Error event with errType.
					SetError();
					// Nothing else changes when the type is rejected.
					return;
				}
				// Stored before the code set rule and the pattern rebuild, which both read it.
				m_nType	= value;
				//
				// Code128 のコードセットＣからの変更はする
				//　但し、EAN128からの変更はしない。
				//　EAN128はコードセットＣ以外はエラーとして設定
				//
				if(m_nType == Types.EAN128 && m_nCodeSet != CodeSets.CodeSetC)
					m_nCodeSet	= CodeSets.CodeSetC;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's error for the new type.
				SetError();
				// Same zoom re-check as in Type.
				switch(m_nType)
				{
				// JAN and UPC share one zoom range.
				case Types.JAN13:
				case Types.JAN8:
				case Types.UPCA:
				case Types.UPCE:
				// The ITF variants share one zoom range.
				case Types.ITF6:
				case Types.ITF14:
				case Types.ITF16:
				case Types.ITF:
				// CustomBarCode has its own point-based handling.
				case Types.CustomBarCode:
					// Errors set here by CalcZoom are not raised, because SetError already ran.
					CalcZoom(m_nZoom, true);
					// Other types keep their zoom as it is.
					break;
				}
					
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}
        /// <summary>
        /// バーコードのサイズの単位を設定、または取得します。
        /// </summary>
        public Units Unit 
        {
			// Lengths are kept in millimetres internally. The unit only changes how the getters
			// report them, how the setters interpret new values, and whether drawing snaps to
			// pixels.
			get { return m_nUnit; }
			// Changing the unit does not rebuild the pattern.
			set	
			{
				// Setting the current unit again does nothing.
				if(m_nUnit == value)
					return;
	
				// Clears any earlier error before checking the new unit.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts integer values 0 to 3 only. The check is on the numeric value, not on
				// the declared enum members.
				if((int)value < 0 || (int)value > 3)
				{
					// Invalid units leave the old unit in place.
					m_nErrorNumber	= ErrorNumbers.errUnit;
					// Fires the Error event with errUnit.
					SetError();
					// Nothing else changes when the unit is rejected.
					return;
				}

				// Unlike the Type and DPI setters, CalcZoom is not called here. A zoom snapped for
				// Pixel units stays as it is, and switching to Pixel does not snap it until the
				// next zoom, type or DPI change.
				m_nUnit	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードのサイズの単位を設定、または取得します。
        /// </summary>
        public Units _Unit
        {
			// Same field and behaviour as Unit.
			get { return m_nUnit; }
			// The setter body mirrors Unit.
			set	
			{
				// Setting the current unit again does nothing.
				if(m_nUnit == value)
					return;
	
				// Clears any earlier error before checking the new unit.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Same 0 to 3 numeric check as Unit.
				if((int)value < 0 || (int)value > 3)
				{
					// Invalid units leave the old unit in place.
					m_nErrorNumber	= ErrorNumbers.errUnit;
					// Fires the Error event with errUnit.
					SetError();
					// Nothing else changes when the unit is rejected.
					return;
				}

				// No zoom re-snap happens here either.
				m_nUnit	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードの大きさの倍率を設定、または取得します。
        /// </summary>
        public int Zoom {
            // Returns the zoom after CalcZoom's clamping and pixel snapping, which can differ from
            // the value assigned.
            get { return m_nZoom; }
			// The zoom changes the size only; the pattern is not rebuilt.
			set	
			{
				// CalcZoom clears the error, clamps out-of-range values to the ends of the range
				// for the type, and flags errZoom. In Pixel units it also snaps the zoom. For
				// example, 300 on JAN13 stores 200 and flags errZoom before snapping; at 96 dpi
				// snapping then turns 200 into 161.
				CalcZoom(value, true);
				// Raises errZoom only if CalcZoom clamped the value.
				SetError();
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードの大きさをポイント値で設定、または取得します。
        /// </summary>
        public float Point 
        {
            // Always the zoom divided by ten, as CalcZoom stores it.
            get { return m_fPoint; }
			set	
			{
				// The point size times ten becomes the zoom. For example, 8.5 points becomes zoom
				// 85. Passing false makes CalcZoom report range errors as errPoint.
				CalcZoom((int)(value * 10), false);
				// Raises errPoint only if CalcZoom clamped the value.
				SetError();
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードの回転方向を設定、または取得します。
        /// </summary>
        public Rotates Rotate 
        {
			// Getters of lengths swap DpiX and DpiY while the rotation is 90 or 270.
			get { return m_nRotate; }
			// Changing the rotation resizes the barcode but does not rebuild the pattern.
			set	
			{
				// Setting the current rotation again does nothing.
				if(m_nRotate == value)
					return;

				// Clears any earlier error before checking the new rotation.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts Rotate0 through Rotate270 in enum order.
				if(value < Rotates.Rotate0 || value > Rotates.Rotate270 )
				{
					// Invalid rotations leave the old rotation in place.
					m_nErrorNumber	= ErrorNumbers.errRotate;
					// Fires the Error event with errRotate.
					SetError();
					// Nothing else changes when the rotation is rejected.
					return;
				}

				// CalcZoom is not re-run, even though its pixel snapping uses the rotated
				// resolution.
				m_nRotate	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// X方向の解像度を設定、または取得します。
        /// </summary>
        public float DpiX 
        {
			// Changing DpiX re-snaps the zoom for the fixed-module types and then resizes.
			set	
			{
				// Setting the same resolution again does nothing.
				if(m_fxDpi == value)
					return;

				// Clears any earlier error before checking the new resolution.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts values above 0 up to 32767. Zero would break every millimetre and pixel
				// conversion.
				if(value <= 0.0 || value > 32767 )
				{
					// Invalid resolutions leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errDpiX;
					// Fires the Error event with errDpiX.
					SetError();
					// Nothing else changes when the resolution is rejected.
					return;
				}

				// Must be stored before CalcZoom, which reads it when snapping bar widths to whole
				// pixels.
				m_fxDpi	= value;
				// Only types with a zoom range get their zoom re-snapped to the new resolution.
				switch(m_nType)
				{
				// JAN and UPC re-snap their zoom.
				case Types.JAN13:
				case Types.JAN8:
				case Types.UPCA:
				case Types.UPCE:
				// The ITF variants re-snap their zoom.
				case Types.ITF6:
				case Types.ITF14:
				case Types.ITF16:
				case Types.ITF:
				// CustomBarCode re-snaps its point size.
				case Types.CustomBarCode:
					// Errors from this re-snap are not raised as events.
					CalcZoom(m_nZoom, true);
					// Other types size from Element, which needs no re-snap.
					break;
				}

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
			// Returns the resolution as set, not the swapped value used while rotated.
			get { return m_fxDpi; }
		}


        /// <summary>
        /// Y方向の解像度を設定、または取得します。
        /// </summary>
        public float DpiY 
        {
			// Same rules as DpiX, for the vertical resolution.
			set	
			{
				// Setting the same resolution again does nothing.
				if(m_fyDpi == value)
					return;

				// Clears any earlier error before checking the new resolution.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Same range as DpiX: above 0 and up to 32767.
				if(value <= 0.0 || value > 32767 )
				{
					// Invalid resolutions leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errDpiY;
					// Fires the Error event with errDpiY.
					SetError();
					// Nothing else changes when the resolution is rejected.
					return;
				}

				// Stored before CalcZoom, which uses DpiY as the horizontal resolution when the
				// rotation is 90 or 270.
				m_fyDpi	= value;
				// Same re-snap as in DpiX.
				switch(m_nType)
				{
				// JAN and UPC re-snap their zoom.
				case Types.JAN13:
				case Types.JAN8:
				case Types.UPCA:
				case Types.UPCE:
				// The ITF variants re-snap their zoom.
				case Types.ITF6:
				case Types.ITF14:
				case Types.ITF16:
				case Types.ITF:
				// CustomBarCode re-snaps its point size.
				case Types.CustomBarCode:
					// Errors from this re-snap are not raised as events.
					CalcZoom(m_nZoom, true);
					// Other types need no re-snap.
					break;
				}
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
			// Returns the resolution as set, not the swapped value used while rotated.
			get { return m_fyDpi; }
		}

        /// <summary>
        /// バーコードのブラック比率を設定、または取得します。
        /// </summary>
        public int BlackRatio 
        {
			// Percentage used by FillRectangle to adjust bar rectangles. It is applied only when
			// drawing in millimetres.
			get { return m_nBlackRatio; }
			// Changing the ratio resizes but does not rebuild the pattern.
			set	
			{
				// Setting the current ratio again does nothing.
				if(m_nBlackRatio == value)
					return;

				// Clears any earlier error before checking the new ratio.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Only 50 to 150 percent is accepted.
				if(value < 50 || value > 150)
				{
					// Out-of-range ratios leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errBlackRatio;
					// Fires the Error event with errBlackRatio.
					SetError();
					// Nothing else changes when the ratio is rejected.
					return;
				}

				// Stored as given. FillRectangle reads it for every bar.
				m_nBlackRatio	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーの高さを設定、または取得します。
        /// </summary>
        public float BarHeight 
        {
            // Reports the stored millimetre height in the current unit.
            get
            {
				// The bar height runs across the page, so it normally converts with DpiY.
				float	nyDpi = m_fyDpi;
				// With a quarter turn the bars' height lies along the page's X axis, so DpiX is
				// used instead.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
						nyDpi = m_fxDpi;

				// Converts from millimetres to the current unit. Zero means the height is
				// automatic.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fBarHeight, nyDpi);
		    }
			// Zero is accepted and means the default height for each type.
			set	
			{
				// Clears any earlier error before checking the new height.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Negative values and values above 32767 in the current unit are rejected.
				if(value < 0 || value > 32767)
				{
					// Rejected heights leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errBarHeight;
					// Fires the Error event with errBarHeight.
					SetError();
					// Nothing else changes when the height is rejected.
					return;
				}

				// Uses the same resolution choice as the getter, so a value read and written back
				// stays the same.
				float	nyDpi = m_fyDpi;
				// Swaps to DpiX under a quarter turn.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nyDpi = m_fxDpi;

				// Stored in millimetres. Draw, CalcBarCodeSize and GetBarCodeSize2 use it when it
				// is non-zero.
				m_fBarHeight	 = m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nyDpi);

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーの幅を設定、または取得します。
        /// </summary>
        public float BarWidth 
        {
            // Returns the target width as stored, not the width actually produced.
            get
            {
				// The barcode width normally converts with DpiX.
				float nxDpi = m_fxDpi;
				// With a quarter turn the bar direction lies along Y, so DpiY is used.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;

				// Converts from millimetres to the current unit.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fBarWidth, nxDpi);
		    }
			// Zero turns off width fitting. A non-zero width makes CalcBarCodeSize call
			// CalcBarWidth, which works out the zoom or element width that produces it.
			set	
			{
				// Clears any earlier error before checking the new width.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Negative values and values above 32767 are rejected.
				if(value < 0 || value > 32767)
				{
					// Rejected widths leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errBarWidth;
					// Fires the Error event with errBarWidth.
					SetError();
					// Nothing else changes when the width is rejected.
					return;
				}

				// Uses the same resolution choice as the getter.
				float nxDpi = m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;
				// Stored in millimetres. CalcBarCodeSize turns it into a zoom or element width on
				// every size calculation from now on.
				m_fBarWidth	= m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nxDpi);

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// チェック文字を付加、印字するかどうかを設定、または取得します。
        /// </summary>
        public bool CheckCharMode 
        {
			// Whether the generator adds and prints a check character.
			get { return m_bCheckCharMode; }
			// Changing it rebuilds the pattern, because the encoded symbol changes.
			set	
			{
				// Setting the same value again does nothing.
				if(m_bCheckCharMode == value)
					return;

				// Stored before CreatePattern, which passes it to the generator for every type.
				m_bCheckCharMode	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new check character setting.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// メッセージ文字列を印字するかどうかを設定、または取得します。
        /// </summary>
        public bool DrawMessage 
        {
			// Whether the human-readable text is drawn and included in the height.
			get { return m_bDrawMessage; }
			// Changes size and drawing only.
			set	
			{
				// Setting the same value again does nothing.
				if(m_bDrawMessage == value)
					return;

				// CalcBarCodeSize adds the text height only for the linear types, and Draw skips
				// all text when false.
				m_bDrawMessage	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーの長さをフラットにするかどうかを指定します。
        /// </summary>
        public bool FlatHeight 
        {
			// Whether JAN and UPC guard bars stay at the normal bar height.
			get { return m_bFlatHeight; }
			// Changes size and drawing only.
			set	
			{
				// Setting the same value again does nothing.
				if(m_bFlatHeight == value)
					return;

				// Only read in Draw's JAN and UPC branches when working out the guard bar length.
				m_bFlatHeight	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーコードシンボルを二重枠で囲むかどうかを設定、または取得します。
        /// </summary>
        public bool Bearer 
        {
			// Whether ITF gets the surrounding frame.
			get { return m_bBearer; }
			// Changes size and drawing only.
			set	
			{
				// Setting the same value again does nothing.
				if(m_bBearer == value)
					return;

				// Read only by the ITF size code and Draw. Other types ignore it.
				m_bBearer	= value;

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// エレメント幅を設定、または取得します。
        /// </summary>
        public float Element 
        {
            // Reports the narrowest module width in the current unit.
            get
            {
				// Element widths run along the bar direction, so DpiX is normally used.
				float nxDpi = m_fxDpi;
				// A quarter turn makes DpiY the horizontal resolution.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;

				// Converts from millimetres to the current unit.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fElement, nxDpi);
		    }
			
			// Also moves the minimum margins and gaps enforced by Quiet and CharGap. Values set
			// before this change are not re-checked.
			set	
			{
				// Clears any earlier error before checking the new width.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// The element must be positive, because it divides and multiplies every module
				// position.
				if(value <= 0 || value > 32767)
				{
					// Rejected widths leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errElement;
					// Fires the Error event with errElement.
					SetError();
					// Nothing else changes when the width is rejected.
					return;
				}

				// Same resolution choice as the getter.
				float nxDpi = m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;

				// Stored in millimetres. JAN, UPC and ITF ignore it and size from the zoom. A
				// non-zero BarWidth overwrites it on the next CalcBarWidth call for the types
				// sized by element.
				m_fElement		= m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nxDpi);

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 左右の余白幅を設定、または取得します。
        /// </summary>
        public float Quiet 
        {
            // Reports the left and right margin in the current unit. It may be larger than what
            // was assigned.
            get
            {
				// Margins run along the bar direction, so DpiX is normally used.
				float nxDpi = m_fxDpi;
				// A quarter turn makes DpiY the horizontal resolution.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
						nxDpi = m_fyDpi;

				// Converts from millimetres to the current unit.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fQuiet, nxDpi);
		    }
			// Zero keeps the automatic margin. Non-zero values are raised to a minimum that
			// depends on the current type.
			set	
			{
				// Clears any earlier error before checking the new margin.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Negative values and values above 32767 are rejected.
				if(value < 0 || value > 32767)
				{
					// Rejected margins leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQuiet;
					// Fires the Error event with errQuiet.
					SetError();
					// Nothing else changes when the margin is rejected.
					return;
				}

				// Same resolution choice as the getter.
				float nxDpi = m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;

				// Converted to millimetres before comparing with the minimums, which are in
				// millimetres.
				float nQuiet = m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nxDpi);
				// Zero is stored unchanged, so every size routine falls back to its own default
				// margin.
				if(nQuiet != 0 )
				{
					// CodaBar、Code39、Code128、EAN128、PDF417、QRCode をチェック
					switch(m_nType)
					{
					// These types need at least 2.54 mm. For example, 1 mm is stored as 2.54 mm.
					case Types.CodaBar:
					case Types.Code39:
					case Types.Code128:
					case Types.EAN128:
					case Types.PDF417:
						// Only raised, never lowered. Larger margins pass unchanged.
						if(nQuiet < 2.54F)
						{
							nQuiet = 2.54F;
						}
						break;
					// QR needs at least four modules. For example, with a 0.5 mm element, 1 mm
					// becomes 2 mm.
					case Types.QRCode:
						// Compares with the current element width, so a later change to Element
						// does not re-check this margin.
						if(nQuiet < m_fElement * 4)
						{
							nQuiet = m_fElement * 4;
						}
						break;
					// JAN, UPC, ITF and CustomBarCode keep whatever margin was given. Their
					// drawing code does not read m_fQuiet anyway.
					default:
						break;
					}
				}
				// The minimum only holds for the type active when the margin was set. Changing
				// Type later does not re-check it.
				m_fQuiet	= nQuiet;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// バーの倍率を設定、または取得します。
        /// </summary>
        public float BarRatio 
        {
			// Returns the stored ratio, which may be 2.2 even though 2 was assigned.
			get { return m_fBarRatio; }
			// Changes size and drawing only.
			set	
			{
				// Compares with the stored ratio, so assigning 2 again after it was raised to 2.2
				// is evaluated again.
				if(m_fBarRatio == value)
					return;

				// Clears any earlier error before checking the new ratio.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Only 2 to 3 is accepted. After that check, an element under 0.508 mm forces the
				// ratio up to at least 2.2. For example, with a 0.3 mm element, 2.0 is stored as
				// 2.2, while 2.5 is kept.
				if(value < 2 || value > 3)
				{
					// Rejected ratios leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errBarRatio;
					// Fires the Error event with errBarRatio.
					SetError();
					// Nothing else changes when the ratio is rejected.
					return;
				}
				// エレメント幅が 0.508mm 未満のときは倍率を 2.2 以上にする
				if(value < 2.2 && m_fElement < 0.508F )
					m_fBarRatio		= 2.2F;
				else
					m_fBarRatio		= value;

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 文字の間隔を設定、または取得します。
        /// </summary>
        public float CharGap 
        {
			// Reports the gap between CodaBar or Code39 characters in the current unit.
			get
			{ 
				// Gaps run along the bar direction, so DpiX is normally used.
				float nxDpi = m_fxDpi;
				// A quarter turn makes DpiY the horizontal resolution.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
						nxDpi = m_fyDpi;

				// Converts from millimetres to the current unit.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fCharGap, nxDpi);
			}
			// Zero means a gap of one element. Non-zero gaps are never narrower than one element.
			set	
			{
				// Clears any earlier error before checking the new gap.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Negative values and values above 32767 are rejected.
				if(value < 0 || value > 32767)
				{
					// Rejected gaps leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errCharGap;
					// Fires the Error event with errCharGap.
					SetError();
					// Nothing else changes when the gap is rejected.
					return;
				}

				// Same resolution choice as the getter.
				float nxDpi = m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nxDpi = m_fyDpi;

				// Converted to millimetres before comparing with the element width.
				float nCharGap = m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nxDpi);
				// For example, with a 0.4 mm element, a 0.2 mm gap is stored as 0.4 mm. Zero stays
				// zero.
				if(nCharGap != 0 && nCharGap < m_fElement )
					nCharGap	= m_fElement;

				// Only the CodaBar and Code39 branches read this value.
				m_fCharGap = nCharGap;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 文字の高さを設定、または取得します。
        /// </summary>
        public float FontSize 
        {
            // Reports the requested text height in the current unit. The height actually used is
            // m_fCharHeight, worked out in CalcBarCodeSize.
            get
            { 
				// Text height is vertical, so DpiY is normally used.
				float nyDpi = m_fyDpi;
				// A quarter turn makes DpiX the vertical resolution.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
						nyDpi = m_fxDpi;

				// Converts from millimetres to the current unit. Zero means automatic.
				return	 m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, m_fFontSize, nyDpi);
			}
			// Zero means the height comes from the zoom or element width. Any smaller non-zero
			// height is raised to 0.352778 mm, one point, in CalcBarCodeSize.
			set	
			{
				// Clears any earlier error before checking the new size.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Negative values and values above 32767 are rejected.
				if(value < 0 || value > 32767)
				{
					// Rejected sizes leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errFontSize;
					// Fires the Error event with errFontSize.
					SetError();
					// Nothing else changes when the size is rejected.
					return;
				}

				// Same resolution choice as the getter.
				float nyDpi = m_fyDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					nyDpi = m_fxDpi;

				// Only the linear types read this, when CalcBarCodeSize rebuilds m_Font. QR,
				// PDF417 and CustomBarCode draw no text.
				m_fFontSize	= m_ConvertUnit.ConvertUnits(m_nUnit, Units.Millimeter, value, nyDpi);

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// スタートコードの種類を設定、または取得します。
        /// </summary>
        public char StartChar 
        {
			// Returns the accepted character. Anything not accepted has already been replaced by
			// 'a'.
			get { return m_chStartChar; }
			// Any change rebuilds the pattern. Only CodaBar passes the character to the generator.
			set	
			{
				// Compares with the stored character before any replacement.
				if(m_chStartChar == value)
					return;

				// Reset first, so a character outside the accepted set is silently stored as 'a',
				// with no error of its own.
				m_chStartChar = 'a';
				// The accepted set is the twelve characters listed. Anything else keeps the 'a'
				// set just above.
				if( value == 'a' || value == 'b' || value == 'c' || value == 'd' ||
					value == 'A' || value == 'B' || value == 'C' || value == 'D' ||
					value == 't' || value == 'n' || value == '*' || value == 'e')
					m_chStartChar	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new start character.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// ストップコードの種類を設定、または取得します。
        /// </summary>
        public char StopChar 
        {
			// Returns the accepted character, or 'a' for anything not accepted.
			get { return m_chStopChar; }
			// Any change rebuilds the pattern. Only CodaBar passes the character to the generator.
			set	
			{
				// Compares with the stored character before any replacement.
				if(m_chStopChar == value)
					return;

				// Same replace-then-check rule as StartChar.
				m_chStopChar = 'a';
				// Same accepted set as StartChar.
				if( value == 'a' || value == 'b' || value == 'c' || value == 'd' ||
					value == 'A' || value == 'B' || value == 'C' || value == 'D' ||
					value == 't' || value == 'n' || value == '*' || value == 'e')
					m_chStopChar	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new stop character.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// チェックディジットパターンを設定、または取得します。
        /// </summary>
        public CheckPatterns CheckPattern 
        {
			// Selects the CodaBar check calculation passed to the generator.
			get { return m_nCheckPattern; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current pattern again does nothing.
				if(m_nCheckPattern == value)
					return;

				// Clears any earlier error before checking the new pattern.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts integer values 0 to 6.
				if(value < CheckPatterns.Md16 || value > CheckPatterns.Rz )
				{
					// Rejected patterns leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errCheckPattern;
					// Fires the Error event with errCheckPattern.
					SetError();
					// Nothing else changes when the pattern is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it for CodaBar only.
				m_nCheckPattern	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new check pattern.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// Code128 のコードセットを設定、または取得します。
        /// </summary>
        public CodeSets CodeSet 
        {
			// Code128 and EAN128 pass this to the generator.
			get { return m_nCodeSet; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current code set again does nothing.
				if(m_nCodeSet == value)
					return;

				// Clears any earlier error before checking the new code set.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts CodeSetAuto through CodeSetC in enum order. Nothing here keeps EAN128
				// from being given another code set later.
				if(value < CodeSets.CodeSetAuto || value > CodeSets.CodeSetC )
				{
					// Rejected code sets leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errCodeSet;
					// Fires the Error event with errCodeSet.
					SetError();
					// Nothing else changes when the code set is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it for Code128 and EAN128.
				m_nCodeSet	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new code set.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode のモデルを設定、または取得します。
        /// </summary>
        public QRModels QRModel 
        {
			// QR model passed to the generator.
			get { return m_nQRModel; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current model again does nothing.
				if(m_nQRModel == value)
					return;

				// Clears any earlier error before checking the new model.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Only QRModel1 and QRModel2 are accepted.
				if(value < QRModels.QRModel1 || value > QRModels.QRModel2)
				{
					// Rejected models leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQRModel;
					// Fires the Error event with errQRModel.
					SetError();
					// Nothing else changes when the model is rejected.
					return;
				}

				// Model 1 is refused while the current QRType is above 14. Together with the
				// QRType setter, this keeps model 1 paired only with types up to 14.
				if(value == QRModels.QRModel1 && m_nQRType > QRTypes.QRType14 )
				{
					// The model stays as it was.
					m_nErrorNumber	= ErrorNumbers.errQRModel;
					// Fires the Error event with errQRModel.
					SetError();
					// Nothing else changes when the model is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRModel	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new model.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode のタイプを設定、または取得します。
        /// </summary>
        public QRTypes QRType 
        {
			// Returns the requested type, possibly QRAuto. QRAutoType gives the size actually
			// chosen.
			get { return m_nQRType; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current type again does nothing.
				if(m_nQRType == value)
					return;

				// Clears any earlier error before checking the new type.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts QRAuto up to integer value 40.
				if(value < QRTypes.QRAuto || value > QRTypes.QRType40 )
				{
					// Rejected types leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQRType;
					// Fires the Error event with errQRType.
					SetError();
					// Nothing else changes when the type is rejected.
					return;
				}

				// Model 1 accepts only types up to 14, the same limit the QRModel setter checks
				// from the other side.
				if(m_nQRModel == QRModels.QRModel1 && value > QRTypes.QRType14 )
				{
					// The type stays as it was.
					m_nErrorNumber	= ErrorNumbers.errQRType;
					// Fires the Error event with errQRType.
					SetError();
					// Nothing else changes when the type is rejected.
					return;
				}

				// QRAuto is refused while a connect mode is active. With the QRConnect check this
				// keeps the rule that connect mode requires an explicit type.
				if(m_nQRConnect != QRConnects.NotConn && value == QRTypes.QRAuto )
				{
					// The type stays as it was.
					m_nErrorNumber	= ErrorNumbers.errQRType;
					// Fires the Error event with errQRType.
					SetError();
					// Nothing else changes when the type is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRType	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new type.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode の自動設定したタイプを取得します。
        /// </summary>
        public QRTypes QRAutoType
        {
			// Works out the size in three steps, without building a new pattern.
			get	
			{ 
				// Non-QR barcodes always report QRAuto.
				if(m_nType != Types.QRCode )
					return QRTypes.QRAuto;

				// An explicit type is returned as set, without asking the generator.
				if(m_nQRType != QRTypes.QRAuto)
					return m_nQRType;

				// Without a generator this returns m_nQRType, which is QRAuto here.
				if(m_objBarCode == null)
					return m_nQRType;
				// Reads the generator's own QRAutoType, which reflects the data of the last
				// CreatePattern call. Settings changed since then are not reflected.
				PropertyInfo	p		= m_typeBarCode.GetProperty("QRAutoType");
				return (QRTypes)(int) p.GetValue( m_objBarCode, null );
			}
		}

        /// <summary>
        /// QRCode の誤り訂正レベルを設定、または取得します。
        /// </summary>
        public QRLevels QRLevel 
        {
			// Error correction level passed to the generator.
			get { return m_nQRLevel; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current level again does nothing.
				if(m_nQRLevel == value)
					return;

				// Clears any earlier error before checking the new level.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts QRLevelL through QRLevelH in enum order.
				if(value < QRLevels.QRLevelL || value > QRLevels.QRLevelH )
				{
					// Rejected levels leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQRLevel;
					// Fires the Error event with errQRLevel.
					SetError();
					// Nothing else changes when the level is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRLevel	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new level.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode のマスクパターンを設定、または取得します。
        /// </summary>
        public QRMasks QRMask 
        {
			// Mask choice passed to the generator. AutoMask leaves the choice to it.
			get { return m_nQRMask; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current mask again does nothing.
				if(m_nQRMask == value)
					return;

				// Clears any earlier error before checking the new mask.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts AutoMask through QRMask111 in enum order.
				if(value < QRMasks.AutoMask || value > QRMasks.QRMask111 )
				{
					// Rejected masks leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQRMask;
					// Fires the Error event with errQRMask.
					SetError();
					// Nothing else changes when the mask is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRMask	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new mask.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode の連接モードを設定、または取得します。
        /// </summary>
        public QRConnects QRConnect 
        {
			// Connect mode passed to the generator.
			get { return m_nQRConnect; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current mode again does nothing.
				if(m_nQRConnect == value)
					return;

				// Clears any earlier error before checking the new mode.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts NotConn up to integer value 2.
				if(value < QRConnects.NotConn || value > QRConnects.ManualConn )
				{
					// Rejected modes leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errQRConnect;
					// Fires the Error event with errQRConnect.
					SetError();
					// Nothing else changes when the mode is rejected.
					return;
				}

				// A connect mode needs an explicit QRType. So QRType must be set to a fixed size
				// before connect mode can be switched on.
				if(m_nQRType == QRTypes.QRAuto && value != QRConnects.NotConn )
				{
					// The mode stays as it was.
					m_nErrorNumber	= ErrorNumbers.errQRConnect;
					// Fires the Error event with errQRConnect.
					SetError();
					// Nothing else changes when the mode is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRConnect	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new mode.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode の連接モード／リーダ・プログラミング連接モードの符号位置を設定、または取得します。
        /// </summary>
        public int QRSymbolNumber 
        {
			// Position of this symbol within a connected sequence, passed to the generator.
			get { return m_nQRSymbolNumber; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current position again does nothing.
				if(m_nQRSymbolNumber == value)
					return;

				// Accepts 0 to 15. Values outside raise errQRSymbolOver and are not stored.
				if(value < 0 || value > 15 )
				{
					// The position stays as it was.
					m_nErrorNumber	= ErrorNumbers.errQRSymbolOver;
					// Fires the Error event with errQRSymbolOver.
					SetError();
					// Nothing else changes when the position is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is QRCode.
				m_nQRSymbolNumber	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new position.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// QRCode の ECI開始符号を設定、または取得します。
        /// </summary>
        public byte QREscCode 
        {
			// ECI value passed to the generator unchanged.
			get { return m_bQREscCode; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the same byte again does nothing.
				if(m_bQREscCode == value)
					return;

				// Every byte value is stored. Any failure appears only as the generator's error
				// number after CreatePattern.
				m_bQREscCode	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new ECI value.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// PDF417 のモデルを設定、または取得します。
        /// </summary>
        public PDFModels PDFModel 
        {
			// PDF417 model passed to the generator.
			get { return m_nPDFModel; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current model again does nothing.
				if(m_nPDFModel == value)
					return;

				// Clears any earlier error before checking the new model.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts PDFDefault up to integer value 1.
				if(value < PDFModels.PDFDefault || value > PDFModels.PDFEasy )
				{
					// Rejected models leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errPDFModel;
					// Fires the Error event with errPDFModel.
					SetError();
					// Nothing else changes when the model is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is PDF417.
				m_nPDFModel	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new model.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 横方向データ欄最大文字数を設定、または取得します。
        /// </summary>
        public int PDFColumn 
        {
			// Column setting passed to the generator.
			get { return m_nPDFColumn; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current value again does nothing.
				if(m_nPDFColumn == value)
					return;

				// Clears any earlier error before checking the new value.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts 0 to 30.
				if(value < 0 || value > 30 )
				{
					// Rejected values leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errPDFColumn;
					// Fires the Error event with errPDFColumn.
					SetError();
					// Nothing else changes when the value is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is PDF417.
				m_nPDFColumn	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new column setting.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 行数を設定、または取得します。
        /// </summary>
        public int PDFRow 
        {
			// Row setting passed to the generator.
			get { return m_nPDFRow; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current value again does nothing.
				if(m_nPDFRow == value)
					return;

				// Clears any earlier error before checking the new value.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Zero passes, as does any value from 3 to 90. For example, 2 and 91 are rejected
				// with errPDFRow.
				if(value != 0 && ( value < 3 || value > 90 ) )
				{
					// The row setting stays as it was.
					m_nErrorNumber	= ErrorNumbers.errPDFRow;
					// Fires the Error event with errPDFRow.
					SetError();
					// Nothing else changes when the value is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is PDF417.
				m_nPDFRow	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new row setting.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 誤り訂正レベルを設定、または取得します。
        /// </summary>
        public int PDFLevel 
        {
			// PDF417 error correction level passed to the generator.
			get { return m_nPDFLevel; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the current level again does nothing.
				if(m_nPDFLevel == value)
					return;

				// Clears any earlier error before checking the new level.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts 0 to 8.
				if(value < 0 || value > 8 )
				{
					// Rejected levels leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errPDFLevel;
					// Fires the Error event with errPDFLevel.
					SetError();
					// Nothing else changes when the level is rejected.
					return;
				}

				// Stored before CreatePattern, which passes it when the type is PDF417.
				m_nPDFLevel	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new level.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// マクロPDF417符号化ブロックを設定、または取得します。
        /// </summary>
        public bool PDFInitialSymbol 
        {
			// Passed to the generator for PDF417 only.
			get { return m_bPDFInitialSymbol; }
			// A change rebuilds the pattern.
			set	
			{
				// Setting the same value again does nothing.
				if(m_bPDFInitialSymbol == value)
					return;

				// Stored before CreatePattern, which passes it when the type is PDF417.
				m_bPDFInitialSymbol	= value;

				// バーコードのパターン生成
				CreatePattern();
				// Reports the generator's result for the new setting.
				SetError();

				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// 行の高さ = 行頭のモジュールの幅 * m_fPDFRatioを設定、または取得します。
        /// </summary>
        public float PDFRatio 
        {
			// Row height as a multiple of the module width, used by Draw, CalcBarCodeSize and
			// GetBarCodeSize2.
			get { return m_fPDFRatio; }
			// Only geometry depends on it, so the size is recomputed without calling
			// CreatePattern.
			set	
			{
				// Setting the current ratio again does nothing.
				if(m_fPDFRatio == value)
					return;

				// Clears any earlier error before checking the new ratio.
				m_nErrorNumber	= ErrorNumbers.errNoError;
				// Accepts 1 to 10. For example, with a 0.5 mm module and a ratio of 3, each row is
				// 1.5 mm high.
				if(value < 1 || value > 10 )
				{
					// Rejected ratios leave the old one in place.
					m_nErrorNumber	= ErrorNumbers.errPDFAspectRatio;
					// Fires the Error event with errPDFAspectRatio.
					SetError();
					// Nothing else changes when the ratio is rejected.
					return;
				}

				// Stored as given; no pattern rebuild is needed.
				m_fPDFRatio	= value;
			
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// エラー番号を取得します。
        /// </summary>
		public ErrorNumbers ErrorNumber 
        {
			// The last code set by a setter, by CalcZoom, or read back from the generator in
			// CreatePattern.
			get { return m_nErrorNumber; }
		}

        /// <summary>
        /// エラーメッセージ文字列を取得します。
        /// </summary>
        public string ErrorMessage 
        {
			// The message is worked out from the error code on every read.
			get	
			{
				// Messages come from the resources associated with BarCodeClass, with one key per
				// error code. A new ResourceManager is created on every read.
				ResourceManager	MessageMgr = new ResourceManager(typeof(BarCodeClass));

				// Each code maps to its own resource key.
				switch(m_nErrorNumber)
				{
				case ErrorNumbers.errType:
					m_strErrorMessage	= MessageMgr.GetString("Error_Type");
					break;
				case ErrorNumbers.errUnit:
					m_strErrorMessage	= MessageMgr.GetString("Error_Unit");
					break;
				case ErrorNumbers.errZoom:
					m_strErrorMessage	= MessageMgr.GetString("Error_Zoom");
					break;
				case ErrorNumbers.errPoint:
					m_strErrorMessage	= MessageMgr.GetString("Error_Point");
					break;
				case ErrorNumbers.errRotate:
					m_strErrorMessage	= MessageMgr.GetString("Error_Rotate");
					break;
				case ErrorNumbers.errDpiX:
					m_strErrorMessage	= MessageMgr.GetString("Error_DpiX");
					break;
				case ErrorNumbers.errDpiY:
					m_strErrorMessage	= MessageMgr.GetString("Error_DpiY");
					break;
				case ErrorNumbers.errBlackRatio:
					m_strErrorMessage	= MessageMgr.GetString("Error_BlackRatio");
					break;
				case ErrorNumbers.errBarHeight:
					m_strErrorMessage	= MessageMgr.GetString("Error_BarHeight");
					break;
				case ErrorNumbers.errBarWidth:
					m_strErrorMessage	= MessageMgr.GetString("Error_BarWidth");
					break;
				case ErrorNumbers.errElement:
					m_strErrorMessage	= MessageMgr.GetString("Error_Element");
					break;
				case ErrorNumbers.errQuiet:
					m_strErrorMessage	= MessageMgr.GetString("Error_Quiet");
					break;
				case ErrorNumbers.errBarRatio:
					m_strErrorMessage	= MessageMgr.GetString("Error_BarRatio");
					break;
				case ErrorNumbers.errCharGap:
					m_strErrorMessage	= MessageMgr.GetString("Error_CharGap");
					break;
				case ErrorNumbers.errFontSize:
					m_strErrorMessage	= MessageMgr.GetString("Error_FontSize");
					break;
				case ErrorNumbers.errCheckPattern:
					m_strErrorMessage	= MessageMgr.GetString("Error_CheckPattern");
					break;
				case ErrorNumbers.errCodeSet:
					m_strErrorMessage	= MessageMgr.GetString("Error_CodeSet");
					break;
				case ErrorNumbers.errValue:
					m_strErrorMessage	= MessageMgr.GetString("Error_Value");
					break;
				case ErrorNumbers.errCheckDigit:
					m_strErrorMessage	= MessageMgr.GetString("Error_CheckDigit");
					break;

				// QRCode 用
				case ErrorNumbers.errQRModel:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRModel");
					break;
				case ErrorNumbers.errQRType:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRType");
					break;
				case ErrorNumbers.errQRLevel:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRLevel");
					break;
				case ErrorNumbers.errQRConnectAct:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRConnectActe");
					break;
				case ErrorNumbers.errQRConnect:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRConnect");
					break;
				case ErrorNumbers.errQRSourceIsEmpty:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRSourceIsEmpty");
					break;
				case ErrorNumbers.errQRSourceIsLarge:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRSourceIsLarge");
					break;
				case ErrorNumbers.errQRConnectPos:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRConnectPos");
					break;
				case ErrorNumbers.errQREscSeq:
					m_strErrorMessage	= MessageMgr.GetString("Error_QREscSeq");
					break;
				case ErrorNumbers.errQRECIAssin:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRECIAssin");
					break;
				case ErrorNumbers.errQRKanji:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRKanji");
					break;
				case ErrorNumbers.errQRNumChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRNumChar");
					break;
				case ErrorNumbers.errQRAnkChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRAnkChar");
					break;
				case ErrorNumbers.errQRByteChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRByteChar");
					break;
				case ErrorNumbers.errQRKanjiChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRKanjiChar");
					break;
				case ErrorNumbers.errQRSymbolOver:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRSymbolOver");
					break;
				case ErrorNumbers.errQRConnectMode:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRConnectMode");
					break;
				case ErrorNumbers.errQRTooManySymbol:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRTooManySymbol");
					break;
				case ErrorNumbers.errQRMask:
					m_strErrorMessage	= MessageMgr.GetString("Error_QRMask");
					break;

				case ErrorNumbers.errPDFModel:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFModel");
					break;
				case ErrorNumbers.errPDFColumn:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFColumn");
					break;
				case ErrorNumbers.errPDFRow:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFRow");
					break;
				case ErrorNumbers.errPDFLevel:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFLevel");
					break;
				case ErrorNumbers.errPDFAspectRatio:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFAspectRatio");
					break;

				case ErrorNumbers.errPDFSourceIsEmpty:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFSourceIsEmpty");
					break;
				case ErrorNumbers.errPDFSourceIsLarge:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFSourceIsLarge");
					break;
				case ErrorNumbers.errPDFGLIValue:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFGLIValue");
					break;
				case ErrorNumbers.errPDFNumChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFNumChar");
					break;
				case ErrorNumbers.errPDFTextChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFTextChar");
					break;
				case ErrorNumbers.errPDFByteChar:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFByteChar");
					break;
				case ErrorNumbers.errPDFSymbolOver:
					m_strErrorMessage	= MessageMgr.GetString("Error_PDFSymbolOver");
					break;

				// Any code not listed, including errNoError, clears the message.
				default:
					m_strErrorMessage	= "";
					break;
				}
				// Returns a copy of the looked-up string, so the caller never holds the field
				// itself.
				return (String)m_strErrorMessage.Clone();
			} 
		}

        /// <summary>
        /// バーの色を設定、または取得します。
        /// </summary>

		public Color BarColor 
        {
			// Colour of bars and text. Changing it swaps the brush but does not resize.
			get { return m_clrBarColor; }
			// Changing the colour replaces the brush used for bars and text.
			set	
			{
				// Setting the same colour again keeps the existing brush.
				if(m_clrBarColor == value)
					return;

				// Stored before the brush is rebuilt from it.
				m_clrBarColor	= value;
				// The old brush is disposed before it is replaced, so nothing else may keep a
				// reference to m_brBarColor.
				m_brBarColor.Dispose();
				// FillRectangle and DrawString both paint with this brush.
				m_brBarColor	= new SolidBrush(m_clrBarColor);
			}
		}

        /// <summary>
        /// バーの背景色を設定、または取得します。
        /// </summary>

		public Color BackColor 
        {
			// Colour behind the symbol, used by Graphics.Clear and the background brush.
			get { return m_clrBackColor; }
			// Changing the colour replaces the background brush.
			set	
			{
				// Setting the same colour again keeps the existing brush.
				if(m_clrBackColor == value)
					return;

				// Stored before the brush is rebuilt from it.
				m_clrBackColor	= value;
				// The old brush is disposed first, as with BarColor.
				m_brBackColor.Dispose();
				// Every Draw branch fills its area with this brush before drawing bars.
				m_brBackColor	= new SolidBrush(m_clrBackColor);
			}
		}

        /// <summary>
        /// メッセージのフォントを設定、または取得します。
        /// </summary>
        public Font Font
        {
			// Returns a clone, so the caller can change or dispose it without affecting drawing.
			get { return (System.Drawing.Font)m_Font.Clone(); }
			// Stores the caller's font, then recomputes the size.
			set	
			{
				// The caller's Font is kept by reference. For the linear types, CalcBarCodeSize
				// then replaces m_Font with a new Font that keeps only its name and style, sized
				// from FontSize or the zoom.
				m_Font	= value;
				// バーコードのサイズ計算
				CalcBarCodeSize();
			}
		}

        /// <summary>
        /// テキストを描画する場合の描画品質を設定、または取得します。
        /// </summary>
        public System.Drawing.Text.TextRenderingHint TextRenderingHint 
        {
			// Quality hint for the human-readable text only.
			get { return m_nTextRenderingHint; }
			// Takes effect on the next Draw, with no resize.
			set	
			{
				// Applied inside DrawString, so every text draw resets the hint on the Graphics it
				// gets.
				m_nTextRenderingHint	= value;
			}
		}

        /// <summary>
        /// Metaファイルの形式を設定、または取得します。
        /// </summary>
        public System.Drawing.Imaging.EmfType EmfType 
        {
			// Metafile format used by GetMetafile and SaveMetafile.
			get { return m_nEmfType; }
			// Takes effect on the next metafile created.
			set	
			{
				// Stored without any check and without a resize.
				m_nEmfType	= value;
			}
		}


        /// <summary>
        /// 黒バーの補正値（ピクセル）を設定、または取得します。
        /// </summary>
		public int BlackBarRevisionValue 
        {
			// Extra width in pixels for each Code128 or EAN128 bar module.
			get { return m_nBlackBarRevision; }
			// No resize here. Every output method calls CalcBarCodeSize first, so the change shows
			// in the next output.
			set	
			{
				// Any int is accepted. If the corrections would make a module zero or negative,
				// Draw and CalcBarCodeSize drop both of them.
				m_nBlackBarRevision	= value;
			}
		}
        /// <summary>
        /// 白バーの補正値（ピクセル）を設定、または取得します。
        /// </summary>
		public int WhiteBarRevisionValue 
        {
			// Extra width in pixels for each Code128 or EAN128 space module.
			get { return m_nWhiteBarRevision; }
			// As with the black correction, no resize happens until the next output.
			set	
			{
				// Any int is accepted and is subject to the same drop rule as the black
				// correction.
				m_nWhiteBarRevision	= value;
			}
		}


        /// <summary>
        /// 独自バーコードタイプにバーのパターンを設定します。
        /// </summary>
        /// <param name="Pattern">バーのパターン</param>
        public void SetPattern(Byte[] Pattern)
		{
			// Copies the caller's bytes, so later changes to the array have no effect. Any later
			// call to CreatePattern replaces this pattern with the generator's. For CustomBarCode,
			// Draw understands the values 1 to 4.
			m_Pattern		= new Byte[Pattern.Length];
			// A null argument fails on the Length read above.
			Pattern.CopyTo(m_Pattern, 0);
			// The length becomes the pattern size that every linear drawing loop iterates over.
			m_nPatternSize	= Pattern.Length;
			// バーコードのサイズ計算
			CalcBarCodeSize();
		}

        /// <summary>
        /// 独自バーコードタイプに２次元コードのパターンを設定します。
        /// </summary>
        /// <param name="Pattern">２次元バーコードのパターン</param>
        /// <param name="PatternSize">２次元バーコードのパターンサイズ</param>
        public void SetMatrixPattern(Byte[] Pattern, Size PatternSize)
		{
			// Allocates exactly width × height bytes. Array.CopyTo throws if Pattern is longer
			// than that, and shorter input leaves the rest as zero, which is light.
			m_Pattern		= new Byte[PatternSize.Width * PatternSize.Height];
			// Pattern is read row by row, with the index width × row + column.
			Pattern.CopyTo(m_Pattern, 0);
			// m_nPatternSize is left unchanged, because matrix drawing is driven by m_PatternSize
			// alone. As with SetPattern, the next CreatePattern replaces the data.
			m_PatternSize	= PatternSize;

			// バーコードのサイズ計算
			CalcBarCodeSize();
		}


        /// <summary>
        /// バーコードのビットマップを取得します。
        /// </summary>
        /// <returns>バーコードの Bitmap</returns>
        public Bitmap GetBitmap()
		{
			// Same as GetBitmap(false): the bitmap keeps its default resolution.
			return GetBitmap(false);
		}

        /// <summary>
        /// バーコードのビットマップを取得します。
        /// </summary>
        /// <param name="setDpi">単位が Pixel のとき、ビットマップの解像度を DpiX、DpiY に設定するかどうか</param>
        /// <returns>バーコードの Bitmap</returns>
        public Bitmap GetBitmap(bool setDpi)
		{
			// Bitmap size in pixels depends on the unit, in the steps below.
			Bitmap	bmVal;
			float	fxDpi = 0.0F;
			float	fyDpi = 0.0F;

			// Refreshes m_BarCodeSize so that the bitmap dimensions match the current settings.
			CalcBarCodeSize();

			// Non-pixel units are laid out at 96 dpi for the bitmap. For example, a 50 mm wide
			// barcode becomes 50 × 96 / 25.4 ≈ 189 pixels.
			if(m_nUnit != Units.Pixel )
			{
				fxDpi	= fyDpi	= 96;
			}
			else
			{
				// In Pixel units the configured resolutions decide the bitmap size.
				fxDpi	= m_fxDpi;
				fyDpi	= m_fyDpi;
			}

			// Converts the millimetre size to whole-pixel dimensions at the resolution chosen
			// above.
			SizeF	size = new SizeF(
				m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Width,fxDpi),
				m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Height,fyDpi));

			// Both dimensions are truncated to int, so a fraction of a pixel at the edge is
			// dropped.
			bmVal	= new Bitmap((int)size.Width, (int)size.Height);
			// Drawing goes straight into the new bitmap.
			Graphics	g = Graphics.FromImage(bmVal);
			// Clears to the background colour. The fill below paints the same area again with the
			// background brush.
			g.Clear(m_clrBackColor);
			
			// 背景を描画
			g.FillRectangle(m_brBackColor, 0.0F, 0.0F,
				size.Width,
				size.Height);
			
			// バーコードを描画
			Draw(g, false);
			g.Dispose();

			// Dpi値変更
			if(setDpi && m_nUnit == Units.Pixel)
				bmVal.SetResolution(fxDpi, fyDpi);

			// Returns a clone of the drawn bitmap and releases the original.
			using(bmVal)
				return (Bitmap)bmVal.Clone();
		}

        /// <summary>
        /// バーコードのメタファイルを取得します。
        /// </summary>
        /// <returns>バーコードの Metafile</returns>
        public Metafile GetMetafile()
		{
			// The screen device context is the reference device for the new metafile. It is
			// released right after the Metafile is created.
			IntPtr	hdc     = GetDC(IntPtr.Zero);
			float	fxDpi = 0.0F;
			float	fyDpi = 0.0F;

			// Refreshes m_BarCodeSize before computing the metafile frame.
			CalcBarCodeSize();

			if(m_nUnit != Units.Pixel )
			{
				fxDpi	= 96;
				fyDpi	= 96;
			}
			else
			{
				fxDpi	= m_fxDpi;
				fyDpi	= m_fyDpi;
			}

			RectangleF	rect = new RectangleF(0.0F, 0.0F,		
				m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Width, fxDpi),
				m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Height, fyDpi));

			// The frame is given in pixels at 96 dpi, or at DpiX and DpiY in Pixel units, and
			// recorded in the format set by EmfType.
			Metafile	mtf = new Metafile(hdc, rect ,MetafileFrameUnit.Pixel, m_nEmfType);
			// The DC is no longer needed once the Metafile has been created from it.
			ReleaseDC(IntPtr.Zero, hdc);

			// Recording happens through a Graphics on the metafile and ends when that Graphics is
			// disposed.
			Graphics	g = Graphics.FromImage(mtf);
			g.Clear(m_clrBackColor);
			// Draws in pixel or millimetre page units depending on Unit, as with the bitmap.
			Draw(g, false );
			// Disposing the Graphics finishes the recording before the clone is taken.
			g.Dispose();

			// Returns a clone of the recorded metafile and releases the original.
			using(mtf)
				return (Metafile)mtf.Clone();
		}

        /// <summary>
        /// バーコードのメタファイルを指定ファイルヘ保存します。
        /// </summary>
        /// <param name="strFileName">メタファイルファイル名</param>
        /// <returns>保存に成功すれば True を返します。</returns>
        public bool SaveMetafile(string strFileName)
		{
			// Any exception during creation, drawing or saving makes the method return false
			// instead of throwing.
			try
			{
				IntPtr	hdc     = GetDC(IntPtr.Zero);
				float	fxDpi = 0.0F;
				float	fyDpi = 0.0F;

				// Refreshes the size before computing the frame.
				CalcBarCodeSize();

				if(m_nUnit != Units.Pixel )
				{
					fxDpi	= 96;
					fyDpi	= 96;
				}
				else
				{
					fxDpi	= m_fxDpi;
					fyDpi	= m_fyDpi;
				}

				RectangleF	rect = new RectangleF(0.0F, 0.0F,
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Width, fxDpi),
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Height, fyDpi));

				// Records directly into the named file, with the same frame and format as
				// GetMetafile.
				Metafile	mtf;
				try
				{
					mtf = new Metafile(strFileName, hdc, rect ,MetafileFrameUnit.Pixel, m_nEmfType);
				}
				finally
				{
					// The DC is no longer needed once the Metafile exists, or failed to.
					ReleaseDC(IntPtr.Zero, hdc);
				}

				// Disposing the metafile closes it, so the file holds the complete recording. Both
				// are disposed also when drawing throws.
				using(mtf)
				using(Graphics	g = Graphics.FromImage(mtf))
				{
					g.Clear(m_clrBackColor);
					// Draws the barcode into the file-backed metafile.
					Draw(g, false );
				}
			}
			catch
			{
				// Reports failure without saying which step failed.
				return false;
			}

			// Returned only if every step completed without an exception.
			return true;
		}

        /// <summary>
        /// バーコードのメタファイルをストリームヘ保存します。
        /// </summary>
        /// <param name="stream">ストリーム</param>
        /// <returns>保存に成功すれば True を返します。</returns>
        public bool SaveMetafile(System.IO.Stream stream)
		{
			// Same steps as the file overload, writing to the given stream. Any exception returns
			// false.
			try
			{
				IntPtr	hdc     = GetDC(IntPtr.Zero);
				float	fxDpi = 0.0F;
				float	fyDpi = 0.0F;

				// Refreshes the size before computing the frame.
				CalcBarCodeSize();

				if(m_nUnit != Units.Pixel )
				{
					fxDpi	= 96;
					fyDpi	= 96;
				}
				else
				{
					fxDpi	= m_fxDpi;
					fyDpi	= m_fyDpi;
				}

				RectangleF	rect = new RectangleF(0.0F, 0.0F,
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Width, fxDpi),
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Height, fyDpi));

				// Records into the caller's stream, which stays open after this method returns.
				Metafile	mtf;
				try
				{
					mtf = new Metafile(stream, hdc, rect ,MetafileFrameUnit.Pixel, m_nEmfType);
				}
				finally
				{
					// The DC is no longer needed once the Metafile exists, or failed to.
					ReleaseDC(IntPtr.Zero, hdc);
				}

				// Disposing the metafile finishes writing the recording to the stream. Both are
				// disposed also when drawing throws.
				using(mtf)
				using(Graphics	g = Graphics.FromImage(mtf))
				{
					g.Clear(m_clrBackColor);
					// Draws the barcode into the stream-backed metafile.
					Draw(g, false );
				}
			}
			catch
			{
				// Reports failure without saying which step failed.
				return false;
			}

			// Returned only if every step completed without an exception.
			return true;
		}

        /// <summary>
        /// バーコードをプリンタへ印字します。
        /// </summary>
        /// <returns>印字に成功したかどうかを返します。</returns>
        public bool PrintBarCode()
		{
			// Prints at the page origin with an empty document name.
			return PrintBarCode(0.0F, 0.0F, "");
		}


        /// <summary>
        /// バーコードを指定位置にプリンタへ印字します。
        /// </summary>
        /// <param name="fx">印字位置のLeft</param>
        /// <param name="fy">印字位置のTop</param>
        /// <returns>印字に成功したかどうかを返します。</returns>
        public bool PrintBarCode(float fx, float fy)
		{
			// Prints at the given position with an empty document name.
			return PrintBarCode(fx, fy, "");
		}

        /// <summary>
        /// プリンターのドキュメント名を指定してプリンタへ印字します。
        /// </summary>
        /// <param name="DocumentName">ドキュメント名</param>
        /// <returns>印字に成功したかどうかを返します。</returns>
        public bool PrintBarCode(string DocumentName)
		{
			// Prints at the page origin under the given document name.
			return PrintBarCode(0.0F, 0.0F, DocumentName);
		}

        /// <summary>
        /// プリンターのドキュメント名を指定してバーコードを指定位置にプリンタへ印字します。
        /// </summary>
        /// <param name="fx">印字位置のLeft</param>
        /// <param name="fy">印字位置のTop</param>
        /// <param name="DocumentName">ドキュメント名</param>
        /// <returns>印字に成功したかどうかを返します。</returns>
        public bool PrintBarCode(float fx, float fy, string DocumentName)
		{
			// The offsets are kept in fields because pd_PrintPage and FillRectangle read them
			// during Print. FillRectangle converts them from the current Unit, so fx and fy are in
			// that unit.
			m_fxPrintPos	= fx;
			// Kept in a field for the same reason as the X offset.
			m_fyPrintPos	= fy;

			// Uses the default printer and page settings of PrintDocument.
			PrintDocument	pd = new PrintDocument();
			// pd_PrintPage draws the single page.
			pd.PrintPage += new PrintPageEventHandler(pd_PrintPage);
			pd.DocumentName = DocumentName;
			// Runs synchronously, so the offsets are still set while the page handler runs.
			// Printing exceptions propagate to the caller.
			try
			{
				pd.Print();
			}
			finally
			{
				// Cleared, also when printing throws, so that the offset does not leak into later
				// screen, bitmap or metafile drawing.
				m_fxPrintPos	= 0;
				m_fyPrintPos	= 0;
			}

			// Always true once Print returns. Failures surface as exceptions instead.
			return true;
		}


        /// <summary>
        /// バーコードの高さを指定単位で取得します。
        /// </summary>
        /// <param name="unit">取得する値の単位を指定します。</param>
        /// <returns>高さスケール値</returns>
        public float GetScaleHeight(Units unit)
		{
			// Height of the barcode in the requested unit.
			float	fy = 0.0F;

			// Brings m_BarCodeSize up to date before it is read.
			CalcBarCodeSize();

			// Non-pixel units use the computed millimetre height directly.
			if(m_nUnit != Units.Pixel )
			{
				fy	= m_BarCodeSize.Height;
			}
			else 
			{
				// Pixel units use GetBarCodeSize2, where bar sizes are rounded to whole pixels, so
				// the result matches what is actually drawn.
				fy	= GetBarCodeSize2().Height;
			}

			// Converts with DpiY whatever the rotation. Millimetres are returned as they are.
			if(unit != Units.Millimeter )
				fy	= m_ConvertUnit.ConvertUnits(Units.Millimeter, unit, fy, m_fyDpi);

			return fy;
		}

        /// <summary>
        /// バーコードの幅を指定単位で取得します。
        /// </summary>
        /// <param name="unit">取得する値の単位を指定します。</param>
        /// <returns>幅スケール値</returns>
        public float GetScaleWidth(Units unit)
		{
			// Width of the barcode in the requested unit.
			float	fx = 0.0F;

			// Brings m_BarCodeSize up to date before it is read.
			CalcBarCodeSize();

			// Non-pixel units use the computed millimetre width directly.
			if(m_nUnit != Units.Pixel )
			{
				fx	= m_BarCodeSize.Width;
			}
			else 
			{
				// In Pixel units the width comes from whole-pixel bar sizes.
				fx = GetBarCodeSize2().Width;
			}

			// Converts with DpiX whatever the rotation. Millimetres are returned as they are.
			if(unit != Units.Millimeter )
				fx	= m_ConvertUnit.ConvertUnits(Units.Millimeter, unit, fx, m_fxDpi);

			return fx;
		}


        //----------------------------
        // private
        //----------------------------
        /// <summary>
        /// プリンターへ印字するためのドキュメント印刷イベント
        /// <param name="sender">イベント発生</param>
        /// <param name="e">イベント引数</param>
        /// </summary>
        private void pd_PrintPage(object sender, PrintPageEventArgs e)
		{
			// バーコードのサイズ計算
			CalcBarCodeSize();

			// Clipping rectangle in the page unit chosen below.
			RectangleF	rect;

			// In Pixel units the page is addressed in device pixels. The clip size comes from the
			// millimetre size at DpiX and DpiY.
			if(m_nUnit == Units.Pixel )
			{
				// Draw later saves and restores this page unit.
				e.Graphics.PageUnit	= GraphicsUnit.Pixel;
				rect = new RectangleF(0.0F, 0.0F, 
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Width, m_fxDpi),
					m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_BarCodeSize.Height, m_fyDpi));
			}
			else
			{
				// For other units the page works in millimetres, so the stored size can be used
				// directly.
				e.Graphics.PageUnit	= GraphicsUnit.Millimeter;
				rect = new RectangleF(0.0F, 0.0F, 
					m_BarCodeSize.Width,
					m_BarCodeSize.Height);
			}

			// Moves the origin by the print offset. FillRectangle replaces the whole transform
			// with its own matrix, which adds the offset converted from Unit, so bars take their
			// position from that matrix.
			e.Graphics.TranslateTransform(m_fxPrintPos, m_fyPrintPos);

			// Limits drawing to the barcode's area, measured from the origin.
			e.Graphics.SetClip(rect);

			// バーコードを描画
			Draw(e.Graphics, false );
		}

        /// <summary>
        /// バーコードのサイズを指定単位で取得
        /// </summary>
        /// <param name="nUnit">サイズの単位</param>
        /// <param name="fxDpi">X方向の解像度</param>
        /// <param name="fyDpi">Y方向の解像度</param>
        /// <returns>バーコードの全幅、全高</returns>
        protected internal SizeF GetBarCodeSize(Units nUnit, float fxDpi, float fyDpi)
		{
			// Converts the stored millimetre size to any unit. With the X and Y resolutions given,
			// the result is a width and height pair.
			return new SizeF(
				m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Width, fxDpi),
				m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Height, fyDpi));
		}

        /// <summary>
        /// ピクセル単位で丸めたバーコードのサイズ計算
        /// </summary>
        private SizeF GetBarCodeSize2()
		{
			// Whole-pixel bar width. Convert.ToInt32 rounds to the nearest integer, with halves
			// going to even, so for example 1.5 gives 2 and 2.5 gives 2.
			int		nBar		= 0;			// バーの幅（ピクセル）
            int     nCharGap	= 0;			// 文字の間隔（ピクセル）
			int		nQuiet		= 0;			// 余白（ピクセル）

			// Total width in millimetres, built from whole-pixel bars.
			float	fDtwSize	= 0;			// バーコードの全幅
			// Holds the height. For most types it is copied from m_BarCodeSize before the final
			// swap.
			float	ftemp		= 0;

			// Each case rebuilds the width from pixel-rounded bars, as Draw would lay them out.
			switch(m_nType)
			{
			case Types.JAN13:
			case Types.JAN8:
			case Types.UPCA:
			case Types.UPCE:
				// For example, zoom 81 at 96 dpi gives 0.33 × 0.81 × 96 / 25.4 ≈ 1.01, rounded to
				// 1 pixel.
				nBar		= System.Convert.ToInt32(0.33F * m_nZoom / 100 * m_fxDpi / 25.4F);
				// For example, a 95-element pattern at 1 pixel and 96 dpi gives 95 × 25.4 / 96 ≈
				// 25.13 mm.
				fDtwSize	= nBar * m_nPatternSize * 25.4F / m_fxDpi;
				// m_BarCodeSize is already rotated, so its Width holds the unrotated height under
				// a quarter turn. The swap at the end turns it back.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					ftemp		= m_BarCodeSize.Width;
				else
					ftemp		= m_BarCodeSize.Height;
				break;
			case Types.ITF6:
			case Types.ITF14:
			case Types.ITF16:
			case Types.ITF:
                // ITF modules are 1.016 mm at zoom 100, rounded to whole pixels.
                nBar			= System.Convert.ToInt32(1.016F * m_nZoom / 100 * m_fxDpi / 25.4F);
				// Bearer thickness counts on both sides of the width, and only when Bearer is on.
				ftemp			= m_bBearer ? 4.8F * m_nZoom / 100.0F : 0.0F;
				// Each wide element adds 1.5 modules, matching the 2.5-module wide bars in Draw.
				fDtwSize		= (m_nPatternSize + m_nWideBarCount * 1.5F) * nBar * 25.4F / m_fxDpi + ftemp * 2;

				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					ftemp		= m_BarCodeSize.Width;
				else
					ftemp		= m_BarCodeSize.Height;
				break;
			case Types.CodaBar:
			case Types.Code39:
				// CodaBar and Code39 modules come from Element, rounded to pixels.
				nBar = System.Convert.ToInt32(m_fElement * m_fxDpi / 25.4F);
				// A zero character gap means one module.
				nCharGap = System.Convert.ToInt32(m_fCharGap == 0 ? nBar : m_fCharGap * m_fxDpi / 25.4F);
				// The automatic margin is the larger of 2.54 mm and ten modules. For example, at
				// 96 dpi with 2-pixel modules, 9.6 and 20 give 20 pixels.
				nQuiet = System.Convert.ToInt32(m_fQuiet == 0 ? System.Math.Max(2.54F * m_fxDpi / 25.4, nBar * 10F) : m_fQuiet * m_fxDpi / 25.4F);
				// Gaps are taken out of the module count and added back at the gap width. Wide
				// elements add ratio − 1 modules each.
				fDtwSize = ((m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1)) * nBar + (nQuiet * 2F) + (nCharGap * m_nGapCount)) * 25.4f / m_fxDpi;

				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					ftemp		= m_BarCodeSize.Width;
				else
					ftemp		= m_BarCodeSize.Height;
				break;
			case Types.Code128:
			case Types.EAN128:
				// Code128 and EAN128 use the same pixel rounding as Code39.
				nBar = System.Convert.ToInt32(m_fElement * m_fxDpi / 25.4F);
				// Same automatic margin as CodaBar: the larger of 2.54 mm and ten modules.
				nQuiet = System.Convert.ToInt32(m_fQuiet == 0 ? System.Math.Max(2.54F * m_fxDpi / 25.4F, nBar * 10F) : m_fQuiet * m_fxDpi / 25.4F);
				// The black and white corrections are not included here, unlike in Draw.
				fDtwSize = (m_nPatternSize * nBar + (nQuiet * 2F)) * 25.4f / m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					ftemp		= m_BarCodeSize.Width;
				else
					ftemp		= m_BarCodeSize.Height;
				break;

			case Types.CustomBarCode:
				// In Pixel units CalcZoom stores the snapped point size in m_dblPoint, and this
				// branch sizes from it. Otherwise it falls back to m_fPoint.
				if(m_dblPoint != 0)
				{
					// Width scales with the pattern length. The height below is the full point
					// size in millimetres.
					fDtwSize	= System.Convert.ToSingle(m_dblPoint * 25.4 / 432d * m_nPatternSize);
					ftemp		= System.Convert.ToSingle(m_dblPoint * 25.4 / 72d);
					
				}
				else
				{
					// Integer division: the pixel count is truncated before being divided by 432.
					nBar		= System.Convert.ToInt32(m_fPoint * m_fxDpi) / 432;
					fDtwSize	= nBar * m_nPatternSize * 25.4F / m_fxDpi;
					nBar		= System.Convert.ToInt32(m_fPoint * m_fyDpi) / 432;
					ftemp		= nBar * 6F * 25.4F / m_fyDpi;
				}
				break;
			case Types.PDF417:
				nBar = System.Convert.ToInt32(m_fElement * m_fxDpi / 25.4F);
				// PDF417's automatic margin is two modules, unlike the other linear types.
				nQuiet = m_fQuiet == 0 ? nBar * 2 : System.Convert.ToInt32(m_fQuiet * m_fxDpi / 25.4F);
				fDtwSize = (m_PatternSize.Width * nBar + (nQuiet * 2F)) * 25.4f / m_fxDpi;
				// Row height is the module width times PDFRatio, rounded to whole pixels at DpiY.
				nBar = System.Convert.ToInt32(m_fElement * m_fPDFRatio * m_fyDpi / 25.4F);
				ftemp = m_PatternSize.Height * nBar * 25.4F / m_fyDpi;
				break;
			case Types.QRCode:
				nBar = System.Convert.ToInt32(m_fElement * m_fxDpi / 25.4F);
				// The automatic margin works out to four modules, because 101.6 / 25.4 = 4. That
				// matches Draw's default.
				nQuiet = System.Convert.ToInt32(m_fQuiet == 0 ? nBar * (101.6F / m_fxDpi) * m_fxDpi / 25.4F : m_fQuiet * m_fxDpi / 25.4F);
				fDtwSize = (m_PatternSize.Width * nBar + (nQuiet * 2F)) * 25.4f / m_fxDpi;

				// The QR height is worked out separately at DpiY, because the matrix is square in
				// modules, not necessarily in pixels.
				nBar = System.Convert.ToInt32(m_fElement * m_fyDpi / 25.4F);
				nQuiet = System.Convert.ToInt32(m_fQuiet == 0 ? nBar * (101.6F / m_fyDpi) * m_fyDpi / 25.4F : m_fQuiet * m_fyDpi / 25.4F);
				ftemp = (m_PatternSize.Height * nBar + (nQuiet * 2F)) * 25.4F / m_fyDpi;
				break;
			}

			// Width and height were computed for the unrotated symbol, so a quarter turn swaps
			// them.
			if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
			{
				float	ftempWidth;
				ftempWidth	= fDtwSize;
				fDtwSize	= ftemp;
				ftemp		= ftempWidth;
            }

			return new SizeF(fDtwSize, ftemp);
		}

        /// <summary>
        /// バーコードを描画
        /// </summary>
        /// <param name="g">描画オブジェクト</param>
        /// <param name="bDisplay">True ならバーコードを画面へ描画する</param>
        protected internal void Draw(Graphics g, bool bDisplay)
		{
            // With no pattern of either kind, Draw only resets the size to the fallback and draws
            // nothing.
            if(m_nPatternSize == 0 && m_PatternSize.Width == 0)
            { 
				m_BarCodeSize	= new SizeF(
                    m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 200.0F, m_fxDpi),
                    m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 100.0F, m_fyDpi));
				return;
            }

            // i is the module index, or the column for matrix types. j is a vertical offset that
            // stays 0 for linear types and is the row for matrices.
            int		i			= 0;		// i、j はバーコードパターン用の計算用
            int		j			= 0;
			int		nMessageCount	= 0;	// メッセージの文字数

			float	fOneSlit	= 0;			// エレメント幅
            float	fCharGap	= 0;			// 文字の間隔
			float	fTmeasure	= 0;			// 1文字分の幅
			float	fBarHeight	= 0;			// バーの高さ
            float	fLength		= 0;			// ガードバーの長さ
			float	fQuiet		= 0;			// 左右空き
			float	fGap		= 0;			// ベアラーの太さ（縦方向）
			float	fOffset		= 0;			// ワイドバー等による位置のずれ
			float	fInnerWidth	= 0;			// ベアラー内のバーコード幅
            float	fBarSize	= 0;			// バーコードの幅
			float	fDtwSize	= 0;			// バーコードの高さ
			float	fSwap;					// 幅と高さの入れ替え用
            float	fxDpi;
			float	fyDpi;

			// Local resolutions default to the configured ones and are swapped under a quarter
			// turn.
			fxDpi	= m_fxDpi;
			fyDpi	= m_fyDpi;
			// A quarter turn makes DpiY the resolution along the bars.
			if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
			{
				fxDpi	= m_fyDpi;
				fyDpi	= m_fxDpi;
			}

			float	nMoveX		= 0;
            float	nMoveY		= 0;
			string	Message		= null;		// 文字列表示用
			// JAN and UPC text takes digits from fixed positions. Padding to 13 with spaces lets a
			// shorter NativeValue print what it has.
			string	strNativeValue	= m_strNativeValue.PadRight(13);
			float	nPosX		= 0;
			float	nPosY		= 0;
			Units	nUnit		= Units.Pixel;
			GraphicsUnit		nGraphicUnit;

			// The caller's page unit is saved here and restored at the end.
			nGraphicUnit	= g.PageUnit;
			g.PageUnit	= GraphicsUnit.Pixel;
			// 画像上はpixel
			if(bDisplay || m_nUnit != Units.Pixel )
			{
				// Millimetre drawing takes its resolution from the Graphics itself. m_BarCodeSize
				// is written in millimetres either way, so FillRectangle can convert it back.
				g.PageUnit		= GraphicsUnit.Millimeter;
				fxDpi		= g.DpiX;
				fyDpi		= g.DpiY;
				nUnit		= Units.Millimeter;
			}
			float		fMessageWidthTmp;
			float		fMessageWidth;
			int			nFontSize;//フォント値（pixel単位）
			// Pixel height of the text at the vertical resolution, never less than 1.
			nFontSize = (int)m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_fCharHeight, fyDpi);
            if(nFontSize <= 0)
            {
				nFontSize = 1;
            }

			switch(m_nType) 
			{
			// The JAN13 layout takes a leading digit plus two groups of six under the bars.
			case Types.JAN13:
				// Text cell height in the drawing unit: the font size times the factor from
				// ConvertFromFontSize.
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				// Character width is taken as 14/24 of the cell height. It is used to centre each
				// digit in its slot.
				nPosX		     = nPosY / 24.0F * 14.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;
				// バーの幅
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.33F * m_nZoom / 100, fxDpi);
				// In Pixel units a module narrower than one pixel is widened to one, so the bars
				// do not disappear.
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;
				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 22.86F * m_nZoom / 100, fyDpi);
				// Guard bars, pattern value 2, get fLength. Normal bars, value 1, get fBarHeight.
				fLength = fBarHeight;
				// Unless FlatHeight is on, guard bars extend by zoom/100 mm.
				if(!m_bFlatHeight )
					fLength += m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_nZoom / 100.0F, fyDpi);

				// Stored sizes are in millimetres whatever unit the drawing uses.
				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_nPatternSize * fOneSlit, fxDpi);
				// Height covers the bars and the text cell, plus a 0.3 mm × zoom/100 gap when text
				// is drawn.
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				// パターン分＋文字サイズ
				if(m_bDrawMessage )
					fDtwSize += 0.3F * m_nZoom / 100.0F;
				// A quarter turn swaps width and height.
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                // Must be set before any FillRectangle call, because FillRectangle derives the
                // rotation centre from m_BarCodeSize.
                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				// Clears the area behind the symbol, converted back to the drawing unit.
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

			    i = 0;
                j = 0;
				// Each pattern byte is one module. 1 draws a normal bar, 2 a guard bar, and any
				// other value leaves a space.
				while(i < m_nPatternSize)
				{
					// A normal bar at module i, fBarHeight high.
					if( m_Pattern[i] == (int)ElementTypes.Bar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
					}
					// ガードバー（長いバー）
					else if( m_Pattern[i] == (int)ElementTypes.LongBar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fLength, nUnit, fxDpi, fyDpi);
					}

					i++;
				}

				// ------------
				// メッセージ
				// ------------
				if(m_bDrawMessage )
				{
					// The leading digit is centred in the 11 modules before the bars, then moved
					// by FillRectangle's transform like everything else.
					nMoveX = (fOneSlit * 11 - nPosX) / 2.0F;
					nMoveY = fBarHeight + m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.3F * m_nZoom / 100.0F, fyDpi);
					// Missing characters of a NativeValue shorter than 13 print as spaces.
					Message =  strNativeValue.Substring(0,1);
					DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);

					// The first group starts at module 14 and each digit occupies a 7-module slot.
					// For example, with 1-pixel modules the slots start at 14, 21, 28 and so on.
					nMoveX = fOneSlit * 14;
					nMoveX = nMoveX + (fOneSlit * 7 - nPosX) / 2.0F;

					// Characters 1 to 6 form the left group.
					for(i = 1; i < 7; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}
                
					// Skips the 5 centre modules between the two groups.
					nMoveX += fOneSlit * 5;

					// Characters 7 to 12 form the right group.
					for(i = 7; i < 13; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}
				}

	            break;
			// Same geometry as JAN13. The text is two groups of four, starting at module 10, from
			// the first 8 characters.
			case Types.JAN8:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				nPosX		     = nPosY / 24.0F * 14.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.33F * m_nZoom / 100, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;
				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 22.86F * m_nZoom / 100, fyDpi);
				fLength = fBarHeight;
				if(!m_bFlatHeight )
					fLength += m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_nZoom / 100.0F, fyDpi);

				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_nPatternSize * fOneSlit, fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				// パターン分＋文字サイズ
				if(m_bDrawMessage )
					fDtwSize += 0.3F * m_nZoom / 100.0F;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

                i = 0;
                j = 0;
				while(i < m_nPatternSize)
				{
					if( m_Pattern[i] == (int)ElementTypes.Bar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
					}
					// ガードバー（長いバー）
					else if( m_Pattern[i] == (int)ElementTypes.LongBar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fLength, nUnit, fxDpi, fyDpi);
					}

					i++;
				}


				// メッセージ
				if(m_bDrawMessage )
				{
					// The first digit slot starts at module 10.
					nMoveX = fOneSlit * 10;
					nMoveY = fBarHeight + m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.3F * m_nZoom / 100, fyDpi);

					// Each digit is centred in its 7-module slot.
					nMoveX = nMoveX + (fOneSlit * 7 - nPosX) / 2;
					for(i = 0; i < 4; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}
                
					// Skips the 5 centre modules before the second group.
					nMoveX += fOneSlit * 5;

					for(i = 4; i < 8; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}
				}

	            break;
			// Same bar geometry. The text is a digit outside each end plus two groups of five, from
			// the first 12 characters.
			case Types.UPCA:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				nPosX		     = nPosY / 24.0F * 14.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;
				// バーの幅
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.33F * m_nZoom / 100, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;
				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 22.86F * m_nZoom / 100, fyDpi);
				fLength = fBarHeight;
				if(!m_bFlatHeight )
					fLength += m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_nZoom / 100.0F, fyDpi);

				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_nPatternSize * fOneSlit, fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				// パターン分＋文字サイズ
				if(m_bDrawMessage )
					fDtwSize += 0.3F * m_nZoom / 100.0F;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

                i = 0;
                j = 0;
				while(i < m_nPatternSize)
				{
					if( m_Pattern[i] == (int)ElementTypes.Bar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
					}
					// ガードバー（長いバー）
					else if( m_Pattern[i] == (int)ElementTypes.LongBar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fLength, nUnit, fxDpi, fyDpi);
					}

					i++;
				}


				// メッセージ
				if(m_bDrawMessage )
				{
					// The first digit is centred in 7 modules.
					nMoveX = (fOneSlit * 7 - nPosX) / 2.0F;
					nMoveY = fBarHeight + m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.3F * m_nZoom / 100.0F, fyDpi);
					Message =  strNativeValue.Substring(0,1);
					DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);

					// The inner groups start at module 17.
					nMoveX = fOneSlit * 17;
					nMoveX = nMoveX + (fOneSlit * 7 - nPosX) / 2.0F;

					for(i = 1; i < 6; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}
                
					nMoveX += fOneSlit * 5;

					for(i = 6; i < 11; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}

					// Moves past 10 modules to print the last digit at the right.
					nMoveX += fOneSlit * 10;
					// The twelfth character is printed alone at the right end.
					Message =  strNativeValue.Substring(11,1);
					DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
				}

	            break;
			// UPCE prints a digit outside each end and six in the middle, from the first 8
			// characters.
			case Types.UPCE:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				nPosX		     = nPosY / 24.0F * 14.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.33F * m_nZoom / 100, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;
				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 22.86F * m_nZoom / 100, fyDpi);
				fLength = fBarHeight;
				if(!m_bFlatHeight )
					fLength += m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_nZoom / 100.0F, fyDpi);

				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_nPatternSize * fOneSlit, fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				// パターン分＋文字サイズ
				if(m_bDrawMessage )
					fDtwSize += 0.3F * m_nZoom / 100.0F;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

                i = 0;
                j = 0;
				while(i < m_nPatternSize)
				{
					if( m_Pattern[i] == (int)ElementTypes.Bar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
					}
					// ガードバー（長いバー）
					else if( m_Pattern[i] == (int)ElementTypes.LongBar )
					{
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fLength, nUnit, fxDpi, fyDpi);
					}

					i++;
				}

				// メッセージ
				if(m_bDrawMessage )
				{
					// The first digit is centred in 7 modules.
					nMoveX = (fOneSlit * 7 - nPosX) / 2.0F;
					nMoveY = fBarHeight + m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 0.3F * m_nZoom / 100.0F, fyDpi);
					Message =  strNativeValue.Substring(0,1);
					DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);

					// The six middle digits start at module 10.
					nMoveX = fOneSlit * 10;
					nMoveX = nMoveX + (fOneSlit * 7 - nPosX) / 2.0F;

					for(i = 1; i < 7; i++)
					{
						Message =  strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fOneSlit * 7;
					}

					// Moves 6 modules past the last middle digit to print the final character.
					nMoveX += fOneSlit * 6;
					Message =  strNativeValue.Substring(7,1);
					DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
				}

	            break;

			// All ITF variants share one layout, with an optional bearer frame and groups of five
			// digits in the text.
			case Types.ITF6:
			case Types.ITF14:
			case Types.ITF16:
			case Types.ITF:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				// Character width is taken as 36.5/57.2 of the text cell height.
				nPosX		     = nPosY / 57.2F * 36.5F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 1.016F * m_nZoom / 100, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;
				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 31.8F * m_nZoom / 100, fyDpi);

				// With Bearer on, fQuiet doubles as the frame's side thickness. Both sides use 4.8
				// mm × zoom/100.
				fQuiet		= m_bBearer ? m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 4.8F * m_nZoom / 100, fxDpi) : 0.0F;
				// The frame's top and bottom thickness is the same length, converted with the
				// vertical resolution.
				fGap		= m_bBearer ? m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 4.8F * m_nZoom / 100, fyDpi) : 0.0F;
				// Width covers the modules, 1.5 extra per wide element, and both frame sides.
				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, (m_nPatternSize + m_nWideBarCount * 1.5F) * fOneSlit + fQuiet * 2, fxDpi);
				// Height covers the bars, the text cell and the frame top and bottom.
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY + fGap * 2, fyDpi);

				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				// The frame is four rectangles around the bar area.
				if(m_bBearer)
				{
					// Bar area width, wide elements included, between the two frame sides.
					fInnerWidth	= (m_nPatternSize + m_nWideBarCount * 1.5F) * fOneSlit;

					// 左縦線
					FillRectangle(g, 0.0F, 0.0F, fQuiet, fBarHeight + fGap * 2, nUnit, fxDpi, fyDpi);
					// 上横線
					FillRectangle(g, 0.0F, 0.0F, fInnerWidth + fQuiet * 2, fGap, nUnit, fxDpi, fyDpi);
					// 右縦線
					FillRectangle(g, fInnerWidth + fQuiet, 0.0F, fQuiet, fBarHeight + fGap * 2, nUnit, fxDpi, fyDpi);
					// 下横線
					FillRectangle(g, 0.0F, (fBarHeight + fGap), fInnerWidth + fQuiet * 2, fGap, nUnit, fxDpi, fyDpi);
				}

				// fOffset collects the extra width of every wide element so far, so later modules
				// shift to the right.
				fOffset = 0;
				i = 0;
				j = 0;
				while(i < m_nPatternSize)
				{
					// A narrow bar, drawn inside the frame.
					if( m_Pattern[i] == (int)ElementTypes.Bar )
					{
						FillRectangle(g, fQuiet + i * fOneSlit + fOffset, j + fGap, fOneSlit, fBarHeight, nUnit,fxDpi, fyDpi);
					}
					else if(m_Pattern[i] == (int)ElementTypes.WideSpace ) 
					{
                        // A wide space adds 1.5 modules of offset and draws nothing.
                        fOffset  += fOneSlit *1.5F ;
					}
					else if(m_Pattern[i] == (int)ElementTypes.WideBar )
					{
						// Wide bars are 2.5 modules wide and shift everything after them by 1.5
						// modules.
						FillRectangle(g, fQuiet + i * fOneSlit + fOffset, j + fGap, fOneSlit * 2.5F, fBarHeight, nUnit,fxDpi, fyDpi);
						fOffset  += fOneSlit * 1.5F ;
					}

					i++;
				}

				// ------------
				// メッセージ
				// ------------
				if(m_bDrawMessage )
				{
					// Number of character slots, counting the extra space inserted between groups.
					int nSubCount;
					nMessageCount	= m_strNativeValue.Length;
					// For example, 14 characters give 14 + 17 / 5 = 17 slots, three of them extra
					// spaces.
					nSubCount		= nMessageCount + ( nMessageCount + 3 ) / 5;
					// The text is centred over the full width, using the final fOffset, which by
					// now covers every wide element.
					nMoveX			= ( m_nPatternSize * fOneSlit + fOffset + fQuiet * 2 - nPosX * nSubCount ) / 2;
					// Text sits below the bottom frame bar.
					nMoveY			= fBarHeight + fGap * 2;

					i = 0;
					while(i < nMessageCount)
					{
						Message =  m_strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);

						nMoveX += nPosX;
						// Adds a space where the remaining count fits groups of five. With 14
						// characters this happens after indexes 2, 7 and 12, giving the groups 3,
						// 5, 5 and 1.
						if(((nMessageCount - i ) - 2) % 5 == 0 )
							nMoveX += nPosX;

						i++;
					}
				}

	            break;
			// CodaBar sizes from Element, BarRatio and CharGap instead of the zoom.
			case Types.CodaBar:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				// Character width is taken as 5/8 of the text cell height.
				nPosX		     = nPosY / 8.0F * 5.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit	= m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fElement, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				// fCharGap is the actual width of each gap, pattern value 5: the character gap,
				// or one module.
				fCharGap		= m_fCharGap == 0 ? fOneSlit : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fCharGap, fxDpi);
				if(nUnit == Units.Pixel && (int)fCharGap == 0 )
					fCharGap = 1.0F;

				// The automatic margin is the larger of 2.54 mm and ten modules.
				fQuiet			= m_fQuiet == 0 ? System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 2.54F, fxDpi),fOneSlit * 10) : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fQuiet, fxDpi);

				// A temporary total width in the drawing unit, used for the automatic bar height
				// below.
				fDtwSize = (m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1)) * fOneSlit + (fQuiet * 2) + (fCharGap * m_nGapCount);

				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 5.0F, fyDpi), fDtwSize * 0.15F);

				// The width is now converted to millimetres for m_BarCodeSize.
				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fDtwSize, fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				// Offsets collect how much each wide element or gap differs from one module.
				fOffset = 0;
                i = 0;
                j = 0;
				while(i < m_nPatternSize)
				{
					if( m_Pattern[i] == (int)ElementTypes.Bar)
					{
						FillRectangle(g, i * fOneSlit + fOffset + fQuiet, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
					}
					else if(m_Pattern[i] == (int)ElementTypes.WideSpace ) 
					{
						// A wide space widens its slot by ratio − 1 modules and draws nothing.
						fOffset  = fOffset + fOneSlit * m_fBarRatio - fOneSlit;
					}
					else if(m_Pattern[i] == (int)ElementTypes.WideBar )
					{
						FillRectangle(g, i * fOneSlit + fOffset + fQuiet, j, fOneSlit * m_fBarRatio, fBarHeight, nUnit, fxDpi, fyDpi);
						fOffset  = fOffset + fOneSlit * m_fBarRatio - fOneSlit;
					}
					else if(m_Pattern[i] == (int)ElementTypes.Gap ) 
					{
						// A gap's slot is resized from one module to fCharGap.
						fOffset  =   fOffset + fCharGap - fOneSlit;
					}

					i++;
				}
               
				// ------------
				// メッセージ
				// ------------
				if(m_bDrawMessage )
				{
					nMessageCount	= m_strNativeValue.Length;
					// The bar area is split evenly among the characters, and each character is
					// centred in its share. NativeValue must not be empty.
					fTmeasure = ( (m_nPatternSize - m_nGapCount + m_nWideBarCount * ( m_fBarRatio - 1 ) ) * fOneSlit + fCharGap *  m_nGapCount ) / nMessageCount;
					// Characters start right after the left margin.
					nMoveX = fQuiet + (fTmeasure - nPosX ) / 2.0F;

					// No gap between bars and text.
					nMoveY = fBarHeight;

					i = 0;
					while(i < nMessageCount)
					{
						Message =  m_strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fTmeasure;
						i++;
					}
				}
            
				break;
			// Code39 follows the CodaBar layout, with a 6.35 mm minimum for the automatic bar
			// height.
			case Types.Code39:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				nPosX		     = nPosY / 8.0F * 5.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit	= m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fElement, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				fCharGap		= m_fCharGap == 0 ? fOneSlit : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fCharGap, fxDpi);
				if(nUnit == Units.Pixel && (int)fCharGap == 0 )
					fCharGap = 1.0F;

				fQuiet			= m_fQuiet == 0 ? System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 2.54F, fxDpi),fOneSlit * 10) : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fQuiet, fxDpi);

				fDtwSize = (m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1)) * fOneSlit + (fQuiet * 2) + (fCharGap * m_nGapCount);

				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 6.35F, fyDpi), fDtwSize * 0.15F);

				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fDtwSize, fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				fOffset = 0;
                i = 0;
				j = 0;
				while(i < m_nPatternSize)
				{
					switch((ElementTypes)m_Pattern[i]) 
					{
					case ElementTypes.Bar:
						FillRectangle(g, i * fOneSlit + fOffset + fQuiet, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
						break;
					case ElementTypes.WideSpace:
						// Same offset rule as CodaBar: the slot grows by ratio − 1 modules.
						fOffset  = fOffset + fOneSlit * m_fBarRatio - fOneSlit;
						break;
					case ElementTypes.WideBar:
						FillRectangle(g, i * fOneSlit + fOffset + fQuiet, j, fOneSlit * m_fBarRatio, fBarHeight, nUnit, fxDpi, fyDpi);
						fOffset  = fOffset + fOneSlit * m_fBarRatio - fOneSlit;
						break;
					case ElementTypes.Gap:
						fOffset  =   fOffset + fCharGap - fOneSlit;
						break;
					}
                    i++;                    
				}

				// ------------
				// メッセージ
				// ------------
				if(m_bDrawMessage )
				{
					nMessageCount	= m_strNativeValue.Length;
					// The text is spread evenly over the bar area, as in CodaBar.
					fTmeasure = ( (m_nPatternSize - m_nGapCount + m_nWideBarCount * ( m_fBarRatio - 1 ) ) * fOneSlit + fCharGap *  m_nGapCount ) / nMessageCount;
					nMoveX = fQuiet + (fTmeasure - nPosX ) / 2.0F;
					nMoveY = fBarHeight;
					i = 0;
					while(i < nMessageCount)
					{
						Message =  m_strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += fTmeasure;
						i++;
					}
				}
				break;
			// Code128 and EAN128 can widen bars and spaces separately by the pixel corrections.
			case Types.Code128:
			case Types.EAN128:
				fMessageWidthTmp = m_ConvertUnit.ConvertFromFontSize(m_Font);
				fMessageWidth    = m_Font.Size  * fMessageWidthTmp;						// メッセージの幅
				nPosY		     = m_ConvertUnit.ConvertGraphicsUnits(GraphicsUnit.Point, nUnit, fMessageWidth, fyDpi);
				// Character width is taken as 5/8 of the text cell height.
				nPosX		     = nPosY / 8.0F * 5.0F;
				if(!m_bDrawMessage )
					nPosY		 = 0.0F;

				// バーの幅
				fOneSlit		= m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fElement, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				// Corrections in the drawing unit, converted from pixels with the horizontal
				// resolution.
				float nBlackRevision;
				float nWhiteRevision;
				nBlackRevision  = m_ConvertUnit.ConvertUnits(Units.Pixel, nUnit, m_nBlackBarRevision, fxDpi);
				nWhiteRevision  = m_ConvertUnit.ConvertUnits(Units.Pixel, nUnit, m_nWhiteBarRevision, fxDpi);
				// If the corrections would leave a module of zero or negative width, both are
				// dropped.
				if(fOneSlit + nBlackRevision + nWhiteRevision <= 0)
					nBlackRevision = nWhiteRevision = 0;

				// バーの高さ
				if(m_fBarHeight != 0)
					fBarHeight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fBarHeight, fyDpi);
				else
					fBarHeight = System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 5.0F, fyDpi), m_nPatternSize * fOneSlit * 0.15F);

				// The automatic margin is the larger of 2.54 mm and ten modules.
				fQuiet		= m_fQuiet == 0 ? System.Math.Max(m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, 2.54F, fxDpi), fOneSlit * 10) : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fQuiet, fxDpi);

				// バーの数を数える
				int nBarCount;
                // Bars, pattern value 1, and spaces get different widths, so they are counted
                // separately.
                nBarCount	= 0;
				i			= 0;
				while( i < m_nPatternSize )
				{
					if(m_Pattern[i] == (int)ElementTypes.Bar )
						nBarCount  ++;
					i++;
				}

				// バーコードの全幅を計算
				fBarSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, nBarCount * ( fOneSlit + nBlackRevision ) + fQuiet * 2, fxDpi);
				// Spaces are added at the module width plus the white correction.
				fBarSize	+= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, (m_nPatternSize - nBarCount ) * ( fOneSlit + nWhiteRevision ), fxDpi);
				fDtwSize	= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fBarHeight + nPosY, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                // Set before any bar is drawn, because FillRectangle rotates about its centre.
                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));


				// Number of spaces since the last bar.
				int nSpaceCount;
                nSpaceCount = 0;
				fLength		= 0;
				i			= 0;
				j			= 0;
				// Each bar is placed at i × (black width), then pulled back by the black minus
				// white difference for every space before it. For example, with 2-pixel modules, a
				// black correction of 1 and the pattern 1, 0, 1, the bars cover 0–3 and 5–8,
				// leaving a 2-pixel space.
				while( i < m_nPatternSize )
				{
					if(m_Pattern[i] == (int)ElementTypes.Bar)
					{
						// fLength now means the accumulated shift, not a bar length.
						fLength = fLength + (fOneSlit + nBlackRevision - (fOneSlit + nWhiteRevision)) * nSpaceCount;
						// The bar is drawn at the corrected position and width.
						FillRectangle(g, i * (fOneSlit + nBlackRevision) + fQuiet - fLength, j, fOneSlit + nBlackRevision, fBarHeight, nUnit, fxDpi, fyDpi);
						nSpaceCount = 0;
					}
					else
					{
						nSpaceCount++;
					}

					i++;
				}


				// ------------
				// メッセージ
				// ------------
				if(m_bDrawMessage )
				{
					nMessageCount	= m_strNativeValue.Length;
					float	fBarWidth;
					// Uses the width just stored, taking Height under a quarter turn, so the text
					// is centred over the corrected total width.
					fBarWidth		= m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270 ? m_BarCodeSize.Height : m_BarCodeSize.Width;

					// In Pixel units the stored millimetres are converted back to pixels at DpiX
					// for centring.
					if(nUnit == Units.Pixel )
						nMoveX = ( m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fBarWidth, m_fxDpi) - nPosX * nMessageCount) / 2.0F;
					else
						nMoveX = ( fBarWidth - nPosX * nMessageCount) / 2.0F;

					// No gap between bars and text.
					nMoveY = fBarHeight;
					i = 0;
					while(i < nMessageCount)
					{
						Message =  m_strNativeValue.Substring(i,1);
						DrawString(g, nMoveX, nMoveY, Message, 1, nUnit, fxDpi, fyDpi, nFontSize);
						nMoveX += nPosX;
						i++;
					}
				}
            
				break;

			// CustomBarCode has six module rows per bar position and four bar shapes.
			case Types.CustomBarCode:
				// A module is one sixth of the point size.
				fOneSlit		= m_ConvertUnit.ConvertUnits(Units.Point, nUnit, m_fPoint / 6, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				// The full bar height is six modules.
				fBarHeight		= fOneSlit * 6;
				fBarSize		= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_nPatternSize * fOneSlit, fxDpi);
				fDtwSize		= m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, fOneSlit * 6, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				i = 0;
				j = 0;
				while(i < m_nPatternSize)
				{
					// 1 is a full bar, 2 the top two-thirds, 3 the bottom two-thirds, and 4 the
					// middle third. Other values draw nothing.
					switch(m_Pattern[i] ) 
					{
					case 1: // フルバー
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
						break;
					case 2: // ショートバー
						FillRectangle(g, i * fOneSlit, j, fOneSlit, fBarHeight * 2 / 3, nUnit, fxDpi, fyDpi);
						break;
					case 3: // ダウンバー
						FillRectangle(g, i * fOneSlit, j + fBarHeight / 3, fOneSlit, fBarHeight * 2 / 3, nUnit, fxDpi, fyDpi);
						break;
					case 4: // センターバー
						FillRectangle(g, i * fOneSlit, j + fBarHeight / 3, fOneSlit, fBarHeight / 3, nUnit, fxDpi, fyDpi);
						break;
					}
                    i++;
                }
				break;
				
			// QR is drawn cell by cell from the row-major matrix.
			case Types.QRCode:
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fElement, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				// The automatic margin is four modules.
				fQuiet    = m_fQuiet == 0 ? fOneSlit * 4 : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fQuiet, fyDpi);

				// Size is the matrix plus a margin on every side.
				fBarSize  = m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_PatternSize.Width   * fOneSlit + fQuiet * 2, fxDpi);
				fDtwSize  = m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_PatternSize.Height  * fOneSlit + fQuiet * 2, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				j = 0;
				// Only cells equal to 1 are dark. Each is one module square, offset by the margin.
				while(j < m_PatternSize.Height )
				{
					i = 0;
					while(i < m_PatternSize.Width )
					{
						if(m_Pattern[m_PatternSize.Width * j + i ] == 1 )
							FillRectangle(g, i * fOneSlit + fQuiet, j * fOneSlit + fQuiet, fOneSlit, fOneSlit, nUnit, fxDpi, fyDpi);
						i++;
                    }
					j++;
                }
				break;

			// PDF417 rows are PDFRatio modules tall. Only the left and right sides get a margin.
			case Types.PDF417:
				fOneSlit = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fElement, fxDpi);
				if(nUnit == Units.Pixel && (int)fOneSlit == 0 )
					fOneSlit = 1.0F;

				// The automatic horizontal margin is two modules.
				fQuiet    = m_fQuiet == 0 ? fOneSlit * 2 : m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_fQuiet, fxDpi);
				// The row height follows the module width times PDFRatio.
				fBarHeight  = fOneSlit * m_fPDFRatio;

				// Width covers the matrix columns plus both margins.
				fBarSize  = m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_PatternSize.Width  * fOneSlit + fQuiet * 2, fxDpi);
				// Height is the rows times the row height.
				fDtwSize  = m_ConvertUnit.ConvertUnits(nUnit, Units.Millimeter, m_PatternSize.Height * fBarHeight, fyDpi);
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				{
					fSwap		= fBarSize;
					fBarSize		= fDtwSize;
					fDtwSize		= fSwap;
                }

                m_BarCodeSize	= new SizeF(fBarSize, fDtwSize);
				g.FillRectangle(m_brBackColor, 0.0F, 0.0F, m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fBarSize, fxDpi), m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, fDtwSize, fyDpi));

				j = 0;
				while(j < m_PatternSize.Height )
				{
					i = 0;
					while(i < m_PatternSize.Width )
					{
						if(m_Pattern[m_PatternSize.Width * j + i ] == 1 )
							FillRectangle(g, i * fOneSlit + fQuiet, j * fBarHeight, fOneSlit, fBarHeight, nUnit, fxDpi, fyDpi);
						i++;
                    }
					j++;
                }
                break;
			}

			// Restores the caller's page unit. g.Transform still holds the last matrix set by
			// FillRectangle.
			g.PageUnit	= nGraphicUnit;
		}

        /// <summary>
        /// バーの矩形を描画
        /// </summary>
        private void FillRectangle(Graphics g, float sx, float sy, float fWidth, float fHeight, Units nUnit, float fxDpi, float fyDpi)
		{
			// Shifts and widens the rectangle according to BlackRatio.
			float	nMove;
			float	nPar;
			// Only millimetre drawing is adjusted. For example, with a ratio of 110 and a width of
			// 10, sx drops by 0.005 and the width grows by 0.005.
			if(nUnit == Units.Millimeter && m_nBlackRatio != 100 )
			{
				nMove = fWidth * ( m_nBlackRatio - 100) / 10000;
				nPar  = nMove / 2;
				nMove = nPar - nMove;
				sx	  = sx + nMove;
				fWidth	  = fWidth + nPar;
			}
			
			RectangleF	rect = new RectangleF(sx, sy, fWidth, fHeight);
			// Rebuilt for every rectangle, because it carries both the rotation and the print
			// offset.
			System.Drawing.Drawing2D.Matrix		mtxRotate = new System.Drawing.Drawing2D.Matrix();

			float	nAngle = 0;
			// Unrotated box size in the drawing unit. It sets the rotation centre.
			float	nPaperSize  = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Width, fxDpi);
			float	nPaperHight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Height, fyDpi);
			float	nTranslateX = 0;
			float	nTranslateY = 0;
			// Print offsets are in the current Unit and converted to the drawing unit. They are
			// zero outside printing.
			float	fxPrintPos	= m_ConvertUnit.ConvertUnits(m_nUnit, nUnit, m_fxPrintPos, fxDpi);
			float	fyPrintPos	= m_ConvertUnit.ConvertUnits(m_nUnit, nUnit, m_fyPrintPos, fyDpi);

			// Rotate0 needs no rotation and no shift. Rotate180 turns the box in place about its
			// centre.
			switch(m_nRotate) 
			{
				case Rotates.Rotate90:
					nAngle = 90;
					nPaperSize  = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Height, fxDpi);
					nPaperHight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Width, fyDpi);
					// For a quarter turn, m_BarCodeSize is already swapped, so the box is measured
					// the other way round.
					nTranslateX = nPaperHight - nPaperSize;
					nTranslateY = nPaperSize - nPaperHight;
					break;
				case Rotates.Rotate180:
					nAngle = 180;
					break;
				case Rotates.Rotate270:
					nAngle = 270;
					nPaperSize  = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Height, fxDpi);
					nPaperHight = m_ConvertUnit.ConvertUnits(Units.Millimeter, nUnit, m_BarCodeSize.Width, fyDpi);
					nTranslateX = nPaperHight - nPaperSize;
					nTranslateY = nPaperSize - nPaperHight;
					break;
			}

			// Rotates about the box centre. For example, a 40 × 20 box turned 90 degrees about
			// (20, 10) covers x 10–30 and y −10–30.
			mtxRotate.RotateAt(nAngle, new PointF(nPaperSize/2, nPaperHight/2),
				System.Drawing.Drawing2D.MatrixOrder.Append);
			// The half-difference shift moves the box back to the origin. In the same example the
			// shift (−10, +10) gives x 0–20 and y 0–40, then the print offset is added.
			mtxRotate.Translate(nTranslateX/2 + fxPrintPos , nTranslateY/2 + fyPrintPos,
				System.Drawing.Drawing2D.MatrixOrder.Append);

			// Replaces any existing transform. Text drawn afterwards uses this transform too, so
			// it rotates with the bars.
			g.Transform = mtxRotate;
			g.FillRectangle(m_brBarColor, rect);
		}

        /// <summary>
        /// テキストを描画
        /// </summary>
        private void DrawString(Graphics g, float sx, float sy, string str, int nLength, Units nUnit, float fxDpi, float fyDpi, float fSize)
		{
			// Draws one character at the given position.
			PointF		point = new PointF(sx, sy);
			Font	font;
			// A new Font is built for each character. Its size comes from the pixel size converted
			// to points at the Graphics' own vertical resolution, keeping m_Font's name and style.
			font = new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Point, fSize, g.DpiY), m_Font.Style);
			// The text quality hint is set on the Graphics before each draw.
			g.TextRenderingHint	= m_nTextRenderingHint;
			g.DrawString(str, font, this.m_brBarColor, point);
			font.Dispose();
		}


		//----------------------
		// VB用バーコードの描画
		//----------------------
		/// <summary>
		/// バーコードのパターン生成
		/// </summary>
		private void CreatePattern()
		{
			// VB Barcode のインスタンスが無いと実行できない
			if(m_objBarCode == null)
				return;

			// Cleared first, so the linear pattern size stays 0 if the generator throws partway
			// through.
			m_nPatternSize	= 0;

			// BarCode クラスへパラメータを設定
			PropertyInfo	p;
			// Type and CheckCharMode are pushed for every type, before the type-specific settings.
			p				= m_typeBarCode.GetProperty("Type");
			p.SetValue(m_objBarCode, (int)m_nType, null);
			// Sets the check character mode on the generator.
			p				= m_typeBarCode.GetProperty("CheckCharMode");
			p.SetValue(m_objBarCode, m_bCheckCharMode, null);
			// Each branch sets the inputs for its type, then reads the pattern size and the
			// pattern.
			switch(m_nType)
			{
			case Types.JAN13:
			case Types.JAN8:
			case Types.UPCA:
			case Types.UPCE:
				// バーコードのパターン生成をBarCode クラスへ任せる
				p				= m_typeBarCode.GetProperty("Value");
				// Value is set last, after the other settings for this type.
				p.SetValue(m_objBarCode, m_strValue, null);
				// Pattern size is read after all inputs are set. The drawing loops index m_Pattern
				// up to this size.
				System.Reflection.MethodInfo	m = m_typeBarCode.GetMethod("GetPatternSize");
				// The invoke result is unboxed to int.
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				// The empty type array picks the parameterless GetPattern overload.
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				// The returned array replaces m_Pattern.
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.ITF6:
			case Types.ITF14:
			case Types.ITF16:
			case Types.ITF:
				// バーコードのパターン生成をBarCode クラスへ任せる
				p				= m_typeBarCode.GetProperty("Value");
				p.SetValue(m_objBarCode, m_strValue, null);
				m				= m_typeBarCode.GetMethod("GetPatternSize");
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.CodaBar:
				// CodaBar also needs the check pattern and the start and stop characters before
				// the value.
				p				= m_typeBarCode.GetProperty("CheckPattern");
				p.SetValue(m_objBarCode, (int)m_nCheckPattern, null);
				// Start and stop characters are passed as one-character strings.
				string str = new string(m_chStartChar, 1);
				p				= m_typeBarCode.GetProperty("StartChar");
				p.SetValue(m_objBarCode, str, null);
				str = new string(m_chStopChar, 1);
				p				= m_typeBarCode.GetProperty("StopChar");
				p.SetValue(m_objBarCode, str, null);
				p				= m_typeBarCode.GetProperty("Value");
				p.SetValue(m_objBarCode, m_strValue, null);
				m				= m_typeBarCode.GetMethod("GetPatternSize");
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.Code39:
				p				= m_typeBarCode.GetProperty("Value");
				p.SetValue(m_objBarCode, m_strValue, null);
				m				= m_typeBarCode.GetMethod("GetPatternSize");
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.Code128:
			case Types.EAN128:
				// バーコードのパターン生成をBarCode クラスへ任せる
				p				= m_typeBarCode.GetProperty("CodeSet");
				// The code set is pushed before the value.
				p.SetValue(m_objBarCode, (int)m_nCodeSet, null);
				p				= m_typeBarCode.GetProperty("Value");
				p.SetValue(m_objBarCode, m_strValue, null);
				m				= m_typeBarCode.GetMethod("GetPatternSize");
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.CustomBarCode:
				p				= m_typeBarCode.GetProperty("Value");
				p.SetValue(m_objBarCode, m_strValue, null);
				m				= m_typeBarCode.GetMethod("GetPatternSize");
				m_nPatternSize	= (int)m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[m_nPatternSize];
				m				= m_typeBarCode.GetMethod("GetPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			case Types.QRCode:
				// All QR settings are pushed before the data, which is either the string or the
				// bytes, depending on m_bUseValue.
				p				= m_typeBarCode.GetProperty("QRModel");
				p.SetValue(m_objBarCode, (int)m_nQRModel, null);
				p				= m_typeBarCode.GetProperty("QRType");
				p.SetValue(m_objBarCode, (int)m_nQRType, null);
				p				= m_typeBarCode.GetProperty("QRLevel");
				p.SetValue(m_objBarCode, (int)m_nQRLevel, null);
				p				= m_typeBarCode.GetProperty("QRMask");
				p.SetValue(m_objBarCode, (int)m_nQRMask, null);
				p				= m_typeBarCode.GetProperty("QRConnect");
				p.SetValue(m_objBarCode, (int)m_nQRConnect, null);
				p				= m_typeBarCode.GetProperty("QRSymbolNumber");
				p.SetValue(m_objBarCode, m_nQRSymbolNumber, null);
				p				= m_typeBarCode.GetProperty("QREscCode");
				p.SetValue(m_objBarCode, m_bQREscCode, null);
			
				// Byte input is used only after ValueB was set and no later Value or NativeValue
				// assignment switched back.
				if(m_bUseValue)
				{
					p				= m_typeBarCode.GetProperty("Value");
					p.SetValue(m_objBarCode, m_strValue, null);
				}
				else
				{
					p				= m_typeBarCode.GetProperty("ValueB");
					p.SetValue(m_objBarCode, m_byteValue, null);
				}

				// Matrix types report a width and height instead of a length. m_nPatternSize stays
				// 0, which is why the no-pattern tests check m_PatternSize too.
				m				= m_typeBarCode.GetMethod("GetMatrixPatternSize");
				// The invoke result is unboxed to Size.
				m_PatternSize	= (Size) m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[ m_PatternSize.Height * m_PatternSize.Width ];
				m				= m_typeBarCode.GetMethod("GetMatrixPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);

				break;
			// PDF417 mirrors the QR branch, with its own settings.
			case Types.PDF417:
				p				= m_typeBarCode.GetProperty("PDFModel");
				p.SetValue(m_objBarCode, (int)m_nPDFModel, null);
				p				= m_typeBarCode.GetProperty("PDFColumn");
				p.SetValue(m_objBarCode, m_nPDFColumn, null);
				p				= m_typeBarCode.GetProperty("PDFRow");
				p.SetValue(m_objBarCode, m_nPDFRow, null);
				p				= m_typeBarCode.GetProperty("PDFLevel");
				p.SetValue(m_objBarCode, m_nPDFLevel, null);
				p				= m_typeBarCode.GetProperty("PDFInitialSymbol");
				p.SetValue(m_objBarCode, m_bPDFInitialSymbol, null);
			
				if(m_bUseValue)
				{
					p				= m_typeBarCode.GetProperty("Value");
					p.SetValue(m_objBarCode, m_strValue, null);
				}
				else
				{
					p				= m_typeBarCode.GetProperty("ValueB");
					p.SetValue(m_objBarCode, m_byteValue, null);
				}

				m				= m_typeBarCode.GetMethod("GetMatrixPatternSize");
				m_PatternSize	= (Size) m.Invoke(m_objBarCode, null);
				m_Pattern		= new Byte[ m_PatternSize.Height * m_PatternSize.Width ];
				m				= m_typeBarCode.GetMethod("GetMatrixPattern",System.Type.GetTypeArray(new object[0]));
				m_Pattern		= (Byte[])m.Invoke(m_objBarCode, null);
				break;
			}

			// Every type reads back the display text, which overwrites any NativeValue assigned
			// before.
			p				= m_typeBarCode.GetProperty("NativeValue");
			m_strNativeValue= (string)p.GetValue(m_objBarCode, null);
			// The generator's error number replaces whatever the setter stored. The caller raises
			// it through SetError.
			p				= m_typeBarCode.GetProperty("ErrorNumber");
			m_nErrorNumber	= (ErrorNumbers)p.GetValue(m_objBarCode, null);
		}

		/// <summary>
		/// バーコードのサイズ計算
		/// </summary>
		private void CalcBarCodeSize()
		{
			// パターンがないと描画しない
            if(m_nPatternSize == 0 && m_PatternSize.Width == 0)
            { 
				// No pattern of either kind means the fallback size of 200 × 100 pixels in
				// millimetres.
				m_BarCodeSize	= new SizeF(
                    m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 200.0F, m_fxDpi),
                    m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 100.0F, m_fyDpi));
				return;
            }

			// BarWidth が設定されていたら倍率を計算してからバーコードのサイズを計算する
			if(m_fBarWidth != 0)
				CalcBarWidth();

			// CalcBarWidth runs before these counts are reset, so it works with the counts from
			// the previous calculation.
			m_nWideBarCount = 0;
            m_nGapCount  = 0;
			int     i				= 0;
            // Requested text height in millimetres. Zero means automatic.
            float	charsize        = m_fFontSize;

            float	fBarHeight		= 0;	// バーの高さ
			float	fCharGap		= 0;	// 文字の間隔
			float	fQuiet			= 0;	// 左右の余白
			float	fWidth			= 0;	// バーコードの幅
			float	fxDpi			= m_fxDpi;
			float	fyDpi			= m_fyDpi;

            float	fxDtwSize		= 0;		// バーコードの全幅
            float	fyDtwSize		= 0;		// バーコードの全高

			// A quarter turn swaps the horizontal and vertical resolutions.
			if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
			{
				fxDpi	= m_fyDpi;
				fyDpi	= m_fxDpi;
            }
			// 幅
			float	fchrBar			= m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, m_fElement, fxDpi);
            float	fMessageWidth		= 0;
            float	fMessageWidthTmp	= 0;
            float	fPrintchr		= 0;

			switch(m_nType) 
			{
			// JAN and UPC size from the zoom and a text cell.
			case Types.JAN13:
			case Types.JAN8:
			case Types.UPCA:
			case Types.UPCE:
				// Any non-zero text height is at least 0.352778 mm, one point.
				if(charsize > 0  && charsize < 0.352778F )
					charsize  = 0.352778F;
                // The automatic height is 2.4 mm × zoom/100.
                m_fCharHeight  = charsize > 0 ? charsize : 2.4F * m_nZoom / 100.0F;
				// Rebuilds m_Font at the computed height, keeping only the name and style.
				m_Font			= new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, fyDpi), m_Font.Style );
				fMessageWidth	= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_Font.Size, fyDpi);
				fMessageWidthTmp= m_ConvertUnit.ConvertFromFontSize(m_Font);
				// Height of the text cell in millimetres.
				fPrintchr		= fMessageWidth * fMessageWidthTmp;
				// The module is 0.33 mm at zoom 100.
				fchrBar			= 0.33F * m_nZoom / 100.0F ;
				// The automatic bar height is 22.86 mm × zoom/100.
				fBarHeight		= m_fBarHeight != 0 ? m_fBarHeight : 22.86F * m_nZoom / 100.0F;
				// Text adds its cell plus a 0.3 mm × zoom/100 gap. For example, at zoom 100 with a
				// 95-element pattern the width is 31.35 mm.
				if(m_bDrawMessage )
					fBarHeight += fPrintchr + 0.3F * m_nZoom / 100.0F;
				// Width is the pattern length times the module.
				fxDtwSize		= m_nPatternSize * fchrBar;
				fyDtwSize		= fBarHeight;
				break;
			// ITF sizes from the zoom, counting wide elements for the width.
			case Types.ITF6:
			case Types.ITF14:
			case Types.ITF16:
			case Types.ITF:
                // Pattern values 3 and 4 count as wide elements.
                i = 0;
                while( i < m_nPatternSize )
                {
					if(m_Pattern[i] == (int)ElementTypes.WideSpace || m_Pattern[i] == (int)ElementTypes.WideBar )
						m_nWideBarCount ++;
					i++;
				}

				// Any non-zero text height is at least 0.352778 mm, one point.
				if(charsize > 0 && charsize <  0.352778F )
					charsize  = 0.352778F;
                m_fCharHeight  	= charsize > 0 ? charsize : 5.72F * m_nZoom / 100.0F;
				m_Font			= new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, fyDpi), m_Font.Style );
				fMessageWidth	= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_Font.Size, fyDpi);
				fMessageWidthTmp= m_ConvertUnit.ConvertFromFontSize(m_Font);
				fPrintchr		= fMessageWidth * fMessageWidthTmp;
				// The module is 1.016 mm at zoom 100.
				fchrBar			= 1.016F * m_nZoom / 100.0F;
				fBarHeight		= m_fBarHeight != 0 ? m_fBarHeight : 31.8F * m_nZoom / 100.0F;
				if(m_bDrawMessage )
					fBarHeight += fPrintchr;
				float	fEdges;
				// The bearer adds 4.8 mm × zoom/100 on each side, and only when Bearer is on.
				fEdges		= m_bBearer ? 4.8F * m_nZoom / 100.0F : 0.0F;
				// Each wide element adds 1.5 modules, then the bearer on both sides.
				fxDtwSize	= (m_nPatternSize + m_nWideBarCount * 1.5F) * fchrBar + fEdges * 2;
				fyDtwSize	= fBarHeight + fEdges * 2;
				break;


			// CodaBar counts wide elements, values 3 and 4, and gaps, value 5.
			case Types.CodaBar:
				i = 0;
				while( i < m_nPatternSize )
				{
					if(m_Pattern[i] == (int)ElementTypes.WideSpace || m_Pattern[i] == (int)ElementTypes.WideBar )
						m_nWideBarCount ++;
					if( m_Pattern[i] == (int)ElementTypes.Gap )
						m_nGapCount	 ++;
					i++;
				}
				// エレメント（バーの幅）
				if(m_nUnit != Units.Pixel || fchrBar <= 0) 
					fchrBar = m_fElement;
				else
					fchrBar = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, fchrBar, fxDpi);

				// A zero character gap means one module.
				fCharGap        = m_fCharGap == 0 ? fchrBar : m_fCharGap;
				// The automatic margin is the larger of 2.54 mm and ten modules.
				fQuiet			= m_fQuiet == 0 ? System.Math.Max(2.54F, fchrBar * 10.0F) : m_fQuiet;				
				if(charsize > 0  && charsize < 0.352778F )
					charsize  = 0.352778F;
                // The automatic text height is eight modules.
                m_fCharHeight  = charsize > 0 ? charsize : fchrBar * 8.0F;
				m_Font = new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, fyDpi), m_Font.Style );
				fMessageWidth		= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_Font.Size, fyDpi);
				fMessageWidthTmp	= m_ConvertUnit.ConvertFromFontSize(m_Font);
				fPrintchr		= fMessageWidth * fMessageWidthTmp;
				// For example, 100 elements with 10 wide ones, 4 gaps, a ratio of 2.5 and a 0.5 mm
				// module give (96 + 15) × 0.5 + 2 × 5 + 4 × 0.5 = 67.5 mm.
				fWidth			= (m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1)) * fchrBar + fQuiet * 2.0F + fCharGap * m_nGapCount;
				// For that example the automatic height is the larger of 5 mm and 10.125 mm, so
				// 10.125 mm.
				fBarHeight		= m_fBarHeight != 0 ? m_fBarHeight : System.Math.Max(5.0F, fWidth * 0.15F);

				if(m_bDrawMessage )
					fBarHeight += fPrintchr;

				fxDtwSize		= fWidth;
				fyDtwSize		= fBarHeight;
				break;

			// Code39 matches CodaBar, with a 6.35 mm minimum automatic height.
			case Types.Code39:
				i = 0;
				while( i < m_nPatternSize )
				{
					if(m_Pattern[i] == (int)ElementTypes.WideSpace || m_Pattern[i] == (int)ElementTypes.WideBar )
						m_nWideBarCount ++;
					if( m_Pattern[i] == (int)ElementTypes.Gap )
						m_nGapCount	 ++;
					i++;
				}
				// エレメント（バーの幅）
				if(m_nUnit != Units.Pixel || fchrBar <= 0) 
					fchrBar = m_fElement;
				else
					fchrBar = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, fchrBar, fxDpi);

				fCharGap        = m_fCharGap == 0 ? fchrBar : m_fCharGap;
				fQuiet			= m_fQuiet == 0 ? System.Math.Max(2.54F, fchrBar * 10.0F) : m_fQuiet;				
				if(charsize > 0  && charsize < 0.352778F )
					charsize  = 0.352778F;
                m_fCharHeight  = charsize > 0 ? charsize : fchrBar * 8.0F;
				m_Font = new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, fyDpi), m_Font.Style );
				fMessageWidth		= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_Font.Size, fyDpi);
				fMessageWidthTmp	= m_ConvertUnit.ConvertFromFontSize(m_Font);
				fPrintchr		= fMessageWidth * fMessageWidthTmp;
				fWidth			= (m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1)) * fchrBar + fQuiet * 2.0F + fCharGap * m_nGapCount;
				// The automatic height is the larger of 6.35 mm and 15% of the width.
				fBarHeight		= m_fBarHeight != 0 ? m_fBarHeight : System.Math.Max(6.35F, fWidth * 0.15F);

				if(m_bDrawMessage )
					fBarHeight += fPrintchr;

				fxDtwSize		= fWidth;
				fyDtwSize		= fBarHeight;
				break;

			// Code128 and EAN128 add the pixel corrections to bar and space widths.
			case Types.Code128:
			case Types.EAN128:
				// エレメント（バーの幅）
				if(m_nUnit != Units.Pixel || fchrBar <= 0) 
					fchrBar = m_fElement;
				else
					fchrBar = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, fchrBar, fxDpi);

				// The automatic height is the larger of 5 mm and 15% of the bare pattern width.
				fBarHeight		= m_fBarHeight != 0 ? m_fBarHeight : System.Math.Max(5.0F, m_nPatternSize * fchrBar * 0.15F);

				if(charsize > 0 && charsize < 0.352778F )
					charsize  = 0.352778F;
                m_fCharHeight  	= charsize > 0 ? charsize : fchrBar * 8.0F;
				m_Font			= new Font(m_Font.Name, m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Point, m_fCharHeight, fyDpi), m_Font.Style );
				fMessageWidth		= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_Font.Size, fyDpi);
				fMessageWidthTmp	= m_ConvertUnit.ConvertFromFontSize(m_Font);
				fPrintchr		= fMessageWidth * fMessageWidthTmp;
				if(m_bDrawMessage )
					fBarHeight	 += fPrintchr;

				// The automatic margin is the larger of 2.54 mm and ten modules.
				fQuiet			= m_fQuiet == 0 ? System.Math.Max(2.54F, fchrBar * 10.0F) : m_fQuiet;
				float fBlackRevi;
				float fWhiteRevi;
				// Corrections are first converted from pixels to the current unit, only to test
				// whether the module stays positive.
				fBlackRevi		= m_ConvertUnit.ConvertUnits(Units.Pixel, m_nUnit, m_nBlackBarRevision, fxDpi);
				fWhiteRevi		= m_ConvertUnit.ConvertUnits(Units.Pixel, m_nUnit, m_nWhiteBarRevision, fxDpi);
				// If the corrected module would be zero or narrower, both corrections are dropped,
				// as in Draw.
				if(m_ConvertUnit.ConvertUnits(Units.Millimeter, m_nUnit, fchrBar, fxDpi) + fBlackRevi + fWhiteRevi <= 0)
					fBlackRevi = fWhiteRevi = 0;

				// When they stay in force, the raw correction values are converted from pixels to
				// millimetres for the width sum.
				if(fBlackRevi != 0 || fWhiteRevi != 0)
				{
					fBlackRevi		= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, m_nBlackBarRevision, fxDpi);
					fWhiteRevi		= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, m_nWhiteBarRevision, fxDpi);
				}

				// Bars and spaces are counted separately because they are widened separately.
				int nBarCount	= 0;
                i               = 0;
				while( i < m_nPatternSize )
				{
					if(m_Pattern[i] == (int)ElementTypes.Bar)
						nBarCount  = nBarCount + 1;
                	i++;
                }

				// Bars at the module plus the black correction, plus both margins.
				fxDtwSize		= nBarCount * ( fchrBar + fBlackRevi) + fQuiet * 2;
				// Spaces at the module plus the white correction.
				fxDtwSize		= fxDtwSize + (m_nPatternSize - nBarCount) * (fchrBar + fWhiteRevi);
				fyDtwSize		= fBarHeight;
				break;
			// CustomBarCode: the module is the point size divided by 6, converted to millimetres.
			// The height is six modules.
			case Types.CustomBarCode:
                // The resolution argument is 0, because this point to millimetre conversion does
                // not depend on the device.
                fchrBar		= m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, m_fPoint / 6, 0);
                fBarHeight		= fchrBar * 6;
				fxDtwSize		= m_nPatternSize * fchrBar;
				fyDtwSize		= fBarHeight;
				break;
			// QR: the matrix plus a margin on all four sides.
			case Types.QRCode:
				if(m_nUnit != Units.Pixel || fchrBar <= 0 )
					fchrBar = m_fElement;
				else
					fchrBar = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, fchrBar, fxDpi);

				// The automatic margin is four modules.
				fQuiet			= m_fQuiet == 0 ? fchrBar * 4.0F : m_fQuiet; 
				
				// Columns times the module, plus both side margins.
				fxDtwSize		= m_PatternSize.Width * fchrBar + fQuiet * 2;
				fyDtwSize		= m_PatternSize.Height * fchrBar + fQuiet * 2;
				break;

			// PDF417: the height is rows × module × PDFRatio, with no top or bottom margin.
			case Types.PDF417:
				if(m_nUnit != Units.Pixel || fchrBar <= 0 )
					fchrBar = m_fElement;
				else
					fchrBar = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, fchrBar, fxDpi);

				// Row height from the module width and PDFRatio.
				fBarHeight		= fchrBar * m_fPDFRatio;
				// The automatic margin is two modules, on the left and right only.
				fQuiet			= m_fQuiet == 0 ? fchrBar * 2.0F : m_fQuiet;

				fxDtwSize		= m_PatternSize.Width * fchrBar + fQuiet * 2;
				// Rows times the row height.
				fyDtwSize		= m_PatternSize.Height * fBarHeight;
				break;
			}
			
            // A quarter turn swaps the final width and height.
            if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
            {
				float	fTmp;
				fTmp		= fxDtwSize;
				fxDtwSize	= fyDtwSize;
				fyDtwSize	= fTmp;
            }

			m_BarCodeSize	= new SizeF(fxDtwSize, fyDtwSize);
		}

		/// <summary>
		/// バーコード幅から倍率またはエレメント幅を計算する。
		/// </summary>
		private void CalcBarWidth()
		{
			// Works backwards from the target BarWidth in millimetres. The fixed-module types get
			// a zoom; the others get a new element width.
			if(m_fBarWidth <= 0)
				return;

			// The barcode's width at zoom 100, for the zoom-based types.
			float	fChangeWidth	= 0;
			int		nZoom			= 100;
			float	fBarWidth		= m_fBarWidth;
			float	fModuleCount		= 0;
			float	fElement		= 0;
			float	fxDpi			= 0;
			// The resolution along the bars, used for the one-pixel minimum.
			if (m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
				fxDpi	= m_fyDpi;
			else
				fxDpi	= m_fxDpi;

			// Zoom-based types compute target / width at 100% × 100, clamp it, and hand it to
			// CalcZoom.
			switch(m_nType) 
			{
			case Types.JAN13:
				// A JAN13 code is 37.29 mm wide at zoom 100.
				fChangeWidth	= 37.290001F;
				// For example, a 50 mm target gives (int)(5000 / 37.29) = 134.
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				// Clamped to 50–200 before CalcZoom, which then snaps to pixels in Pixel units.
				if(nZoom < 50 )
					nZoom = 50;
				if(nZoom > 200)
					nZoom = 200;
				CalcZoom(nZoom, true);
				break;
			case Types.JAN8:
				fChangeWidth	= 26.730001F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 50 )
					nZoom = 50;
				if(nZoom > 200)
					nZoom = 200;
				CalcZoom(nZoom, true);
				break;
			case Types.UPCA:
				fChangeWidth	= 35.970001F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 50 )
					nZoom = 50;
				if(nZoom > 200)
					nZoom = 200;
				CalcZoom(nZoom, true);
				break;
			case Types.UPCE:
				fChangeWidth	= 21.45F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 50 )
					nZoom = 50;
				if(nZoom > 200)
					nZoom = 200;
				CalcZoom(nZoom, true);
				break;
			// ITF variants use a 25–120 range. The bearer frame is not part of the width at 100%.
			case Types.ITF6:
				fChangeWidth	= 77.724F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 25 )
					nZoom = 25;
				if(nZoom > 120)
					nZoom = 120;
				CalcZoom(nZoom, true);
				break;
			case Types.ITF14:
				fChangeWidth	= 122.428F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 25 )
					nZoom = 25;
				if(nZoom > 120)
					nZoom = 120;
				CalcZoom(nZoom, true);
				break;
			case Types.ITF16:
				fChangeWidth	= 128.524F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 25 )
					nZoom = 25;
				if(nZoom > 120)
					nZoom = 120;
				CalcZoom(nZoom, true);
				break;
			// Generic ITF has no fixed length, so its width at 100% comes from the pattern.
			case Types.ITF:
				// Uses the wide element count from the previous CalcBarCodeSize call.
				fChangeWidth	= (m_nPatternSize + m_nWideBarCount * 1.5F) * 1.016F;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 25 )
					nZoom = 25;
				if(nZoom > 120)
					nZoom = 120;
				CalcZoom(nZoom, true);
				break;
			// CustomBarCode uses the 80–200 range and reports range errors as errPoint.
			case Types.CustomBarCode:
                // The width at 100% is 23 times 10 points in millimetres.
                fChangeWidth = m_ConvertUnit.ConvertUnits(Units.Point, Units.Millimeter, 10.0F, 0) * 23;
				nZoom			= (int)(m_fBarWidth * 100 / fChangeWidth);
				if(nZoom < 80 )
					nZoom = 80;
				if(nZoom > 200)
					nZoom = 200;
				// False selects point semantics in CalcZoom, with errPoint for range errors.
				CalcZoom(nZoom, false);
				break;
			// CodaBar: the width is counted in modules, the margins and gaps are handled
			// separately, and the element is solved for.
			case Types.CodaBar:
				// Module count: narrow modules plus ratio − 1 extra for each wide element. Gaps
				// are removed from the count.
				fModuleCount = m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1);
				// With automatic gaps, each of the Length − 1 gaps between characters adds one
				// module.
				if(m_fCharGap == 0)
					fModuleCount += m_strNativeValue.Length - 1;
				else
					fBarWidth -= m_fCharGap * (m_strNativeValue.Length - 1);

				// An automatic margin is either a fixed 2.54 mm on each side or ten modules on
				// each side, whichever is larger.
				if(m_fQuiet == 0)
				{
					// A trial element with 5.08 mm (2 × 2.54) taken off for the fixed margins.
					fElement = (fBarWidth - 5.08F) / fModuleCount;
					// Under 0.254 mm the fixed 2.54 mm margins win, so their 5.08 mm comes off the
					// target width.
					if(fElement < 0.254F)
					{
						fBarWidth -= 5.08F;
					}

					// Otherwise ten modules per side win, so 20 modules are added instead. For
					// example, a 60 mm target over 120 modules gives 54.92 / 120 ≈ 0.458 mm, then
					// 60 / 140 ≈ 0.429 mm.
					if(fElement >= 0.254F)
					{
						fModuleCount += 20;
					}
				}
				else
				{
					// An explicit margin is taken off both sides.
					fBarWidth -= m_fQuiet * 2;
				}

				// The final element is what is left of the width divided by the module count.
				fElement = fBarWidth / fModuleCount;
				// A zero or negative result falls back to 0.191 mm.
				if(fElement <= 0)
				{
					fElement = 0.191F;
				}
				else
				{
					// In Pixel units the element is at least one pixel at the working resolution.
					// Otherwise it is at least one pixel at 96 dpi.
					if(m_nUnit == Units.Pixel)
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, fxDpi) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, fxDpi);
						}
					}
					else
					{
						// Non-pixel units check the one-pixel minimum at a fixed 96 dpi.
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, 96) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, 96);
						}
					}
				}

				// Overwrites Element. CalcBarCodeSize then lays the barcode out with it.
				m_fElement = fElement;
				break;
			// Code39 uses the same solution as CodaBar.
			case Types.Code39:
				fModuleCount = m_nPatternSize - m_nGapCount + m_nWideBarCount * (m_fBarRatio - 1);
				if(m_fCharGap == 0)
					fModuleCount += m_strNativeValue.Length - 1;
				else
					fBarWidth -= m_fCharGap * (m_strNativeValue.Length - 1);

				if(m_fQuiet == 0)
				{
					fElement = (fBarWidth - 5.08F) / fModuleCount;
					if(fElement < 0.254F)
					{
						fBarWidth -= 5.08F;
					}

					if(fElement >= 0.254F)
					{
						fModuleCount += 20;
					}
				}
				else
				{
					fBarWidth -= m_fQuiet * 2;
				}

				fElement = fBarWidth / fModuleCount;
				if(fElement <= 0)
				{
					fElement = 0.191F;
				}
				else
				{
					if(m_nUnit == Units.Pixel)
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, fxDpi) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, fxDpi);
						}
					}
					else
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, 96) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, 96);
						}
					}
				}

				m_fElement = fElement;
				break;
			// Code128 and EAN128 count only the pattern modules. There are no gaps or wide
			// elements.
			case Types.Code128:
			case Types.EAN128:
				// Pattern modules are the units of width.
				fModuleCount = m_nPatternSize;
				if(m_fQuiet == 0)
				{
					fElement = (fBarWidth - 5.08F) / fModuleCount;
					if(fElement < 0.254F)
					{
						fBarWidth -= 5.08F;
					}

					if(fElement >= 0.254F)
					{
						fModuleCount += 20;
					}
				}
				else
				{
					fBarWidth -= m_fQuiet * 2;
				}

				fElement = fBarWidth / fModuleCount;
				if(fElement <= 0)
				{
					fElement = 0.191F;
				}
				else
				{
					if(m_nUnit == Units.Pixel)
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, fxDpi) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, fxDpi);
						}
					}
					else
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fElement, 96) < 1)
						{
							fElement = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, 96);
						}
					}
				}

				m_fElement = fElement;
				break;

			// QR: the element is the width divided by the column count.
			case Types.QRCode:
				// An explicit margin is taken off first. An automatic one counts as four modules
				// per side, hence columns + 8.
				if(m_fQuiet != 0)
					fBarWidth = (fBarWidth - m_fQuiet * 2)/ m_PatternSize.Width;
				else
					fBarWidth /= (m_PatternSize.Width + 8);


				// Same fallback and one-pixel minimum as the linear types.
				if(fBarWidth <= 0)
				{
					fBarWidth = 0.191F;
				}
				else
				{
					if( m_nUnit == Units.Pixel )
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fBarWidth, fxDpi) < 1)
						{
							fBarWidth = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, fxDpi);
						}
					}
					else
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fBarWidth, 96) < 1)
						{
							fBarWidth = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, 96);
						}
					}
				}
				m_fElement = fBarWidth;
				break;

			// PDF417: an automatic margin is taken as 5.08 mm in total, while CalcBarCodeSize
			// draws two modules per side.
			case Types.PDF417:
				// An explicit margin is taken off both sides.
				if(m_fQuiet != 0)
					fBarWidth = (fBarWidth - m_fQuiet * 2)/ m_PatternSize.Width;
				else
					fBarWidth = (fBarWidth - 5.08F) / m_PatternSize.Width;


				if(fBarWidth <= 0)
				{
					fBarWidth = 0.191F;
				}
				else
				{
					if(m_nUnit == Units.Pixel )
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fBarWidth, fxDpi) < 1)
						{
							fBarWidth = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, fxDpi);
						}
					}
					else
					{
						if(m_ConvertUnit.ConvertUnits(Units.Millimeter, Units.Pixel, fBarWidth, 96) < 1)
						{
							fBarWidth = m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Millimeter, 1, 96);
						}
					}
				}

				m_fElement = fBarWidth;
				break;
			}
		}


		/// <summary>
		/// バーの幅の倍率を計算する。
		/// </summary>
		private void CalcZoom(int nZoom, bool bZoom)
		{
			// Sets the zoom for the fixed-module types and clamps it to their range. In Pixel
			// units it also adjusts the zoom so that one module is a whole number of pixels.
			float	fBarWidth = 0.33F;		// 倍率100%のときのバーの幅
			// The raw value is stored first, so it is kept even when the type returns early below.
			m_nZoom	= nZoom;
			// Clears any earlier error. The caller raises a range error through SetError.
			m_nErrorNumber	= ErrorNumbers.errNoError;

			// The range and base module width depend on the type.
			switch(m_nType) 
			{
			// JAN and UPC use a 50–200 range with a 0.33 mm module.
			case Types.JAN13:
			case Types.JAN8:
			case Types.UPCA:
			case Types.UPCE:
				fBarWidth = 0.33F;
				// Out-of-range values flag errZoom, or errPoint when called with bZoom false, and
				// are then clamped.
				if(m_nZoom < 50 || m_nZoom > 200 )
				{
					m_nErrorNumber = bZoom ? ErrorNumbers.errZoom : ErrorNumbers.errPoint;
					if(m_nZoom < 50)
						m_nZoom = 50;
					if(m_nZoom > 200)
						m_nZoom = 200;
				}
				break;
			// ITF uses a 25–120 range with a 1.016 mm module.
			case Types.ITF6:
			case Types.ITF14:
			case Types.ITF16:
			case Types.ITF:
				fBarWidth = 1.016F;
				if(m_nZoom < 25 || m_nZoom > 120 )
				{
					m_nErrorNumber = bZoom ? ErrorNumbers.errZoom : ErrorNumbers.errPoint;
					if(m_nZoom < 25)
						m_nZoom = 25;
					if(m_nZoom > 120)
						m_nZoom = 120;
				}
				break;
			// CustomBarCode treats the zoom as tenths of a point, with an 80–200 range.
			case Types.CustomBarCode:
				// For example, zoom 100 is 10 points.
				fBarWidth = m_nZoom / 10.0F * 25.4F / 72;
				if(m_nZoom < 80 || m_nZoom > 200 )
				{
					m_nErrorNumber = bZoom ? ErrorNumbers.errZoom : ErrorNumbers.errPoint;
					if(m_nZoom < 80)
						m_nZoom = 80;
					if(m_nZoom > 200)
						m_nZoom = 200;
				}
				break;

			// Other types keep the raw zoom and skip both pixel snapping and the m_fPoint update.
			default:
				return;
			}

			// Snapping only applies in Pixel units.
			if(m_nUnit == Units.Pixel)
			{
				float	fxDpi = m_fxDpi;
				if(m_nRotate == Rotates.Rotate90 || m_nRotate == Rotates.Rotate270)
					fxDpi = m_fyDpi;
				
				// CustomBarCode makes the point size a multiple of six pixels, so each of the six
				// module rows is whole.
				if(m_nType == Types.CustomBarCode)
				{
					// The point size converted to whole pixels, truncated.
					int	nDots	= (int)m_ConvertUnit.ConvertUnits(Units.Point, Units.Pixel, m_nZoom / 10.0F, fxDpi);
					// Rounded up to the next multiple of 6. For example, 13 pixels becomes 18.
					if(nDots % 6 != 0)
						nDots += 6 - nDots % 6;
					float	fSrc	= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Point, nDots, fxDpi);
					// If rounding up would exceed 20 points, it is rounded down to a multiple of 6
					// instead.
					if(fSrc > 20)
					{
						nDots	= (int)m_ConvertUnit.ConvertUnits(Units.Point, Units.Pixel, m_nZoom / 10.0F, fxDpi);
						if(nDots % 6 != 0 )
							nDots -= nDots % 6;
						fSrc	= m_ConvertUnit.ConvertUnits(Units.Pixel, Units.Point, nDots, fxDpi);
					}
					// m_dblPoint keeps the exact snapped point size for GetBarCodeSize2. The zoom
					// keeps it only to one decimal place.
					m_dblPoint	= fSrc;
					m_nZoom		= (int)(fSrc * 10);
				}
				else
				{
					// pixel単位の場合は必ずピクセル値になるような倍率が計算される。
					float	fBarZoom;
					// Module width in millimetres at the requested zoom.
					fBarZoom		= fBarWidth * m_nZoom / 100;
					// Whole pixels that fit in that width, truncated.
					int nDotDown = (int)(fBarZoom / (25.4F / fxDpi));
					// Never less than one pixel.
					if(nDotDown == 0)
						nDotDown ++;
					// The module width rounded down to whole pixels.
					fBarZoom		= nDotDown * (25.4F / fxDpi);
					// Back to a zoom. The + 0.9 keeps truncation from dropping below the snapped
					// width. For example, at 96 dpi a 0.33 mm JAN module at zoom 100 is 1 pixel,
					// so the zoom becomes (int)(80.18 + 0.9) = 81.
					m_nZoom			= (int)(100 * fBarZoom / fBarWidth + 0.9F);
				}
			}

			// The point value always follows the final zoom: zoom 81 gives 8.1.
			m_fPoint		= (float)m_nZoom / 10;
		}

		/// <summary>
		/// エラーがあればエラーイベントを発生させる
		/// </summary>
		private void SetError()
		{
			// Only non-zero codes raise the event. Handlers run synchronously inside the setter,
			// before CalcBarCodeSize has run.
			if(m_nErrorNumber != 0 )
			{
				// The event argument carries only the error number. Handlers get the message
				// through ErrorMessage.
				BarCodeEventArgs	e = new BarCodeEventArgs(m_nErrorNumber );
				OnError( e );
			}
		}



		#region 内部変数
		// ----------
		// 内部変数
		// ----------

		// 各バーコード共通
		/// <summary>
		/// エラーイベントのハンドラ
		/// </summary>
		private BarCodeEventHandler m_ErrorHandler;
		/// <summary>
		/// BarCode型オブジェクト
		/// </summary>
		private object					m_objBarCode;	// BarCode型オブジェクト
		/// <summary>
		/// BarCode型
		/// </summary>
		private System.Type				m_typeBarCode;	// BarCode型
		/// <summary>
		/// バーコードのタイプの値
		/// </summary>
		private Types					m_nType;				// バーコードのタイプ
		/// <summary>
		/// バーコードのサイズ単位の値
		/// </summary>
		private Units					m_nUnit;				// バーコードのサイズ(単位)
		/// <summary>
		/// Value に設定された値
		/// </summary>
		private string					m_strValue;				// 印字する文字列
		/// <summary>
		/// ValueB に設定された値
		/// </summary>
		private byte[]					m_byteValue;			// 印字するデータ(Barcode型へ渡す byte型)

		/// <summary>
		/// バーコードの倍率の値
		/// </summary>
		private int						m_nZoom;				// バーコードの倍率
			/// <summary>
			/// バーコードの倍率をポイント値にした値
			/// </summary>
			private float					m_fPoint;				// pointサイズになおしたバーの幅
			/// <summary>
			/// CustomBarCode のポイント値（詳細）
			/// </summary>
			private double					m_dblPoint;				// CustomBarCodeのバーの高さが３分２にすることでの差が出ることへの対処
		/// <summary>
		/// バーコードの回転角度の値
		/// </summary>
		private Rotates					m_nRotate;				// バーコードの回転角度
		/// <summary>
		/// モニターの解像度Ｘ（横幅）の値
		/// </summary>
		private float					m_fxDpi;				// モニターの解像度Ｘ
		/// <summary>
		/// モニターの解像度Ｙ（高さ）の値
		/// </summary>
		private float					m_fyDpi;				// モニターの解像度Ｙ
		/// <summary>
		/// バーコードの黒濃度の値
		/// </summary>
		private int						m_nBlackRatio;			// バーコードの黒濃度
		/// <summary>
		/// バーの高さの値
		/// </summary>
		private float					m_fBarHeight;			// バーの高さ
		/// <summary>
		/// バーコードの幅の値
		/// </summary>
		private float					m_fBarWidth;			// バーコードの幅
		/// <summary>
		/// チェック文字ありまたはなしの値
		/// </summary>
		private bool					m_bCheckCharMode;		// チェック文字ありまたはなし
		/// <summary>
		/// バーコードの文字列を印字するかどうかの値
		/// </summary>
		private bool					m_bDrawMessage;			// バーコードの文字列を印字するかどうか
		/// <summary>
		/// バーの長さをフラットにするかどうかの値
		/// </summary>
		private bool					m_bFlatHeight;			// バーの長さをフラットにするかどうか
		/// <summary>
		/// ITFの場合２重枠で囲むかどうかの値
		/// </summary>
		private bool					m_bBearer;				// ２重枠の値
		/// <summary>
		/// 幅（最小単位）バーの値
		/// </summary>
		private float					m_fElement;				// バーの幅
		/// <summary>
		/// 左右の余白の値
		/// </summary>
		private float					m_fQuiet;				// 左右の余白
		/// <summary>
		/// ワイドバーの倍率の値
		/// </summary>
		private float					m_fBarRatio;			// ワイドバーの倍率
		/// <summary>
		/// CodaBar、Code39 の文字の間隔の値
		/// </summary>
		private float					m_fCharGap;				// 文字の間隔
		/// <summary>
		/// 文字列のフォントサイズの値
		/// </summary>
		private float					m_fFontSize;			// フォントのサイズ
		/// <summary>
		/// CodaBarのStartCodeパターンの値
		/// </summary>
		private char					m_chStartChar;			// CodaBarのStartCodeのパターン
		/// <summary>
		/// CodaBarのStopCodeパターンの値
		/// </summary>
		private char					m_chStopChar;			// CodaBarのStopCodeのパターン

		/// <summary>
		/// チェックディジットパターンの値
		/// </summary>
		private CheckPatterns			m_nCheckPattern;		// チェックディジットパターン
		/// <summary>
		/// Code128 のコードセットの値
		/// </summary>
		private CodeSets				m_nCodeSet;				// Code128 のコードセット

		// QRCode用変換
		/// <summary>
		/// QRモデルの値
		/// </summary>
		private QRModels				m_nQRModel;				// QRモデルの番号
		/// <summary>
		/// QRタイプの値
		/// </summary>
		private QRTypes					m_nQRType;				// QRタイプ
		/// <summary>
		/// QR誤り訂正レベルの値
		/// </summary>
		private QRLevels				m_nQRLevel;				// 誤り訂正レベル
		/// <summary>
		/// QRマスクパターンの値
		/// </summary>
		private QRMasks					m_nQRMask;				// マスクパターン
		/// <summary>
		/// QR連接モードの値
		/// </summary>
		private QRConnects				m_nQRConnect;			// 連接モード
		/// <summary>
		/// QRシンボル符号位置の値
		/// </summary>
		private int						m_nQRSymbolNumber;		// シンボル符号位置（連接モード／リーダ・プログラミング連接モード）
		/// <summary>
		/// QRECI開始符号の値
		/// </summary>
		private byte					m_bQREscCode;			// ECI開始符号

		// PDF417用変換
		/// <summary>
		/// PDFモデルの値
		/// </summary>
		private PDFModels				m_nPDFModel;			// PDF417のモデル
		/// <summary>
		/// PDFカラム数の値
		/// </summary>
		private int						m_nPDFColumn;			// 横方向データ欄最大文字数
		/// <summary>
		/// PDFロー数の値
		/// </summary>
		private int						m_nPDFRow;				// 行数
		/// <summary>
		/// PDFレベルの値
		/// </summary>
		private int						m_nPDFLevel;			// 誤り訂正レベル
		/// <summary>
		/// マクロPDF417符号化ブロックの値
		/// </summary>
		private bool					m_bPDFInitialSymbol;	// マクロPDF417符号化ブロック
		/// <summary>
		/// PDFのモジュール幅に対する行の高さの比率
		/// </summary>
		private float					m_fPDFRatio;			// 行の高さ = 行頭のモジュールの幅 * m_fPDFRatio

		/// <summary>
		/// エラーの値
		/// </summary>
		private ErrorNumbers			m_nErrorNumber;			// エラー番号
		/// <summary>
		/// エラーメッセージの値
		/// </summary>
		private string					m_strErrorMessage;

		/// <summary>
		/// バーコードのバーの色の値
		/// </summary>
		private Color					m_clrBarColor;
		/// <summary>
		/// バーコードの背景色の値
		/// </summary>
		private Color					m_clrBackColor;
		/// <summary>
		/// バーコードのメッセージのフォント
		/// </summary>
		private Font					m_Font;

		/// <summary>
		/// バーコードのメッセージの値
		/// </summary>
		private string					m_strNativeValue;
		/// <summary>
		/// バーコードのパターンサイズ
		/// </summary>
		private int						m_nPatternSize;

		// 各バーコード個別変数
		/// <summary>
		/// ワイドバーの数
		/// </summary>
		private int						m_nWideBarCount;			// ワイドバーの数
		/// <summary>
		/// ギャップの数
		/// </summary>
		private int						m_nGapCount;				// ギャップの数
		/// <summary>
		/// 文字列の高さの値
		/// </summary>
		private float					m_fCharHeight;				// 文字の高さ
        /// <summary>
        /// バーコードの全幅、全高の値
        /// </summary>
		private SizeF					m_BarCodeSize;				// バーコードの描画サイズ

		/// <summary>
		/// QRCodeやPDF417のパターンサイズ
		/// </summary>
		private System.Drawing.Size		m_PatternSize;				// QRCode やPDF417のパターンサイズ
		/// <summary>
		/// バーコードを構成するバーのパターン
		/// </summary>
		private byte[ ]					m_Pattern;					// バーコードパターン

		/// <summary>
		/// バーコードの描画ブラシ
		/// </summary>
		private SolidBrush				m_brBarColor;				// 描画用ブラシ
		/// <summary>
		/// バーコードの背景描画ブラシ
		/// </summary>
		private SolidBrush				m_brBackColor;


        /// <summary>
        /// One converter is shared by every conversion between Units, GraphicsUnit, points and font
        /// sizes. The constructor creates it before anything else.
        /// </summary>
        private ConvertUnit				m_ConvertUnit;

		/// <summary>
		/// Value を使用するかどうか（false なら ValueB を使用）
		/// </summary>
		private bool					m_bUseValue;

		/// <summary>
		/// 印字位置のX座標
		/// </summary>
		private float					m_fxPrintPos;
		/// <summary>
		/// 印字位置のY座標
		/// </summary>
		private float					m_fyPrintPos;
		/// <summary>
		/// テキストの描画品質
		/// </summary>
		private System.Drawing.Text.TextRenderingHint	m_nTextRenderingHint;
		/// <summary>
		/// メタファイルの形式
		/// </summary>
		private System.Drawing.Imaging.EmfType	m_nEmfType;

		/// <summary>
		/// 黒バーの補正値
		/// </summary>
		private int  					m_nBlackBarRevision;		// 黒バーの補正値
		/// <summary>
		/// 白バーの補正値
		/// </summary>
		private int						m_nWhiteBarRevision;		// 白バーの補正値

		#endregion
        /// <summary>
        /// エラーが発生したときに発生します。
        /// </summary>
		public event BarCodeEventHandler Error
		{
			// Adding and removing handlers is synchronized on the instance, so registration from
			// several threads does not lose a handler.
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add // Register an event handler.
			{ m_ErrorHandler += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove // Remove an event handler.
			{ m_ErrorHandler -= value; }
		}

		/// <summary>
		/// Error イベントを発生させます。
		/// </summary>
		protected virtual void OnError(BarCodeEventArgs e) 
		{
			// With no handler attached the error is only visible through ErrorNumber.
			if (m_ErrorHandler != null) 
			{ m_ErrorHandler(this, e); }
		}
	}

}
