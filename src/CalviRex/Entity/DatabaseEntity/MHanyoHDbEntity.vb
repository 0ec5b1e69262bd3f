' Concrete entity for the MHanyoH table that adds an IEasySearchWindowParamsReader implementation
' to MHanyoHDbEntityBase. ReadEasySearchWindowParams builds a fresh EasySearchWindowCallParams on
' each call. It names HanyoCode as the default result member and gives an empty search-item list,
' and none of the instance's column values go into it.
Option Explicit On
Option Strict On

Imports Norroto.West.Core
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.Forms
Imports CalviRex.Entity.DatabaseEntityBase


Imports CalviRex.Entity.BoundaryEntity


Namespace CalviRex.Entity.DatabaseEntity
	''' <summary>
	''' データティーブル[MHanyoHDbEntity]エンティティークラス
	''' </summary>
	''' <remarks></remarks>
	Public Class MHanyoHDbEntity
		Inherits MHanyoHDbEntityBase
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
				' The list is never filled, so callers always receive zero search items.
				.SetSearchItems(lst_items)

			End With

			Return rtn_params
		End Function


#End Region


	End Class
End Namespace
