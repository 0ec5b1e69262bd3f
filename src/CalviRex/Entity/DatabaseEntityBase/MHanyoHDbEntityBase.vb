' Holds the four columns of an MHanyoH row, HanyoCode, AddDateTime, UpdDateTime and HanyoName, as
' plain string properties with no conversion or checks. It offers two ways to copy an instance.
' Clone keeps the runtime type and every field through MemberwiseClone. CloneDbEntityBase always
' builds a plain MHanyoHDbEntityBase and copies the four columns through their properties.
Imports Norroto.West.Core.Entity
Imports Norroto.West.Core.Intfs

Namespace CalviRex.Entity.DatabaseEntityBase
	''' <summary>
	''' データティーブル[MHanyoHDbEntity]エンティティークラス基底クラス
	''' </summary>
	''' <remarks></remarks>
	Public Class MHanyoHDbEntityBase
		Inherits DbEntityBase
		Implements ICloneable

#Region "コンストラクタ定義"

		''' <summary>
		''' Does no set-up, so all four columns start as Nothing.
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
				' Returned as stored; the Char(2) size in the column comment is not checked, so
				' codes of any length pass through.
				Return Me._hanyoCode
			End Get
			Set(ByVal value As String)
				Me._hanyoCode = value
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
				' Plain text with no check of format or of the Char(8) length.
				Return Me._updDateTime
			End Get
			Set(ByVal value As String)
				Me._updDateTime = value
			End Set
		End Property

		''' <summary>カラム[HanyoName] 共通コード名称 Type:VarChar(30)</summary>
		Private _hanyoName As String
		''' <summary>カラム[HanyoName] 共通コード名称 Type:VarChar(30)</summary>
		Public Overridable Property HanyoName() As String
			Get
				' No length check; the VarChar(30) limit is not applied here.
				Return Me._hanyoName
			End Get
			Set(ByVal value As String)
				Me._hanyoName = value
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
		Public Function CloneDbEntityBase() As MHanyoHDbEntityBase

			' Instantiates the base type itself, so a copy of a derived object such as
			' MHanyoHDbEntity loses its subclass type. Use Clone when the same runtime type is
			' needed.
			Dim copy_class As New MHanyoHDbEntityBase()

			' Reads through the Overridable properties, so any override on the source's type is
			' used for reading. The copy, being the base type, is written through the base
			' setters.
			copy_class.HanyoCode = Me.HanyoCode            ' 共通コードの型
			copy_class.AddDateTime = Me.AddDateTime        ' データ挿入日時
			copy_class.UpdDateTime = Me.UpdDateTime        ' データ更新日
			copy_class.HanyoName = Me.HanyoName            ' 共通コード名称
			Return copy_class
		End Function

#End Region

	End Class
End Namespace
