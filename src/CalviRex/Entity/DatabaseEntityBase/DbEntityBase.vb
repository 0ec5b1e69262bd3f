' Shared base for the MHanyo table entities; adds only a parameterless constructor.
Namespace CalviRex.Entity.DatabaseEntityBase
	''' <summary>
	''' データベースエンティティ基底クラス
	''' </summary>
	''' <remarks></remarks>
	Public Class DbEntityBase
		Inherits Norroto.West.Core.Entity.DatabaseEntityBase

		Public Sub New()

		End Sub

	End Class
End Namespace
