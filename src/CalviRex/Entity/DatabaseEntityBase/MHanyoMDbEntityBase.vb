' Holds every column of an MHanyoM generic-table row: a HanyoCode, a numeric HanyoKey, two
' timestamps, three text and three numeric keys, and five each of text, whole-number, two-decimal
' and short-code content columns. Every numeric column has a companion ToString text property. Its
' setter keeps the raw text and parses it with Decimal.TryParse into the numeric field, so text
' from a form or file can be assigned directly. The link runs one way only: setting a number never
' updates its text, so the two can disagree. Clone copies every field including the texts.
' CloneDbEntityBase copies only the typed columns into a new base instance.
Imports Norroto.West.Core.Entity
Imports Norroto.West.Core.Intfs

Namespace CalviRex.Entity.DatabaseEntityBase
	''' <summary>
	''' データティーブル[MHanyoMDbEntity]エンティティークラス基底クラス
	''' </summary>
	''' <remarks></remarks>
	Public Class MHanyoMDbEntityBase
		Inherits DbEntityBase
		Implements ICloneable


#Region "コンストラクタ定義"

		''' <summary>
		''' Does no set-up, so the string and Nullable columns start as Nothing, and HanyoKey and
		''' the KeyNNumber columns start at 0.
		''' </summary>
		Public Sub New()

		End Sub

#End Region

