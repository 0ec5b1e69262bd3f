' Concrete entity for the MHanyoM table that adds an IEasySearchWindowParamsReader implementation
' to MHanyoMDbEntityBase. Each call to ReadEasySearchWindowParams returns a new
' EasySearchWindowCallParams with HanyoCode as the default result member and an empty search-item
' list. It reads none of the instance's columns. The grid wrappers inherit this class.
Option Explicit On
Option Strict On

Imports Norroto.West.Core
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.Forms
Imports CalviRex.Entity.DatabaseEntityBase


Namespace CalviRex.Entity.DatabaseEntity
	''' <summary>
	''' データティーブル[MHanyoMDbEntity]エンティティークラス
	''' </summary>
	''' <remarks></remarks>
	Public Class MHanyoMDbEntity
		Inherits MHanyoMDbEntityBase
		Implements Norroto.West.Core.Intfs.IEasySearchWindowParamsReader


#Region " 検索窓呼び出し用パラメーター引取処理定義 "

		'****************************************************
		' Function   : 簡易検索窓処理用パラメーターの返し
		' Argument   : 
		' Return     : パラメーター
		' IL         : 
		' CallerSub  : 
		' CreateDate : 2011.02.07
		'****************************************************
		Public Function ReadEasySearchWindowParams() As EasySearchWindowCallParams Implements Intfs.IEasySearchWindowParamsReader.ReadEasySearchWindowParams

			Dim lst_items As New List(Of EasySearchWindowParamItems)()
			Dim rtn_params As New EasySearchWindowCallParams()

			With rtn_params
				.DefaultResultMember = "HanyoCode"
				' The list is empty when passed, so no search items are offered.
				.SetSearchItems(lst_items)

			End With

			Return rtn_params
		End Function


#End Region

	End Class
End Namespace
