' Holds one row of a work table for postal-code lookup: a row index, a listed postal code and
' address, a result text, and a generated seven-digit code and address. Every field is a String
' with a plain property and no conversion, checks or links between fields.
Namespace CalviRex.Entity.WorkEntity
    ''' <summary>
    ''' 郵便番号検索用ワークテーブル999のエンティティ
    ''' </summary>
    ''' <remarks></remarks>
    Public Class WkEntity999
		''' <summary>
		''' Kept as text, not a number, so no parsing or range check happens here, and '' and
		''' Nothing stay distinct.
		''' </summary>
		Private _rowIdx As String                                                           '行IDX
		Private _zipCode As String                                                          '郵便番号(リスト)
		Private _address As String                                                          '住所(リスト)
		''' <summary>
		''' Free text; this class gives it no set of allowed values.
		''' </summary>
		Private _result As String                                                           '判定結果
		''' <summary>
		''' Set independently of _zipCode; nothing here derives one from the other, so keeping them
		''' in step is up to the code that fills the row.
		''' </summary>
		Private _yubin7Zip As String                                                        '郵便番号7生成
		''' <summary>
		''' Likewise independent of _address; assigning one never changes the other.
		''' </summary>
		Private _yubin7Addr As String                                                       '住所生成
		''' <summary>行IDXプロパティ </summary>
		Public Property RowIdx() As String                                                  '行IDX
			Get
				Return Me._rowIdx
			End Get
			Set(ByVal value As String)
				Me._rowIdx = value
			End Set
		End Property

		''' <summary>郵便番号プロパティ </summary>
		Public Property ZipCode() As String                                                 '郵便番号
			Get
				Return Me._zipCode
			End Get
			Set(ByVal value As String)
				Me._zipCode = value
			End Set
		End Property
		''' <summary>住所プロパティ </summary>
		Public Property Address() As String                                                '住所
			Get
				Return Me._address
			End Get
			Set(ByVal value As String)
				Me._address = value
			End Set
		End Property
		''' <summary>判定結果プロパティ </summary>
		Public Property Result() As String                                                  '判定結果
			Get
				Return Me._result
			End Get
			Set(ByVal value As String)
				Me._result = value
			End Set
		End Property


		''' <summary>郵便番号７桁プロパティ </summary>
		Public Property Yubin7Zip() As String                                               '郵便番号７桁
			Get
				Return Me._yubin7Zip
			End Get
			Set(ByVal value As String)
				Me._yubin7Zip = value
			End Set
		End Property

		''' <summary>生成住所プロパティ </summary>
		Public Property Yubin7Addr() As String                                             '生成住所
			Get
				Return Me._yubin7Addr
			End Get
			Set(ByVal value As String)
				Me._yubin7Addr = value
			End Set
		End Property

	End Class
End Namespace
