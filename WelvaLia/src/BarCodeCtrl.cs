/*
 * Defines the public enums and the error-event types for a barcode control, plus the UserControl
 * that forwards almost every property and method to a single BarCodeClass. A typical setter runs
 * three steps. It stores the value in BarCodeClass, then SetError reads BarCodeClass.ErrorNumber
 * and raises Error if it is not errNoError. Finally PropertyChange sizes the control to the symbol
 * in whole pixels at the window's dpi and invalidates it. OnPaint draws through BarCodeClass and
 * then applies the same sizing. As a result, the control's size always follows the symbol rather
 * than a size set from outside. Bitmap, metafile and print output come straight from BarCodeClass.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace WelvaLia
{
	/// <summary>
	/// バーコードの種類を定義する
	/// </summary>
	public enum Types
	{
		/// <summary> JAN13(EAN13)バーコード。国内のホームセンターなどで一般的に使われている。 </summary>
		JAN13 = 0,
		/// <summary> EAN(JAN8)バーコード。小型の商品に印刷して使われる。 </summary>
		JAN8,
		/// <summary> UPC-Aバーコード。アメリカで一般的に使われている。 </summary>
		UPCA,
		/// <summary> またはUPCEバーコード。UPCの小型版。</summary>
		UPCE,
		/// <summary> ITF6 </summary>
		ITF6,
		/// <summary> ITF14 SCM</summary>
		ITF14,
		/// <summary> ITF16 FBb</summary>
		ITF16,
		/// <summary> ITF </summary>
		ITF,
		/// <summary> CODABARバーコード。書籍や宅配便に使われている。</summary>
		CodaBar,
		/// <summary> CODE39バーコード。コードの長さが自由なので、横を短くできないバーコードで使われている。 </summary>
		Code39,
		/// <summary> CODE128、図書館では使われているバーコード </summary>
		Code128,
		/// <summary> GS1-128 </summary>
		EAN128,
		/// <summary> 独自でフォントを選択したバーコード </summary>
		CustomBarCode,
		/// <summary> QRコード </summary>
		QRCode,
		/// <summary> PDF417 </summary>
		PDF417,
	}

	/// <summary>
	/// バーコードの座標変位を定義する
	/// 右回りの回転
	/// </summary>
	public enum Rotates
	{
		/// <summary>回転しない（標準）</summary>
		Rotate0 = 0,
		/// <summary>時計回りに90°回転</summary>
		Rotate90,
		/// <summary>180°回転</summary>
		Rotate180,
		/// <summary>時計回りに270°回転</summary>
		Rotate270,
	}

	/// <summary>
	/// 表示単位を定義する
	/// </summary>
	public enum Units
	{
		/// <summary>ピクセル単位</summary>
		Pixel,
		/// <summary>ミリメートル単位</summary>
		Millimeter,
		/// <summary>インチ単位</summary>
		Inch,
		/// <summary>ポイント単位</summary>
		Point,
	}

	/// <summary>
	/// バーコードの要素の種場を定義する
	/// </summary>
	public enum ElementTypes
	{
		/// <summary>スペース要素（白色）</summary>
		Space = 0,
		/// <summary>バー要素（黒色）</summary>
		Bar = 1,
		/// <summary>拡張バー要素（黒色）</summary>
		LongBar = 2,
		/// <summary>拡張スペース要素（白色）</summary>
		WideSpace = 3,
		/// <summary>拡大バー要素（黒色）</summary>
		WideBar = 4,
		/// <summary>隙間</summary>
		Gap = 5,
	}

	/// <summary>
	/// エラー番号の定数を定義する
	/// </summary>
	public enum ErrorNumbers
	{
		/// <summary>エラーなし</summary>
		errNoError = 0,
		/// <summary>BarCodeCtrl.Type</summary>
		errType = 101,
		/// <summary>BarCodeCtrl.Unit</summary>
		errUnit,
		/// <summary>BarCodeCtrl.Zoom</summary>
		errZoom,
		/// <summary>BarCodeCtrl.Point</summary>
		errPoint,
		/// <summary>BarCodeCtrl.Rotate</summary>
		errRotate,
		/// <summary>BarCodeCtrl.DpiX</summary>
		errDpiX,
		/// <summary>BarCodeCtrl.DpiY</summary>
		errDpiY,
		/// <summary>BarCodeCtrl.BlackRatio</summary>
		errBlackRatio,
		/// <summary>BarCodeCtrl.BarHeight</summary>
		errBarHeight,
		/// <summary>BarCodeCtrl.BarWidth</summary>
		errBarWidth,
		/// <summary>BarCodeCtrl.Element</summary>
		errElement,
		/// <summary>BarCodeCtrl.Quiet</summary>
		errQuiet,
		/// <summary>BarCodeCtrl.BarRatio</summary>
		errBarRatio,
		/// <summary>BarCodeCtrl.CharGap</summary>
		errCharGap,
		/// <summary>BarCodeCtrl.FontSize</summary>
		errFontSize,
		/// <summary>BarCodeCtrl.CheckPattern</summary>
		errCheckPattern,
		/// <summary>BarCodeCtrl.CodeSet</summary>
		errCodeSet,
		/// <summary>BarCodeCtrl.Value</summary>
		errValue,
		/// <summary>BarCodeCtrl.Value チェックデジット</summary>
		errCheckDigit,

		/// <summary>BarCodeCtrl.QRModel</summary>
		errQRModel = 200,
		/// <summary>BarCodeCtrl.QRType</summary>
		errQRType,
		/// <summary>BarCodeCtrl.QRLevel</summary>
		errQRLevel,
		/// <summary>BarCodeCtrl.QRAutoType</summary>
		errQRConnectAct,
		/// <summary>BarCodeCtrl.QRConnect</summary>
		errQRConnect,
		/// <summary>BarCodeCtrl.QRSource データが入っていない</summary>
		errQRSourceIsEmpty,
		/// <summary>BarCodeCtrl.QRSource データが大きすぎる</summary>
		errQRSourceIsLarge,
		/// <summary>BarCodeCtrl.QRSourceの接続コード位置</summary>
		errQRConnectPos,
		/// <summary>BarCodeCtrl.QRSource  エスケープシーケンスが正しくない</summary>
		errQREscSeq,
		/// <summary>BarCodeCtrl.QRSource  ECI割り当て番号が正しくない</summary>
		errQRECIAssin,
		/// <summary>BarCodeCtrl.QRSource 漢字文字列が正しくない</summary>
		errQRKanji,
		/// <summary>BarCodeCtrl.QRSource 数字文字列が正しくない</summary>
		errQRNumChar,
		/// <summary>BarCodeCtrl.QRSource アルファベット文字列が正しくない</summary>
		errQRAnkChar,
		/// <summary>BarCodeCtrl.QRSource 8ビットバイナリーが正しくない</summary>
		errQRByteChar,
		/// <summary>BarCodeCtrl.QRSource 漢字文字列が正しくない</summary>
		errQRKanjiChar,
		/// <summary>BarCodeCtrl. 2次元シンボル数字を超えている</summary>
		errQRSymbolOver,
		/// <summary>BarCodeCtrl. 接続コードのモード指示が見つからない。</summary>
		errQRConnectMode,
		/// <summary>BarCodeCtrl. 接続するシンボルが多すぎる</summary>
		errQRTooManySymbol,
		/// <summary>BarCodeCtrl. QRMaskの値の間隔</summary>
		errQRMask,

		/// <summary>BarCodeCtrl.PDFModel</summary>
		errPDFModel = 300,
		/// <summary>BarCodeCtrl.PDFColumn</summary>
		errPDFColumn,
		/// <summary>BarCodeCtrl.PDFRow</summary>
		errPDFRow,
		/// <summary>BarCodeCtrl.PDFLevel</summary>
		errPDFLevel,
		/// <summary>BarCodeCtrl.PDFRatio</summary>
		errPDFAspectRatio,
		/// <summary>BarCodeCtrl.PDFVariable データが入っていない</summary>
		errPDFSourceIsEmpty,
		/// <summary>BarCodeCtrl.PDFVariable データが大きすぎる</summary>
		errPDFSourceIsLarge,
		/// <summary>BarCodeCtrl.PDFGLIValue</summary>
		errPDFGLIValue,
		/// <summary>BarCodeCtrl.PDFVariable 数字文字列が正しくない</summary>
		errPDFNumChar,
		/// <summary>BarCodeCtrl.PDFVariable テキスト文字列が正しくない</summary>
		errPDFTextChar,
		/// <summary>BarCodeCtrl.PDFVariable 8ビットバイナリーが正しくない</summary>
		errPDFByteChar,
		/// <summary>BarCodeCtrl.PDFVariable 接続できるシンボル数を超えている</summary>
		errPDFSymbolOver,
	}

	/// <summary>
	/// チェックパターンを定義する
	/// </summary>
	public enum CheckPatterns
	{
		/// <summary>Modulus 16</summary>
		Md16 = 0,
		/// <summary>Modulus 10 Weight "2 1 2 1..."</summary>
		Md10W2,
		/// <summary>Modulus 10 Weight "3 1 3 1..."</summary>
		Md10W3,
		/// <summary>Modulus 11</summary>
		Md11,
		/// <summary>Modulus 11 Weight "6 5 4 3 2 7 6 5 4 3 2 ..."</summary>
		Md11W,
		/// <summary>DR7 複合チェック</summary>
		DR7,
		/// <summary>Rz 複合チェック</summary>
		Rz,
	}

	/// <summary>
	/// コードセットを定義する
	/// </summary>
	public enum CodeSets
	{
		/// <summary>そのままでは指定されているコードセットを利用。限界があるときは自動に最適化を行う</summary>
		CodeSetAuto = 0,
		/// <summary>Code128A</summary>
		CodeSetA,
		/// <summary>Code128B</summary>
		CodeSetB,
		/// <summary>Code128C</summary>
		CodeSetC,
	}

	/// <summary>
	/// バーコード表示モデルモードを定義する
	/// </summary>
	public enum QRModels
	{
		/// <summary>Model1</summary>
		QRModel1 = 1,
		/// <summary>Model2</summary>
		QRModel2 = 2,
	}

	/// <summary>
	/// バーコード表示タイプを定義する
	/// </summary>
	public enum QRTypes
	{
		/// <summary>自動</summary>
		QRAuto = 0,
		/// <summary>Type1 自動 Model1</summary>
		QRType1 = 1,
		/// <summary>Type2 自動 Model1</summary>
		QRType2,
		/// <summary>Type3 自動 Model1</summary>
		QRType3,
		/// <summary>Type4 自動 Model1</summary>
		QRType4,
		/// <summary>Type5 自動 Model1</summary>
		QRType5,
		/// <summary>Type6 自動 Model1</summary>
		QRType6,
		/// <summary>Type7 自動 Model1</summary>
		QRType7,
		/// <summary>Type8 自動 Model1</summary>
		QRType8,
		/// <summary>Type9 自動 Model1</summary>
		QRType9,
		/// <summary>Type10 自動 Model1</summary>
		QRType10,
		/// <summary>Type11 自動 Model1</summary>
		QRType11,
		/// <summary>Type12 自動 Model1</summary>
		QRType12,
		/// <summary>Type13 自動 Model1</summary>
		QRType13,
		/// <summary>Type14 自動 Model1</summary>
		QRType14,
		/// <summary>Type15 自動 Model1</summary>
		QRType15,
		/// <summary>Type16 自動 Model1</summary>
		QRType16,
		/// <summary>Type17 自動 Model1</summary>
		QRType17,
		/// <summary>Type18 自動 Model1</summary>
		QRType18,
		/// <summary>Type19 自動 Model1</summary>
		QRType19,
		/// <summary>Type20 自動 Model1</summary>
		QRType20,
		/// <summary>Type21 自動 Model1</summary>
		QRType21,
		/// <summary>Type22 自動 Model1</summary>
		QRType22,
		/// <summary>Type23 自動 Model1</summary>
		QRType23,
		/// <summary>Type24 自動 Model1</summary>
		QRType24,
		/// <summary>Type25 自動 Model1</summary>
		QRType25,
		/// <summary>Type26 自動 Model1</summary>
		QRType26,
		/// <summary>Type27 自動 Model1</summary>
		QRType27,
		/// <summary>Type28 自動 Model1</summary>
		QRType28,
		/// <summary>Type29 自動 Model1</summary>
		QRType29,
		/// <summary>Type30 自動 Model1</summary>
		QRType30,
		/// <summary>Type31 自動 Model1</summary>
		QRType31,
		/// <summary>Type32 自動 Model1</summary>
		QRType32,
		/// <summary>Type33 自動 Model1</summary>
		QRType33,
		/// <summary>Type34 自動 Model1</summary>
		QRType34,
		/// <summary>Type35 自動 Model1</summary>
		QRType35,
		/// <summary>Type36 自動 Model1</summary>
		QRType36,
		/// <summary>Type37 自動 Model1</summary>
		QRType37, 
		/// <summary>Type38 自動 Model1</summary>
		QRType38,
		/// <summary>Type39 自動 Model1</summary>
		QRType39,
		/// <summary>Type40 自動 Model1</summary>
		QRType40,
	}

	/// <summary>
	/// 誤り訂正レベルを定義する
	/// </summary>
	public enum QRLevels
	{
		/// <summary>誤り訂正率L 約 7%</summary>
		QRLevelL = 0,
		/// <summary>誤り訂正率M 約15%</summary>
		QRLevelM,
		/// <summary>誤り訂正率Q 約25%</summary>
		QRLevelQ,
		/// <summary>誤り訂正率H 約30%</summary>
		QRLevelH,
	}

	/// <summary>
	/// マスクパターンを定義する
	/// </summary>
	public enum QRMasks
	{
		/// <summary>自動</summary>
		AutoMask = 0,
		/// <summary>Mask000</summary>
		QRMask000 = 1,
		/// <summary>Mask001</summary>
		QRMask001 = 2,
		/// <summary>Mask010</summary>
		QRMask010 = 3,
		/// <summary>Mask011</summary>
		QRMask011 = 4,
		/// <summary>Mask100</summary>
		QRMask100 = 5,
		/// <summary>Mask101</summary>
		QRMask101 = 6,
		/// <summary>Mask110</summary>
		QRMask110 = 7,
		/// <summary>Mask111</summary>
		QRMask111 = 8,
	}

	/// <summary>
	/// 2次元シンボル接続アルゴリズムを定義する
	/// </summary>
	public enum QRConnects
	{
		/// <summary>接続しない</summary>
		NotConn = 0,
		/// <summary>自動接続</summary>
		AutoConn,
		/// <summary>マニュアル接続</summary>
		ManualConn,
	}

	/// <summary>
	/// Select the encoding mode and size of variables in PDF417 mode.
	/// </summary>
	public enum PDFModels
	{
		/// <summary>Encoding Exist ,Size Auto/Manual</summary>
		PDFDefault = 0,
		/// <summary>Non Encoding , Size Auto/Manual</summary>
		PDFEasy = 1,
	}

	/// <summary>
	/// バーコード描画のイベント情報クラス
	/// </summary>
	public class BarCodeEventArgs : EventArgs
	{
		/// <summary>エラー番号</summary>
		private readonly ErrorNumbers m_nErrorNumber;

		/// <summary>
		/// オブジェクトの初期化（new）
		/// </summary>
		/// <param name="nErrorNumber"></param>
		public BarCodeEventArgs(ErrorNumbers nErrorNumber)
		{
			// The code is fixed at construction and readonly, so one handler can't change what the
			// next subscriber sees.
			m_nErrorNumber = nErrorNumber;
		}

		/// <summary>
		/// エラー番号
		/// </summary>
		public ErrorNumbers ErrorNumber
		{
			get
			{
				return m_nErrorNumber;
			}
		}
	}

	/// <summary>
	/// バーコード描画のイベントハンドラ
	/// </summary>
	public delegate void BarCodeEventHandler(object sender, BarCodeEventArgs e);

	/// <summary>
	/// バーコード描画のユーザコントロール
	/// </summary>
	public class BarCodeCtrl : System.Windows.Forms.UserControl
	{
		/// <summary>Errorイベントのハンドラ</summary>
		private BarCodeEventHandler m_ErrorHandler;
		/// <summary>バーコード描画クラス</summary>
		private BarCodeClass m_BarCodeClass;
		/// <summary>単位</summary>
		private Units m_nUnit;

		/// <summary>コンポーネント</summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>Errorイベント通知</summary>
		public event BarCodeEventHandler Error
		{
			// Synchronized locks on the control instance, so concurrent add and remove calls can't
			// lose a handler while the delegate is being recombined.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { m_ErrorHandler += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { m_ErrorHandler -= value; }
		}


		/// <summary>
		/// Errorイベント評価
		/// </summary>
		/// <param name="e"></param>
		protected virtual void OnError(BarCodeEventArgs e)
		{
			// Nothing is raised when no handler is attached, and the setter that called SetError
			// carries on regardless.
			if (m_ErrorHandler != null)
				m_ErrorHandler(this, e);
		}

		/// <summary>
		/// BarCodeCtrl の新しいインスタンスを初期化
		/// </summary>
		public BarCodeCtrl() : base()
		{
			// このクラスのハンドルを作成し、WindowsフォームコントロールMCのプロパティをデフォルト値に初期化します。
			m_BarCodeClass = new BarCodeClass();
		    // m_BarCodeClass must exist before InitializeComponent runs. That method's BackColor
		    // assignment goes through the overridden setter into it, and its Size assignment
		    // reaches GetBarCodeSize via OnSizeChanged and PropertyChange. The 13-digit starting
		    // value gives the control a symbol from the start.
		    m_BarCodeClass.Value = "1234567890123";
			// このメソッド呼び出しをコンストラクタに追加します
			InitializeComponent();

			// コントロールのスタイル
			this.SetStyle(ControlStyles.UserPaint, true); 
			// With UserPaint and AllPaintingInWmPaint, background erasing is folded into OnPaint.
			// DoubleBuffer renders off screen first, which avoids flicker when the symbol is
			// redrawn after each property change.
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			this.SetStyle(ControlStyles.DoubleBuffer, true); 
		}


		/// <summary>
		/// バーコードとして表示する文字列を設定または取得する
		/// 取得する文字はbyte[]ではなくstringます。
		/// 取得するとき、ユーザーが使えるもののみ取得する場合は、FormatValueプロパティを利用してください
		/// </summary>
		public string Value
		{
			get 
			{ 
				return m_BarCodeClass.Value;
			}
			set 
			{ 
				m_BarCodeClass.Value = value; 
				// SetError must follow the assignment, because it only inspects the error state
				// that BarCodeClass holds after the new value is applied.
				SetError();
				// PropertyChange runs even when an error was just raised, so the control is still
				// resized and repainted from BarCodeClass's current state.
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードとして表示する文字列を設定または取得する。
		/// プログラマーが入力したデータそのものを取得する。
		/// </summary>
		public string NativeValue
		{
			get 
			{ 
				return m_BarCodeClass.NativeValue;
			}
			set 
			{ 
				// Unlike Value and ValueB, this setter does not call SetError, so setting it never
				// raises the Error event.
				m_BarCodeClass.NativeValue = value; 
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードとして表示する文字列をbyte[]を使って設定。
		/// </summary>
		public byte[] ValueB
		{
			get 
			{ 
				return m_BarCodeClass.ValueB;
			}
			set 
			{ 
				// Same sequence as Value: store the bytes, report any error, then resize and
				// repaint.
				m_BarCodeClass.ValueB = value; 
				SetError();
				PropertyChange(); 
			}
		}
		
		/// <summary>
		/// バーコードの種類を設定する。
		/// GS1-128は、EAN128を設定する。
		/// </summary>
		[Description("バーコードの種類を設定します。\nGS1-128は、EAN128を設定します。")]
		public Types Type
		{
			get { return m_BarCodeClass.Type; }
			set 
			{ 
				m_BarCodeClass.Type = value;
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードの種類を設定する
		/// </summary>
		[Description("バーコードの種類を設定します。\nGS1-128は、EAN128を設定します。")]
		public Types _Type
		{
			get { return m_BarCodeClass._Type; }
			set 
			{ 
				// Writes BarCodeClass._Type rather than BarCodeClass.Type; otherwise it follows
				// the same store, report, resize sequence.
				m_BarCodeClass._Type = value;
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 描画時の単位を設定する
		/// </summary>
		public Units Unit
		{
			get { return m_BarCodeClass.Unit; }
			set 
			{ 
				// m_nUnit keeps a copy of the unit alongside BarCodeClass.Unit; KeepUnit reads
				// that copy back.
				m_BarCodeClass.Unit = m_nUnit = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 描画時の単位を設定する
		/// </summary>
		public Units _Unit
		{
			// The getter reads BarCodeClass.Unit, while the setter below writes BarCodeClass._Unit
			// and the m_nUnit copy.
			get { return m_BarCodeClass.Unit; }
			set 
			{ 
				m_BarCodeClass._Unit = m_nUnit = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 単位を保持する　
		/// </summary>
		[Browsable(false)]
		private Units KeepUnit
		{
			get { return m_nUnit; }
			set 
			{ 
				// Writes BarCodeClass.Unit and m_nUnit without SetError or PropertyChange, so no
				// Error event, resize or repaint follows.
				m_BarCodeClass.Unit = m_nUnit = value; 
			}
		}

		/// <summary>
		/// バーの全幅の倍率を設定する
		/// </summary>
		public int Zoom
		{
			get { return m_BarCodeClass.Zoom; }
			set 
			{ 
				m_BarCodeClass.Zoom = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーの全幅を設定する
		/// </summary>
		public float Point
		{
			get { return m_BarCodeClass.Point; }
			set 
			{ 
				m_BarCodeClass.Point = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードを指定した角度回転
		/// </summary>
		public Rotates Rotate
		{
			get { return m_BarCodeClass.Rotate; }
			set 
			{ 
				m_BarCodeClass.Rotate = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// プリンタ水平解像度（Dot/Inch）
		/// </summary>
		public float DpiX
		{
			get { return m_BarCodeClass.DpiX; }
			set 
			{ 
				// DpiX and DpiY are only stored in BarCodeClass. PropertyChange and OnPaint pass
				// the window Graphics dpi to GetBarCodeSize, not these values.
				m_BarCodeClass.DpiX = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// プリンタ垂直解像度（Dot/Inch）
		/// </summary>
		public float DpiY
		{
			get { return m_BarCodeClass.DpiY; }
			set 
			{ 
				m_BarCodeClass.DpiY = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーの太さ比率を設定する
		/// </summary>
		public int BlackRatio
		{
			get { return m_BarCodeClass.BlackRatio; }
			set 
			{ 
				m_BarCodeClass.BlackRatio = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		///バーの高さを設定する
		/// </summary>
		public float BarHeight
		{
			get { return m_BarCodeClass.BarHeight; }
			set 
			{ 
				m_BarCodeClass.BarHeight = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードの幅を固定する
		/// </summary>
		public float BarWidth
		{
			get { return m_BarCodeClass.BarWidth; }
			set 
			{ 
				m_BarCodeClass.BarWidth = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// チェックデジットを文字とする
		/// </summary>
		public bool CheckCharMode
		{
			get { return m_BarCodeClass.CheckCharMode; }
			set 
			{ 
				m_BarCodeClass.CheckCharMode = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 文字列の表示
		/// 表示する、しないのみ設定する
		/// </summary>
		public bool DrawMessage
		{
			get { return m_BarCodeClass.DrawMessage; }
			set 
			{ 
				// DrawMessage, FlatHeight and Bearer skip SetError; a change here only resizes and
				// repaints.
				m_BarCodeClass.DrawMessage = value; 
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 　バーの上下幅を固定する
		/// とくにフラグ構成のJANコードに利用しやすい
		/// </summary>
		public bool FlatHeight
		{
			get { return m_BarCodeClass.FlatHeight; }
			set 
			{ 
				m_BarCodeClass.FlatHeight = value; 
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードに余白を設ける
		/// 外周をBorderWidthで周りを囲む
		/// </summary>
		public bool Bearer
		{
			get { return m_BarCodeClass.Bearer; }
			set 
			{ 
				m_BarCodeClass.Bearer = value; 
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 外部枠線の幅を設定する
		/// </summary>
		public float Element
		{
			get { return m_BarCodeClass.Element; }
			set 
			{ 
				m_BarCodeClass.Element = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードの左右の余白とバーのエッジとのギャップ
		/// </summary>
		public float Quiet
		{
			get { return m_BarCodeClass.Quiet; }
			set 
			{ 
				m_BarCodeClass.Quiet = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーの太さを設定する
		/// </summary>
		public float BarRatio
		{
			get { return m_BarCodeClass.BarRatio; }
			set 
			{ 
				m_BarCodeClass.BarRatio = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// ターゲットサイズの文字の位置を設定する
		/// </summary>
		public float CharGap
		{
			get { return m_BarCodeClass.CharGap; }
			set 
			{ 
				m_BarCodeClass.CharGap = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// ターゲットサイズの文字の大きさを設定する
		/// </summary>
		public float FontSize
		{
			get { return m_BarCodeClass.FontSize; }
			set 
			{ 
				m_BarCodeClass.FontSize = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// CODE39コードの標記と終端のセットバック
		/// </summary>
		public char StartChar
		{
			get { return m_BarCodeClass.StartChar; }
			set 
			{ 
				m_BarCodeClass.StartChar = value; 
				SetError();
				PropertyChange();
			}
		}


		/// <summary>
		/// CODE39コードの標記と終端のセットバック
		/// </summary>
		public char StopChar
		{
			get { return m_BarCodeClass.StopChar; }
			set 
			{ 
				m_BarCodeClass.StopChar = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// チェックパターンの方法のCODE128() CODABAR（NW-7）等のインデックス
		/// </summary>
		public CheckPatterns CheckPattern
		{
			get { return m_BarCodeClass.CheckPattern; }
			set 
			{ 
				m_BarCodeClass.CheckPattern = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// コードセットのCODE128()インデックス
		/// </summary>
		public CodeSets CodeSet
		{
			get { return m_BarCodeClass.CodeSet; }
			set 
			{ 
				m_BarCodeClass.CodeSet = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// QRModelを返す
		/// </summary>
		public QRModels QRModel
		{
			get { return m_BarCodeClass.QRModel; }
			set 
			{ 
				// Every QR setting follows the store, report, resize sequence; QRAutoType alone is
				// read-only.
				m_BarCodeClass.QRModel = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// QRTypeを返す
		/// </summary>
		public QRTypes QRType
		{
			get { return m_BarCodeClass.QRType; }
			set 
			{ 
				m_BarCodeClass.QRType = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードのタイプの説明を取得する
		/// </summary>
		[Browsable(false)]
		public QRTypes QRAutoType
		{
			// With no setter, this property never triggers SetError or a resize.
			get { return m_BarCodeClass.QRAutoType; }
		}

		/// <summary>
		/// 誤り訂正レベルを返す　QRModel2
		/// </summary>
		public QRLevels QRLevel
		{
			get { return m_BarCodeClass.QRLevel; }
			set 
			{ 
				m_BarCodeClass.QRLevel = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// マスクパターンを返す
		/// </summary>
		public QRMasks QRMask
		{
			get { return m_BarCodeClass.QRMask; }
			set 
			{ 
				m_BarCodeClass.QRMask = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 2次元シンボル接続アルゴリズムを設定する
		/// </summary>
		public QRConnects QRConnect
		{
			get { return m_BarCodeClass.QRConnect; }
			set 
			{ 
				m_BarCodeClass.QRConnect = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 2次元シンボル接続の最大数 
		/// </summary>
		public int QRSymbolNumber
		{
			get { return m_BarCodeClass.QRSymbolNumber; }
			set 
			{ 
				m_BarCodeClass.QRSymbolNumber = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// エスケープシーケンスのマーカー差し替え
		/// </summary>
		public byte QREscCode
		{
			get { return m_BarCodeClass.QREscCode; }
			set 
			{ 
				m_BarCodeClass.QREscCode = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// 暗号化と容量を行う
		/// </summary>
		public PDFModels PDFModel
		{
			get { return m_BarCodeClass.PDFModel; }
			set 
			{ 
				m_BarCodeClass.PDFModel = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// PDF417の横方向の容量を表現する（自動/手動）
		/// </summary>
		public int PDFColumn
		{
			get { return m_BarCodeClass.PDFColumn; }
			set 
			{ 
				// PDF417 settings pass through unchecked at this level. Any range problem surfaces
				// only through BarCodeClass.ErrorNumber and the Error event that SetError raises
				// from it.
				m_BarCodeClass.PDFColumn = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// PDF417バーコードの追加行
		/// </summary>
		public int PDFRow
		{
			get { return m_BarCodeClass.PDFRow; }
			set 
			{ 
				m_BarCodeClass.PDFRow = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// PDF417バーコードのセキュリティ
		/// </summary>
		public int PDFLevel
		{
			get { return m_BarCodeClass.PDFLevel; }
			set 
			{ 
				m_BarCodeClass.PDFLevel = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// turning on/off of the Bar Code Initial symbol bit
		/// True/False
		/// True-Initial symbol 
		/// False-Normal symbol 
		/// </summary>
		public bool PDFInitialSymbol
		{
			get { return m_BarCodeClass.PDFInitialSymbol; }
			set 
			{ 
				m_BarCodeClass.PDFInitialSymbol = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// PDF417バーコードの横方向（列）と縦方向（行）の比率を指定する
		/// </summary>
		public float PDFRatio
		{
			get { return m_BarCodeClass.PDFRatio; }
			set 
			{ 
				m_BarCodeClass.PDFRatio = value; 
				SetError();
				PropertyChange(); 
			}
		}

		/// <summary>
		/// エラー番号を返す
		/// </summary>
		public ErrorNumbers ErrorNumber
		{
			// This is the same code the Error event carries; errNoError (0) means BarCodeClass
			// reports no error.
			get { return m_BarCodeClass.ErrorNumber; }
		}

		/// <summary>
		/// エラーメッセージを返す（NULL終端）
		/// </summary>
		public string ErrorMessage
		{
			get { return m_BarCodeClass.ErrorMessage; }
		}

		/// <summary>
		/// バーコードの色を設定する
		/// </summary>
		public Color BarColor
		{
			get { return m_BarCodeClass.BarColor; }
			set 
			{ 
				// BarColor only resizes and repaints; there is no error check.
				m_BarCodeClass.BarColor = value; 
				PropertyChange(); 
			}
		}

		/// <summary>
		/// バーコードの背景色
		/// </summary>
		public override Color BackColor
		{
			get { return m_BarCodeClass.BackColor; }
			set 
			{ 
				// base.BackColor drives the control's own background and invalidates it, while
				// BarCodeClass receives the same colour for the symbol. The getter returns the
				// BarCodeClass copy, and no PropertyChange runs.
				base.BackColor = value;
				m_BarCodeClass.BackColor = value; 
			}
		}

		/// <summary>
		/// 文字表示のフォントを設定する
		/// </summary>
		public override Font Font
		{
			get { return m_BarCodeClass.Font; }
			set 
			{ 
				// base.Font keeps the control's Font in step with BarCodeClass.Font. No
				// PropertyChange runs here, so any size change from the new font waits for the
				// next OnPaint.
				base.Font = value;
				m_BarCodeClass.Font = value; 
			}
		}

		/// <summary>
		/// グラフィック描画品質
		/// </summary>
		[Browsable(false)]
		public System.Drawing.Text.TextRenderingHint TextRenderingHint
		{
			get { return m_BarCodeClass.TextRenderingHint; }
			// TextRenderingHint and EmfType are stored without SetError or PropertyChange, so
			// changing them triggers no validation, resize or repaint.
			set { m_BarCodeClass.TextRenderingHint = value; }
		}

		/// <summary>
		/// Emfの解像度
		/// </summary>
		[Browsable(false)]
		public System.Drawing.Imaging.EmfType EmfType
		{
			get { return m_BarCodeClass.EmfType; }
			set { m_BarCodeClass.EmfType = value; }
		}

		/// <summary>
		/// 黒バーの補正値
		/// </summary>
		public int BlackBarRevisionValue
		{
			get { return m_BarCodeClass.BlackBarRevisionValue; }
			// Like TextRenderingHint, both revision values are stored without an error check,
			// resize or repaint.
			set { m_BarCodeClass.BlackBarRevisionValue = value; }
		}

		/// <summary>
		/// 白バーの補正値
		/// </summary>
		public int WhiteBarRevisionValue
		{
			get { return m_BarCodeClass.WhiteBarRevisionValue; }
			set { m_BarCodeClass.WhiteBarRevisionValue = value; }
		}

		/// <summary>
		/// バーコードのパターンをByte型配列で指定する
		/// </summary>
		/// <param name="Pattern">フォントのパターン</param>
		/// <example>
		/// BarCodeCtrl1.Type = BarCodectrl.Types.CustomBarCode;
		/// BarCodeCtrl1.SetPattern(new byte[] {0x02, 0x02, 0x05, 0x02, 0x01, 0x01});
		/// BarCodeCtrl1.Value = "0123456";
		/// BarCodeCtrl1.CodeSet = BarCodectrl.CodeSets.CodeSetC;
		/// </example>
		public void SetPattern(byte[] Pattern)
		{
			// Pattern changes skip SetError; only the resize and repaint follow.
			m_BarCodeClass.SetPattern(Pattern); 
			PropertyChange(); 
		}

		/// <summary>
		/// バーコードのパターンをByte型二次元配列で指定する
		/// </summary>
		/// <param name="Pattern">フォントのパターン</param>
		/// <param name="PatternSize">パターンのサイズ</param>
		/// <example>
		/// BarCodeCtrl1.Type = BarCodectrl.Types.CustomBarCode;
		/// BarCodeCtrl1.SetPattern(255, 255, 255, 255, 0, 255, 255, 255, 255);
		/// BarCodeCtrl1.SetMatrixPattern(new Size(1,1));
		/// BarCodeCtrl1.Value = "0";
		/// BarCodeCtrl1.CodeSet = BarCodectrl.CodeSets.CodeSetC;
		/// </example>
		public void SetMatrixPattern(byte[] Pattern, Size PatternSize)
		{
			m_BarCodeClass.SetMatrixPattern(Pattern, PatternSize);
			PropertyChange();
		}

		/// <summary>
		/// Bitmapクラスを作成する
		/// </summary>
		/// <returns>Bitmapクラス</returns>
		public Bitmap GetBitmap()
		{
			// Passes false, so the bitmap is not matched to the DpiX and DpiY settings; the
			// overload below lets the caller ask for that.
			return m_BarCodeClass.GetBitmap(false);
		}

		/// <summary>
		/// Bitmapクラスを作成する
		/// </summary>
		/// <param name="setDpi">プログラム側で設定した解像度に合わせる</param>
		/// <returns>Bitmapクラス</returns>
		public Bitmap GetBitmap(bool setDpi)
		{
			return m_BarCodeClass.GetBitmap(setDpi);
		}

		/// <summary>
		/// Metafileクラスを作成する
		/// </summary>
		/// <returns>Metafileクラス</returns>
		public Metafile GetMetafile()
		{
			// The caller receives the Metafile, and the control keeps no reference to it.
			return m_BarCodeClass.GetMetafile();
		}

		/// <summary>
		/// Metafileを書き出す
		/// </summary>
		/// <param name="strFileName">ファイル名</param>
		/// <returns>常に正常時True</returns>
		public bool SaveMetafile(string strFileName)
		{
			return m_BarCodeClass.SaveMetafile(strFileName);
		}

		/// <summary>
		/// Metafileストリームを書き出す
		/// </summary>
		/// <param name="stream">ストリーム</param>
		/// <returns>常に正常時True</returns>
		public bool SaveMetafile(System.IO.Stream stream)
		{
			return m_BarCodeClass.SaveMetafile(stream);
		}

		/// <summary>
		/// プリンタへ右下に印刷する
		/// </summary>
		/// <returns>常に正常時True</returns>
		public bool PrintBarCode()
		{
			// Position 0,0 and an empty document name are forwarded to the three-argument
			// overload, which is the only one that calls BarCodeClass.
			return PrintBarCode(0, 0, "");
		}

		/// <summary>
		/// プリンタへ指定した位置から印刷する
		/// </summary>
		/// <param name="fx">X位置（単位はピクセル）</param>
		/// <param name="fy">Y位置（単位はピクセル）</param>
		/// <returns>常に正常時True</returns>
		public bool PrintBarCode(float fx, float fy)
		{
			return PrintBarCode(fx, fy, "");
		}

		/// <summary>
		/// プリンタへ右下に印刷する
		/// </summary>
		/// <returns>常に正常時True</returns>
		public bool PrintBarCode(string DocumentName)
		{
			return PrintBarCode(0, 0, DocumentName);
		}

		/// <summary>
		/// プリンタへ描画します。
		/// 本コントロールは、印刷を一切行わないので、
		/// アプリケーション側で印刷処理スレッドの陳腐化させないため、
		/// 必ず印刷終了片わしてください。
		/// </summary>
		/// <param name="fx">X位置（単位はピクセル）</param>
		/// <param name="fy">Y位置（単位はピクセル）</param>
		/// <returns>常に正常時True</returns>
		public bool PrintBarCode(float fx, float fy, string DocumentName)
		{
			// Every print overload ends here, and the result is whatever BarCodeClass.PrintBarCode
			// returns.
			return m_BarCodeClass.PrintBarCode(fx, fy, DocumentName);
		}

		/// <summary>
		/// 指定した単位のバーの高さを取得する
		/// </summary>
		/// <param name="unit">単位</param>
		/// <returns>指定した単位のバーの高さ</returns>
		public float GetScaleHeight(Units unit)
		{
			return m_BarCodeClass.GetScaleHeight(unit);
		}

		/// <summary>
		/// 指定した単位のバーの幅を取得する
		/// </summary>
		/// <param name="unit">単位</param>
		/// <returns>指定した単位のバーの幅</returns> 
		public float GetScaleWidth(Units unit)
		{
			return m_BarCodeClass.GetScaleWidth(unit);
		}

		/// <summary>
		/// 			WM_PAINTメッセージに対するイベント
		/// </summary>
		/// <param name="e">e</param>
		protected override void OnPaint(PaintEventArgs e)
		{
			// バーコードを描画する
			m_BarCodeClass.Draw(e.Graphics, true);
			
			// After drawing, the size is taken from the paint Graphics dpi and truncated. For
			// example, a symbol measured at 151.8 by 60.4 px makes the control 151 by 60.
			SizeF size = m_BarCodeClass.GetBarCodeSize(Units.Pixel, e.Graphics.DpiX, e.Graphics.DpiY);
			// Assigning a different Size raises SizeChanged, whose PropertyChange resizes and
			// invalidates once more. Once the size already matches, assigning it again raises
			// nothing, which ends the cycle.
			this.Size = new Size((int)size.Width, (int)size.Height);
		}

		/// <summary>
		/// サイズ変更時の処理
		/// </summary>
		/// <param name="e"></param>
		protected override void OnSizeChanged(System.EventArgs e)
		{
			base.OnSizeChanged(e);
			// Any outside resize, including the 200 by 100 set in InitializeComponent, is undone
			// because PropertyChange sets the size back to the symbol's.
			PropertyChange();
		}

		/// <summary>
		/// プロパティに変更があったときの処理
		/// </summary>
		protected void PropertyChange()
		{
			// Reading Handle creates the window handle if none exists yet, so this also works
			// during construction; the Graphics is used only for its dpi.
			Graphics g = Graphics.FromHwnd(this.Handle);

			// Truncating to int here matches OnPaint, so both paths compute the same size from the
			// same dpi and don't keep resizing each other.
			SizeF size = m_BarCodeClass.GetBarCodeSize(Units.Pixel, g.DpiX, g.DpiY);
			g.Dispose();
			this.Size = new Size((int)size.Width, (int)size.Height);

			// 再描画
			Invalidate();
		}

		/// <summary>
		/// 例外発生時の処理
		/// </summary>
		private void SetError()
		{
			// Only a non-zero code is reported. If BarCodeClass still holds a code after a later
			// setter that calls this method, the event is raised again.
			ErrorNumbers nErrorNumber = m_BarCodeClass.ErrorNumber;
			if (nErrorNumber != ErrorNumbers.errNoError)
			{
				OnError(new BarCodeEventArgs(nErrorNumber));
			}
		}

		/// <summary>
		/// オブジェクトの内容を初期化
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
			// Only the designer container is disposed here. When disposing is false (the finalizer
			// path), managed members are left alone.
			if( disposing ) {
				if	(components != null) {
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#region コンポーネント デザイナで生成されたコード 

		/// <summary>
		/// デザイナー サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();

			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			BackColor = System.Drawing.Color.White;
			this.ForeColor = System.Drawing.Color.Black;
			this.Name = "BarCodeCtrl";
			this.Size = new System.Drawing.Size(200, 100);
		}
		#endregion
	}
}