#Region "プロパティ定義"

		''' <summary>カラム[HanyoCode] 共通コードの型 Type:Char(2)</summary>
		Private _hanyoCode As String
		''' <summary>カラム[HanyoCode] 共通コードの型 Type:Char(2)</summary>
		Public Overridable Property HanyoCode() As String
			Get
				' Returned as stored; the Char(2) size in the column comment is not checked.
				Return Me._hanyoCode
			End Get
			Set(ByVal value As String)
				Me._hanyoCode = value
			End Set
		End Property

		''' <summary>カラム[HanyoKey] 汎用データ連結キー Type:MediumInt(7)</summary>
		Private _hanyoKey As Decimal
		''' <summary>カラム[HanyoKey] 汎用データ連結キー Type:MediumInt(7)</summary>
		Public Overridable Property HanyoKey() As Decimal
			Get
				' A plain Decimal, not Nullable, so an unset key reads 0 and cannot be told apart
				' from a stored 0.
				Return Me._hanyoKey
			End Get
			Set(ByVal value As Decimal)
				' Does not touch HanyoKeyToString: after HanyoKey = 7, that text still returns
				' whatever was last assigned to it, or Nothing.
				Me._hanyoKey = value
			End Set
		End Property

		''' <summary>カラム[HanyoKey] 汎用データ連結キー Type:MediumInt(7)</summary>
		Private _hanyoKeyToString As String
		''' <summary>カラム[HanyoKey] 汎用データ連結キー Type:MediumInt(7)</summary>
		Public Overridable Property HanyoKeyToString() As String
			Get
				' Returns the raw text last assigned, not a formatting of HanyoKey. It can read
				' 'abc' while HanyoKey is 0.
				Return Me._hanyoKeyToString
			End Get
			Set(ByVal value As String)
				' The text is stored before parsing, so the getter later returns exactly what was
				' assigned, including '' or text that failed to parse.
				Me._hanyoKeyToString = value
				If String.IsNullOrEmpty(value) Then
					' Nothing and '' both clear the key to 0, because CType(Nothing, Decimal) is
					' 0D.
					Me._hanyoKey = CType(Nothing, Decimal)
					' Returns early so the parse below only ever sees non-empty text.
					Return
				End If
				Dim decValue As Decimal
				' Decimal.TryParse uses the current culture and NumberStyles.Number. It accepts
				' surrounding spaces, a leading or trailing sign and group separators, but not an
				' exponent. No range check against the MediumInt(7) column is made, so '123456789'
				' is kept as is.
				If Decimal.TryParse(value, decValue) Then
					Me._hanyoKey = decValue
				Else
					' Unparsable text such as 'abc' also yields 0, while HanyoKeyToString still
					' returns 'abc'.
					Me._hanyoKey = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[AddDateTime] データ挿入日時 Type:Char(17)</summary>
		Private _addDateTime As String
		''' <summary>カラム[AddDateTime] データ挿入日時 Type:Char(17)</summary>
		Public Overridable Property AddDateTime() As String
			Get
				' Kept as text with no check of format or of the Char(17) length.
				Return Me._addDateTime
			End Get
			Set(ByVal value As String)
				Me._addDateTime = value
			End Set
		End Property

		''' <summary>カラム[UpdDateTime] データ更新日 Type:Char(8)</summary>
		Private _updDateTime As String
		''' <summary>カラム[UpdDateTime] データ更新日 Type:Char(8)</summary>
		Public Overridable Property UpdDateTime() As String
			Get
				' Plain text; neither the Char(8) length nor any date format is checked.
				Return Me._updDateTime
			End Get
			Set(ByVal value As String)
				Me._updDateTime = value
			End Set
		End Property

		''' <summary>カラム[Key1Char] 連結キー1（文字型） Type:Char(6)</summary>
		Private _key1Char As String
		''' <summary>カラム[Key1Char] 連結キー1（文字型） Type:Char(6)</summary>
		Public Overridable Property Key1Char() As String
			Get
				' Key texts are stored as given; the Char(6) size is not enforced here.
				Return Me._key1Char
			End Get
			Set(ByVal value As String)
				Me._key1Char = value
			End Set
		End Property

		''' <summary>カラム[Key2Char] 連結キー2（文字型） Type:Char(6)</summary>
		Private _key2Char As String
		''' <summary>カラム[Key2Char] 連結キー2（文字型） Type:Char(6)</summary>
		Public Overridable Property Key2Char() As String
			Get
				Return Me._key2Char
			End Get
			Set(ByVal value As String)
				Me._key2Char = value
			End Set
		End Property

		''' <summary>カラム[Key3Char] 連結キー3（文字型） Type:Char(6)</summary>
		Private _key3Char As String
		''' <summary>カラム[Key3Char] 連結キー3（文字型） Type:Char(6)</summary>
		Public Overridable Property Key3Char() As String
			Get
				Return Me._key3Char
			End Get
			Set(ByVal value As String)
				Me._key3Char = value
			End Set
		End Property

		''' <summary>カラム[Key1Number] 連結キー1（数値型） Type:Decimal(18,0)</summary>
		Private _key1Number As Decimal
		''' <summary>カラム[Key1Number] 連結キー1（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key1Number() As Decimal
			Get
				' Non-nullable like HanyoKey; the Decimal(18,0) scale is not applied, so a
				' fraction such as 1.5 is kept as assigned.
				Return Me._key1Number
			End Get
			Set(ByVal value As Decimal)
				' Does not update Key1NumberToString, so the text and the number can differ
				' afterwards.
				Me._key1Number = value
			End Set
		End Property

		''' <summary>カラム[Key1Number] 連結キー1（数値型） Type:Decimal(18,0)</summary>
		Private _key1NumberToString As String
		''' <summary>カラム[Key1Number] 連結キー1（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key1NumberToString() As String
			Get
				' Returns the raw text last assigned, not a formatting of Key1Number.
				Return Me._key1NumberToString
			End Get
			Set(ByVal value As String)
				' Kept before parsing so the getter returns exactly the assigned text, even when
				' it does not parse.
				Me._key1NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' An empty or Nothing text sets Key1Number to 0, the same value a real '0'
					' gives.
					Me._key1Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				' For example, '  42 ' gives 42 because NumberStyles.Number allows surrounding
				' white space, and '3-' gives -3 because a trailing sign is allowed.
				If Decimal.TryParse(value, decValue) Then
					Me._key1Number = decValue
				Else
					' For example, '1e3' fails because exponents are not allowed, so Key1Number
					' becomes 0 while the text stays '1e3'.
					Me._key1Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Key2Number] 連結キー2（数値型） Type:Decimal(18,0)</summary>
		Private _key2Number As Decimal
		''' <summary>カラム[Key2Number] 連結キー2（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key2Number() As Decimal
			Get
				' Non-nullable; an unset value reads 0.
				Return Me._key2Number
			End Get
			Set(ByVal value As Decimal)
				Me._key2Number = value
			End Set
		End Property

		''' <summary>カラム[Key2Number] 連結キー2（数値型） Type:Decimal(18,0)</summary>
		Private _key2NumberToString As String
		''' <summary>カラム[Key2Number] 連結キー2（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key2NumberToString() As String
			Get
				Return Me._key2NumberToString
			End Get
			Set(ByVal value As String)
				' Same parse rule as Key1NumberToString: the text is always kept, and the number
				' becomes the parsed value or 0.
				Me._key2NumberToString = value
				If String.IsNullOrEmpty(value) Then
					Me._key2Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._key2Number = decValue
				Else
					' Text of thirty digits exceeds Decimal's range, so TryParse fails and
					' Key2Number becomes 0 instead of throwing.
					Me._key2Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Key3Number] 連結キー3（数値型） Type:Decimal(18,0)</summary>
		Private _key3Number As Decimal
		''' <summary>カラム[Key3Number] 連結キー3（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key3Number() As Decimal
			Get
				' Non-nullable; an unset value reads 0.
				Return Me._key3Number
			End Get
			Set(ByVal value As Decimal)
				Me._key3Number = value
			End Set
		End Property

		''' <summary>カラム[Key3Number] 連結キー3（数値型） Type:Decimal(18,0)</summary>
		Private _key3NumberToString As String
		''' <summary>カラム[Key3Number] 連結キー3（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Key3NumberToString() As String
			Get
				Return Me._key3NumberToString
			End Get
			Set(ByVal value As String)
				' Same parse rule as the other key texts; an empty text gives 0.
				Me._key3NumberToString = value
				If String.IsNullOrEmpty(value) Then
					Me._key3Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				' Under a culture whose group separator is '.', such as German, '1.005' parses to
				' 1005, not 1.005.
				If Decimal.TryParse(value, decValue) Then
					Me._key3Number = decValue
				Else
					Me._key3Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo1Char] 内容1（文字型） Type:Char(20)</summary>
		Private _naiyo1Char As String
		''' <summary>カラム[Naiyo1Char] 内容1（文字型） Type:Char(20)</summary>
		Public Overridable Property Naiyo1Char() As String
			Get
				' Content texts are stored as given; the Char(20) size is not enforced.
				Return Me._naiyo1Char
			End Get
			Set(ByVal value As String)
				Me._naiyo1Char = value
			End Set
		End Property

		''' <summary>カラム[Naiyo2Char] 内容2（文字型） Type:Char(20)</summary>
		Private _naiyo2Char As String
		''' <summary>カラム[Naiyo2Char] 内容2（文字型） Type:Char(20)</summary>
		Public Overridable Property Naiyo2Char() As String
			Get
				Return Me._naiyo2Char
			End Get
			Set(ByVal value As String)
				Me._naiyo2Char = value
			End Set
		End Property

		''' <summary>カラム[Naiyo3Char] 内容3（文字型） Type:Char(20)</summary>
		Private _naiyo3Char As String
		''' <summary>カラム[Naiyo3Char] 内容3（文字型） Type:Char(20)</summary>
		Public Overridable Property Naiyo3Char() As String
			Get
				Return Me._naiyo3Char
			End Get
			Set(ByVal value As String)
				Me._naiyo3Char = value
			End Set
		End Property

		''' <summary>カラム[Naiyo4Char] 内容4（文字型） Type:Char(20)</summary>
		Private _naiyo4Char As String
		''' <summary>カラム[Naiyo4Char] 内容4（文字型） Type:Char(20)</summary>
		Public Overridable Property Naiyo4Char() As String
			Get
				Return Me._naiyo4Char
			End Get
			Set(ByVal value As String)
				Me._naiyo4Char = value
			End Set
		End Property

		''' <summary>カラム[Naiyo5Char] 内容5（文字型） Type:Char(20)</summary>
		Private _naiyo5Char As String
		''' <summary>カラム[Naiyo5Char] 内容5（文字型） Type:Char(20)</summary>
		Public Overridable Property Naiyo5Char() As String
			Get
				Return Me._naiyo5Char
			End Get
			Set(ByVal value As String)
				Me._naiyo5Char = value
			End Set
		End Property

		''' <summary>カラム[Naiyo1Number] 内容1（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo1Number As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo1Number] 内容1（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo1Number() As Nullable(Of Decimal)
			Get
				' Nullable, unlike the key numbers, so Nothing can mean no value. The text setter
				' below never produces Nothing, only a number or 0.
				Return Me._naiyo1Number
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				' Does not update Naiyo1NumberToString, so a value set here is not reflected in
				' that text.
				Me._naiyo1Number = value
			End Set
		End Property

		''' <summary>カラム[Naiyo1Number] 内容1（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo1NumberToString As String
		''' <summary>カラム[Naiyo1Number] 内容1（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo1NumberToString() As String
			Get
				' Returns the raw text last assigned, not a formatting of Naiyo1Number.
				Return Me._naiyo1NumberToString
			End Get
			Set(ByVal value As String)
				' Stored before parsing, so text such as 'True' that fails to parse is still
				' returned by the getter.
				Me._naiyo1NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' CType(Nothing, Decimal) is 0D before it reaches the Nullable field. An empty
					' text therefore leaves Naiyo1Number with HasValue True and value 0, not
					' Nothing.
					Me._naiyo1Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					' For example, '12.7' is stored as 12.7 even though the column comment gives
					' Decimal(18,0); no rounding happens here.
					Me._naiyo1Number = decValue
				Else
					' Unparsable text also gives 0 with HasValue True, the same result as an empty
					' text.
					Me._naiyo1Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo2Number] 内容2（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo2Number As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo2Number] 内容2（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo2Number() As Nullable(Of Decimal)
			Get
				' Nullable; Nothing survives only if this property is set directly, since the text
				' setter always produces a value.
				Return Me._naiyo2Number
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo2Number = value
			End Set
		End Property

		''' <summary>カラム[Naiyo2Number] 内容2（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo2NumberToString As String
		''' <summary>カラム[Naiyo2Number] 内容2（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo2NumberToString() As String
			Get
				Return Me._naiyo2NumberToString
			End Get
			Set(ByVal value As String)
				Me._naiyo2NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo2Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					' For example, '-8' gives -8 and '1,000' gives 1000 under a culture using ','
					' as the group separator.
					Me._naiyo2Number = decValue
				Else
					Me._naiyo2Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo3Number] 内容3（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo3Number As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo3Number] 内容3（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo3Number() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo3Number
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo3Number = value
			End Set
		End Property

		''' <summary>カラム[Naiyo3Number] 内容3（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo3NumberToString As String
		''' <summary>カラム[Naiyo3Number] 内容3（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo3NumberToString() As String
			Get
				Return Me._naiyo3NumberToString
			End Get
			Set(ByVal value As String)
				Me._naiyo3NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo3Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo3Number = decValue
				Else
					' Unparsable text gives 0 while Naiyo3NumberToString keeps the original text.
					Me._naiyo3Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo4Number] 内容4（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo4Number As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo4Number] 内容4（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo4Number() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo4Number
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo4Number = value
			End Set
		End Property

		''' <summary>カラム[Naiyo4Number] 内容4（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo4NumberToString As String
		''' <summary>カラム[Naiyo4Number] 内容4（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo4NumberToString() As String
			Get
				Return Me._naiyo4NumberToString
			End Get
			Set(ByVal value As String)
				Me._naiyo4NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo4Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo4Number = decValue
				Else
					Me._naiyo4Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo5Number] 内容5（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo5Number As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo5Number] 内容5（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo5Number() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo5Number
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo5Number = value
			End Set
		End Property

		''' <summary>カラム[Naiyo5Number] 内容5（数値型） Type:Decimal(18,0)</summary>
		Private _naiyo5NumberToString As String
		''' <summary>カラム[Naiyo5Number] 内容5（数値型） Type:Decimal(18,0)</summary>
		Public Overridable Property Naiyo5NumberToString() As String
			Get
				Return Me._naiyo5NumberToString
			End Get
			Set(ByVal value As String)
				Me._naiyo5NumberToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo5Number = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo5Number = decValue
				Else
					Me._naiyo5Number = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo1Float] 内容1（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo1Float As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo1Float] 内容1（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo1Float() As Nullable(Of Decimal)
			Get
				' Nullable like the NaiyoNNumber columns; the Decimal(18,2) scale is not applied,
				' so 1.005 stays 1.005.
				Return Me._naiyo1Float
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				' Does not update Naiyo1FloatToString, so the text and the number can differ
				' afterwards.
				Me._naiyo1Float = value
			End Set
		End Property

		''' <summary>カラム[Naiyo1Float] 内容1（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo1FloatToString As String
		''' <summary>カラム[Naiyo1Float] 内容1（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo1FloatToString() As String
			Get
				' Returns the raw text last assigned, not a formatting of Naiyo1Float.
				Return Me._naiyo1FloatToString
			End Get
			Set(ByVal value As String)
				Me._naiyo1FloatToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0 with HasValue True, not Nothing.
					Me._naiyo1Float = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				' Parsing uses the current culture: '2,50' gives 2.50 where ',' is the decimal
				' separator, but 250 where ',' is the group separator.
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo1Float = decValue
				Else
					' Unparsable text gives 0, while the text property keeps what was assigned.
					Me._naiyo1Float = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo2Float] 内容2（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo2Float As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo2Float] 内容2（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo2Float() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo2Float
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo2Float = value
			End Set
		End Property

		''' <summary>カラム[Naiyo2Float] 内容2（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo2FloatToString As String
		''' <summary>カラム[Naiyo2Float] 内容2（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo2FloatToString() As String
			Get
				Return Me._naiyo2FloatToString
			End Get
			Set(ByVal value As String)
				Me._naiyo2FloatToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo2Float = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo2Float = decValue
				Else
					Me._naiyo2Float = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo3Float] 内容3（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo3Float As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo3Float] 内容3（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo3Float() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo3Float
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo3Float = value
			End Set
		End Property

		''' <summary>カラム[Naiyo3Float] 内容3（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo3FloatToString As String
		''' <summary>カラム[Naiyo3Float] 内容3（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo3FloatToString() As String
			Get
				Return Me._naiyo3FloatToString
			End Get
			Set(ByVal value As String)
				Me._naiyo3FloatToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo3Float = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo3Float = decValue
				Else
					Me._naiyo3Float = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo4Float] 内容4（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo4Float As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo4Float] 内容4（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo4Float() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo4Float
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo4Float = value
			End Set
		End Property

		''' <summary>カラム[Naiyo4Float] 内容4（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo4FloatToString As String
		''' <summary>カラム[Naiyo4Float] 内容4（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo4FloatToString() As String
			Get
				Return Me._naiyo4FloatToString
			End Get
			Set(ByVal value As String)
				Me._naiyo4FloatToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo4Float = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo4Float = decValue
				Else
					Me._naiyo4Float = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo5Float] 内容5（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo5Float As Nullable(Of Decimal)
		''' <summary>カラム[Naiyo5Float] 内容5（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo5Float() As Nullable(Of Decimal)
			Get
				' Nullable; only a direct assignment can set Nothing.
				Return Me._naiyo5Float
			End Get
			Set(ByVal value As Nullable(Of Decimal))
				Me._naiyo5Float = value
			End Set
		End Property

		''' <summary>カラム[Naiyo5Float] 内容5（少数型） Type:Decimal(18,2)</summary>
		Private _naiyo5FloatToString As String
		''' <summary>カラム[Naiyo5Float] 内容5（少数型） Type:Decimal(18,2)</summary>
		Public Overridable Property Naiyo5FloatToString() As String
			Get
				Return Me._naiyo5FloatToString
			End Get
			Set(ByVal value As String)
				Me._naiyo5FloatToString = value
				If String.IsNullOrEmpty(value) Then
					' Empty or Nothing text gives 0, not Nothing.
					Me._naiyo5Float = CType(Nothing, Decimal)
					Return
				End If
				Dim decValue As Decimal
				If Decimal.TryParse(value, decValue) Then
					Me._naiyo5Float = decValue
				Else
					Me._naiyo5Float = CType(Nothing, Decimal)
				End If
			End Set
		End Property

		''' <summary>カラム[Naiyo1Kbn] 内容1区分 Type:VarChar(5)</summary>
		Private _naiyo1Kbn As String
		''' <summary>カラム[Naiyo1Kbn] 内容1区分 Type:VarChar(5)</summary>
		Public Overridable Property Naiyo1Kbn() As String
			Get
				' Plain text with no check of content or of the VarChar(5) length.
				Return Me._naiyo1Kbn
			End Get
			Set(ByVal value As String)
				Me._naiyo1Kbn = value
			End Set
		End Property

		''' <summary>カラム[Naiyo2Kbn] 内容2区分 Type:VarChar(5)</summary>
		Private _naiyo2Kbn As String
		''' <summary>カラム[Naiyo2Kbn] 内容2区分 Type:VarChar(5)</summary>
		Public Overridable Property Naiyo2Kbn() As String
			Get
				Return Me._naiyo2Kbn
			End Get
			Set(ByVal value As String)
				Me._naiyo2Kbn = value
			End Set
		End Property

		''' <summary>カラム[Naiyo3Kbn] 内容3区分 Type:VarChar(5)</summary>
		Private _naiyo3Kbn As String
		''' <summary>カラム[Naiyo3Kbn] 内容3区分 Type:VarChar(5)</summary>
		Public Overridable Property Naiyo3Kbn() As String
			Get
				Return Me._naiyo3Kbn
			End Get
			Set(ByVal value As String)
				Me._naiyo3Kbn = value
			End Set
		End Property

		''' <summary>カラム[Naiyo4Kbn] 内容4区分 Type:VarChar(5)</summary>
		Private _naiyo4Kbn As String
		''' <summary>カラム[Naiyo4Kbn] 内容4区分 Type:VarChar(5)</summary>
		Public Overridable Property Naiyo4Kbn() As String
			Get
				Return Me._naiyo4Kbn
			End Get
			Set(ByVal value As String)
				Me._naiyo4Kbn = value
			End Set
		End Property

		''' <summary>カラム[Naiyo5Kbn] 内容5区分 Type:VarChar(5)</summary>
		Private _naiyo5Kbn As String
		''' <summary>カラム[Naiyo5Kbn] 内容5区分 Type:VarChar(5)</summary>
		Public Overridable Property Naiyo5Kbn() As String
			Get
				Return Me._naiyo5Kbn
			End Get
			Set(ByVal value As String)
				Me._naiyo5Kbn = value
			End Set
		End Property


