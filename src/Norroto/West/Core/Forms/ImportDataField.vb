' Describes one field of an imported record for the designer: its name and caption, whether it is
' skipped, how it is trimmed, and the checks set for its value. The checks cover a type rule from
' ErrorCheckTypeList, a numeric sign flag and digit limits, a required flag, a min/max range in
' four inclusive or exclusive forms, and length limits. ColIndex can be read by any code but set
' only inside the assembly or by derived classes. Every member is a stored setting; the class
' itself runs no check.
Imports System.Drawing.Design
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

Public Class ImportDataField

    ''' <summary>
    ''' Members carry explicit numbers. None = 0 is both the zero value and the initial value, so an
    ''' unassigned field selects no type check.
    ''' </summary>
    Public Enum ErrorCheckTypeList
        None = 0            'チェックなし
        Number = 1          '整数
        Numeric = 2         '小数表現を含む数値計
        NarrowChar = 3      '半角文字
        WideChar = 4        '全角文字
        LowerNarrowChar = 5 '半角小文字
        UpperNarrowChar = 6 '半角大文字
        ''' <summary>
        ''' Members 7 and 8 take dates with a separator between the parts, while 11 and 12 cover the
        ''' same layouts without one, so YYYY/MM/DD and YYYYMMDD fall under different members.
        ''' </summary>
        DateYYYYMMDD = 7    '日付（YYYYMMDD）区切り文字付き
        DateYYYYMM = 8      '日付（YYYYMM）区切り文字付き
        TelHaihun = 9       '電話番号(ハイフン区切り）
        ZipHaihun = 10      '郵便番号(ハイフン区切り）
        UnFormatDateYYYYMMDD = 11    '日付（YYYYMMDD）区切り文字なし
        UnFormatDateYYYYMM = 12      '日付（YYYYMM）区切り文字なし
    End Enum
    Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
    ''' <summary>
    ''' The string "None" in DefaultValue is converted through the enum's type converter, so it must
    ''' stay a valid member name and match the field's initial value.
    ''' </summary>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(GetType(ErrorCheckTypeList), "None")>
    <System.ComponentModel.Description("エラーチェックの動作を設定します。設定値の詳しい内容は、[ Norroto.West.Core.Forms.ImportDataField.ErrorCheckTypeList ]を参照してください。")>
    Public Property ErrorCheckType() As ErrorCheckTypeList
        Get
            Return _errorCheckType
        End Get
        Set(ByVal value As ErrorCheckTypeList)
            _errorCheckType = value
        End Set
    End Property

    ''' <summary>
    ''' This flag and the two digit limits below are stored apart from ErrorCheckType, so setting
    ''' them does not change which check is selected; both digit limits start at zero.
    ''' </summary>
    Private _isNumericMinus As Boolean = False
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("エラーチェックでNumericが選択されている場合にマイナスを許可す場合はTrueを設定します。")>
    Public Property IsNumericMinus() As Boolean
        Get
            Return _isNumericMinus
        End Get
        Set(ByVal value As Boolean)
            _isNumericMinus = value
        End Set
    End Property

    Private _maxNumericSeisu As Integer = 0
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される整数部の桁数を設定します。")>
    Public Property MaxNumericSeisu() As Integer
        Get
            Return _maxNumericSeisu
        End Get
        Set(ByVal value As Integer)
            _maxNumericSeisu = value
        End Set
    End Property

    Private _maxNumericSyosu As Integer = 0
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される小数部の桁数を設定します。")>
    Public Property MaxNumericSyosu() As Integer
        Get
            Return _maxNumericSyosu
        End Get
        Set(ByVal value As Integer)
            _maxNumericSyosu = value
        End Set
    End Property

    Private _isMustInput As Boolean = False
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("必須入力チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。")>
    Public Property IsMustInput() As Boolean
        Get
            Return _isMustInput
        End Get
        Set(ByVal value As Boolean)
            _isMustInput = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as strings, so a bound can be held whatever the check type. An empty string is both the
    ''' initial value and the DefaultValue.
    ''' </summary>
    Private _rangeMinValue As String = ""
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("入力可能な最小値を設定します。未入力の場合は最小値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。")>
    Public Property RangeMinValue() As String
        Get
            Return _rangeMinValue
        End Get
        Set(ByVal value As String)
            _rangeMinValue = value
        End Set
    End Property

    Private _rangeMaxValue As String = ""
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("入力可能な最大値を設定します。未入力の場合は最大値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。")>
    Public Property RangeMaxValue() As String
        Get
            Return _rangeMaxValue
        End Get
        Set(ByVal value As String)
            _rangeMaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Each name pairs a lower-bound word with an upper-bound word: Over includes the minimum and
    ''' Up excludes it, while Under includes the maximum and Down excludes it. With bounds 1 and 10,
    ''' OverToDown reads as 1 &lt;= value &lt; 10.
    ''' </summary>
    Public Enum RangeCheckTypeList
        OverToUnder = 0             '以上～以下
        OverToDown = 1              '以上～未満
        UpToUnder = 2               'より大きく～以下
        UpToDown = 3                'より大きく～未満
    End Enum
    Private _rangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(GetType(RangeCheckTypeList), "OverToUnder")>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("範囲チェックの種別を設定します(以上、以下など)。")>
    Public Property RangeCheckType() As RangeCheckTypeList
        Get
            Return _rangeCheckType
        End Get
        Set(ByVal value As RangeCheckTypeList)
            _rangeCheckType = value
        End Set
    End Property

    ''' <summary>
    ''' True is both the field initializer and the DefaultValue, so the designer writes this only
    ''' when it is set to False.
    ''' </summary>
    Private _isLengthSJis As Boolean = True
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("LengthチェックをSJISとする場合はTrueを設定してください。")>
    Public Property IsLengthSJis() As Boolean
        Get
            Return _isLengthSJis
        End Get
        Set(ByVal value As Boolean)
            _isLengthSJis = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MaxValue is the largest Integer, so an untouched field sets no practical upper
    ''' limit; the DefaultValue attribute carries the same constant.
    ''' </summary>
    Private _maxLength As Integer = Integer.MaxValue
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(Integer.MaxValue)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("最大入力桁数を設定します。")>
    Public Property MaxLength() As Integer
        Get
            Return _maxLength
        End Get
        Set(ByVal value As Integer)
            _maxLength = value
        End Set
    End Property

    ''' <summary>
    ''' Zero is the initial value and the DefaultValue. Together with MaxLength's Integer.MaxValue,
    ''' the untouched pair spans every non-negative length.
    ''' </summary>
    Private _minLength As Integer = 0
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("エラーチェック")>
    <System.ComponentModel.Description("最大入力桁数を設定します。")>
    Public Property MinLength() As Integer
        Get
            Return _minLength
        End Get
        Set(ByVal value As Integer)
            _minLength = value
        End Set
    End Property

    ''' <summary>
    ''' An empty string is the unset state; the value is kept as given, with no check against any
    ''' property.
    ''' </summary>
    Private _fieldName As String = ""
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("その他")>
    <System.ComponentModel.Description("フィールド識別名(バインド先のプロパティ名を兼ねる)を設定します。")>
    Public Property FieldName() As String
        Get
            Return _fieldName
        End Get
        Set(ByVal value As String)
            _fieldName = value
        End Set
    End Property

    Private _viewName As String = ""
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("設定")>
    <System.ComponentModel.Description("エラー表示などで使用される項目の論理名を設定します")>
    Public Property ViewName() As String
        Get
            Return _viewName
        End Get
        Set(ByVal value As String)
            _viewName = value
        End Set
    End Property

    Private _isFiller As Boolean = False
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Category("設定")>
    <System.ComponentModel.Description("読み飛ばし項目とする場合はTrueを設定します")>
    Public Property IsFiller() As Boolean
        Get
            Return _isFiller
        End Get
        Set(ByVal value As Boolean)
            _isFiller = value
        End Set
    End Property

    ''' <summary>
    ''' Protected Friend on the setter lets code in this assembly or a derived class assign the
    ''' position. Elsewhere the property is read-only, and Browsable(False) keeps it out of the
    ''' grid. It starts at zero before any assignment.
    ''' </summary>
    Private _colIndex As Integer = 0
    <System.ComponentModel.Browsable(False)>
    Public Property ColIndex() As Integer
        Get
            Return _colIndex
        End Get
        Protected Friend Set(ByVal value As Integer)
            _colIndex = value
        End Set
    End Property

    ''' <summary>
    ''' The type and its None member are declared in ImportDataSetting. The DefaultValue string
    ''' "None" must name the same member as this initializer.
    ''' </summary>
    Private _fieldTrim As ImportDataSetting.FieldTrimType = ImportDataSetting.FieldTrimType.None
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(GetType(ImportDataSetting.FieldTrimType), "None")>
    <System.ComponentModel.Category("ＣＳＶ／固定長")>
    <System.ComponentModel.Description("フィールドに対して自動でTrimを実行するかを設定します。Trimされる文字は、全角／半角スペースです。[ ImportDataSetting.FieldsTrim ]でTrimが実行された後で実行さる設定となります。")>
    Public Property FieldTrim() As ImportDataSetting.FieldTrimType
        Get
            Return _fieldTrim
        End Get
        Set(ByVal value As ImportDataSetting.FieldTrimType)
            _fieldTrim = value
        End Set
    End Property


End Class

End Namespace
