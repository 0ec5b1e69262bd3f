' Wraps one MHanyoM generic-table row for a grid, mapping Key1Char and Naiyo1Char to Naiyo5Char
' onto named properties. OkurijoSyubetuName is not stored; it is looked up on each read from
' OkurijoSyubetu through Db.OkurijoSyubetu.GetName. UseFlag and NohinsyoInjiFlag translate
' Naiyo4Char and Naiyo5Char between the texts '1' and '0' and Boolean. An instance built from an
' existing entity copies that entity's columns first, so every property then reflects the source
' row.
Imports CalviRex.Consts
Imports CalviRex.Entity.DatabaseEntity

Namespace CalviRex.Entity.BoundaryEntity
	''' <summary>
	''' DB504送り状リストデータグリッド用境界エンティティ
	'''  ※送り状リスト管理テーブルと共通マスタテーブルのMerg版
	''' </summary>
	''' <remarks></remarks>
	Public Class BnEntity804OkurijoGrid
		Inherits MHanyoMDbEntity

		Sub New()

		End Sub

		''' <summary>
		''' Copies the source row through SetMhanyoMDbEntity; a Nothing argument fails with
		''' NullReferenceException at the first member access.
		''' </summary>
		Public Sub New(ByVal entity As MHanyoMDbEntity)
			Me.SetMhanyoMDbEntity(entity)
		End Sub

		''' <summary>
		''' MhanyoMDbEntity設定
		''' </summary>
		''' <param name="entity"></param>
		''' <remarks></remarks>
		Public Sub SetMhanyoMDbEntity(ByVal entity As MHanyoMDbEntity)
			' Copies by value, column by column, so later edits to entity do not reach this
			' object. HanyoKeyToString and the NumberToString and FloatToString texts are not
			' copied.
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

		''' <summary>送り状種別</summary>
		Public Overridable Property OkurijoSyubetu() As String '送り状種別
			Get
				' OkurijoSyubetu is the row's Key1Char, so changing it also changes what
				' OkurijoSyubetuName returns on the next read.
				Return Me.Key1Char
			End Get
			Set(ByVal value As String)
				Me.Key1Char = value
			End Set
		End Property

		''' <summary>送り状種別名称</summary>
		Public ReadOnly Property OkurijoSyubetuName() As String '送り状種別
			Get
				' Nothing is cached: the name is looked up again on every read, using whatever
				' Key1Char holds at that moment.
				Return Db.OkurijoSyubetu.GetName(Me.OkurijoSyubetu)
			End Get
		End Property

		''' <summary>送り状区分名</summary>
		Public Overridable Property OkurijoTypeName() As String '送り状区分
			Get
				Return Me.Naiyo1Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo1Char = value
			End Set
		End Property

		''' <summary>送り状種別名</summary>
		Public Overridable Property ReportClassName() As String '送り状種別
			Get
				Return Me.Naiyo2Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo2Char = value
			End Set
		End Property
		''' <summary>印刷用アクセスキー</summary>
		Public Overridable Property PrintAccessKey() As String '印刷用アクセスキー
			Get
				Return Me.Naiyo3Char
			End Get
			Set(ByVal value As String)
				Me.Naiyo3Char = value
			End Set
		End Property

		''' <summary>利用フラグ</summary>
		Public Overridable Property UseFlag() As Boolean '利用フラグ
			Get
				' Only the exact text '1' reads as True. '0', Nothing, '' or any other text, such
				' as ' 1' or 'Y', reads as False.
				If Me.Naiyo4Char = "1" Then Return True
				Return False
			End Get
			Set(ByVal value As Boolean)
				' Always writes '1' or '0', never Nothing, so after any assignment the column is
				' no longer null.
				If value = True Then
					Me.Naiyo4Char = "1"
				Else
					Me.Naiyo4Char = "0"
				End If

			End Set
		End Property

		''' <summary>納品書印字フラグ</summary>
		Public Overridable Property NohinsyoInjiFlag() As Boolean '納品書印字フラグ
			Get
				' Same rule as UseFlag, applied to Naiyo5Char: only exactly '1' is True.
				If Me.Naiyo5Char = "1" Then Return True
				Return False
			End Get
			Set(ByVal value As Boolean)
				' Writes '1' or '0', so a round trip through this property turns any other stored
				' text into '0'.
				If value = True Then
					Me.Naiyo5Char = "1"
				Else
					Me.Naiyo5Char = "0"
				End If
			End Set
		End Property

	End Class

End Namespace
