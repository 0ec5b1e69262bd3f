' Holds one loaded set of settings, mostly as generic master rows (MHanyoMDbEntity) and grid
' lists, and derives printing and sorting values from them. The printer-type setting picks which
' of the two invoice-type lists the lookup properties search: "0" for laser and "1" for thermal,
' as their error messages state. Those lookups match a row by invoice type and return one of its
' columns, and any other printer type throws BaseException. The sort-item rows become a sort
' clause plus a display label, once for invoices and once for mail output. The derived properties
' read the auto-property backing fields directly, so the properties they depend on must be
' assigned before they are read.
Imports CalviRex.Entity.BoundaryEntity
Imports CalviRex.Entity.DatabaseEntity
Imports Norroto.West.Core.Exceptions

Namespace CalviRex.Entity.BoundaryEntity
Public Class BnEntity804

    Public Overridable Property B2Account As String
    Public Overridable Property B2Online As String
    Public Overridable Property B2Password As String
    Public Overridable Property B2Url As String
    Public Overridable Property DivideSyukaYoteiFile As String
    Public Overridable Property HakozumiHojiDate As Decimal
    ''' <summary>
    ''' Naiyo1Char to Naiyo4Char of this row feed HattenCd, HattenCd1, HattenCd2, HatuBaseNo,
    ''' HattenTel and TensyoName. Reading any of those while this row is Nothing raises
    ''' NullReferenceException.
    ''' </summary>
    Public Overridable Property HattenInfo As MHanyoMDbEntity
    Public Overridable Property ImportPattern As List(Of BnEntity804ImportGrid)
    Public Overridable Property MihakoHojiDate As Decimal
    Public Overridable Property OkurijoSaiban As String
    ''' <summary>
    ''' In each sort item, Naiyo2Char is the column name put in the clause, Naiyo3Char is the
    ''' direction appended after it, and Naiyo1Char is the label shown by GetOkurijoOrderByName. An
    ''' empty Naiyo2Char marks the slot as unused.
    ''' </summary>
    Public Overridable Property OkurijoSortItem1 As MHanyoMDbEntity
    Public Overridable Property OkurijoSortItem2 As MHanyoMDbEntity
    Public Overridable Property OkurijoSortItem3 As MHanyoMDbEntity
    'メール出力並び順追加対応 2022/09/12 Add Start
    Public Overridable Property MailSortItem1 As MHanyoMDbEntity
    Public Overridable Property MailSortItem2 As MHanyoMDbEntity
    Public Overridable Property MailSortItem3 As MHanyoMDbEntity
    'メール出力並び順追加対応 2022/09/12 Add End
    Public Overridable Property OkurijoTypeLaser As List(Of BnEntity804OkurijoGrid)
    Public Overridable Property OkurijoTypeThermal As List(Of BnEntity804OkurijoGrid)
    Public Overridable Property OkurijoYoteiDateChk As String
    Public Overridable Property OkurijoYoteiDateSet As String
    Public Overridable Property SyohinSize As String
    Public Overridable Property Syohizei As Decimal
    Public Overridable Property SyukaDateSet As String
    Public Overridable Property UketukebiInji As String
    Public Overridable Property UnchinSksCode As List(Of BnEntity804UnchinGrid)
    ''' <summary>
    ''' "0" selects OkurijoTypeLaser and "1" selects OkurijoTypeThermal in every lookup that has no
    ''' printer-type argument. Any other value makes those lookups throw BaseException with the
    ''' value in the message.
    ''' </summary>
    Public Overridable Property UsePrinterType As String
    Public Overridable Property RirekiShowCount As Decimal
    Public Overridable Property CollectSiharaiMethod As String
    Public Overridable Property SystemPassword As String
    ''' <summary>
    ''' When this is True, GetPrintAccessKeyAll returns an empty list and never reads the two
    ''' invoice-type lists.
    ''' </summary>
    Public Overridable Property IsLoadError As Boolean
    Public Overridable Property UseYubin7 As String
    Public Overridable Property SearchKey1 As MHanyoMDbEntity
    Public Overridable Property SearchKey2 As MHanyoMDbEntity
    Public Overridable Property SearchKey3 As MHanyoMDbEntity
    Public Overridable Property SearchKey4 As MHanyoMDbEntity
    Public Overridable Property SearchKey5 As MHanyoMDbEntity
    Public Overridable Property CmsKeisyo As String
    Public Overridable Property NhsKeisyo As String

    Public Overridable Property NouhinsyoKingakuWaku1 As MHanyoMDbEntity
    Public Overridable Property NouhinsyoKingakuWaku2 As MHanyoMDbEntity
    Public Overridable Property NouhinsyoKingakuWaku3 As MHanyoMDbEntity
    Public Overridable Property NouhinsyoKingakuWaku4 As MHanyoMDbEntity
    Public Overridable Property NouhinsyoKingakuWaku5 As MHanyoMDbEntity
    Public Overridable Property B2SyukaDivideCount As Decimal
    Public Overridable Property B2StartupFlg As String
    Public Overridable Property B2MasterpackLastupdate As String
    Public Overridable Property B2TenmstLastupdate As String
    Public Overridable Property DefaultUnchinSksCode As String
    Public Overridable Property DefaultUnchinSksCodeEda As String
    Public Overridable Property DefaultUnchinSksName As String
    Public Overridable Property B2ReqOkurijowakuPer As Decimal
    Public Overridable Property SyukkaExpPattern As String
    Public Overridable Property SyukkaExpColumnPutKbn As String
    Public Overridable Property Mypage As String
    Public Overridable Property NotSyukkasijiM_read As String
    Public Overridable Property SaibanUnit As String
    Public Overridable Property B2OfflineData As String
    Public Overridable Property KoguchiPrintSet As String
    Public Overridable Property UpgraderEnable As String

    '拡張タブ追加_20191216_START
    'アドバンスタブ↓

    Public Overridable Property AtImport As MHanyoMDbEntity
    Public Overridable Property AtPrint As MHanyoMDbEntity
    Public Overridable Property AtTimerInterval As MHanyoMDbEntity
    Public Overridable Property AtImpDir As MHanyoMDbEntity
    Public Overridable Property AtBkDir As MHanyoMDbEntity
    Public Overridable Property AtErrDir As MHanyoMDbEntity
    Public Overridable Property AtImpPat As MHanyoMDbEntity
    Public Overridable Property AtFileForm As MHanyoMDbEntity
    Public Overridable Property AtTriggerInf As MHanyoMDbEntity
    Public Overridable Property AtUnchinSksInf As MHanyoMDbEntity
    Public Overridable Property AtFileChk As MHanyoMDbEntity
    Public Overridable Property AtErrOut As MHanyoMDbEntity
    Public Overridable Property AtDltDate As MHanyoMDbEntity
    Public Overridable Property AtWarningImp As MHanyoMDbEntity
    Public Overridable Property AtImpUnit As MHanyoMDbEntity
    Public Overridable Property ImpHisDate As MHanyoMDbEntity
    Public Overridable Property AtWritelogFlg As MHanyoMDbEntity

    'テンプレートタブ設定カナ対応_20230130_START
    Public Overridable Property TplTorikomiDate As MHanyoMDbEntity
    Public Overridable Property TplTorikomiCnt As MHanyoMDbEntity
    Public Overridable Property TplSyukaDate As MHanyoMDbEntity
    Public Overridable Property TplOkurijoSyubetsu As MHanyoMDbEntity
    Public Overridable Property TplCoolKbn As MHanyoMDbEntity
    Public Overridable Property TplPrintType As MHanyoMDbEntity
    Public Overridable Property TplHinMstUseFlg As MHanyoMDbEntity

    'キー固定消去_20230202_START
    Public Overridable Property TplPageBreakKey As MHanyoMDbEntity
    Public Overridable Property TplPageOrderKey As MHanyoMDbEntity
    'キー固定消去_20230202_END

    Public Property KnpKenpinkinouKbn As MHanyoMDbEntity
    Public Property KnpHimodataKbn As MHanyoMDbEntity

    ''' <summary>
    ''' Joins two codes with a hyphen: Naiyo1Char "12" and Naiyo2Char "3" give "12-3". VB string
    ''' concatenation turns a Nothing part into an empty string.
    ''' </summary>
    Public Overridable ReadOnly Property HattenCd As String
        Get
            Return _hattenInfo.Naiyo1Char & "-" & _hattenInfo.Naiyo2Char
        End Get
    End Property

    Public Overridable ReadOnly Property HattenCd1 As String
        Get
            Return _hattenInfo.Naiyo1Char
        End Get
    End Property
    Public Overridable ReadOnly Property HattenCd2 As String
        Get
            Return _hattenInfo.Naiyo2Char
        End Get
    End Property

    ''' <summary>
    ''' Returns the same column as HattenCd1.
    ''' </summary>
    Public Overridable ReadOnly Property HatuBaseNo As String
        Get
            Return _hattenInfo.Naiyo1Char
        End Get
    End Property

    Public Overridable ReadOnly Property HattenTel As String
        Get
            Return _hattenInfo.Naiyo3Char
        End Get
    End Property
    Public Overridable ReadOnly Property TensyoName As String
        Get
            Return _hattenInfo.Naiyo4Char
        End Get
    End Property

    ''' <summary>
    ''' This is the Default property, so an instance can be indexed directly with an invoice type.
    ''' It takes the first matching row for the current printer type and returns its Naiyo5Char. No
    ''' match throws BaseException naming the printer kind, and UseFlag is not checked here.
    ''' </summary>
    Default Public Overridable ReadOnly Property GetNohinsyoInjiFlag(ByVal okurijoSyubetu As String) As String
        Get
            Dim nohinsyoInjiFlag As String = ""

            Select Case _usePrinterType

                Case "0"
                    Dim okuriLaserItem = Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriLaserItem.Count = 0 Then
                        Throw New BaseException("レーザープリンタの納品書印字フラグが設定されていません。管理マスタを確認してください。", True)
                    End If
                    ' First takes the earliest matching row, so later rows with the same invoice
                    ' type are ignored here; only the indexed GetPrintAccessKey can reach them.
                    nohinsyoInjiFlag = okuriLaserItem.First.Naiyo5Char

                Case "1"
                    Dim okuriThermalItem = Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriThermalItem.Count = 0 Then
                        Throw New BaseException("サーマルプリンタの納品書印字フラグが設定されていません。管理マスタを確認してください。", True)
                    End If
                    nohinsyoInjiFlag = okuriThermalItem.First.Naiyo5Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & _usePrinterType, True)
            End Select

            Return nohinsyoInjiFlag
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as the default property, but it returns Naiyo2Char, which is the report class
    ''' name that GetRptMeisai takes as its key.
    ''' </summary>
    Public Overridable ReadOnly Property GetRptClassName(ByVal okurijoSyubetu As String) As String
        Get
            Dim RptClassName As String = ""

            Select Case _usePrinterType

                Case "0"
                    Dim okuriLaserItem = Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriLaserItem.Count = 0 Then
                        Throw New BaseException("レーザープリンタのレポートクラス名が設定されていません。管理マスタを確認してください。", True)
                    End If
                    RptClassName = okuriLaserItem.First.Naiyo2Char

                Case "1"
                    Dim okuriThermalItem = Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriThermalItem.Count = 0 Then
                        Throw New BaseException("サーマルプリンタのレポートクラス名が設定されていません。管理マスタを確認してください。", True)
                    End If
                    RptClassName = okuriThermalItem.First.Naiyo2Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & _usePrinterType, True)
            End Select

            Return RptClassName
        End Get
    End Property

    ''' <summary>
    ''' This is keyed by report class name rather than invoice type, so it is the reverse direction
    ''' of GetRptClassName. For laser it returns Naiyo1Number of the first row whose Naiyo2Char
    ''' matches; for thermal it yields 1 without searching.
    ''' </summary>
    Public Overridable ReadOnly Property GetRptMeisai(ByVal rptClassName As String) As Integer
        Get
            Dim maisu As Integer

            Select Case _usePrinterType

                Case "0"
                    Dim laserMsiItem = Me._okurijoTypeLaser.Where(Function(x) x.Naiyo2Char = rptClassName)
                    If laserMsiItem.Count = 0 Then
                        Throw New BaseException("レーザープリンタのレポートクラス名が設定されていません。管理マスタを確認してください。", True)
                    End If
                    maisu = laserMsiItem.First.Naiyo1Number

                Case "1"
                    ' Thermal is fixed at 1 whatever rptClassName is passed, so an unknown class
                    ' name does not throw on this path.
                    maisu = 1

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & _usePrinterType, True)
            End Select

            Return maisu

        End Get
    End Property

    ''' <summary>
    ''' Besides needing a matching row, the first such row must have UseFlag True. A disabled
    ''' invoice type throws BaseException saying it is not set to "use".
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKey(ByVal okurijoSyubetu As String) As String
        Get
            Dim printAccessKey As String = ""

            Select Case _usePrinterType

                Case "0"
                    Dim okuriLaserItem = Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriLaserItem.Count = 0 Then
                        Throw New BaseException("レーザープリンタの印刷設定キーが設定されていません。管理マスタを確認してください。", True)
                    End If
                    If okuriLaserItem.First.UseFlag = False Then
                        Throw New BaseException("送り状が「使用する」に設定されていません。管理マスタを確認してください。", True)
                    End If
                    printAccessKey = okuriLaserItem.First.Naiyo3Char

                Case "1"
                    Dim okuriThermalItem = Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriThermalItem.Count = 0 Then
                        Throw New BaseException("サーマルプリンタの印刷設定キーが設定されていません。管理マスタを確認してください。", True)
                    End If
                    If okuriThermalItem.First.UseFlag = False Then
                        Throw New BaseException("送り状が「使用する」に設定されていません。管理マスタを確認してください。", True)
                    End If
                    printAccessKey = okuriThermalItem.First.Naiyo3Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & _usePrinterType, True)
            End Select

            Return printAccessKey
        End Get
    End Property

    ''' <summary>
    ''' idx is 1-based over the rows that share the invoice type, in list order. With three matching
    ''' rows, idx 2 returns the second row's Naiyo3Char, and idx 4 throws because Count 3 is less
    ''' than 4. UseFlag is checked only on the selected row, so one disabled row fails only its own
    ''' idx.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKey(ByVal okurijoSyubetu As String, ByVal idx As Integer) As String
        Get
            Dim printAccessKey As String = ""

            Select Case _usePrinterType

                Case "0"
                    Dim okuriLaserItem = Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriLaserItem.Count < idx Then
                        Throw New BaseException("レーザープリンタの印刷設定キーが設定されていません。管理マスタを確認してください。", True)
                    End If
                    If okuriLaserItem.ElementAtOrDefault(idx - 1).UseFlag = False Then
                        Throw New BaseException("送り状が「使用する」に設定されていません。管理マスタを確認してください。", True)
                    End If
                    printAccessKey = okuriLaserItem.ElementAtOrDefault(idx - 1).Naiyo3Char

                Case "1"
                    Dim okuriThermalItem = Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu)
                    If okuriThermalItem.Count < idx Then
                        Throw New BaseException("サーマルプリンタの印刷設定キーが設定されていません。管理マスタを確認してください。", True)
                    End If
                    If okuriThermalItem.ElementAtOrDefault(idx - 1).UseFlag = False Then
                        Throw New BaseException("送り状が「使用する」に設定されていません。管理マスタを確認してください。", True)
                    End If
                    printAccessKey = okuriThermalItem.ElementAtOrDefault(idx - 1).Naiyo3Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & _usePrinterType, True)
            End Select

            Return printAccessKey
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of rows sharing the invoice type, which is the highest idx the indexed
    ''' GetPrintAccessKey accepts. It returns zero when nothing matches, without throwing.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKeyCnt(ByVal okurijoSyubetu As String) As Integer
        Get

            Select Case _usePrinterType

                Case "0"
                    Return Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu).Count

                Case "1"
                    Return Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu).Count

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & UsePrinterType, True)
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Delegates to the overload below, passing the stored printer type.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKeys As List(Of BnEntity804OkurijoGrid)
        Get
            Return Me.GetPrintAccessKeys(_usePrinterType)
        End Get
    End Property

    ''' <summary>
    ''' Returns a new list of the rows whose Naiyo4Char is exactly "1". The printer type comes from
    ''' the argument, so a caller can query the list for either printer whatever UsePrinterType
    ''' holds.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKeys(ByVal usePrinterType As String) As List(Of BnEntity804OkurijoGrid)
        Get
            Dim printAccessKey As String = ""

            Select Case usePrinterType

                Case "0"
                    Return Me._okurijoTypeLaser.Where(Function(x) x.Naiyo4Char = "1").ToList

                Case "1"
                    Return Me._okurijoTypeThermal.Where(Function(x) x.Naiyo4Char = "1").ToList

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & usePrinterType, True)
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Unlike the one-argument form, the printer type comes first and is explicit, and UseFlag is
    ''' not checked. A missing row raises InvalidOperationException from First rather than
    ''' BaseException. Overload resolution tells this apart from the (String, Integer) version by
    ''' the type of the second argument.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKey(ByVal usePrinterType As String, ByVal okurijoSyubetu As String) As String
        Get
            Select Case usePrinterType

                Case "0"
                    Return Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu).First.Naiyo3Char

                Case "1"
                    Return Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu).First.Naiyo3Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & usePrinterType, True)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Two-argument counterpart of GetRptClassName with the same rules as the overload above: an
    ''' explicit printer type, Naiyo2Char of the first match, and InvalidOperationException from
    ''' First when nothing matches.
    ''' </summary>
    Public Overridable ReadOnly Property GetReportClassNames(ByVal usePrinterType As String, ByVal okurijoSyubetu As String) As String
        Get
            Select Case usePrinterType

                Case "0"
                    Return Me._okurijoTypeLaser.Where(Function(x) x.Key1Char = okurijoSyubetu).First.Naiyo2Char

                Case "1"
                    Return Me._okurijoTypeThermal.Where(Function(x) x.Key1Char = okurijoSyubetu).First.Naiyo2Char

                Case Else
                    Throw New BaseException("不正な使用プリンタが設定されています。設定値：" & usePrinterType, True)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns laser rows first, then thermal rows, in a new list on each call, so adding or
    ''' removing entries on the result leaves both source lists as they were.
    ''' </summary>
    Public Overridable ReadOnly Property GetPrintAccessKeyAll As List(Of BnEntity804OkurijoGrid)
        Get
            'エラーの場合、空のリストを返すのみ
            If Me._isLoadError Then
                Return New List(Of BnEntity804OkurijoGrid)
            End If

            Dim list As New List(Of BnEntity804OkurijoGrid)
            list.AddRange(_okurijoTypeLaser)
            list.AddRange(_okurijoTypeThermal)
            Return list
        End Get
    End Property

    ''' <summary>
    ''' Builds the sort clause in two parts. First come the configured items in slot order, each as
    ''' column plus direction followed by ", ". Then come the default columns not already chosen,
    ''' joined by "," and carrying no direction. Example: item1 OKURIJO_BANGO with DESC and the
    ''' others empty give " OKURIJO_BANGO DESC, SYUKA_SIJI_BANGO,OKURIJO_HAKO_M,SYUKA_SIJI_BANGO_M".
    ''' The leading space lets callers append the result straight after other text.
    ''' </summary>
    Public Overridable ReadOnly Property GetOkurijoOrderBy As String
        Get

            ' These are the default tie-break columns; removing the ones the sort items already
            ' name keeps a column from appearing twice.
            Dim arr As New ArrayList()
            arr.Add("SYUKA_SIJI_BANGO")
            arr.Add("OKURIJO_BANGO")
            arr.Add("OKURIJO_HAKO_M")
            arr.Add("SYUKA_SIJI_BANGO_M")


            Dim orderBy As String = " "
            Dim orderBy1 As String = ""
            Dim orderBy2 As String = ""
            Dim orderBy3 As String = ""

            ' VB = treats Nothing as equal to "", so an unset Naiyo2Char also counts as an empty
            ' slot.
            If (Not _okurijoSortItem1.Naiyo2Char = "") Then
                orderBy1 = _okurijoSortItem1.Naiyo2Char & " " & _okurijoSortItem1.Naiyo3Char
            End If

            If (Not _okurijoSortItem2.Naiyo2Char = "") Then
                orderBy2 = _okurijoSortItem2.Naiyo2Char & " " & _okurijoSortItem2.Naiyo3Char
            End If

            If (Not _okurijoSortItem3.Naiyo2Char = "") Then
                orderBy3 = _okurijoSortItem3.Naiyo2Char & " " & _okurijoSortItem3.Naiyo3Char
            End If

            ' Remove deletes only the first occurrence. A sort column that is not among the
            ' defaults is simply not found, and the list stays unchanged.
            If (arr.Contains(_okurijoSortItem1.Naiyo2Char)) Then arr.Remove(_okurijoSortItem1.Naiyo2Char)
            If (arr.Contains(_okurijoSortItem2.Naiyo2Char)) Then arr.Remove(_okurijoSortItem2.Naiyo2Char)
            If (arr.Contains(_okurijoSortItem3.Naiyo2Char)) Then arr.Remove(_okurijoSortItem3.Naiyo2Char)

            If Not (_okurijoSortItem1.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy1 & ", "
            End If
            If Not (_okurijoSortItem2.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy2 & ", "
            End If
            If Not (_okurijoSortItem3.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy3 & ", "
            End If

            ' Every default column except the last is followed by a comma, so the clause does not
            ' end in a separator.
            For i As Integer = 0 To arr.Count - 1
                If i = arr.Count - 1 Then
                    orderBy = orderBy & arr(i).ToString
                Else
                    orderBy = orderBy & arr(i).ToString & ","

                End If

            Next
            If arr.Count = 0 Then
                orderBy = orderBy.Substring(0, orderBy.Length - 1)
            End If

            Return orderBy

        End Get
    End Property

    ''' <summary>
    ''' Builds the label for the chosen sort. Each used slot contributes its Naiyo1Char with (昇順)
    ''' when Naiyo3Char is exactly "ASC", or (降順) for any other value. Example: item1 "A" ASC and
    ''' item2 "B" DESC first give " A(昇順) ,  B(降順) ,  ", and trimming yields " A(昇順) ,  B(降順) ".
    ''' </summary>
    Public Overridable ReadOnly Property GetOkurijoOrderByName As String
        Get
            Dim orderByName As String = " "
            Dim orderBy1 As String = ""
            Dim orderBy2 As String = ""
            Dim orderBy3 As String = ""

            If (Not _okurijoSortItem1.Naiyo2Char = String.Empty) Then
                orderBy1 = _okurijoSortItem1.Naiyo1Char
            End If

            If (Not _okurijoSortItem2.Naiyo2Char = String.Empty) Then
                orderBy2 = _okurijoSortItem2.Naiyo1Char
            End If

            If (Not _okurijoSortItem3.Naiyo2Char = String.Empty) Then
                orderBy3 = _okurijoSortItem3.Naiyo1Char
            End If

            If Not (orderBy1 = "") Then
                If (_okurijoSortItem1.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy1 & "(昇順) ,  "
                Else
                    orderByName = orderByName & orderBy1 & "(降順) ,  "
                End If

            End If
            If Not (orderBy2 = "") Then
                If (_okurijoSortItem2.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy2 & "(昇順) ,  "
                Else
                    orderByName = orderByName & orderBy2 & "(降順) ,  "
                End If
            End If
            If Not (orderBy3 = "") Then
                If (_okurijoSortItem3.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy3 & "(昇順) ,"
                Else
                    orderByName = orderByName & orderBy3 & "(降順) ,"
                End If
            End If

            If (Not orderByName.Trim() = "") Then
                ' Taking the TrimEnd length minus one drops the trailing spaces and the final
                ' comma in one step, since every appended piece ends in a comma, sometimes
                ' followed by spaces.
                orderByName = orderByName.Substring(0, orderByName.TrimEnd.Length - 1)
            Else
                ' With no slot used, the label is only the leading space, so it falls back to
                ' item1's Naiyo1Char.
                orderByName = _okurijoSortItem1.Naiyo1Char
            End If

            Return orderByName

        End Get
    End Property

    'メール出力並び順追加対応 2022/09/12 Add Start
    Public Overridable ReadOnly Property GetMailOrderBy As String
        Get

            ' Same construction as GetOkurijoOrderBy, driven by MailSortItem1 to 3 instead, with
            ' the same four default columns.
            Dim arr As New ArrayList()

            arr.Add("SYUKA_SIJI_BANGO")
            arr.Add("OKURIJO_BANGO")
            arr.Add("OKURIJO_HAKO_M")
            arr.Add("SYUKA_SIJI_BANGO_M")


            Dim orderBy As String = " "
            Dim orderBy1 As String = ""
            Dim orderBy2 As String = ""
            Dim orderBy3 As String = ""

            If (Not _mailSortItem1.Naiyo2Char = "") Then
                orderBy1 = _mailSortItem1.Naiyo2Char & " " & _mailSortItem1.Naiyo3Char
            End If

            If (Not _mailSortItem2.Naiyo2Char = "") Then
                orderBy2 = _mailSortItem2.Naiyo2Char & " " & _mailSortItem2.Naiyo3Char
            End If

            If (Not _mailSortItem3.Naiyo2Char = "") Then
                orderBy3 = _mailSortItem3.Naiyo2Char & " " & _mailSortItem3.Naiyo3Char
            End If

            ' As in the invoice version, columns already chosen by the mail sort items are dropped
            ' from the defaults to avoid duplicates.
            If (arr.Contains(_mailSortItem1.Naiyo2Char)) Then arr.Remove(_mailSortItem1.Naiyo2Char)
            If (arr.Contains(_mailSortItem2.Naiyo2Char)) Then arr.Remove(_mailSortItem2.Naiyo2Char)
            If (arr.Contains(_mailSortItem3.Naiyo2Char)) Then arr.Remove(_mailSortItem3.Naiyo2Char)

            If Not (_mailSortItem1.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy1 & ", "
            End If
            If Not (_mailSortItem2.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy2 & ", "
            End If
            If Not (_mailSortItem3.Naiyo2Char = "") Then
                orderBy = orderBy & orderBy3 & ", "
            End If

            For i As Integer = 0 To arr.Count - 1
                If i = arr.Count - 1 Then
                    orderBy = orderBy & arr(i).ToString
                Else
                    orderBy = orderBy & arr(i).ToString & ","

                End If

            Next
            If arr.Count = 0 Then
                orderBy = orderBy.Substring(0, orderBy.Length - 1)
            End If

            Return orderBy

        End Get
    End Property
    ''' <summary>
    ''' Mail counterpart of GetOkurijoOrderByName. It reads MailSortItem1 to 3 with the same ASC
    ''' test and separators, and falls back to MailSortItem1's Naiyo1Char when no slot is set.
    ''' </summary>
    Public Overridable ReadOnly Property GetMailmailByName As String
        Get
            Dim orderByName As String = " "
            Dim orderBy1 As String = ""
            Dim orderBy2 As String = ""
            Dim orderBy3 As String = ""

            If (Not _mailSortItem1.Naiyo2Char = String.Empty) Then
                orderBy1 = _mailSortItem1.Naiyo1Char
            End If

            If (Not _mailSortItem2.Naiyo2Char = String.Empty) Then
                orderBy2 = _mailSortItem2.Naiyo1Char
            End If

            If (Not _mailSortItem3.Naiyo2Char = String.Empty) Then
                orderBy3 = _mailSortItem3.Naiyo1Char
            End If

            If Not (orderBy1 = "") Then
                If (_mailSortItem1.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy1 & "(昇順) ,  "
                Else
                    orderByName = orderByName & orderBy1 & "(降順) ,  "
                End If

            End If
            If Not (orderBy2 = "") Then
                If (_mailSortItem2.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy2 & "(昇順) ,  "
                Else
                    orderByName = orderByName & orderBy2 & "(降順) ,  "
                End If
            End If
            If Not (orderBy3 = "") Then
                If (_mailSortItem3.Naiyo3Char = "ASC") Then
                    orderByName = orderByName & orderBy3 & "(昇順) ,"
                Else
                    orderByName = orderByName & orderBy3 & "(降順) ,"
                End If
            End If

            If (Not orderByName.Trim() = "") Then
                ' The same trim as in the invoice label: the trailing spaces and the last comma go
                ' together.
                orderByName = orderByName.Substring(0, orderByName.TrimEnd.Length - 1)
            Else
                orderByName = _mailSortItem1.Naiyo1Char
            End If

            Return orderByName

        End Get
    End Property
    'メール出力並び順追加対応 2022/09/12 Add End

End Class
End Namespace
