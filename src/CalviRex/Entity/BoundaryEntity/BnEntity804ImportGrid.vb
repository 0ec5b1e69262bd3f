' Wraps one row of the MHanyoM generic table for an import-pattern grid. It gives the first three
' Naiyo text columns grid-facing names and adds no storage of its own. The parameterless
' constructor leaves every column at its default. The other constructor copies a loaded entity's
' columns through SetMhanyoMDbEntity, so the named properties then read that row's values.
Imports CalviRex.Entity.DatabaseEntity

Namespace CalviRex.Entity.BoundaryEntity
	''' <summary>
	''' 送り状種別インポートパターングリッド用該当クラス
	''' </summary>
	''' <remarks></remarks>
	Public Class BnEntity804ImportGrid
		Inherits MHanyoMDbEntity

		''' <summary>
		''' Leaves every inherited column at its language default: Nothing for strings and Nullable
		''' columns, and 0 for HanyoKey and the KeyNNumber columns.
		''' </summary>
		Sub New()

		End Sub

		''' <summary>
		''' A Nothing argument fails with NullReferenceException at the first member access inside
		''' SetMhanyoMDbEntity.
		''' </summary>
		Sub New(ByVal entity As MHanyoMDbEntity)
			Me.SetMhanyoMDbEntity(entity)
		End Sub

		''' <summary>インポートパターン名プロパティ </summary>
		Public Overridable Property ImportPatternName() As String 'インポートパターン名
			Get
				' ImportPatternName is Naiyo1Char under another name, so setting either one
				' changes what both return.
				Return Me.Naiyo1Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo1Char = value
			End Set
		End Property

		''' <summary>インポートパターンファイルプロパティ </summary>
		Public Overridable Property ImportPatternFile() As String 'インポートパターンファイル
			Get
				Return Me.Naiyo2Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo2Char = value
			End Set
		End Property

		''' <summary>読み取り開始位置</summary>
		Public Overridable Property YomitoriKaisiGyo() As String '読み取り開始位置
			Get
				' Kept as text with no number check, so a value such as 'abc' is stored and
				' returned unchanged.
				Return Me.Naiyo3Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo3Char = value
			End Set
		End Property

		''' <summary>
		''' MhanyoMDbEntity設定
		''' </summary>
		''' <param name="entity"></param>
		''' <remarks></remarks>
		Public Sub SetMhanyoMDbEntity(ByVal entity As MHanyoMDbEntity)
			' Copies column by column, so later edits to entity do not reach this object.
			' HanyoKeyToString and the NumberToString and FloatToString texts are not copied and
			' keep their previous values, which is Nothing when called from the constructor.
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
