' Wraps one MHanyoM generic-table row for a grid, exposing Naiyo1Char to Naiyo4Char as text
' properties and the first three Naiyo number texts as check-box style flags. Each flag getter
' passes the stored text through SetCheckSelect, which folds it to 'True' or 'False', and writes
' the result back before returning it. This class's SetMhanyoMDbEntity also copies the Naiyo
' NumberToString texts. Because those setters re-derive the numeric columns as they are assigned,
' the order of its copies decides the final numbers.
Imports CalviRex.Entity.DatabaseEntity

Namespace CalviRex.Entity.BoundaryEntity
	''' <summary>
	''' DB504運賃グリッド用該当クラス
	'''  ※運賃マスタテーブルデータ
	''' </summary>
	''' <remarks></remarks>
	Public Class BnEntity804UnchinGrid
		Inherits MHanyoMDbEntity
		Sub New()

		End Sub
		''' <summary>
		''' Copies the source row through SetMhanyoMDbEntity; a Nothing argument fails with
		''' NullReferenceException there.
		''' </summary>
		Sub New(ByVal entity As MHanyoMDbEntity)
			Me.SetMhanyoMDbEntity(entity)
		End Sub

		Public Overridable Property UnchinSksCode() As String
			Get
				Return Me.Naiyo1Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo1Char = value
			End Set
		End Property

		Public Overridable Property UnchinSksCodeEda() As String
			Get
				Return Me.Naiyo2Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo2Char = value
			End Set
		End Property

		Public Overridable Property UnchinSksName() As String
			Get
				Return Me.Naiyo3Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo3Char = value
			End Set
		End Property

		Public Overridable Property UnchinKanriBango() As String
			Get
				Return Me.Naiyo4Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo4Char = value
			End Set
		End Property

		Public Overridable Property EmMoneyFlg() As String
			Get
				' Reading has a side effect: the normalized text is stored back through
				' Naiyo1NumberToString. That setter cannot parse 'True' or 'False' as a number, so
				' it sets Naiyo1Number to 0. For example, a stored text of '1' reads as 'True' and
				' leaves Naiyo1Number at 0.
				Me.Naiyo1NumberToString = SetCheckSelect(Me.Naiyo1NumberToString)
				Return Me.Naiyo1NumberToString
			End Get
			Set(ByVal value As String)
				' Stores the text as given; it is normalized only on the next read.
				Me.Naiyo1NumberToString = value
			End Set
		End Property

		Public Overridable Property CollectFlg() As String
			Get
				' Same read-time normalization and write-back as EmMoneyFlg, here on
				' Naiyo2NumberToString and Naiyo2Number.
				Me.Naiyo2NumberToString = SetCheckSelect(Me.Naiyo2NumberToString)
				Return Me.Naiyo2NumberToString
			End Get
			Set(ByVal value As String)
				Me.Naiyo2NumberToString = value
			End Set
		End Property

		Public Overridable Property CardPaymentFlg() As String
			Get
				' Same read-time normalization and write-back, here on Naiyo3NumberToString and
				' Naiyo3Number.
				Me.Naiyo3NumberToString = SetCheckSelect(Me.Naiyo3NumberToString)
				Return Me.Naiyo3NumberToString
			End Get
			Set(ByVal value As String)
				Me.Naiyo3NumberToString = value
			End Set
		End Property
		''' <summary>
		''' チェック利用の項目にNullが設定されっている場合、デフォルト値を設定します。
		''' </summary>
		''' <param name="strValue">変更対象値</param>
		''' <returns>変換した値</returns>
		''' <remarks></remarks>
		Private Function SetCheckSelect(ByVal strValue As String) As String
			' Returns 'False' for Nothing, '', 'False' or '0', and 'True' for anything else. So
			' '1', '5', 'True' and ' 0' all give 'True'.
			Dim strResult As String = ""
			'プロパティの値がNull、空の場合、デフォルト値を設定
			If (Not IsNothing(strValue)) Then
				If (strValue = "") Then
					strResult = Boolean.FalseString
					Return strResult
				End If
				' Lets a value already normalized by an earlier read stay 'False'. An earlier
				' 'True' falls through to the last line and stays 'True'.
				If strValue = Boolean.FalseString Then
					strResult = Boolean.FalseString
					Return strResult
				End If
				If strValue = "0" Then
					strResult = Boolean.FalseString
					Return strResult
				End If
			Else
				'DBの値をしたに変換
				strResult = Boolean.FalseString
				Return strResult
			End If
			strResult = Boolean.TrueString
			Return strResult
		End Function

		''' <summary>
		''' MhanyoMDbEntity設定
		''' </summary>
		''' <param name="entity"></param>
		''' <remarks></remarks>
		Public Sub SetMhanyoMDbEntity(ByVal entity As MHanyoMDbEntity)
			' Copies column by column, so later edits to entity do not reach this object.
			' HanyoKeyToString and the FloatToString texts are not copied.
			Me.HanyoCode = entity.HanyoCode
			Me.HanyoKey = entity.HanyoKey
			Me.AddDateTime = entity.AddDateTime
			Me.UpdDateTime = entity.UpdDateTime
			Me.Key1Char = entity.Key1Char
			Me.Key2Char = entity.Key2Char
			Me.Key3Char = entity.Key3Char
			Me.Key1Number = entity.Key1Number
			Me.Key2Number = entity.Key2Number
			Me.Key3Number = entity.Key3Number
			Me.Naiyo1Char = entity.Naiyo1Char
			Me.Naiyo2Char = entity.Naiyo2Char
			Me.Naiyo3Char = entity.Naiyo3Char
			Me.Naiyo4Char = entity.Naiyo4Char
			Me.Naiyo5Char = entity.Naiyo5Char
			Me.Naiyo1Number = entity.Naiyo1Number
			Me.Naiyo2Number = entity.Naiyo2Number
			Me.Naiyo3Number = entity.Naiyo3Number
			Me.Naiyo4Number = entity.Naiyo4Number
			Me.Naiyo5Number = entity.Naiyo5Number
			' Each NumberToString setter re-derives its number, so the numbers finally held come
			' from the source's texts, not from the Naiyo numbers copied just above. For example,
			' a source with Naiyo1Number 5 and Naiyo1NumberToString Nothing ends here with
			' Naiyo1Number 0.
			Me.Naiyo1NumberToString = entity.Naiyo1NumberToString
			Me.Naiyo2NumberToString = entity.Naiyo2NumberToString
			Me.Naiyo3NumberToString = entity.Naiyo3NumberToString
			Me.Naiyo4NumberToString = entity.Naiyo4NumberToString
			Me.Naiyo5NumberToString = entity.Naiyo5NumberToString
			Me.Naiyo1Float = entity.Naiyo1Float
			Me.Naiyo2Float = entity.Naiyo2Float
			Me.Naiyo3Float = entity.Naiyo3Float
			Me.Naiyo4Float = entity.Naiyo4Float
			Me.Naiyo5Float = entity.Naiyo5Float
			Me.Naiyo1Kbn = entity.Naiyo1Kbn
			Me.Naiyo2Kbn = entity.Naiyo2Kbn
			Me.Naiyo3Kbn = entity.Naiyo3Kbn
			Me.Naiyo4Kbn = entity.Naiyo4Kbn
			Me.Naiyo5Kbn = entity.Naiyo5Kbn

		End Sub


	End Class

End Namespace