#End Region

#Region " クローン処理定義 "

		'****************************************************
		' Function   : IClonable インターフェース実装
		'            : プロパティ値転送クラス用の浅いコピー
		' Argument   : 
		' Return     : クラス
		' IL         : 
		' CallerSub  : 
		' CreateDate : 2013.02.24
		'****************************************************
		Public Overridable Function Clone() As Object Implements ICloneable.Clone

			' 浅いコピーを実行する
			Return Me.MemberwiseClone()
		End Function

		'****************************************************
		' Function   : 自身を複製
		' Argument   : 
		' Return     : クラス
		' IL         : 
		' CallerSub  : 
		' CreateDate : 2013.02.24
		'****************************************************
		Public Function CloneDbEntityBase() As MHanyoMDbEntityBase

			' Builds a base-type instance, so a copy of a derived object such as a grid wrapper
			' loses its subclass type. Clone keeps the type and every field.
			Dim copy_class As New MHanyoMDbEntityBase()

			' Only typed columns are copied. HanyoKeyToString and every NumberToString and
			' FloatToString text stay Nothing in the copy, even though the numbers match the
			' source.
			copy_class.HanyoCode = Me.HanyoCode                  ' 共通コードの型
			copy_class.HanyoKey = Me.HanyoKey                    ' 汎用データ連結キー
			copy_class.AddDateTime = Me.AddDateTime              ' データ挿入日時
			copy_class.UpdDateTime = Me.UpdDateTime              ' データ更新日
			copy_class.Key1Char = Me.Key1Char                    ' 連結キー1（文字型）
			copy_class.Key2Char = Me.Key2Char                    ' 連結キー2（文字型）
			copy_class.Key3Char = Me.Key3Char                    ' 連結キー3（文字型）
			copy_class.Key1Number = Me.Key1Number                ' 連結キー1（数値型）
			copy_class.Key2Number = Me.Key2Number                ' 連結キー2（数値型）
			copy_class.Key3Number = Me.Key3Number                ' 連結キー3（数値型）
			copy_class.Naiyo1Char = Me.Naiyo1Char                ' 内容1（文字型）
			copy_class.Naiyo2Char = Me.Naiyo2Char                ' 内容2（文字型）
			copy_class.Naiyo3Char = Me.Naiyo3Char                ' 内容3（文字型）
			copy_class.Naiyo4Char = Me.Naiyo4Char                ' 内容4（文字型）
			copy_class.Naiyo5Char = Me.Naiyo5Char                ' 内容5（文字型）
			' Copied through the Nullable properties, so a Nothing number stays Nothing in the
			' copy rather than becoming 0.
			copy_class.Naiyo1Number = Me.Naiyo1Number            ' 内容1（数値型）
			copy_class.Naiyo2Number = Me.Naiyo2Number            ' 内容2（数値型）
			copy_class.Naiyo3Number = Me.Naiyo3Number            ' 内容3（数値型）
			copy_class.Naiyo4Number = Me.Naiyo4Number            ' 内容4（数値型）
			copy_class.Naiyo5Number = Me.Naiyo5Number            ' 内容5（数値型）
			copy_class.Naiyo1Float = Me.Naiyo1Float              ' 内容1（少数型）
			copy_class.Naiyo2Float = Me.Naiyo2Float              ' 内容2（少数型）
			copy_class.Naiyo3Float = Me.Naiyo3Float              ' 内容3（少数型）
			copy_class.Naiyo4Float = Me.Naiyo4Float              ' 内容4（少数型）
			copy_class.Naiyo5Float = Me.Naiyo5Float              ' 内容5（少数型）
			copy_class.Naiyo1Kbn = Me.Naiyo1Kbn                  ' 内容1区分
			copy_class.Naiyo2Kbn = Me.Naiyo2Kbn                  ' 内容2区分
			copy_class.Naiyo3Kbn = Me.Naiyo3Kbn                  ' 内容3区分
			copy_class.Naiyo4Kbn = Me.Naiyo4Kbn                  ' 内容4区分
			copy_class.Naiyo5Kbn = Me.Naiyo5Kbn                  ' 内容5区分
			Return copy_class
		End Function

#End Region

	End Class
End Namespace
